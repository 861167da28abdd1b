Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Frm_Entry
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
#End Region

    ''' <summary>
    ''' Splits the chosen item at its first colon, putting the part after it in the label and the
    ''' part before it in the code box. For an item "12:abc", InStr gives 3, so Mid from 4 yields
    ''' "abc" and Left with length 2 yields "12".
    ''' </summary>
    Private Sub Lst_Treatment_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lst_Treatment.SelectedIndexChanged
        ' A negative index means nothing is selected, so the list is hidden and both fields stay
        ' unchanged.
        If Lst_Treatment.SelectedIndex < 0 Then
            Lst_Treatment.Visible = False
            Exit Sub
        End If
        ' Set before the text boxes are written, so any handler that reads loClick while
        ' Txt_Treatment changes already sees True.
        loClick = True
        Lbl_TreatmentName.Text = VB.Mid(VB6.GetItemString(Lst_Treatment, Lst_Treatment.SelectedIndex), InStr(VB6.GetItemString(Lst_Treatment, Lst_Treatment.SelectedIndex), ":") + 1)
        Txt_Treatment.Text = VB.Left(VB6.GetItemString(Lst_Treatment, Lst_Treatment.SelectedIndex), InStr(VB6.GetItemString(Lst_Treatment, Lst_Treatment.SelectedIndex), ":") - 1)
        ' The list is hidden after every handled change, so a pick acts as a one-shot choice.
        Lst_Treatment.Visible = False
    End Sub

    ''' <summary>
    ''' Selecting the whole value on entry lets the next digit typed replace it rather than append
    ''' to it.
    ''' </summary>
    Private Sub Txt_BD_D_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_BD_D.Enter
        Txt_BD_D.SelectionStart = 0
        Txt_BD_D.SelectionLength = VB.Len(Txt_BD_D.Text)
    End Sub

    ''' <summary>
    ''' Keys.Back and Keys.Return have the same codes as the Backspace and carriage-return
    ''' characters, so they can be compared with KeyAscii directly. Enter is swallowed, digits pass
    ''' and every other character is turned into code 0.
    ''' </summary>
    Private Sub Txt_BD_D_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_BD_D.KeyPress
        Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Back Then

        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        ElseIf Chr(KeyAscii) Like "[0-9]" Then

        Else
            KeyAscii = 0
        End If
        ' A rejected key comes back as Chr(0) with Handled set, so the box never receives it.
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reaching two characters advances focus along the birth-date chain of year, month, day and
    ''' then Cbo_Insurance.
    ''' </summary>
    Private Sub Txt_BD_D_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_BD_D.TextChanged
        If VB.Len(Txt_BD_D.Text) = 2 Then
            Cbo_Insurance.Focus()
        End If
    End Sub

    Private Sub Txt_BD_D_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_BD_D.Leave
        ' Pads a single digit on leaving, so "5" becomes "05". The Boolean from lofncCheckNumeric
        ' is ignored here, unlike in the treatment-month Validating handlers, so focus still moves
        ' on whatever it returns.
        Txt_BD_D.Text = VB6.Format(Txt_BD_D.Text, "00")
        lofncCheckNumeric(Txt_BD_D, "生年月日")
    End Sub

    Private Sub Txt_BD_M_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_BD_M.Enter
        Txt_BD_M.SelectionStart = 0
        Txt_BD_M.SelectionLength = VB.Len(Txt_BD_M.Text)
    End Sub

    Private Sub Txt_BD_M_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_BD_M.KeyPress
        Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Back Then

        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        ElseIf Chr(KeyAscii) Like "[0-9]" Then

        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Moves from month to day once two characters are present. A value pasted or set in code at
    ''' that length also triggers the move.
    ''' </summary>
    Private Sub Txt_BD_M_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_BD_M.TextChanged
        If VB.Len(Txt_BD_M.Text) = 2 Then
            Txt_BD_D.Focus()
        End If
    End Sub

    Private Sub Txt_BD_M_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_BD_M.Leave
        Txt_BD_M.Text = VB6.Format(Txt_BD_M.Text, "00")
        lofncCheckNumeric(Txt_BD_M, "生年月日")
    End Sub

    Private Sub Txt_BD_Y_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_BD_Y.Enter
        Txt_BD_Y.SelectionStart = 0
        Txt_BD_Y.SelectionLength = VB.Len(Txt_BD_Y.Text)
    End Sub

    Private Sub Txt_BD_Y_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_BD_Y.KeyPress
        Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Back Then

        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        ElseIf Chr(KeyAscii) Like "[0-9]" Then

        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Start of the birth-date chain: a two-character year moves focus to the month box.
    ''' </summary>
    Private Sub Txt_BD_Y_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_BD_Y.TextChanged
        If VB.Len(Txt_BD_Y.Text) = 2 Then
            Txt_BD_M.Focus()
        End If
    End Sub

    Private Sub Txt_BD_Y_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_BD_Y.Leave
        Txt_BD_Y.Text = VB6.Format(Txt_BD_Y.Text, "00")
        lofncCheckNumeric(Txt_BD_Y, "生年月日")
    End Sub

    ''' <summary>
    ''' Uses the same digit filter as the birth-date boxes, but the city box has no auto-advance or
    ''' padding in this file. It is one of the fields that must be filled before the treatment-month
    ''' check runs the search.
    ''' </summary>
    Private Sub Txt_City_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_City.KeyPress
        Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Back Then

        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        ElseIf Chr(KeyAscii) Like "[0-9]" Then

        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' While loKeyLock is True, entering the box leaves the caret where it is instead of selecting
    ''' the text.
    ''' </summary>
    Private Sub Txt_Diagonosis_M_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Diagonosis_M.Enter
        If loKeyLock = True Then
            Exit Sub
        End If
        Txt_Diagonosis_M.SelectionStart = 0
        Txt_Diagonosis_M.SelectionLength = VB.Len(Txt_Diagonosis_M.Text)
    End Sub

    ''' <summary>
    ''' Enter is swallowed in KeyPress, so this is how Enter commits the month. The new
    ''' CancelEventArgs is discarded, which means its Cancel result does not keep focus here; the
    ''' error paths move focus to the year box themselves.
    ''' </summary>
    Private Sub Txt_Diagonosis_M_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txt_Diagonosis_M.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call Txt_Diagonosis_M_Validating(Txt_Diagonosis_M, New System.ComponentModel.CancelEventArgs(False))
        End If
    End Sub

    ''' <summary>
    ''' The length test sits in the same branch as the digit test, so with two characters already
    ''' present, any further key other than Backspace or Enter runs validation on those two
    ''' characters before that key is applied or rejected.
    ''' </summary>
    Private Sub Txt_Diagonosis_M_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Diagonosis_M.KeyPress
        Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Back Then
        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        Else
            If Chr(KeyAscii) Like "[0-9]" Then
            Else
                KeyAscii = 0
            End If
            If VB.Len(Txt_Diagonosis_M.Text) = 2 Then
                Call Txt_Diagonosis_M_Validating(Txt_Diagonosis_M, New System.ComponentModel.CancelEventArgs(False))
            End If
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Releasing any key other than Enter clears loDay, so the user must edit before validation can
    ''' run again. Enter's own KeyDown then finds loDay still True and exits early.
    ''' </summary>
    Private Sub Txt_Diagonosis_M_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txt_Diagonosis_M.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode <> System.Windows.Forms.Keys.Enter Then
            loDay = False
        End If
    End Sub

    ''' <summary>
    ''' Pads the month on leaving, so "4" becomes "04" before the value is used elsewhere.
    ''' </summary>
    Private Sub Txt_Diagonosis_M_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Diagonosis_M.Leave
        Txt_Diagonosis_M.Text = VB6.Format(Txt_Diagonosis_M.Text, "00")
    End Sub

    ''' <summary>
    ''' Cancel is copied from the event and written back at EventExitSub on every path. Only the
    ''' checks that set it to True keep focus in the box.
    ''' </summary>
    Private Sub Txt_Diagonosis_M_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Txt_Diagonosis_M.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim StrCheck, Msg, Days, RequestDate As String
        Dim Rtn As String
        Dim DateDef As Short

        ' The checks that follow are skipped entirely while loKeyLock or loDay is set.
        If loKeyLock = True Then GoTo EventExitSub
        If loDay = True Then
            GoTo EventExitSub
        End If

        ' A blank month skips the numeric check. A non-numeric month cancels without a message
        ' from this handler.
        If Trim(Txt_Diagonosis_M.Text) <> "" Then
            If Not lofncCheckNumeric(Txt_Diagonosis_M, "実診療年月") Then
                Cancel = True
                GoTo EventExitSub
            End If
        End If
        ' Days holds the trimmed year text, not a day. If either part is blank, validation stops
        ' without cancelling.
        Days = Trim(Txt_Diagonosis_Y.Text)
        StrCheck = Trim(Txt_Diagonosis_M.Text)
        If Days = "" Or StrCheck = "" Then
            GoTo EventExitSub
        End If
        ' The parse string is Txt_Diagonosis's text followed by the year, "年", the month and "月".
        ' This whole string must pass IsDate, unlike the year handler, which tests only
        ' year/month/01.
        StrCheck = Txt_Diagonosis.Text & Days & "年" & StrCheck & "月"
        If VB.IsDate(StrCheck) = False Then
            Msg = ""
            Msg = Msg & "実診療年月の入力に誤りがあります。　" & vbCr
            MsgBox(Msg, 48, "処理確認")
            ' Moving focus to the year box raises this box's own Validating again; setting loDay
            ' just below makes that second call exit before it shows the message again.
            Txt_Diagonosis_Y.Focus()
            Cancel = True
            loDay = True
            GoTo EventExitSub
        End If
        ' Txt_Request is normalised to yyyy/mm and then moved back one month. For a claim month of
        ' 2015/07, RequestDate becomes "2015/06".
        RequestDate = VB6.Format(Txt_Request.Text, "yyyy/mm")
        RequestDate = VB6.Format(DateAdd(DateInterval.Month, -1, CDate(RequestDate)), "yyyy/mm")

        ' Both sides are zero-padded yyyy/mm strings, so string order matches date order. With
        ' RequestDate at "2015/06", a treatment month of "2015/07" counts as future and is
        ' rejected.
        If VB6.Format(StrCheck, "yyyy/mm") > RequestDate Then
            Msg = ""
            Msg = Msg & "実診療年月に請求月より未来の年月が入力されています。　" & vbCr
            MsgBox(Msg, 48, "処理確認")
            Cancel = True
            loDay = True
            Txt_Diagonosis_Y.Focus()
            GoTo EventExitSub
        End If
        ' The lower bound formats to "2012/04", so any month before it, such as "2012/03", is
        ' refused outright with no option to override.
        If VB6.Format(StrCheck, "yyyy/mm") < VB6.Format("2012/4", "yyyy/mm") Then
            Msg = ""
            Msg = Msg & "実診療年月が、平成24年3月以前のものは入力できません。　" & vbCr
            MsgBox(Msg, 48, "処理確認")
            Cancel = True
            loDay = True
            Txt_Diagonosis_Y.Focus()
            GoTo EventExitSub
        End If

        ' Months from the treatment month to RequestDate. For 2012/05 against 2015/06 (a claim
        ' month of 2015/07) that is 37, which asks for Yes/No before going on.
        DateDef = DateDiff(DateInterval.Month, CDate(StrCheck), CDate(RequestDate))
        ' Style 48 + 4 shows the exclamation icon with Yes and No buttons. Yes lets the input
        ' through to the search, and No cancels and returns to the year box.
        If DateDef >= 37 Then
            Msg = ""
            Msg = Msg & "請求月より37ヶ月以上過去の年月が入力されていますが、" & vbCr
            Msg = Msg & "登録してもよろしいですか？" & vbCr
            Rtn = MsgBox(Msg, 48 + 4, "入力チェック")
            If Rtn = vbNo Then
                Cancel = True
                loDay = True
                Txt_Diagonosis_Y.Focus()
                GoTo EventExitSub
            End If
        End If
        ' Every required key field must be filled before the lookup. A missing one ends validation
        ' quietly without cancelling.
        If Trim(Txt_City.Text) = "" Or Trim(Txt_Recipient.Text) = "" Or Trim(Cbo_Diagonosis.Text) = "" Or Trim(Txt_Diagonosis_Y.Text) = "" Or Trim(Txt_Diagonosis_M.Text) = "" Then
            GoTo EventExitSub
        End If
        ' Runs the lock, the enable change and the search in that order, and stops at the first
        ' one that returns False. Cancel stays False on those paths, so focus can leave the box.
        If Me.lofncKeyLock(True, CStr(&H8000000F)) = False Then GoTo EventExitSub
        If Me.lofncEnableChange(True, CStr(&H80000005)) = False Then GoTo EventExitSub
        If lofncSearchData() = False Then
            GoTo EventExitSub
        End If
EventExitSub:
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' A two-character year moves focus to the month box, which is the usual entry order for the
    ''' treatment date.
    ''' </summary>
    Private Sub Txt_Diagonosis_Y_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Diagonosis_Y.TextChanged
        If VB.Len(Txt_Diagonosis_Y.Text) = 2 Then
            Txt_Diagonosis_M.Focus()
        End If
    End Sub

    Private Sub Txt_Diagonosis_Y_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Diagonosis_Y.Enter
        If loKeyLock = True Then
            Exit Sub
        End If
        Txt_Diagonosis_Y.SelectionStart = 0
        Txt_Diagonosis_Y.SelectionLength = VB.Len(Txt_Diagonosis_Y.Text)
    End Sub

    ''' <summary>
    ''' Mirrors the month box: Enter commits the year through Validating and discards the Cancel
    ''' result.
    ''' </summary>
    Private Sub Txt_Diagonosis_Y_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txt_Diagonosis_Y.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            Call Txt_Diagonosis_Y_Validating(Txt_Diagonosis_Y, New System.ComponentModel.CancelEventArgs(False))
        End If
    End Sub

    ''' <summary>
    ''' Uses the same digit filter as the month box but with no length trigger, so validation here
    ''' runs only through Enter or normal focus loss.
    ''' </summary>
    Private Sub Txt_Diagonosis_Y_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Diagonosis_Y.KeyPress
        Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Back Then
        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        ElseIf Chr(KeyAscii) Like "[0-9]" Then

        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears loDay on any non-Enter key release, which re-enables both treatment-date Validating
    ''' handlers.
    ''' </summary>
    Private Sub Txt_Diagonosis_Y_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txt_Diagonosis_Y.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        If KeyCode <> System.Windows.Forms.Keys.Enter Then
            loDay = False
        End If

    End Sub

    ''' <summary>
    ''' Pads the year on leaving, so "5" becomes "05".
    ''' </summary>
    Private Sub Txt_Diagonosis_Y_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Diagonosis_Y.Leave
        Txt_Diagonosis_Y.Text = VB6.Format(Txt_Diagonosis_Y.Text, "00")
    End Sub

    ''' <summary>
    ''' Runs the same steps as the month handler, except for which text is parsed at the first date
    ''' check.
    ''' </summary>
    Private Sub Txt_Diagonosis_Y_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Txt_Diagonosis_Y.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim StrCheck, Days, Months, Msg, Rtn, RequestDate As String
        Dim DateDef As Short

        If loKeyLock = True Then GoTo EventExitSub
        If loDay = True Then
            GoTo EventExitSub
        End If
        If Trim(Txt_Diagonosis_Y.Text) <> "" Then
            If Not lofncCheckNumeric(Txt_Diagonosis_Y, "実診療年月") Then
                Cancel = True
                GoTo EventExitSub
            End If
        End If
        Days = Trim(Txt_Diagonosis_Y.Text)
        Months = Trim(Txt_Diagonosis_M.Text)
        If Days = "" Or Months = "" Then
            GoTo EventExitSub
        End If
        StrCheck = Txt_Diagonosis.Text & Days & "年" & Months & "月"
        ' This first check only tests that year/month/01 parses as a date. StrCheck, built just
        ' above, is used for the range comparisons below.
        If VB.IsDate(Days & "/" & Months & "/01") = False Then
            Msg = ""
            Msg = Msg & "実診療年月の入力に誤りがあります" & vbCr
            MsgBox(Msg, 48, "処理確認")
            Txt_Diagonosis_Y.Focus()
            Cancel = True
            loDay = True
            GoTo EventExitSub
        End If

        ' As in the month field's check, this compares against the month before the claim month,
        ' so a treatment month equal to the claim month counts as future here.
        RequestDate = VB6.Format(Txt_Request.Text, "yyyy/mm")
        RequestDate = VB6.Format(DateAdd(DateInterval.Month, -1, CDate(RequestDate)), "yyyy/mm")

        ' Uses the same zero-padded yyyy/mm string comparison as the month handler, with the same
        ' one-month step back from the claim month.
        If VB6.Format(StrCheck, "yyyy/mm") > RequestDate Then
            Msg = ""
            Msg = Msg & "実診療年月に請求月より未来の年月が入力されています。　" & vbCr
            MsgBox(Msg, 48, "処理確認")
            Txt_Diagonosis_Y.Focus()
            Cancel = True
            loDay = True
            GoTo EventExitSub
        End If

        ' Enforces the same hard lower bound of "2012/04" with no override.
        If VB6.Format(StrCheck, "yyyy/mm") < VB6.Format("2012/4", "yyyy/mm") Then
            Msg = ""
            Msg = Msg & "実診療年月が、平成24年3月以前のものは入力できません。　" & vbCr
            MsgBox(Msg, 48, "処理確認")
            Txt_Diagonosis_Y.Focus()
            Cancel = True
            loDay = True
            GoTo EventExitSub
        End If

        ' Months from the treatment month to the month before the claim month. For 2012/05
        ' against 2015/06 (a claim month of 2015/07) that is 37.
        DateDef = DateDiff(DateInterval.Month, CDate(StrCheck), CDate(RequestDate))

        ' Answering No cancels, sets loDay and returns to the year box. Answering Yes goes on to
        ' the required-field test.
        If DateDef >= 37 Then
            Msg = ""
            Msg = Msg & "請求月より37ヶ月以上過去の年月が入力されていますが、" & vbCr
            Msg = Msg & "登録してもよろしいですか？" & vbCr
            Rtn = MsgBox(Msg, 48 + 4, "入力チェック")
            If Rtn = vbNo Then
                Txt_Diagonosis_Y.Focus()
                Cancel = True
                loDay = True
                GoTo EventExitSub
            End If
        End If

        ' Reuses the trimmed Days and Months already read above, in place of re-reading the two
        ' date boxes.
        If Trim(Txt_City.Text) = "" Or Trim(Txt_Recipient.Text) = "" Or Trim(Cbo_Diagonosis.Text) = "" Or Days = "" Or Months = "" Then
            GoTo EventExitSub
        End If
        ' Follows the same lock, enable and search sequence as the month handler, and any False
        ' result ends the chain without cancelling.
        If Me.lofncKeyLock(True, CStr(&H8000000F)) = False Then GoTo EventExitSub
        If Me.lofncEnableChange(True, CStr(&H80000005)) = False Then GoTo EventExitSub
        If lofncSearchData() = False Then
            GoTo EventExitSub
        End If
