Imports Xunit

''' <summary>Job 5: 入力 from the menu.</summary>
Public Class EntryTests
    ''' <summary>The keys of a claim: 市町村 6, a recipient, 平成 year and month; leaving the month locks them.</summary>
    Friend Shared Sub Keys(ByVal entry As Frm_Entry, ByVal recipient As String, ByVal year As String, ByVal month As String)
        Type(entry.Txt_City, "6")
        Type(entry.Txt_Recipient, recipient)
        ' Focusing the combo leaves Txt_Recipient as a user would, before the era is chosen.
        entry.Cbo_Diagonosis.Focus()
        entry.Cbo_Diagonosis.SelectedIndex = 3
        Type(entry.Txt_Diagonosis_Y, year)
        Type(entry.Txt_Diagonosis_M, month)
        ' Moving focus off the month runs the month checks and, on success, locks the keys;
        ' callers rely on this to reach the claim fields.
        entry.Txt_City.Focus()
    End Sub

    <Fact>
    Public Sub ClaimIsCheckedAndRegistered()
        ' Only the settings are stored, with no person or claim, so the first claim is a new
        ' branch 1.
        Db.Fresh(Db.Settings)
        Dim log As New List(Of String)
        Dim robot As New Robot(
            Db.Menu(Function(menu) menu.Cmd_Entry),
            New Action(Of Form)(Sub(form)
                                    Dim entry As Frm_Entry = CType(form, Frm_Entry)
                                    With entry
                                        ' The stored request 2012-06-01 shows as 平成24年06月.
                                        log.Add(.Txt_Request.Text)
                                        Type(.Txt_City, "5")
                                        ' City 5 lists 4 candidates and names none, while city 6
                                        ' is named 伊佐市.
                                        log.Add(.Lst_City.Items.Count & .Lbl_CityName.Text)
                                        Type(.Txt_City, "6")
                                        log.Add(.Lbl_CityName.Text)
                                        Type(.Txt_Recipient, "12345")
                                        ' Leaving 12345 asks whether the recipient number is
                                        ' right, answered No, and the field shows it padded to
                                        ' nine digits as 000012345. 12346 draws no such question.
                                        .Cbo_Diagonosis.Focus()
                                        log.Add(.Txt_Recipient.Text)
                                        Type(.Txt_Recipient, "12346")
                                        ' Diagnosis 24/06 equals the request month and is refused
                                        ' as a future month.
                                        Keys(entry, "12346", "24", "06")
                                        ' 24/03 is refused by the lower limit. After both
                                        ' refusals, Txt_City is still editable and Txt_Name still
                                        ' disabled.
                                        Type(.Txt_Diagonosis_M, "03")
                                        .Txt_City.Focus()
                                        log.Add(.Txt_City.ReadOnly & "," & .Txt_Name.Enabled)
                                        ' 24/05 passes. The keys lock, Txt_Name opens, and
                                        ' insurance 1:社保, hospitalization 2:外来 and treatment 10
                                        ' (内科) are taken from the settings for new branch 1.
                                        Type(.Txt_Diagonosis_M, "05")
                                        .Txt_City.Focus()
                                        log.Add(String.Join(",", .Txt_City.ReadOnly, .Txt_Name.Enabled, .Cbo_Insurance.Text, .Cbo_Hospitalization.Text, .Txt_Treatment.Text, .Lbl_TreatmentName.Text, .Txt_Eda.Text, .Lbl_EditMode.Text, .Lbl_DataAri.Visible))
                                        ' Registering with every claim field blank lists one ERR01
                                        ' line per required field and turns Txt_Name red.
                                        .Cmd_Reg.PerformClick()
                                        log.Add(.Txt_Name.BackColor.ToArgb() = Color.Red.ToArgb())
                                        Type(.Txt_Name, "山田花子")
                                        .Cbo_BD.SelectedIndex = 1
                                        Type(.Txt_BD_Y, "55")
                                        Type(.Txt_BD_M, "04")
                                        Type(.Txt_BD_D, "01")
                                        Type(.Txt_InsuranceNo, "06123459")
                                        Type(.Txt_Rate, "3")
                                        Type(.Txt_Total, "1234")
                                        Type(.Txt_Payment, "4000")
                                        Type(.Txt_PublicPay1, "12")
                                        ' Leaving the last field names rate 3 as 3割 and formats
                                        ' total 1234 as 1,234.
                                        .Cmd_Reg.Focus()
                                        log.Add(.Lbl_RateName.Text & "," & .Txt_Total.Text)
                                        ' Payment 4000 disagrees with the amount from the total
                                        ' points. The difference warning is answered No, and
                                        ' nothing is saved.
                                        .Cmd_Reg.PerformClick()
                                        Type(.Txt_Payment, "3700")
                                        ' 3700 passes without the warning. After 登録完了, the form
                                        ' resets to a blank, unlocked new claim.
                                        .Cmd_Reg.PerformClick()
                                        log.Add(.Lbl_EditMode.Text & "," & .Txt_City.Text & "," & .Txt_City.ReadOnly)
                                        ' Keying the same person and month again finds branch 1,
                                        ' offers 2, shows Lbl_DataAri, enables Cmd_Link and fills
                                        ' the person's fields from T_基本.
                                        Keys(entry, "12346", "24", "05")
                                        log.Add(String.Join(",", .Txt_Eda.Text, .Lbl_DataAri.Visible, .Cmd_Link.Enabled, .Txt_Name.Text, .Cbo_BD.Text, .Txt_BD_Y.Text, .Txt_BD_M.Text, .Txt_BD_D.Text, .Cbo_Insurance.Text, .Txt_InsuranceNo.Text, .Txt_Rate.Text, .Txt_PublicPay1.Text))
                                        ' Cancel, answered Yes, clears the keys and unlocks
                                        ' Txt_City.
                                        .Cmd_Can.PerformClick()
                                        log.Add(.Txt_City.Text & "," & .Txt_City.ReadOnly)
                                        Type(.Txt_City, "6")
                                        Type(.Txt_Recipient, "12346")
                                        .Cbo_Diagonosis.Focus()
                                        .Cbo_Diagonosis.SelectedIndex = 3
                                        ' Keyed month first, then year, each entry draws its own
                                        ' future-month refusal, so the keys stay unlocked.
                                        Type(.Txt_Diagonosis_M, "06")
                                        Type(.Txt_Diagonosis_Y, "24")
                                        log.Add(.Txt_City.ReadOnly)
                                        .Cmd_End.PerformClick()
                                    End With
                                End Sub),
            MsgBoxResult.No, MsgBoxResult.Ok, MsgBoxResult.Ok,
            MsgBoxResult.Yes, MsgBoxResult.Ok,
            MsgBoxResult.Yes, MsgBoxResult.No,
            MsgBoxResult.Yes, MsgBoxResult.Ok,
            MsgBoxResult.Yes, MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.Yes)
        robot.Run(Sub() Application.Run(New Frm_Menu))
        Assert.Equal({"平成24年06月", "4", "伊佐市", "000012345", "False,False",
                      "True,True,1:社保,2:外来,10,内科,1,新規,False", "True", "3割,1,234",
                      "新規,,False",
                      "2,True,True,山田花子,3:昭和,55,04,01,1:社保,06123459,3,12", ",False", "False"}, log)
        Assert.Equal({"受給者番号は正しいですか？" & vbCr & "処理を継続しますか？" & vbCr,
                      "実診療年月に請求月より未来の年月が入力されています。　" & vbCr,
                      "実診療年月が、平成24年3月以前のものは入力できません。　" & vbCr,
                      "データを登録します。" & vbCr & "よろしいですか？" & vbCr,
                      "[ERR01]氏名は必ず入力してください。　" & vbCrLf & "[ERR01]生年月日(年)は必ず入力してください。　" & vbCrLf &
                      "[ERR01]生年月日(月)は必ず入力してください。　" & vbCrLf & "[ERR01]生年月日(日)は必ず入力してください。　" & vbCrLf &
                      "[ERR01]保険者番号は必ず入力してください。　" & vbCrLf & "[ERR01]割合は必ず入力してください。　" & vbCrLf &
                      "[ERR01]合計点数は必ず入力してください。　" & vbCrLf & "[ERR01]自己負担支払額は必ず入力してください。　" & vbCrLf,
                      "データを登録します。" & vbCr & "よろしいですか？" & vbCr,
                      "合計点数より求めた金額と自己負担支払額に差額が発生しています。" & vbCr & "登録してもよろしいですか？" & vbCr,
                      "データを登録します。" & vbCr & "よろしいですか？" & vbCr,
                      "登録が完了しました。" & vbCr,
                      "表示されているデータをキャンセルします。" & vbCr & "よろしいですか？" & vbCr,
                      "実診療年月に請求月より未来の年月が入力されています。　" & vbCr,
                      "実診療年月に請求月より未来の年月が入力されています。　" & vbCr,
                      "終了してもよろしいですか？"}, robot.Messages)
        ' The birth date 昭和55年4月1日 is stored as 1980-04-01, and public pay 12 is kept on the
        ' person.
        Assert.Equal({"6|000012346|山田花子|1980-04-01 00:00:00|1|06123459|3|12|"}, Db.Rows("SELECT * FROM T_基本"))
        ' The claim keeps request 2012-06-01, hospitalization 2, rate 3, treatment 10 and public
        ' pay 12.
        Assert.Equal({"6|000012346|2012-05-01 00:00:00|1|1234|3700|2012-06-01 00:00:00|1|06123459|2|3|10|12|"}, Db.Rows("SELECT * FROM T_データ"))
        ' WK_データ also receives one row for branch 1.
        Assert.Equal({"1|山田花子|06123459|1234|3700"}, Db.Rows("SELECT * FROM WK_データ"))
    End Sub
End Class
