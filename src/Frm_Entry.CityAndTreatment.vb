' Handles the city and treatment-department code fields of the entry form. Typing a code prefix
' refills a dropdown list from a lookup table, and a single match, a list click or leaving the
' field fills in the code and its name label. The shared flags loClick and loKeyLock coordinate
' the list-click, text-change and leave handlers. Leaving the city field with all key fields
' filled locks those fields, enables the rest and loads matching data; a helper also shows an
' indicator when a work table has rows.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Frm_Entry
    Inherits System.Windows.Forms.Form
    'UPGRADE_NOTE: Frm_Entry で開いているコード ウィンドウ以外の場所から、前にある宣言を実行するコードが呼び出されました。 このコードが呼び出されるタイミングを確認するには、コードを書き換える必要があります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="E3BE1DC8-CB97-4AFA-8EEB-363FED6C6F85"' をクリックしてください。
    '複数のテキストボックスでEnterイベントの発生を防止するフラグ
    '複数のテキストボックスでChangeイベントの発生を防止するフラグ
    Private Sub Lst_City_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lst_City.SelectedIndexChanged
        ' Clearing the list in the text-change handler can raise this event with index -1, so
        ' there is nothing to copy.
        If Lst_City.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' Set before Txt_City.Text is assigned, so the text-change handler this triggers keeps the
        ' name label and skips auto-completion. The leave handler resets the flag.
        loClick = True
        ' Items have the form code:name. For "12:ABC", InStr finds ":" at 3, so Mid from 4 gives
        ' "ABC" and Left of 2 gives "12".
        Lbl_CityName.Text = Mid(VB6.GetItemString(Lst_City, Lst_City.SelectedIndex), InStr(VB6.GetItemString(Lst_City, Lst_City.SelectedIndex), ":") + 1)
        Txt_City.Text = Microsoft.VisualBasic.Left(VB6.GetItemString(Lst_City, Lst_City.SelectedIndex), InStr(VB6.GetItemString(Lst_City, Lst_City.SelectedIndex), ":") - 1)
        ' Focus moves on before the list is hidden, so the selection is not lost by hiding the
        ' list first.
        Call Txt_Recipient.Focus()
        Lst_City.Visible = False
    End Sub
    ''UPGRADE_WARNING: イベント Txt_City.Change はより多くの情報を得るために再設計されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub Txt_City_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_City.TextChanged
        Dim mySTR As String
        Dim SQL As String
        Dim lofncSetComboRet As Boolean
        ' A typed change makes any shown name stale, so the label is cleared until a match fills
        ' it again.
        If Not loClick Then 'ListBoxからの選択によるChange発生ではない
            Lbl_CityName.Text = ""
        End If
        mySTR = Txt_City.Text
        ' The list is emptied first, so it only ever holds matches for the current text.
        While Lst_City.Items.Count <> 0
            Lst_City.Items.RemoveAt(0)
        End While
        ' A prefix match: the trailing * makes Like accept any code that starts with the typed
        ' text. Single quotes are doubled so the text stays inside the SQL literal.
        SQL = "SELECT * FROM T_市町村 Where (T_市町村.code) Like '" & Replace(mySTR, "'", "''") & "*'"
        lofncSetComboRet = lofncSetCombo(SQL, Lst_City)
        ' A False result is treated as no matching rows, and both fields are left as typed.
        If Not lofncSetComboRet Then
            '該当データなし
        ElseIf Not loClick And Lst_City.Items.Count = 1 Then
            ' With exactly one candidate, the code and name are completed at once. Assigning
            ' Txt_City.Text re-enters this handler, which repeats the lookup with the full code.
            Lbl_CityName.Text = Mid(VB6.GetItemString(Lst_City, 0), InStr(VB6.GetItemString(Lst_City, 0), ":") + 1)        '一件のみならば自動表示
            Txt_City.Text = Microsoft.VisualBasic.Left(VB6.GetItemString(Lst_City, 0), InStr(VB6.GetItemString(Lst_City, 0), ":") - 1)
        End If
        ' A two-character code is treated as complete, so input moves on to the recipient field.
        If Len(Txt_City.Text) = 2 Then
            Txt_Recipient.Focus()
        End If
    End Sub
    'UPGRADE_WARNING: イベント Txt_City.Enter はより多くの情報を得るために再設計されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub Txt_City_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_City.Enter
        ' While the key fields are locked, entering the field neither selects its text nor shows
        ' the candidate list.
        If loKeyLock Then
            Exit Sub
        End If
        ' Selecting the whole text means the next keystroke replaces the old code.
        Txt_City.SelectionStart = 0
        Txt_City.SelectionLength = Len(Txt_City.Text)
        Lst_City.Visible = True
    End Sub
    'UPGRADE_WARNING: イベント Txt_City.Leave はより多くの情報を得るために再設計されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub Txt_City_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_City.Leave
        Dim wkFlg As Boolean
        Dim wkColor As String
        If loKeyLock Then
            Exit Sub
        End If
        '削除操作
        If Txt_City.Text = "" Then
            wkFlg = False
            wkColor = CStr(&H8000000F)
            If lofncEnableChange(wkFlg, wkColor) = False Then GoTo No_Data
        Else
            ' A list click has already filled both the code and the name, so only the flag needs
            ' resetting.
            If loClick Then
                loClick = False
            ElseIf Lst_City.Items.Count > 0 Then
                ' A partial code is completed to the first match, so the code and name agree.
                Txt_City.Text = Microsoft.VisualBasic.Left(VB6.GetItemString(Lst_City, 0), InStr(VB6.GetItemString(Lst_City, 0), ":") - 1)
                Lbl_CityName.Text = Mid(VB6.GetItemString(Lst_City, 0), InStr(VB6.GetItemString(Lst_City, 0), ":") + 1)
            Else
                ' Text with no candidate is discarded, and the handler exits without searching.
                Txt_City.Text = ""
                GoTo No_Data
            End If
            '未入力キーはデータ表示しない
            If Trim(Txt_Recipient.Text) = "" Or Trim(Cbo_Diagonosis.Text) = "" Or Trim(Txt_Diagonosis_Y.Text) = "" Or Trim(Txt_Diagonosis_M.Text) = "" Or loDay Then
            Else
                wkFlg = True
                wkColor = CStr(&H8000000F)
                ' The steps run in order: lock the key fields, enable the data fields, then
                ' search. Any step that returns False ends the handler.
                If lofncKeyLock(wkFlg, wkColor) = False Then GoTo No_Data
                wkFlg = True
                wkColor = CStr(&H80000005)
                If lofncEnableChange(wkFlg, wkColor) = False Then GoTo No_Data
                If lofncSearchData() = False Then GoTo No_Data
            End If
        End If
        ' A code without a name is never kept.
        If Lbl_CityName.Text = "" Then
            Txt_City.Text = ""
        End If
