' Event handlers for the form's numeric entry fields. Each field filters keystrokes to digits,
' selects its whole text on entry, moves focus onward once it reaches a fixed length, and
' reformats its value on leave. Focus passes from Txt_PublicPay1 to Txt_PublicPay2 to Cmd_Reg,
' from Txt_Rate to Txt_Total to Txt_Payment, and from Txt_Recipient to Cbo_Diagonosis. Txt_Rate
' looks up T_割合 by code prefix into Lst_Rate. Txt_Recipient checks a check digit and, once all key
' fields are filled, calls lofncKeyLock, then lofncEnableChange, then lofncSearchData.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Frm_Entry
    Inherits System.Windows.Forms.Form
    '********************************************************************************
    '*　派生へ移行時は、キー操作をしないので論理ロックをかける。：loKeyLock
    '*　診療日情報の取得状況　判断フラグ：loDay
    '********************************************************************************

#Region "Windows フォーム デザイナーで必要です。"
#End Region

    Private Sub Txt_Payment_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Payment.Leave
        ' Adds thousands separators, so "1234567" becomes "1,234,567".
        Txt_Payment.Text = VB6.Format(Txt_Payment.Text, "#,###,###,###,###")
    End Sub

    Private Sub Txt_PublicPay1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_PublicPay1.TextChanged
        ' Two digits complete the field, so focus moves on without Tab.
        If VB.Len(Txt_PublicPay1.Text) = 2 Then
            Txt_PublicPay2.Focus()
        End If
    End Sub

    Private Sub Txt_PublicPay1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_PublicPay1.Enter
        ' With the whole value selected, the first keystroke replaces the old value.
        Txt_PublicPay1.SelectionStart = 0
        Txt_PublicPay1.SelectionLength = VB.Len(Txt_PublicPay1.Text)
    End Sub

    Private Sub Txt_PublicPay1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_PublicPay1.KeyPress
        ' Backspace passes through, Return is swallowed, and any non-digit is swallowed. Setting
        ' the code to 0 and Handled to True discards the key.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Back Then
        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        Else
            If Not Chr(KeyAscii) Like "[0-9]" Then
                KeyAscii = 0
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt_PublicPay1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_PublicPay1.Leave
        ' Pads a single digit, so "5" becomes "05". The TextChanged this raises sees length 2 and
        ' calls Txt_PublicPay2.Focus().
        If VB.Len(Txt_PublicPay1.Text) = 1 Then
            Txt_PublicPay1.Text = VB6.Format(Txt_PublicPay1.Text, "00")
        End If
    End Sub

    Private Sub Txt_PublicPay2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_PublicPay2.TextChanged
        If VB.Len(Txt_PublicPay2.Text) = 2 Then
            ' A full second field moves focus to the register button.
            Cmd_Reg.Focus()
        End If
    End Sub

    Private Sub Txt_PublicPay2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_PublicPay2.Enter
        Txt_PublicPay2.SelectionStart = 0
        Txt_PublicPay2.SelectionLength = VB.Len(Txt_PublicPay2.Text)
    End Sub

    Private Sub Txt_PublicPay2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_PublicPay2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Back Then
        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        Else
            If Not Chr(KeyAscii) Like "[0-9]" Then
                KeyAscii = 0
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt_PublicPay2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_PublicPay2.Leave
        If VB.Len(Txt_PublicPay2.Text) = 1 Then
            ' As with the first field, the padded value fires TextChanged, which focuses Cmd_Reg.
            Txt_PublicPay2.Text = VB6.Format(Txt_PublicPay2.Text, "00")
        End If
    End Sub

    Private Sub Txt_Rate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Rate.TextChanged
        ' Clearing the label first means it only shows a name when the current text resolves to
        ' exactly one row.
        Lbl_RateName.Text = ""

        Dim strWork As String = Txt_Rate.Text

        ' Empties the list so it holds only the rows for the current prefix.
        Do Until Lst_Rate.Items.Count = 0
            Lst_Rate.Items.RemoveAt(0)
        Loop
        ' Prefix match on code with single quotes doubled, so "1" lists every code starting with
        ' "1", and a quote in the text cannot end the literal.
        Dim stQuery As String = "SELECT * FROM T_割合 Where (T_割合.code) Like '" & Replace(strWork, "'", "''") & "*'"

        ' When lofncSetCombo returns False nothing else is done. Items are split at the first
        ' colon, so "3:name" puts "name" in the label and "3" back in the box. That assignment
        ' re-enters this handler.
        If Not lofncSetCombo(stQuery, Lst_Rate) Then
        ElseIf Lst_Rate.Items.Count = 1 Then
            Lbl_RateName.Text = VB.Mid(VB6.GetItemString(Lst_Rate, 0), InStr(VB6.GetItemString(Lst_Rate, 0), ":") + 1)
            Txt_Rate.Text = VB.Left(VB6.GetItemString(Lst_Rate, 0), InStr(VB6.GetItemString(Lst_Rate, 0), ":") - 1)
        End If

        ' One character completes the rate code, so focus moves to Txt_Total.
        If VB.Len(Txt_Rate.Text) = 1 Then
            Txt_Total.Focus()
        End If
    End Sub

    Private Sub Txt_Rate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Rate.Enter
        Txt_Rate.SelectionStart = 0
        Txt_Rate.SelectionLength = VB.Len(Txt_Rate.Text)
    End Sub

    Private Sub Txt_Rate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Rate.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Back Then
        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        Else
            If Not Chr(KeyAscii) Like "[0-9]" Then
                KeyAscii = 0
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt_Rate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Rate.Leave
        ' Takes the name of the first list item even when several codes matched. A code that
        ' resolves to no name is then cleared.
        If Txt_Rate.Text <> "" And Lst_Rate.Items.Count > 0 Then
            Lbl_RateName.Text = Mid(VB6.GetItemString(Lst_Rate, 0), InStr(VB6.GetItemString(Lst_Rate, 0), ":") + 1)
        End If
        If Lbl_RateName.Text = "" Then
            Txt_Rate.Text = ""
        End If
    End Sub

    Private Sub Txt_Recipient_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Recipient.TextChanged
        ' Nine digits complete the recipient number.
        If VB.Len(Txt_Recipient.Text) = 9 Then
            Cbo_Diagonosis.Focus()
        End If
    End Sub

    Private Sub Txt_Recipient_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Recipient.Enter
        ' While the form is key-locked, the text is not selected.
        If loKeyLock = True Then Exit Sub

        Txt_Recipient.SelectionStart = 0
        Txt_Recipient.SelectionLength = VB.Len(Txt_Recipient.Text)
    End Sub

    Private Sub Txt_Recipient_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Recipient.KeyPress
        ' Unlike the other fields, Return is not swallowed here, so it passes through like
        ' Backspace.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = System.Windows.Forms.Keys.Back Then
        Else
            If Not Chr(KeyAscii) Like "[0-9]" Then
                KeyAscii = 0
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt_Recipient_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Recipient.Leave
        Dim stMsg As String
        Dim stWork As String
        Dim stStatas As String

        ' Skips validation and search while the key lock is set.
        If loKeyLock = True Then Exit Sub

        ' Pads to nine digits, so "12345" becomes "000012345".
        Txt_Recipient.Text = VB6.Format(Txt_Recipient.Text, "000000000")

        If Trim(Txt_Recipient.Text) <> "" Then
            ' Builds the check input from the two-digit city code, "1", and the first eight
            ' recipient digits. For example, city "7" and recipient "123456789" give
            ' "07112345678", whose result is compared with the last digit "9".
            stWork = VB6.Format(Txt_City.Text, "00") & "1" & VB.Left(Trim(Txt_Recipient.Text), 8)

            If lofncCheckDigit(stWork) <> VB.Right(Trim(Txt_Recipient.Text), 1) Then
                stMsg = ""
                stMsg = stMsg & "受給者番号は正しいですか？" & vbCr
                stMsg = stMsg & "処理を継続しますか？" & vbCr

                ' The MsgBox result is stored as a string and compared with CStr(vbNo). No returns
                ' focus and stops here; Yes carries on despite the mismatch.
                stStatas = MsgBox(stMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "入力チェック")
                If stStatas = CStr(vbNo) Then
                    Txt_Recipient.Focus()
                    Exit Sub
                End If
            End If

        End If

        ' The search needs city, recipient, diagnosis, year and month all non-blank, and loDay
        ' False.
        If VB.Trim(Txt_City.Text) = "" Or VB.Trim(Txt_Recipient.Text) = "" Or VB.Trim(Cbo_Diagonosis.Text) = "" Or VB.Trim(Txt_Diagonosis_Y.Text) = "" Or VB.Trim(Txt_Diagonosis_M.Text) = "" Or loDay = True Then
            Exit Sub
        End If

        ' Runs in order: lock keys, change enablement, then search. Each step stops the rest when
        ' it returns False.
        If Not lofncKeyLock(True, &H8000000F) Then Exit Sub
        If Not lofncEnableChange(True, &H80000005) Then Exit Sub
        If lofncSearchData() = False Then Exit Sub
    End Sub

    Private Sub Txt_Total_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Total.TextChanged
        ' Ten characters fill the total, so focus moves to Txt_Payment.
        If VB.Len(Txt_Total.Text) = 10 Then
            Txt_Payment.Focus()
        End If
    End Sub

    Private Sub Txt_Total_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Total.Enter
        Txt_Total.SelectionStart = 0
        Txt_Total.SelectionLength = VB.Len(Txt_Total.Text)
    End Sub

    Private Sub Txt_Total_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Total.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim lnCnt As Short

        If KeyAscii = System.Windows.Forms.Keys.Back Then
        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        Else
            If Not Chr(KeyAscii) Like "[0-9]" Then
                KeyAscii = 0
            End If

            ' A 10-character value without commas rejects further digits. Comma-formatted text
            ' from Leave is not capped by this check. Backspace and Return skip this branch.
            lnCnt = InStr(Txt_Total.Text, ",")
            If VB.Len(Txt_Total.Text) = 10 And lnCnt = 0 Then
                KeyAscii = 0
            End If

        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt_Total_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Total.Leave
        ' Uses the same thousands formatting as Txt_Payment.
        Txt_Total.Text = VB6.Format(Txt_Total.Text, "#,###,###,###,###")
    End Sub

End Class
