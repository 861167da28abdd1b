' A data-entry form for one record keyed by city code, recipient, diagnosis month and a branch
' number (eda), plus a matching row in T_基本 for the same city and recipient. Load fills the lookup
' combos and lists, records the control list used for Enter-key navigation, and calls lofncInitial
' to clear the fields and lock the detail area. Choosing a diagnosis era with all key fields
' filled locks the key fields, unlocks the details and calls lofncSearchData. Register and delete
' run inside a transaction begun on wkSess while the SQL goes through gbSess. On success they
' reset the form with lofncInitial, and on error they roll back and show Err's number and
' description.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Frm_Entry
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Copies the text after the first colon of the trimmed item into Txt_BD, so "12:ABC" gives
	''' "ABC". With no colon, InStr returns 0 and Mid starts at 1, so the whole trimmed text is
	''' copied.
	''' </summary>
	Private Sub Cbo_BD_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_BD.SelectedIndexChanged
		
		Dim intWork As Short
		
		If Trim(Cbo_BD.Text) <> "" Then
			intWork = InStr(Trim(Cbo_BD.Text), ":")
			Txt_BD.Text = Mid(Trim(Cbo_BD.Text), intWork + 1)
		End If
		
	End Sub
	
	''' <summary>
	''' Copies the text before the first colon into Txt_Hospitalization, so "2:ABC" gives "2".
	''' Unlike the era combos, the item text is expected to contain a colon here.
	''' </summary>
	Private Sub Cbo_Hospitalization_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_Hospitalization.SelectedIndexChanged
		
		Dim intWork As Short
		
		If Trim(Cbo_Hospitalization.Text) <> "" Then
			intWork = InStr(Trim(Cbo_Hospitalization.Text), ":")
			Txt_Hospitalization.Text = Strings.Left(Trim(Cbo_Hospitalization.Text), intWork - 1)
		End If
		
	End Sub
	
	''' <summary>
	''' Same rule as the hospitalization combo: the part before the first colon goes to
	''' Txt_Insurance, so "3:ABC" gives "3".
	''' </summary>
	Private Sub Cbo_Insurance_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_Insurance.SelectedIndexChanged
		
		Dim intWork As Short
		
		If Trim(Cbo_Insurance.Text) <> "" Then
			intWork = InStr(Trim(Cbo_Insurance.Text), ":")
			Txt_Insurance.Text = Strings.Left(Trim(Cbo_Insurance.Text), intWork - 1)
		End If
		
	End Sub
	
	''' <summary>
	''' Selecting the diagnosis era is what starts a lookup of an existing record once the key
	''' fields are complete.
	''' </summary>
	Private Sub Cbo_Diagonosis_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_Diagonosis.SelectedIndexChanged
		
		Dim intWork As Short
		
		' While loKeyLock is True the key fields are already locked, so selection changes then
		' neither copy the era text nor start another search.
		If loKeyLock = True Then
			Exit Sub
		End If
		
		If Trim(Cbo_Diagonosis.Text) <> "" Then
			intWork = InStr(Trim(Cbo_Diagonosis.Text), ":")
			Txt_Diagonosis.Text = Mid(Trim(Cbo_Diagonosis.Text), intWork + 1)
		End If
		
		' All five key inputs must be non-blank before searching; a missing one leaves the form
		' unlocked so entry can continue.
		If Trim(Txt_City.Text) = "" Or Trim(Txt_Recipient.Text) = "" Or Trim(Cbo_Diagonosis.Text) = "" Or Trim(Txt_Diagonosis_Y.Text) = "" Or Trim(Txt_Diagonosis_M.Text) = "" Then
			Exit Sub
		End If
		
		' Locks the key fields and unlocks the detail controls; lofncInitial makes the opposite
		' pair of calls with the two color values swapped. If either call reports failure, no
		' search is made.
		If lofncKeyLock(True, &H8000000F) = False Then Exit Sub
		If lofncEnableChange(True, &H80000005) = False Then Exit Sub
		
		'UPGRADE_WARNING: オブジェクト lofncSearchData() の既定プロパティを解決できませんでした。 詳細についてはクリックしてください。 'ms-help://MS.VSCC.v98/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If lofncSearchData = False Then Exit Sub
		
	End Sub
	
	Private Sub Cmd_Link_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Link.Click
		
		'処理選択
		Call SubGamen()
		
	End Sub
	
	''' <summary>
	''' Discards what is on screen after a Yes/No confirmation, then clears the form and returns
	''' focus to the city code.
	''' </summary>
	Private Sub Cmd_Can_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Can.Click
		
		Dim r As String
		Dim msg As String
		
		msg = ""
		msg = msg & "表示されているデータをキャンセルします。" & vbCr
		msg = msg & "よろしいですか？" & vbCr
		
		'(可否)(警告)
		r = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "キャンセル確認")
		' r holds the MsgBox result as text, so both sides compare the numeric result converted to
		' a string.
		If r = CStr(vbNo) Then
			Exit Sub
		End If
		
		If lofncInitial = False Then Exit Sub
		
		' Unlocks the key fields again, so a new key can be entered.
		If lofncKeyLock(False, &H80000005) = False Then Exit Sub
		Cmd_Link.Enabled = False
		Txt_City.Focus()
		
	End Sub
	
	''' <summary>
	''' Deletes the T_データ row matching the four key values on screen. The T_基本 row for the same city
	''' and recipient is left in place.
	''' </summary>
	Private Sub Cmd_Del_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Del.Click
		
		On Error GoTo PROC_ERR
		
		Dim r As String
		Dim sqlText As String
		Dim wkCity As String
		Dim wkDiagnosis As String
		Dim wkRecipient As String
		Dim wkName As String
		Dim wkRequest As String
		Dim wkEda As String
		
		Dim msg As String
		
		msg = ""
		msg = msg & "データを削除します。" & vbCr
		msg = msg & "よろしいですか？" & vbCr
		
		'(可否)(警告)
		r = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "削除確認")
		If r = CStr(vbNo) Then
			Exit Sub
		End If
		
		wkEda = Txt_Eda.Text
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		'トランザクション開始
		wkSess.BeginTrans()
		
		wkCity = Txt_City.Text
		wkRecipient = Txt_Recipient.Text
		' Builds era + year + "年" + month + "月", formats it as yyyy/mm and appends "/01", so every
		' stored diagnosis is compared as the first day of its month (e.g. 2020/04 becomes
		' 2020/04/01).
		wkDiagnosis = Txt_Diagonosis.Text & Txt_Diagonosis_Y.Text & "年" & Txt_Diagonosis_M.Text & "月"
		wkDiagnosis = VB6.Format(wkDiagnosis, "yyyy/mm") & "/01"
		' Raising error 13 here sends control to PROC_ERR, which rolls back the transaction
		' already begun. It also keeps a non-date or non-numeric value out of the SQL literal
		' below.
		If Not IsDate(wkDiagnosis) Or Not IsNumeric(wkEda) Then Err.Raise(13)
		
		sqlText = ""
		' Jet SQL: text keys have single quotes doubled, the date sits between # delimiters, and
		' eda is inserted unquoted because it was checked as numeric above.
		sqlText = sqlText & "DELETE * FROM T_データ " & vbCr
		sqlText = sqlText & " WHERE code      = '" & Replace(wkCity, "'", "''") & "'" & vbCr
		sqlText = sqlText & "   AND recipient = '" & Replace(wkRecipient, "'", "''") & "'" & vbCr
		sqlText = sqlText & "   AND diagnosis = #" & wkDiagnosis & "#" & vbCr
		sqlText = sqlText & "   AND eda = " & wkEda & vbCr
		gbSess.Execute(sqlText)
		
		'トランザクション終了
		wkSess.CommitTrans()
		
		msg = ""
		msg = msg & "削除しました。" & vbCr
		'(可否)(警告)
		MsgBox(msg, MsgBoxStyle.Information, "処理確認")
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		' Reset runs only after the commit and message. If it fails, Cmd_Link stays as it was and
		' focus is not moved.
		If lofncInitial = False Then Exit Sub
		Cmd_Link.Enabled = False
		Txt_City.Focus()
		Exit Sub
' The same rollback covers both the failed check above and any error from Execute.
PROC_ERR: 
		wkSess.Rollback()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
		Exit Sub
		
	End Sub
	
	Private Sub Cmd_End_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_End.Click
		
		'(可否)(程度)
		If MsgBox("終了してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認") = MsgBoxResult.No Then
			Exit Sub
		End If
		
		Me.Close()
		
	End Sub
	
	''' <summary>
	''' Saves the screen in one transaction by updating or inserting the T_基本 row for city +
	''' recipient, then the T_データ row for the full key.
	''' </summary>
	Private Sub Cmd_Reg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Reg.Click
		
		On Error GoTo PROC_ERR
		
		Dim r As String
		Dim sqlText As String
		Dim recSess As DAO.Recordset
		Dim recBase As DAO.Recordset
		Dim wkCity As String
		Dim wkRecipient As String
		Dim wkName As String
		Dim wkRequest As String
		Dim wkDiagnosis As String
		Dim wkBirthday As String
		Dim wkEda As String
		
		Dim msg As String
		
		msg = ""
		msg = msg & "データを登録します。" & vbCr
		msg = msg & "よろしいですか？" & vbCr
		
		'(可否)(警告)
		r = MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "登録確認")
		If r = CStr(vbNo) Then
			Exit Sub
		End If
		
		' Validation runs before the transaction begins, so a False result exits with nothing to
		' roll back.
		If lofncInputCheck = False Then Exit Sub
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		'トランザクション開始
		wkSess.BeginTrans()
		
		wkEda = Txt_Eda.Text
		wkCity = Txt_City.Text
		wkRecipient = Txt_Recipient.Text
		wkDiagnosis = Txt_Diagonosis.Text & Txt_Diagonosis_Y.Text & "年" & Txt_Diagonosis_M.Text & "月"
		wkDiagnosis = VB6.Format(wkDiagnosis, "yyyy/mm") & "/01"
		
		sqlText = ""
		sqlText = sqlText & "SELECT * FROM T_基本 " & vbCr
		sqlText = sqlText & " WHERE code      = '" & Replace(wkCity, "'", "''") & "'" & vbCr
		sqlText = sqlText & "   AND recipient = '" & Replace(wkRecipient, "'", "''") & "'" & vbCr
		' Upsert: with no matching row, a new one gets the key fields; otherwise the current row
		' is edited. The non-key fields below are written in both cases.
		recBase = gbSess.OpenRecordset(sqlText, DAO.RecordsetTypeEnum.dbOpenDynaset)
		With recBase
			If .EOF Then
				.AddNew()
				.Fields("code").Value = wkCity
				.Fields("recipient").Value = wkRecipient
			Else
				.Edit()
			End If
			.Fields("name").Value = Trim(Txt_Name.Text)
			' Birthday is built as era + Y年M月D日 and formatted to yyyy/mm/dd, the same way the
			' diagnosis month is built.
			wkBirthday = Txt_BD.Text & Txt_BD_Y.Text & "年" & Txt_BD_M.Text & "月" & Txt_BD_D.Text & "日"
			.Fields("birthday").Value = VB6.Format(wkBirthday, "yyyy/mm/dd")
			' Stores the item data of the selected insurance item, not its text.
			.Fields("n_insurance").Value = VB6.GetItemData(Cbo_Insurance, Cbo_Insurance.SelectedIndex)
			.Fields("n_insurance_no").Value = Txt_InsuranceNo.Text
			' The rate is saved only when Lbl_RateName shows a name; a blank rate then becomes
			' Null.
			If Lbl_RateName.Text = "" Then
				.Fields("n_ratio").Value = System.DBNull.Value
			Else
				.Fields("n_ratio").Value = IIf(Trim(Txt_Rate.Text) = "", System.DBNull.Value, Trim(Txt_Rate.Text))
			End If
			.Fields("PublicPay1").Value = Txt_PublicPay1.Text
			.Fields("PublicPay2").Value = Txt_PublicPay2.Text
			.Update()
		End With
		
		' This check comes after the T_基本 update, so a bad diagnosis or eda rolls back that update
		' as well.
		If Not IsDate(wkDiagnosis) Or Not IsNumeric(wkEda) Then Err.Raise(13)
		sqlText = ""
		sqlText = sqlText & "SELECT * FROM T_データ " & vbCr
		sqlText = sqlText & " WHERE code      = '" & Replace(wkCity, "'", "''") & "'" & vbCr
		sqlText = sqlText & "   AND recipient = '" & Replace(wkRecipient, "'", "''") & "'" & vbCr
		sqlText = sqlText & "   AND diagnosis = #" & wkDiagnosis & "#" & vbCr
		sqlText = sqlText & "   AND eda = " & wkEda & vbCr
		' Same upsert pattern for T_データ; the four key fields are set only when a new row is added.
		recSess = gbSess.OpenRecordset(sqlText, DAO.RecordsetTypeEnum.dbOpenDynaset)
		With recSess
			If .EOF Then
				.AddNew()
				.Fields("code").Value = wkCity
				.Fields("recipient").Value = wkRecipient
				.Fields("diagnosis").Value = wkDiagnosis
				.Fields("eda").Value = wkEda
			Else
				.Edit()
			End If
			.Fields("total").Value = Txt_Total.Text
			.Fields("payment").Value = Txt_Payment.Text
			' The request month shown in Txt_Request is stored as the first day of that month,
			' e.g. 2020/04 becomes 2020/04/01.
			.Fields("request").Value = VB6.Format(Txt_Request.Text, "yyyy/mm") & "/01"
			.Fields("insurance").Value = VB6.GetItemData(Cbo_Insurance, Cbo_Insurance.SelectedIndex)
			.Fields("insurance_no").Value = Txt_InsuranceNo.Text
			.Fields("hospitalization").Value = VB6.GetItemData(Cbo_Hospitalization, Cbo_Hospitalization.SelectedIndex)
			If Lbl_RateName.Text = "" Then
				.Fields("ratio").Value = System.DBNull.Value
			Else
				.Fields("ratio").Value = IIf(Trim(Txt_Rate.Text) = "", System.DBNull.Value, Trim(Txt_Rate.Text))
			End If
			' Treatment follows the rate rule: Null unless Lbl_TreatmentName shows a name and the
			' text is non-blank.
			If Lbl_TreatmentName.Text = "" Then
				.Fields("treatment").Value = System.DBNull.Value
			Else
				.Fields("treatment").Value = IIf(Trim(Txt_Treatment.Text) = "", System.DBNull.Value, Trim(Txt_Treatment.Text))
			End If
			'UPGRADE_WARNING: オブジェクト IIf() の新しい動作のため、.Fields("PublicPay1").Value のデフォルトの動作が異なる可能性があります。 詳細は、'ms-help://MS.VSCC.v98/dv_commoner/local/redirect.htm?keyword="CA2A0A59-FA7F-48D7-AF16-AF415D1500DC"' をクリックしてください。
			.Fields("PublicPay1").Value = IIf(Txt_PublicPay1.Text = "", System.DBNull.Value, Txt_PublicPay1.Text)
			'UPGRADE_WARNING: オブジェクト IIf() の新しい動作のため、.Fields("PublicPay2").Value のデフォルトの動作が異なる可能性があります。 詳細は、'ms-help://MS.VSCC.v98/dv_commoner/local/redirect.htm?keyword="CA2A0A59-FA7F-48D7-AF16-AF415D1500DC"' をクリックしてください。
			.Fields("PublicPay2").Value = IIf(Txt_PublicPay2.Text = "", System.DBNull.Value, Txt_PublicPay2.Text)
			.Update()
		End With
		
		'トランザクション終了
		wkSess.CommitTrans()
		
		msg = ""
		msg = msg & "登録が完了しました。" & vbCr
		
		'(処握)(情報)
		MsgBox(msg, MsgBoxStyle.Information, "処理確認")
		
		' Recordsets are closed only after the commit.
		recBase.Close()
		recSess.Close()
		'UPGRADE_NOTE: オブジェクト recBase をガベージ コレクションできるようにするため、Nothing に設定する必要があります。 詳細については、'ms-help://MS.VSCC.v98/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"' をクリックしてください。
		recBase = Nothing
		'UPGRADE_NOTE: オブジェクト recSess をガベージ コレクションできるようにするため、Nothing に設定する必要があります。 詳細については、'ms-help://MS.VSCC.v98/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"' をクリックしてください。
		recSess = Nothing
		
		If lofncInitial = False Then Exit Sub
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Cmd_Link.Enabled = False
		Txt_City.Focus()
		Exit Sub
		
PROC_ERR: 
		' Only recordsets that were actually opened are closed before rolling back.
		If Not recBase Is Nothing Then recBase.Close()
		If Not recSess Is Nothing Then recSess.Close()
		wkSess.Rollback()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
		Exit Sub
		
	End Sub
	
	''' <summary>
	''' KeyPreview, set in Load, lets the form see keys before the focused control. Enter moves
	''' focus along the loControlName order built in Load; Up and Down do nothing.
	''' </summary>
	Private Sub Frm_Entry_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		If KeyCode = System.Windows.Forms.Keys.Return Then
			Call losubNextfocus(Me, loControlName, loCNT)
		ElseIf KeyCode = System.Windows.Forms.Keys.Down Then 
		ElseIf KeyCode = System.Windows.Forms.Keys.Up Then 
		End If
	End Sub
	
	Private Sub Frm_Entry_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Dim fd As Control
		
		' ReDim(loCNT) gives indices 0 to loCNT, one slot more than the control count, which
		' losubControlmember then fills.
		loCNT = Me.Controls.Count
		ReDim loControlName(loCNT)
		Call losubControlmember(Me, loControlName)
		
		' Each lookup fill must succeed; the first failure ends Load before the reset, the Enter
		' handlers and KeyPreview are set up.
		If lofncSetCombo("SELECT * FROM T_市町村", Lst_City) = False Then Exit Sub
		If lofncSetCombo("SELECT * FROM T_元号", Cbo_Diagonosis) = False Then Exit Sub
		If lofncSetCombo("SELECT * FROM T_元号_生年月日 ORDER BY T_元号_生年月日.code DESC", Cbo_BD) = False Then Exit Sub
		If lofncSetCombo("SELECT * FROM T_保険種別", Cbo_Insurance) = False Then Exit Sub
		If lofncSetCombo("SELECT * FROM T_入外区分", Cbo_Hospitalization) = False Then Exit Sub
		If lofncSetCombo("SELECT * FROM T_診療科", Lst_Treatment) = False Then Exit Sub
		If lofncInitial = False Then Exit Sub
		
		' Wires focus handlers so that entering a text box hides the pop-up lists. Txt_City hides
		' only the treatment list, Txt_Treatment hides only the city list, every other text box
		' hides both, and the two lists get no handler.
		For	Each fd In Me.Controls
			Select Case True
				Case fd Is Lst_City
				Case fd Is Txt_City 
					If TypeOf fd Is System.Windows.Forms.TextBox Then
						AddHandler CType(fd, System.Windows.Forms.TextBox).Enter, AddressOf SetVisibleFalse_LstTreatment
					End If
				Case fd Is Lst_Treatment
				Case fd Is Txt_Treatment 
					If TypeOf fd Is System.Windows.Forms.TextBox Then
						AddHandler CType(fd, System.Windows.Forms.TextBox).Enter, AddressOf SetVisibleFalse_LstCity
					End If
				Case Else
					If TypeOf fd Is System.Windows.Forms.TextBox Then
						AddHandler CType(fd, System.Windows.Forms.TextBox).Enter, AddressOf SetVisibleFalse_LstCity
						AddHandler CType(fd, System.Windows.Forms.TextBox).Enter, AddressOf SetVisibleFalse_LstTreatment
					End If
			End Select
		Next 
		
		KeyPreview = True
	End Sub
	
	''' <summary>
	''' Clears every input, marks the form as 新規 in red, and loads the request month and the mode
	''' label from T_設定. Returns True only if the lock and enable calls after that both succeed.
	''' </summary>
	Private Function lofncInitial() As Boolean
		
		Dim recSess As DAO.Recordset
		Dim wkRequest As String
		Dim wkType As Object
		
		lofncInitial = False
		
		loClick = False
		
		Txt_City.Text = ""
		Lbl_CityName.Text = ""
		Txt_Recipient.Text = ""
		' The diagnosis era is reset to the first combo item rather than cleared.
		Cbo_Diagonosis.Text = VB6.GetItemString(Cbo_Diagonosis, 0)
		Txt_Diagonosis_Y.Text = ""
		Txt_Diagonosis_M.Text = ""
		Txt_Name.Text = ""
		Cbo_BD.SelectedIndex = -1
		Txt_BD_Y.Text = ""
		Txt_BD_M.Text = ""
		Txt_BD_D.Text = ""
		Cbo_Insurance.SelectedIndex = -1
		Txt_InsuranceNo.Text = ""
		Cbo_Hospitalization.SelectedIndex = -1
		Txt_Rate.Text = ""
		Lbl_RateName.Text = ""
		Txt_Total.Text = ""
		Txt_Payment.Text = ""
		Txt_Treatment.Text = ""
		Lbl_TreatmentName.Text = ""
		Txt_PublicPay1.Text = ""
		Txt_PublicPay2.Text = ""
		Lbl_DataAri.Visible = False
		Lbl_EditMode.Text = "新規"
		Lbl_EditMode.ForeColor = System.Drawing.Color.Red
		
		'---int_request
		recSess = gbSess.OpenRecordset("SELECT * FROM T_設定", DAO.RecordsetTypeEnum.dbOpenSnapshot)
		With recSess
			If .EOF = False Then
				wkRequest = Trim(IIf(IsDBNull(.Fields("request").Value), "", .Fields("request").Value))
				If IsDBNull(wkRequest) = False Or wkRequest <> "" Then
					' The stored request date is shown in Japanese era form (gggee年mm月), which
					' registration reformats to yyyy/mm.
					Txt_Request.Text = VB6.Format(.Fields("request").Value, "gggee年mm月")
				Else
					Txt_Request.Text = ""
				End If
				
				' Type 1 or 2 picks the label for the total; any other value leaves Lbl_Mark
				' unchanged.
				wkType = .Fields("type").Value
				Select Case wkType
					Case 1
						Lbl_Mark.Text = "合計点数"
					Case 2
						Lbl_Mark.Text = "請求金額"
				End Select
			End If
		End With
		
		recSess.Close()
		'UPGRADE_NOTE: オブジェクト recSess をガベージ コレクションできるようにするため、Nothing に設定する必要があります。 詳細については、'ms-help://MS.VSCC.v98/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"' をクリックしてください。
		recSess = Nothing
		
		
		' Unlocks the key fields, then disables the detail area. If either call reports failure,
		' the function returns False before Cmd_Link is disabled.
		If lofncKeyLock(False, &H80000005) = False Then Exit Function
		If lofncEnableChange(False, &H8000000F) = False Then Exit Function
		
		Cmd_Link.Enabled = False
		
		lofncInitial = True
		
	End Function
	
	''' <summary>
	''' Sets the Enabled state of every detail input plus register and cancel to wkFlg, and paints
	''' them with wkColor through FromOleColor. Under Option Strict Off, the numeric color passed by
	''' callers is converted to the String parameter.
	''' </summary>
	Private Function lofncEnableChange(ByRef wkFlg As Boolean, ByRef wkColor As String) As Boolean
		
		lofncEnableChange = False
		
		' Txt_Request stays read-only and Cmd_Del stays disabled for both values of wkFlg; this
		' function never enables delete.
		Txt_Request.ReadOnly = True
		Cmd_Del.Enabled = False
		Txt_Name.Enabled = wkFlg
		Cbo_BD.Enabled = wkFlg
		Txt_BD_Y.Enabled = wkFlg
		Txt_BD_M.Enabled = wkFlg
		Txt_BD_D.Enabled = wkFlg
		Cbo_Insurance.Enabled = wkFlg
		Txt_InsuranceNo.Enabled = wkFlg
		Cbo_Hospitalization.Enabled = wkFlg
		Txt_Rate.Enabled = wkFlg
		Txt_Total.Enabled = wkFlg
		Txt_Payment.Enabled = wkFlg
		Txt_Treatment.Enabled = wkFlg
		Txt_PublicPay1.Enabled = wkFlg
		Txt_PublicPay2.Enabled = wkFlg
		
		Cmd_Reg.Enabled = wkFlg
		Cmd_Can.Enabled = wkFlg
		
		Txt_Name.BackColor = FromOleColor(wkColor)
		Cbo_BD.BackColor = FromOleColor(wkColor)
		Txt_BD_Y.BackColor = FromOleColor(wkColor)
		Txt_BD_M.BackColor = FromOleColor(wkColor)
		Txt_BD_D.BackColor = FromOleColor(wkColor)
		Cbo_Insurance.BackColor = FromOleColor(wkColor)
		Txt_InsuranceNo.BackColor = FromOleColor(wkColor)
		Cbo_Hospitalization.BackColor = FromOleColor(wkColor)
		Txt_Rate.BackColor = FromOleColor(wkColor)
		Txt_Total.BackColor = FromOleColor(wkColor)
		Txt_Payment.BackColor = FromOleColor(wkColor)
		Txt_Treatment.BackColor = FromOleColor(wkColor)
		Txt_PublicPay1.BackColor = FromOleColor(wkColor)
		Txt_PublicPay2.BackColor = FromOleColor(wkColor)
		
		lofncEnableChange = True
		
	End Function
End Class