No_Data:
    End Sub
    ''UPGRADE_WARNING: イベント Txt_Treatment.Change はより多くの情報を得るために再設計されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub Txt_Treatment_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Treatment.TextChanged
        Dim mySTR As String
        Dim SQL As String
        Dim lofncSetComboRet As Boolean
        If Not loClick Then 'ListBoxからの選択によるChange発生ではない
            Lbl_TreatmentName.Text = ""
        End If
        mySTR = Txt_Treatment.Text
        While Lst_Treatment.Items.Count <> 0
            Lst_Treatment.Items.RemoveAt(0)
        End While
        SQL = "SELECT * FROM T_診療科 Where (T_診療科.code) Like '" & Replace(mySTR, "'", "''") & "*'"
        lofncSetComboRet = lofncSetCombo(SQL, Lst_Treatment)
        If Not lofncSetComboRet Then 'データなし
        ElseIf Not loClick And Lst_Treatment.Items.Count = 1 Then 'データ該当１件
            Lbl_TreatmentName.Text = Mid(VB6.GetItemString(Lst_Treatment, 0), InStr(VB6.GetItemString(Lst_Treatment, 0), ":") + 1)        '一件のみならば自動表示
            Txt_Treatment.Text = Microsoft.VisualBasic.Left(VB6.GetItemString(Lst_Treatment, 0), InStr(VB6.GetItemString(Lst_Treatment, 0), ":") - 1)
        End If
        If Len(Txt_Treatment.Text) = 2 Then       '2桁ならば次へ
            Txt_PublicPay1.Focus()
        End If
    End Sub
    'UPGRADE_WARNING: イベント Txt_Treatment.Enter はより多くの情報を得るために再設計されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub Txt_Treatment_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Treatment.Enter
        Txt_Treatment.SelectionStart = 0
        Txt_Treatment.SelectionLength = Len(Txt_Treatment.Text)
        Lst_Treatment.Visible = True
    End Sub
    'UPGRADE_WARNING: イベント Txt_Treatment.KeyPress はより多くの情報を得るために再設計されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub Txt_Treatment_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Treatment.KeyPress
        ' Only digits and backspace reach the box. Enter and every other key become 0 and are
        ' marked handled, so they are dropped.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Back 'バックスペースキーならば
            Case System.Windows.Forms.Keys.Return 'returnキー(改行コード) 
                KeyAscii = 0
            Case Else
                If Not Chr(KeyAscii) Like "[0-9]" Then
                    KeyAscii = 0       'キャンセル
                End If
        End Select
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    'UPGRADE_WARNING: イベント Txt_Treatment.Leave はより多くの情報を得るために再設計されました。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub Txt_Treatment_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Treatment.Leave
        '診療科コードEnter
        If Txt_Treatment.Text = "" Then
        Else
            ' Unlike the city field, a partial code here gets only the first candidate's name and
            ' not its completed code.
            If loClick Then
                loClick = False
            ElseIf Lst_Treatment.Items.Count > 0 Then
                Lbl_TreatmentName.Text = Mid(VB6.GetItemString(Lst_Treatment, 0), InStr(VB6.GetItemString(Lst_Treatment, 0), ":") + 1)
            End If
        End If
        ' These two checks keep the code and the name together: each is cleared when the other is
        ' empty.
        If Lbl_TreatmentName.Text = "" Then
            Txt_Treatment.Text = ""
        End If
        If Txt_Treatment.Text = "" Then
            Lbl_TreatmentName.Text = ""
        End If
    End Sub
    '画面ロック制御
    '********************************************************************************************************************
    '
    '　I/P : wkFlg=TRUE ロックする
    '　　　　wkFlg=FALSE ロックを解除する
    '　O/P : ロック操作結果（変数にセット）
    '********************************************************************************************************************
    Private Function lofncKeyLock(ByRef wkFlg As Boolean, ByRef wkColor As String) As Boolean
        ' False is kept until every control has been updated, and the success of the whole call is
        ' reported only at the end.
        lofncKeyLock = False

        Txt_City.ReadOnly = wkFlg
        Txt_Recipient.ReadOnly = wkFlg

        ' The combo box has no ReadOnly property, so it is locked by disabling it instead.
        If wkFlg = True Then
            Cbo_Diagonosis.Enabled = False
        Else
            Cbo_Diagonosis.Enabled = True
        End If
        Txt_Diagonosis_Y.ReadOnly = wkFlg
        Txt_Diagonosis_M.ReadOnly = wkFlg

        Txt_City.ReadOnly = wkFlg
        Txt_Recipient.ReadOnly = wkFlg
        Txt_Diagonosis_Y.ReadOnly = wkFlg
        Txt_Diagonosis_M.ReadOnly = wkFlg


        ' The OLE color value passed in is converted for each key control, so locked and unlocked
        ' fields look different.
        Txt_City.BackColor = FromOleColor(wkColor)
        Txt_Recipient.BackColor = FromOleColor(wkColor)
        Cbo_Diagonosis.BackColor = FromOleColor(wkColor)
        Txt_Diagonosis_Y.BackColor = FromOleColor(wkColor)
        Txt_Diagonosis_M.BackColor = FromOleColor(wkColor)

        Txt_City.BackColor = FromOleColor(wkColor)
        Txt_Recipient.BackColor = FromOleColor(wkColor)
        Txt_Diagonosis_Y.BackColor = FromOleColor(wkColor)
        Txt_Diagonosis_M.BackColor = FromOleColor(wkColor)

        ' The city field's Enter and Leave handlers read this flag and ignore focus events while
        ' the fields are locked.
        loKeyLock = wkFlg
        lofncKeyLock = True
    End Function
    Private Sub SubGamen()
        ' The dialog is modal, and Using disposes it once it closes. The entry form is shown again
        ' afterwards.
        Using frm As New SyoukanH.Frm_SubEntry
            frm.ShowDialog()
        End Using
        Me.Show()
    End Sub
    ''' <summary>
    ''' コメ複ヘッダー・WK_データチェック
    ''' </summary>
    Private Sub WkDataAriChk()
        Dim ScRec As DAO.Recordset

        'WK_データレコードあるかチェック
        ScRec = gbSess.OpenRecordset("SELECT *  FROM WK_データ", DAO.RecordsetTypeEnum.dbOpenDynaset)

        'レコード件数チェック
        If ScRec.EOF Then
            Lbl_DataAri.Visible = False
        Else
            Lbl_DataAri.Visible = True
        End If
        ' The recordset is closed before its reference is released.
        ScRec.Close()
        ScRec = Nothing
    End Sub
    ''' <summary>
    ''' リストボックス、市町村の非表示
    ''' </summary>
    Private Sub SetVisibleFalse_LstCity(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' The signature matches a standard event handler, so this method can be attached to any
        ' control event to hide the city list.
        Lst_City.Visible = False
    End Sub
    ''' <summary>
    ''' リストボックス、診療科の非表示
    ''' </summary>
    Private Sub SetVisibleFalse_LstTreatment(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Does the same for the treatment list, with the same handler signature.
        Lst_Treatment.Visible = False
    End Sub
End Class
