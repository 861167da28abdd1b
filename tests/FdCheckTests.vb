Imports Xunit

''' <summary>Job 8: ＦＤチェック from the menu, on the folder a: that stands for drive A:.</summary>
Public Class FdCheckTests
    ''' <summary>
    ''' The header and detail are those the CSV export writes for billing month 2405.
    ''' </summary>
    Private Const Header As String = "1,42405,4611234560,2,1,""テスト医院"""
    Private Const Detail As String = "2,4611234560,11,42405,6,2,000012345,""山田花子"",3550401,1,06123456,2,3,,1234,3700,42405,12,"

    <Fact>
    Public Sub FloppyCsvIsCheckedIntoTheErrorList()
        Db.Fresh(Db.Settings)
        ' The folder a: under the current directory stands for drive A:. It is removed so that the
        ' first check finds no file.
        Dim drive As String = IO.Path.Combine(Environment.CurrentDirectory, "a:")
        If IO.Directory.Exists(drive) Then IO.Directory.Delete(drive, True)
        Dim csv As String = IO.Path.Combine(drive, "4611234560-2-2405.CSV")
        ' The error list is written into the program folder and named after the checked CSV file.
        Dim errorList As String = Db.PathOf("4611234560-2-2405.CSV_Error.txt")
        IO.File.Delete(errorList)
        Dim robot As New Robot(
            New Action(Of Form)(Sub(menu)
                                    ' With no file present, the message names the file expected
                                    ' for the current month.
                                    CType(menu, Frm_Menu).Cmd_fdChk.PerformClick()
                                    IO.Directory.CreateDirectory(drive)
                                    ' A clean header and detail pass with no errors.
                                    IO.File.WriteAllLines(csv, {Header, Detail})
                                    CType(menu, Frm_Menu).Cmd_fdChk.PerformClick()
                                    ' The five faulty lines are a three-field header, a wrong
                                    ' institution number, month 42407 before the city code, a
                                    ' blank birth date, and a line with both a wrong number and
                                    ' total 12a4.
                                    IO.File.WriteAllLines(csv, {"1,42405,4611234560", Detail.Replace("2,4611234560,", "2,4611234567,"), Detail.Replace(",42405,6,", ",42407,6,"), Detail.Replace(",3550401,", ",,"), Detail.Replace("2,4611234560,", "2,4611234567,").Replace(",1234,", ",12a4,")})
                                    CType(menu, Frm_Menu).Cmd_fdChk.PerformClick()
                                    ' A 令和 request month with a claim of 平成31年4月, and a header with a blank count.
                                    Db.Exec("UPDATE T_設定 SET request = '2020-06-01 00:00:00'")
                                    ' The header and details move to 50205 with a blank count, and
                                    ' one detail's last month becomes 43104. This file is reported
                                    ' clean.
                                    IO.File.WriteAllLines(IO.Path.Combine(drive, "4611234560-2-0205.CSV"), {Header.Replace("42405", "50205").Replace(",1,", ",,"), Detail.Replace("42405", "50205"), Detail.Replace("42405", "50205").Replace(",50205,12,", ",43104,12,")})
                                    CType(menu, Frm_Menu).Cmd_fdChk.PerformClick()
                                    CType(menu, Frm_Menu).Cmd_End.PerformClick()
                                End Sub),
            MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.Ok)
        robot.Run(Sub() Application.Run(New Frm_Menu))
        Assert.Equal({"ＣＳＶファイルが登録されていないか、名称が正しくありません。" & vbCr & "当月のＣＳＶファイル名 = [ 4611234560-2-2405.CSV ]",
                      "ＦＤデータにエラーはありませんでした。", "ＦＤデータにエラーがあります。" & vbCr & "内容を確認して下さい。", "ＦＤデータにエラーはありませんでした。"}, robot.Messages.Where(Function(m, i) i Mod 2 = 1))
        Dim lines As String() = IO.File.ReadAllLines(errorList)
        Assert.Equal("ひとり親家庭等医療　ＦＤデータ確認リスト", lines(0))
        Assert.Equal(10, lines.Length)
        Assert.StartsWith("4611234560-2-2405.CSV /エラー/ヘッダーの項目数が不足です", lines(3))
        Assert.StartsWith("4611234560-2-2405.CSV /ﾜｰﾆﾝｸﾞ/★★★医療機関番号の番号不正", lines(4))
        Assert.StartsWith("4611234560-2-2405.CSV /エラー/診療年月が未来年月", lines(5))
        Assert.StartsWith("4611234560-2-2405.CSV /エラー/診療年月が当月でない", lines(6))
        Assert.StartsWith("4611234560-2-2405.CSV /エラー/生年月日が数値ではない", lines(7))
        ' The name is padded with full-width spaces, and the blank birth date shows as spaces.
        Assert.Contains("|山田花子　　　　　　|         | 1 |", lines(7))
        Assert.StartsWith("4611234560-2-2405.CSV /ﾜｰﾆﾝｸﾞ/★★★医療機関番号の番号不正", lines(8))
        ' The bad total is right-aligned in its column.
        Assert.Contains("|       12a4 |", lines(8))
        Assert.StartsWith("4611234560-2-2405.CSV /エラー/合計点数が数値ではない", lines(9))
    End Sub
End Class
