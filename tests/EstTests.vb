Imports Xunit

''' <summary>Job 3: 初期設定 from the menu.</summary>
Public Class EstTests
    ''' <summary>
    ''' Colors are compared by ARGB, so a named color and an equal unnamed one still match.
    ''' </summary>
    Private Shared Function IsRed(ByVal control As Control) As Boolean
        Return control.BackColor.ToArgb() = Color.Red.ToArgb()
    End Function

    <Fact>
    Public Sub SettingsAreCheckedSavedAndShownAgain()
        ' No settings are stored, and one claim exists so the test can see what a change of
        ' institution number does to claims.
        Db.Fresh("INSERT INTO T_データ (code, recipient, eda) VALUES ('6', '000000001', 1);")
        Dim lists As String = Nothing, layout As String = Nothing, red As Boolean, lookup As String = Nothing
        Dim kept As Integer, reopened As String = Nothing
        ' Two Oks answer messages that come before the menu's script. The menu then opens Frm_Est
        ' twice, the second time to read back what was saved.
        Dim robot As New Robot(MsgBoxResult.Ok, MsgBoxResult.Ok,
            New Action(Of Form)(Sub(menu)
                                    CType(menu, Frm_Menu).Cmd_Est.PerformClick()
                                    CType(menu, Frm_Menu).Cmd_Est.PerformClick()
                                    CType(menu, Frm_Menu).Cmd_End.PerformClick()
                                End Sub),
            New Action(Of Form)(Sub(form)
                                    With CType(form, Frm_Est)
                                        ' Type has 2 choices, insurance 3, hospitalization 2, and
                                        ' the treatment list 9.
                                        lists = .Cbo_Type.Items.Count & "," & .Cbo_Insurance.Items.Count & "," & .Cbo_Hospitalization.Items.Count & "," & .Lst_Treatment.Items.Count
                                        ' Type index 1 disables the prefecture part and enables
                                        ' the branch part. Index 0 reverses this and fills the
                                        ' prefecture with 46.
                                        .Cbo_Type.SelectedIndex = 1
                                        layout = .Txt_No_Pref.Enabled & "," & .Txt_No_Eda.Enabled & ","
                                        .Cbo_Type.SelectedIndex = 0
                                        layout &= .Txt_No_Pref.Enabled & "," & .Txt_No_Eda.Enabled & "," & .Txt_No_Pref.Text
                                        ' With nothing entered, Txt_No_Mark and Txt_Name turn red,
                                        ' while the prefecture, already filled, does not.
                                        .Cmd_Reg.PerformClick()
                                        red = IsRed(.Txt_No_Mark) AndAlso IsRed(.Txt_Name) AndAlso Not IsRed(.Txt_No_Pref)
                                        .Txt_No_Mark.Text = "1"
                                        .Txt_No.Text = "1234567"
                                        ' Half-width katakana in the name is refused when focus
                                        ' leaves, with the 全角 message.
                                        Keyboard.Type(.Txt_Name, "ﾃｽﾄ")
                                        .Cbo_Insurance.Focus()
                                        Keyboard.Type(.Txt_Name, "テスト医院")
                                        .Cbo_Insurance.SelectedIndex = 0
                                        .Cbo_Hospitalization.SelectedIndex = 1
                                        ' Code 99 names nothing. Code 1 still lists all nine
                                        ' entries with no name, and 11 narrows the list to one and
                                        ' names 小児科.
                                        Keyboard.Type(.Txt_Treatment, "99")
                                        lookup = .Lbl_TreatmentName.Text & "|"
                                        .Txt_Treatment.Text = "1"
                                        lookup &= .Lst_Treatment.Items.Count & "," & .Lbl_TreatmentName.Text & ","
                                        .Txt_Treatment.Text = "11"
                                        lookup &= .Lst_Treatment.Items.Count & "," & .Lbl_TreatmentName.Text
                                        ' Number 1234567 draws 機関番号が間違っています, answered No.
                                        .Cmd_Reg.PerformClick()
                                        .Txt_No.Text = "1234560"
                                        ' With the corrected number, the notice that the number
                                        ' changed is answered No, and the stored claim stays, as
                                        ' kept = 1 shows.
                                        .Cmd_Reg.PerformClick()
                                        kept = Db.Rows("SELECT * FROM T_データ").Count
                                        ' This press is answered Yes, then Ok. Afterwards the
                                        ' claims table is empty and the settings are saved.
                                        .Cmd_Reg.PerformClick()
                                    End With
                                End Sub),
            MsgBoxResult.Ok, MsgBoxResult.Ok, MsgBoxResult.No, MsgBoxResult.No, MsgBoxResult.Yes, MsgBoxResult.Ok,
            New Action(Of Form)(Sub(form)
                                    With CType(form, Frm_Est)
                                        reopened = String.Join(",", .Cbo_Type.Text, .Txt_No_Pref.Text, .Txt_No_Mark.Text, .Txt_No.Text, .Txt_Name.Text, .Cbo_Insurance.Text, .Cbo_Hospitalization.Text, .Txt_Treatment.Text, .Lbl_TreatmentName.Text)
                                        .Cmd_End.PerformClick()
                                    End With
                                End Sub))
        robot.Run(Sub() Application.Run(New Frm_Menu))
        Assert.Equal("2,3,2,9", lists)
        Assert.Equal("False,True,True,False,46", layout)
        Assert.True(red)
        Assert.Equal("[ERR01]点数区分は必ず入力してください。　" & vbCrLf & "[ERR01]機関番号は必ず入力してください。　" & vbCrLf &
                     "[ERR01]名称は必ず入力してください。　" & vbCrLf & "[ERR01]保険種別は必ず入力してください。　" & vbCrLf, robot.Messages(2))
        Assert.Equal("機関名は全角で入力してください" & vbCr, robot.Messages(3))
        Assert.Equal("|9,,1,小児科", lookup)
        Assert.StartsWith("機関番号が間違っています。", robot.Messages(4))
        Assert.StartsWith("機関番号が変更されたので", robot.Messages(5))
        Assert.Equal(1, kept)
        Assert.Equal("登録が完了しました。" & vbCr, robot.Messages(7))
        Assert.Empty(Db.Rows("SELECT * FROM T_データ"))
        ' Combo index 0 is stored as 1 and index 1 as 2, as type 1, insurance 1 and
        ' hospitalization 2 show. Eda stays empty for type 1.
        Assert.Equal({"1|46|1|1234560||テスト医院|1|2|11"}, Db.Rows("SELECT type, kencd, tencd, no, eda, name, insurance, hospitalization, treatment FROM T_設定"))
        ' On reopening, the stored codes come back as their combo texts, and treatment 11 is named
        ' 小児科 again.
        Assert.Equal("1:医療機関,46,1,1234560,テスト医院,1:社保,2:外来,11,小児科", reopened)
    End Sub
End Class