EventExitSub:
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Like the other numeric boxes, entering selects the whole insurance number so typing
    ''' overwrites it.
    ''' </summary>
    Private Sub Txt_InsuranceNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_InsuranceNo.Enter
        Txt_InsuranceNo.SelectionStart = 0
        Txt_InsuranceNo.SelectionLength = VB.Len(Txt_InsuranceNo.Text)
    End Sub

    ''' <summary>
    ''' Allows only digits and Backspace, and swallows Enter.
    ''' </summary>
    Private Sub Txt_InsuranceNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_InsuranceNo.KeyPress
        Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Back Then

        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        ElseIf Chr(KeyAscii) Like "[0-9]" Then

        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt_InsuranceNo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_InsuranceNo.TextChanged
        ' Eight characters completes the number and moves focus to Cbo_Hospitalization.
        If VB.Len(Txt_InsuranceNo.Text) = 8 Then
            Cbo_Hospitalization.Focus()
        End If
    End Sub

    Private Sub Txt_Name_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Name.Enter
        Txt_Name.SelectionStart = 0
        Txt_Name.SelectionLength = VB.Len(Txt_Name.Text)
    End Sub

    ''' <summary>
    ''' Only Enter is blocked here; every other character, including digits and symbols, reaches the
    ''' box, and the width check happens on Leave.
    ''' </summary>
    Private Sub Txt_Name_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Name.KeyPress
        Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Back Then

        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt_Name_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Name.Leave
        Dim Msg As String

        ' A blank name is not checked. A non-blank name that fails losubChkZenkaku shows a
        ' critical-icon message (style 16) and takes focus back.
        If Trim(Txt_Name.Text) <> "" Then
            If losubChkZenkaku(Txt_Name.Text) = False Then
                Msg = ""
                Msg = Msg & "氏名は全角で入力してください" & vbCr
                MsgBox(Msg, 16, "処理確認")
                Txt_Name.Focus()
            End If
        End If
    End Sub

    Private Sub Txt_Name_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Name.TextChanged
        ' Fifteen characters moves focus to Cbo_BD, so a name of exactly that length advances
        ' without a Tab.
        If VB.Len(Txt_Name.Text) = 15 Then
            Cbo_BD.Focus()
        End If
    End Sub

    Private Sub Txt_Payment_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Payment.Enter
        Txt_Payment.SelectionStart = 0
        Txt_Payment.SelectionLength = VB.Len(Txt_Payment.Text)
    End Sub

    ''' <summary>
    ''' Uses the digit filter, plus a length cap. Num is the position of the first comma, 0 when
    ''' there is none.
    ''' </summary>
    Private Sub Txt_Payment_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Payment.KeyPress
        Dim KeyAscii As Short = VB.Asc(eventArgs.KeyChar)
        Dim Num As Short

        If KeyAscii = System.Windows.Forms.Keys.Back Then

        ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then
            KeyAscii = 0
        Else
            If Chr(KeyAscii) Like "[0-9]" Then
            Else
                KeyAscii = 0
            End If
            Num = InStr(Txt_Payment.Text, ",")
            ' With ten characters and no comma, every further non-Backspace key is dropped. A text
            ' containing a comma is not capped by this test.
            If VB.Len(Txt_Payment.Text) = 10 And Num = 0 Then
                KeyAscii = 0
            End If
        End If
        eventArgs.KeyChar = VB.Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Txt_Payment_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Payment.TextChanged
        ' Reaching ten characters moves focus to Txt_Treatment. When the user types, this move
        ' happens before the KeyPress cap ever blocks a key.
        If VB.Len(Txt_Payment.Text) = 10 Then
            Txt_Treatment.Focus()
        End If
    End Sub
End Class
