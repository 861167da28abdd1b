Imports Xunit

''' <summary>Job 7: ＣＳＶ出力 from the menu.</summary>
Public Class CsvTests
    <Fact>
    Public Sub ClaimsOfTheBillingMonthAreWritten()
        ' The folder is the stored output path, and chosen is the folder picked in the save
        ' dialog; both start empty.
        Dim folder As String = Db.PathOf("csv"), chosen As String = Db.PathOf("csv2")
        For Each path In {folder, chosen}
            If IO.Directory.Exists(path) Then IO.Directory.Delete(path, True)
            IO.Directory.CreateDirectory(path)
        Next
        ' The claims come from ReportTests, and T_設定.path is set to folder so that the form opens
        ' on it.
        Db.Fresh(Db.Settings & ReportTests.Claims & "UPDATE T_設定 SET path = '" & folder & "';")
        Dim shown As String = Nothing
        Dim robot As New Robot(
            Db.Menu(Function(menu) menu.Cmd_Csv),
            New Action(Of Form)(Sub(form)
                                    With CType(form, Frm_Csv)
                                        ' The name joins kencd 46, tencd 1 and no 1234560 into
                                        ' 4611234560, giving 4611234560-2-2405.CSV. With request
                                        ' 2012-06-01 stored, the month part is 2405.
                                        shown = .Txt_Path.Text
                                        ' Choosing chosen\OTHER.CSV moves only the folder. The
                                        ' name is kept, and the first message says it can't be
                                        ' changed.
                                        .Cmd_Reference.PerformClick()
                                        shown &= "," & .Txt_Path.Text
                                        .Cmd_Reg.PerformClick()
                                        ' With every total set to 0, the second export writes
                                        ' nothing and reports 該当データがありません.
                                        Db.Exec("UPDATE T_データ SET total = 0")
                                        .Cmd_Reg.PerformClick()
                                        .Cmd_End.PerformClick()
                                    End With
                                End Sub),
            New Action(Of Form)(Sub(dialog)
                                    ' The save dialog: another folder and another name, then 保存.
                                    Dim sfd As Object = CType(Application.OpenForms.OfType(Of Frm_Csv).First(), Frm_Csv).sfd
                                    ' The dialog's non-public instance fields are read by name
                                    ' through reflection, so the test can type a file name and
                                    ' press save with no user.
                                    Dim field = Function(name As String) GetType(FileDialog).GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(sfd)
                                    CType(field("fileNameComboBox"), Control).Text = IO.Path.Combine(chosen, "OTHER.CSV")
                                    CType(field("openSaveButton"), Button).PerformClick()
                                End Sub),
            MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.Ok)
        robot.Run(Sub() Application.Run(New Frm_Menu))
        Assert.Equal(folder & "\4611234560-2-2405.CSV," & chosen & "\4611234560-2-2405.CSV", shown)
        Assert.Equal({"ＣＳＶファイル名(4611234560-2-2405.CSV)は変更できません。", "ＣＳＶ出力終了しました。" & vbCr, "該当データがありません。"}, robot.Messages)
        ' There is one detail only, because the second claim in ReportTests.Claims has total 0.
        ' Dates are written as era code, year and month, so 1980-04-01 becomes 3550401.
        Assert.Equal({"1,42405,4611234560,2,1,""テスト医院""",
                      "2,4611234560,11,42405,6,2,000012345,""山田花子"",3550401,1,06123456,2,3,,1234,3700,42405,12,"},
                     IO.File.ReadAllLines(IO.Path.Combine(chosen, "4611234560-2-2405.CSV")))
        ' The folder picked in the dialog is written back to T_設定.path.
        Assert.Equal({chosen}, Db.Rows("SELECT path FROM T_設定"))
    End Sub

    <Fact>
    Public Sub ReiwaMonthsCarryTheirEraCode()
        Dim folder As String = Db.PathOf("csv3")
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        IO.Directory.CreateDirectory(folder)
        ' Every date moves to 2020-06. Claim 1 becomes 2019-04-01, and claim 2 becomes 2020-05-01
        ' with total 10 and payment 30, so both claims are written.
        Db.Fresh(Db.Settings.Replace("2012-06-01", "2020-06-01") & "UPDATE T_設定 SET path = '" & folder & "';" &
                 ReportTests.Claims.Replace("2012-06-01", "2020-06-01").Replace("2012-05-01 00:00:00', 1,", "2019-04-01 00:00:00', 1,").Replace("'2012-05-01 00:00:00', 2, 0, 0", "'2020-05-01 00:00:00', 2, 10, 30"))
        Dim robot As New Robot(
            Db.Menu(Function(menu) menu.Cmd_Csv),
            New Action(Of Form)(Sub(form)
                                    CType(form, Frm_Csv).Cmd_Reg.PerformClick()
                                    CType(form, Frm_Csv).Cmd_End.PerformClick()
                                End Sub),
            MsgBoxResult.Ok)
        robot.Run(Sub() Application.Run(New Frm_Menu))
        ' The header count is now 2. Claim 2's 2020-05-01 is written as 50205 and claim 1's
        ' 2019-04-01 as 43104, each with its own era code, and the file name ends in 0205.
        Assert.Equal({"1,50205,4611234560,2,2,""テスト医院""",
                      "2,4611234560,11,50205,6,2,000012345,""山田花子"",3550401,1,06123456,2,3,,1234,3700,43104,12,",
                      "2,4611234560,11,50205,6,2,000012345,""山田花子"",3550401,1,06123456,2,3,,10,30,50205,,"},
                     IO.File.ReadAllLines(IO.Path.Combine(folder, "4611234560-2-0205.CSV")))
    End Sub
End Class
