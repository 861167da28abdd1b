Imports Xunit

''' <summary>Job 4: 請求月 from the menu.</summary>
Public Class DemandTests
    Private Shared Function Demand(ByVal form As Form) As Frm_Demand
        Return CType(form, Frm_Demand)
    End Function

    <Fact>
    Public Sub BillingMonthIsCheckedStoredAndOldClaimsDeleted()
        ' No billing month is stored. Claim 000000001 has request 2012-05-01, and claim 000000002
        ' has request 2012-06-01.
        Db.Fresh(Db.Settings.Replace("request = '2012-06-01 00:00:00'", "request = NULL") &
                 "INSERT INTO T_データ (code, recipient, diagnosis, eda, request) VALUES ('6', '000000001', '2012-04-01 00:00:00', 1, '2012-05-01 00:00:00'), ('6', '000000002', '2012-05-01 00:00:00', 1, '2012-06-01 00:00:00');")
        Dim shown As String = Nothing, red As Boolean, afterNo As List(Of String) = Nothing
        ' The leading Ok answers a message that comes before the menu's job while no month is
        ' stored; robot2 later expects no message at all.
        Dim robot As New Robot(MsgBoxResult.Ok,
            Db.Menu(Function(menu) menu.Cmd_Demand),
            New Action(Of Form)(Sub(form)
                                    With Demand(form)
                                        ' With nothing stored, the combo shows its first era,
                                        ' 1:明治, and the year and month are blank.
                                        shown = .Cbo_Demand.Text & .Txt_Year.Text & .Txt_Month.Text
                                        ' Month 13 with a blank year fails both checks, and both
                                        ' boxes turn red.
                                        .Txt_Month.Text = "13"
                                        .Cmd_Reg.PerformClick()
                                        ' Colors are compared by ARGB because Color equality also
                                        ' compares names.
                                        red = .Txt_Year.BackColor.ToArgb() = Color.Red.ToArgb() AndAlso .Txt_Month.BackColor.ToArgb() = Color.Red.ToArgb()
                                        ' Index 3 is 4:平成, and 24/04 is refused by the lower
                                        ' limit.
                                        .Cbo_Demand.SelectedIndex = 3
                                        .Txt_Year.Text = "24"
                                        .Txt_Month.Text = "04"
                                        .Cmd_Reg.PerformClick()
                                        ' 24/06 passes. The first question is answered Yes and the
                                        ' second No, which leaves request NULL.
                                        .Txt_Month.Text = "06"
                                        .Cmd_Reg.PerformClick()
                                        afterNo = Db.Rows("SELECT request FROM T_設定")
                                        ' Answered Yes twice, the month is stored and claim
                                        ' 000000001 is removed, so only the claim with request
                                        ' 2012-06-01 remains.
                                        .Cmd_Reg.PerformClick()
                                        .Cmd_End.PerformClick()
                                    End With
                                End Sub),
            MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.Yes, MsgBoxResult.No, MsgBoxResult.Yes, MsgBoxResult.Yes, MsgBoxResult.Ok)
        robot.Run(Sub() Application.Run(New Frm_Menu))
        Assert.Equal("1:明治", shown)
        Assert.True(red)
        Assert.Equal({"[ERR01]年は必ず入力してください。　" & vbCrLf & "[ERR02]月の入力に誤りがあります。　" & vbCrLf,
                      "請求月が、平成24年4月以前のものは入力できません。　" & vbCr}, robot.Messages.Skip(1).Take(2))
        Assert.Equal({""}, afterNo)
        Assert.Equal("登録が完了しました。", robot.Messages.Last())
        Assert.Equal({"2012-06-01 00:00:00"}, Db.Rows("SELECT request FROM T_設定"))
        Assert.Equal({"000000002"}, Db.Rows("SELECT recipient FROM T_データ"))

        ' The stored month shows again as era, year and month, and the menu no longer warns.
        lofncConnectDB()
        Dim robot2 As New Robot(
            Db.Menu(Function(menu) menu.Cmd_Demand),
            New Action(Of Form)(Sub(form)
                                    shown = Demand(form).Cbo_Demand.Text & Demand(form).Txt_Year.Text & Demand(form).Txt_Month.Text
                                    form.Close()
                                End Sub))
        robot2.Run(Sub() Application.Run(New Frm_Menu))
        ' The stored 2012-06-01 reads back as era 4:平成, year 24 and month 06.
        Assert.Equal("4:平成2406", shown)
        Assert.Empty(robot2.Messages)
    End Sub
End Class
