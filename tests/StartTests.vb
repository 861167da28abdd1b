Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Job 1 and 2: the start from Sub Main, the menu, and the error log.</summary>
Public Class StartTests
    <Fact>
    Public Sub StartWarnsShowsVersionAndExits()
        Db.Fresh(connect:=False)
        Dim label As String = Nothing
        ' Both Ok answers come before the menu step. Because a window waits for a step of its
        ' kind, the menu is handled only after the two warnings checked below have been answered.
        Dim robot As New Robot(MsgBoxResult.Ok, MsgBoxResult.Ok,
            New Action(Of Form)(Sub(menu)
                                    label = CType(menu, Frm_Menu).lbl_Ver.Text
                                    CType(menu, Frm_Menu).Cmd_End.PerformClick()
                                End Sub))
        ' Main runs on the robot's STA thread. Run fails if any step is left unused.
        robot.Run(AddressOf Mod_Main.Main)
        ' Each message text ends in vbCr.
        Assert.Equal({"請求月更新機能にて、請求月を設定してください。" & vbCr, "設定機能にて、項目を設定してください。" & vbCr}, robot.Messages)
        Assert.Equal("Ver.1.12", label)
        Assert.Null(gbSess)

        ' Type 1 without 店コード: the menu and 入力 warn, and 入力 stays shut.
        Db.Fresh(Db.Settings & "UPDATE T_設定 SET tencd = NULL;", connect:=False)
        ' The menu warning is answered first. The step from Db.Menu then goes to the menu window,
        ' and the last Ok answers the warning from 入力. Leaving any of these unused would fail Run.
        Dim robot2 As New Robot(MsgBoxResult.Ok, Db.Menu(Function(menu) menu.Cmd_Entry), MsgBoxResult.Ok)
        robot2.Run(AddressOf Mod_Main.Main)
        Assert.Equal({"設定機能にて、項目を設定してください。" & vbCr, "設定機能にて、項目を設定してください。" & vbCr}, robot2.Messages)
    End Sub

    <Fact>
    Public Sub SevenColumnFileIsMigrated()
        ' Deleting the file first leaves only the seven-column T_基本 and old T_設定 written below.
        IO.File.Delete(Db.PathOf("Medic_ins.mdb"))
        Db.Exec("CREATE TABLE T_設定 (type INT, kencd TEXT, tencd TEXT, no TEXT, eda TEXT, name TEXT, insurance INT, hospitalization INT, treatment INT, request DATETIME, path TEXT, Ver DOUBLE);" &
                "CREATE TABLE T_基本 (code TEXT, recipient TEXT, name TEXT, birthday DATETIME, n_insurance INT, n_insurance_no TEXT, n_ratio INT);" &
                "INSERT INTO T_設定 VALUES (1, '46', '1', '1234567', NULL, '旧医院', 1, 2, 10, '2012-06-01 00:00:00', '/tmp', 1.0);" &
                "INSERT INTO T_基本 VALUES ('6', '000012345', '山田花子', '1980-04-01 00:00:00', 1, '06123456', 3);")
        ' There is no message step here. Any box would be recorded and cancelled, which would fail
        ' the empty check.
        Dim robot As New Robot(New Action(Of Form)(Sub(menu) CType(menu, Frm_Menu).Cmd_End.PerformClick()))
        robot.Run(AddressOf Mod_Main.Main)
        Assert.Empty(robot.Messages)
        ' All settings are kept, and only Ver goes from 1.0 to 1.1.
        Assert.Equal({"1|46|1|1234567||旧医院|1|2|10|2012-06-01 00:00:00|/tmp|1.1"}, Db.Rows("SELECT * FROM T_設定"))
        ' The two trailing empty fields are the added columns, left empty for the existing row.
        Assert.Equal({"6|000012345|山田花子|1980-04-01 00:00:00|1|06123456|3||"}, Db.Rows("SELECT * FROM T_基本"))
        Assert.Equal(13, Db.Rows("SELECT * FROM T_市町村").Count)
        ' The old copy keeps its seven columns.
        Assert.Equal(7, Db.Rows("PRAGMA table_info(T_基本)", "Medic_ins_OLD.mdb").Count)
    End Sub

    <Fact>
    Public Sub MissingDatabaseIsLogged()
        ' The folder holds only the program and its libraries, so no database file is present.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "syoukanh-nodb")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        IO.Directory.CreateDirectory(folder)
        For Each file In {"SyoukanH.exe", "DAO.dll", "Microsoft.VisualBasic.Compatibility.dll", "ActiveReports.dll"}
            IO.File.Copy(Db.PathOf(file), IO.Path.Combine(folder, file))
        Next
        Using program As Process = Process.Start(New ProcessStartInfo("mono", "SyoukanH.exe") With {.WorkingDirectory = folder, .UseShellExecute = False})
            Dim log As String = IO.Path.Combine(folder, "error.log")
            Dim waited As Integer = 0
            ' Polls every 200 ms until the log appears or waited passes 30000, about half a
            ' minute.
            Do Until IO.File.Exists(log) OrElse waited > 30000
                Threading.Thread.Sleep(200)
                waited += 200
            Loop
            ' A still-running program is killed so the Using does not leave it behind.
            If Not program.HasExited Then program.Kill()
            Assert.Contains("Medic_ins.mdb", IO.File.ReadAllText(log))
        End Using
    End Sub
End Class
