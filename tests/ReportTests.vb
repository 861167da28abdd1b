Imports Xunit

''' <summary>Job 9: 一覧表 from the menu.</summary>
Public Class ReportTests
    ''' <summary>
    ''' Seeds one T_基本 row and three T_データ rows for the same recipient. Two rows share the 2012-05
    ''' month, and the second of those has zero points. The third row is a month earlier. Only the
    ''' 1,234 / 3,700 row appears in the expected list.
    ''' </summary>
    Public Const Claims As String =
        "INSERT INTO T_基本 VALUES ('6', '000012345', '山田花子', '1980-04-01 00:00:00', 1, '06123456', 3, NULL, NULL);" &
        "INSERT INTO T_データ VALUES ('6', '000012345', '2012-05-01 00:00:00', 1, 1234, 3700, '2012-06-01 00:00:00', 1, '06123456', 2, 3, 11, '12', NULL);" &
        "INSERT INTO T_データ VALUES ('6', '000012345', '2012-05-01 00:00:00', 2, 0, 0, '2012-06-01 00:00:00', 1, '06123456', 2, 3, 11, NULL, NULL);" &
        "INSERT INTO T_データ VALUES ('6', '000012345', '2012-04-01 00:00:00', 1, 500, 1500, '2012-05-01 00:00:00', 1, '06123456', 2, 3, 11, NULL, NULL);"

    <Fact>
    Public Sub ListOfTheBillingMonthIsPreviewed()
        Db.Fresh(Db.Settings & Claims)
        Dim preview As String = Nothing
        ' Robot gives each window only to a step of its kind. The first Action takes the menu, the
        ' second Action takes the preview window, and Ok answers the one message box.
        Dim robot As New Robot(
            New Action(Of Form)(Sub(menu)
                                    CType(menu, Frm_Menu).Cmd_Report.PerformClick()
                                    ' With every data row gone, the second report click finds
                                    ' nothing and raises the message checked at the end.
                                    Db.Exec("DELETE FROM T_データ")
                                    CType(menu, Frm_Menu).Cmd_Report.PerformClick()
                                    CType(menu, Frm_Menu).Cmd_End.PerformClick()
                                End Sub),
            New Action(Of Form)(Sub(form)
                                    ' The viewer text is read before Close, because after Close
                                    ' the form is gone.
                                    preview = CType(form, ActiveReports.Application.frm_Preview).Viewer1.Text
                                    form.Close()
                                End Sub),
            MsgBoxResult.Ok)
        robot.Run(Sub() Application.Run(New Frm_Menu))
        ' The print date uses the same era format as the header, so the header line can be
        ' compared exactly.
        Dim today As String = Microsoft.VisualBasic.Compatibility.VB6.Format(Now, "gee年MM月dd日")
        ' Splitting on CRLF gives five lines: page mark, title with billing month and print date,
        ' column heads, the single claim row, and the total count.
        Assert.Equal({"- 1 -",
                      "ひとり親家庭等医療費　請求一覧表 H24年06月 " & today & " 1 頁",
                      "NO 氏名 生年月日 市町村 受給者番号 保険 保険者番号 入外 割合 合計点数 自己負担額 実診療 年月 診療科　公費1　公費2",
                      "1 山田花子 S55.04.01 伊佐市 000012345 社保 06123456 外来 3割 1,234 \3,700 H24.05 小児科 12 ",
                      "総件数 1 件"}, preview.Split({vbCrLf}, StringSplitOptions.None))
        Assert.Equal({"該当データがありません。"}, robot.Messages)
    End Sub
End Class
