' Edits the settings record in T_設定: institution type, the institution number parts, the name,
' insurance type, the Cbo_Hospitalization value and a department code. On load the combos and
' Lst_Treatment are filled from lookup tables, lofncInitial clears the fields and copies in the
' stored record, and the four number parts are saved in loSvKikanNo. Cmd_Reg runs lofncInputCheck
' and, when the number differs from that snapshot, asks before emptying T_データ; it then edits the
' first row or adds one, commits, reloads and closes. The type combo decides which number fields
' are editable, checked and stored. The department code box narrows Lst_Treatment by prefix, and
' shares loClick with the list so that a picked item is not overwritten.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class Frm_Est
	Inherits System.Windows.Forms.Form
	'****************************************************************************
	'   システム名／サブシステム名
	'       審セ連一次外来（24）
	'
	'   プログラム名
	'       初期設定（Frm_Est.frm）
	'
	'   処理内容
	'       T_設定登録
	'
	'   履歴
	'       H10. 9. 8      (pend)              作成
	'****************************************************************************
	
	Dim loControlName() As System.Windows.Forms.Control ''コントロール名前格納用変数
	''' <summary>
	''' Set in Load to Me.Controls.Count. It sizes loControlName and is passed with it to
	''' losubNextfocus when Enter is pressed.
	''' </summary>
	Dim loCNT As Short ' 制御文字判断カウント用変数
	''' <summary>
	''' True from the moment a department is picked in Lst_Treatment until Txt_Treatment is next
	''' left. While it is set, Txt_Treatment_TextChanged keeps the name label and skips its
	''' single-match completion.
	''' </summary>
	Dim loClick As Boolean
	
	' データ確認用
	Dim loFormLoad As Boolean
	''' <summary>
	''' The four number parts joined as one string. It is taken after load and after each committed
	''' registration, and Cmd_Reg compares it with the current fields to decide whether to offer
	''' deleting T_データ.
	''' </summary>
	Dim loSvKikanNo As String
	
	''' <summary>
	''' Switches which number fields are editable, based on the code before the first colon of the
	''' selected type.
	''' </summary>
	Private Sub Cbo_Type_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cbo_Type.SelectedIndexChanged
		
		Dim wkLen As Short
		Dim wkPos As Short
		Dim wkTyp As String
		
		wkLen = 0
		' When there is no colon, wkLen stays 0 and the code becomes "". Such text is handled like
		' code "1".
		wkPos = InStr(Cbo_Type.Text, ":")
		If wkPos > 0 Then
			wkLen = wkPos - 1
		End If
		
		' For example, text "2:xxx" gives a colon at position 2, wkLen 1 and code "2".
		wkTyp = Microsoft.VisualBasic.Left(Cbo_Type.Text, wkLen)
		
		Select Case wkTyp
			' Type 1 uses the prefecture, mark and number fields and clears and disables the
			' branch field. Setting the prefecture to "46" fires its TextChanged, which moves
			' focus to Txt_No_Mark unless loFormLoad is set.
			Case "1", ""
				Txt_No_Pref.ReadOnly = False
				Txt_No_Pref.Enabled = True
				Txt_No_Pref.BackColor = FromOleColor(&H80000005)
				Txt_No_Mark.ReadOnly = False
				Txt_No_Mark.Enabled = True
				Txt_No_Mark.BackColor = FromOleColor(&H80000005)
				Txt_No.ReadOnly = False
				Txt_No.Enabled = True
				Txt_No.BackColor = FromOleColor(&H80000005)
				Txt_No_Eda.Text = ""
				Txt_No_Eda.ReadOnly = True
				Txt_No_Eda.Enabled = False
				Txt_No_Eda.BackColor = FromOleColor(&H8000000F)
				
				Txt_No_Pref.Text = "46"
				
			' Type 2 uses only the number and branch fields and blanks the other two. Any other
			' code leaves the fields as they are.
			Case "2"
				Txt_No_Pref.Text = ""
				Txt_No_Pref.ReadOnly = True
				Txt_No_Pref.Enabled = False
				Txt_No_Pref.BackColor = FromOleColor(&H8000000F)
				Txt_No_Mark.Text = ""
				Txt_No_Mark.ReadOnly = True
				Txt_No_Mark.Enabled = False
				Txt_No_Mark.BackColor = FromOleColor(&H8000000F)
				Txt_No.ReadOnly = False
				Txt_No.Enabled = True
				Txt_No.BackColor = FromOleColor(&H80000005)
				Txt_No_Eda.ReadOnly = False
				Txt_No_Eda.Enabled = True
				Txt_No_Eda.BackColor = FromOleColor(&H80000005)
				
				
		End Select
		
	End Sub
	
	
	'UPGRADE_WARNING: イベント Cmd_End.Click は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Cmd_End_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_End.Click
		Close()
		
	End Sub
	
	'UPGRADE_WARNING: イベント Cmd_Reg.Click は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Cmd_Reg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Reg.Click
		'********************************************************************************
		'
		'   機能
		'      登録ボタン押下
		'   返り値
		'      なし
		'   機能説明
		'
		'   備考
		'      なし
		'
		'   履歴
		'   　98. 8. 6        (pend)        新規作成
		'********************************************************************************
		On Error GoTo Cmd_End_Click_err
		' Registers the settings. The transaction is begun only after validation passes, and every
		' early exit after BeginTrans rolls it back.
		Dim wkType As Short
		Dim wkInsurance As Short
		Dim wkHospitalization As Short
		
		Dim wkKencd As String
		Dim wkTencd As String
		Dim wkMsg As String
		Dim wkSvMsg As String
		
		Dim wkSt As String
		Dim wkNo As String
		Dim wkEda As String
		
		Dim wkRtn As Short
		Dim wkExistFlg As Boolean
		
		Dim obT_Setting As DAO.Recordset
		
		Dim wkSql As String
		wkKencd = ""
		wkTencd = ""
		wkNo = ""
		wkEda = ""
		If lofncInputCheck = False Then
			Exit Sub
		End If
		
		' The transaction is opened on wkSess, while the delete, count and update below all go
		' through gbSess.
		wkSess.BeginTrans()

		'入力中に機関番号が変更された場合は、オーナーズDBを消去し、再度　新規に入力するようにする。
		If loSvKikanNo <> Txt_No_Pref.Text & Txt_No_Mark.Text & Txt_No.Text & Txt_No_Eda.Text Then
			' DefaultButton2 makes No the default, so pressing Enter keeps T_データ.
			wkRtn = MsgBox("機関番号が変更されたので、入力画面にてすでに入力されているデータは削除されます。" & vbCrLf & "よろしいですか？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2, "処理確認")
			
			If wkRtn = MsgBoxResult.Yes Then
				' Removes every row of T_データ, not only the rows tied to the old number.
				gbSess.Execute("DELETE FROM T_データ")
			Else
				' Cancelling here leaves T_設定 and loSvKikanNo untouched, so the next registration
				' asks again.
				wkSess.Rollback()
				Exit Sub
			End If
		End If
		
		Dim wkPos As Short
		Dim wkInsureInData As Short
		
		wkType = 0
		wkInsureInData = 0
		wkHospitalization = 0
		' The code is taken only when the colon is past the first character. A missing colon or a
		' leading colon leaves 0. A non-numeric prefix fails the string-to-Short conversion and
		' ends in the error handler.
		wkPos = InStr(Cbo_Type.Text, ":")
		If wkPos > 1 Then
			wkType = Microsoft.VisualBasic.Left(Cbo_Type.Text, wkPos - 1)
		End If
		
		wkPos = InStr(Cbo_Insurance.Text, ":")
		If wkPos > 1 Then
			wkInsureInData = Microsoft.VisualBasic.Left(Cbo_Insurance.Text, wkPos - 1)
		End If
		
		wkPos = InStr(Cbo_Hospitalization.Text, ":")
		If wkPos > 1 Then
			wkHospitalization = Microsoft.VisualBasic.Left(Cbo_Hospitalization.Text, wkPos - 1)
		End If
		
		'機関コードセット
		Select Case wkType
			' Type 1 stores prefecture, mark and number, and leaves eda empty. Type 2 stores
			' number and eda, and leaves kencd and tencd empty.
			Case 1
				wkKencd = Txt_No_Pref.Text
				wkTencd = Txt_No_Mark.Text
				wkNo = Txt_No.Text
				
			Case 2
				wkNo = Txt_No.Text
				wkEda = Txt_No_Eda.Text
		End Select
		
		
		wkSql = ""
		' Counting first decides between Edit and AddNew, so T_設定 gains a row only when it is
		' empty.
		wkSql = wkSql & "SELECT count(*) as cnt FROM T_設定 " & vbCr
		obT_Setting = gbSess.OpenRecordset(wkSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
		
		With obT_Setting 
			If obT_Setting.Fields("cnt").Value <> 0 Then
				wkExistFlg = True
			End If
		End With
		obT_Setting.Close()
		obT_Setting = Nothing
		
		wkSql = ""
		wkSql = wkSql & "SELECT * FROM T_設定 " & vbCr
		obT_Setting = gbSess.OpenRecordset(wkSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
		
		With obT_Setting 
			' Edit works on the dynaset's current record, which is its first row right after
			' opening.
			If wkExistFlg = True Then
				.Edit()
			Else
				.AddNew()
			End If
			' Every column is written on both paths, so values from an earlier type are
			' overwritten with the blanks set at the top.
			.Fields("kencd").Value = wkKencd
			.Fields("tencd").Value = wkTencd
			'UPGRADE_WARNING: オブジェクト wkEda の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			.Fields("eda").Value = wkEda
			.Fields("type").Value = wkType
			'UPGRADE_WARNING: オブジェクト wkNo の既定プロパティを解決できませんでした。 詳しくは、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"' をクリックしてください。
			.Fields("no").Value = wkNo
			.Fields("name").Value = Txt_Name.Text
			.Fields("insurance").Value = wkInsureInData
			' An empty hospitalization selection is stored as Null rather than as the 0 that
			' wkHospitalization keeps.
			If Cbo_Hospitalization.Text = "" Then
				.Fields("hospitalization").Value = System.DBNull.Value
			Else
				.Fields("hospitalization").Value = wkHospitalization
			End If
			
			' 診療科コードのないときはNULL登録する
			If Lbl_TreatmentName.Text = "" Then
				' The test uses the name label, not the code box, so a typed code with no
				' department name shown is stored as Null.
				.Fields("treatment").Value = System.DBNull.Value
			Else
				.Fields("treatment").Value = Txt_Treatment.Text
			End If
			
			
			
			' The row is written only here. An error before this point reaches the handler and
			' rolls back the delete too.
			.Update()
		End With
		obT_Setting.Close()
		obT_Setting = Nothing
		
		' Commits the T_データ delete and the T_設定 write together.
		wkSess.CommitTrans()
		' The saved number is updated once the delete is committed, so a second registration
		' with the same number in this session does not ask again, and a rolled-back one does.
		loSvKikanNo = Txt_No_Pref.Text & Txt_No_Mark.Text & Txt_No.Text & Txt_No_Eda.Text
		
		' 処理完了画面
		wkSvMsg = ""
		wkSvMsg = wkSvMsg & "登録が完了しました。" & vbCr
		wkRtn = MsgBox(wkSvMsg, MsgBoxStyle.OKOnly + MsgBoxStyle.Information, "処理確認")
		
		' Reloads the fields from the row just saved, and only then closes the form. lofncInitial
		' as shown returns True whenever it completes.
		If lofncInitial = False Then
			Exit Sub
		End If
		Cbo_Type.Focus()
		Me.Close()
		Exit Sub
		
' Catches any run-time error in the handler. It resets the cursor, rolls back wkSess and shows the
' error number and description.
Cmd_End_Click_err: 
		
		'************************
		'*  汎用エラー処理部分  *
		'************************
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		wkSess.Rollback()
		MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "エラー")
	End Sub
	
	''' <summary>
	''' A pick from the list splits the item text "code:name" into the code box and the name label,
	''' then hides the list.
	''' </summary>
	Private Sub Lst_Treatment_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Lst_Treatment.SelectedIndexChanged
		If Lst_Treatment.SelectedIndex < 0 Then
			Lst_Treatment.Visible = False
		Else
			loClick = True
			' For example, "05:Name" gives the label "Name" and the code box "05". The label is
			' filled first and loClick is set, so the code's TextChanged keeps the label, refills
			' the list and moves focus to Cmd_Reg once the code has two characters.
			Lbl_TreatmentName.Text = Mid(VB6.GetItemString(Lst_Treatment, Lst_Treatment.SelectedIndex), InStr(VB6.GetItemString(Lst_Treatment, Lst_Treatment.SelectedIndex), ":") + 1)
			' KKH032 Start Change
			Txt_Treatment.Text = Microsoft.VisualBasic.Left(VB6.GetItemString(Lst_Treatment, Lst_Treatment.SelectedIndex), InStr(VB6.GetItemString(Lst_Treatment, Lst_Treatment.SelectedIndex), ":") - 1)
			' KKH032 End Change
			Lst_Treatment.Visible = False
		End If
		
	End Sub
	
	''' <summary>
	''' Runs because KeyPreview is set at the end of Load. Enter moves focus through losubNextfocus,
	''' which gets the control array and count built in Load.
	''' </summary>
	Private Sub Frm_Est_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' KeyData divided by 0x10000 puts the modifier bits into the low word.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		If KeyCode = System.Windows.Forms.Keys.Return Then
			losubNextfocus(Me, loControlName, loCNT)
			KeyCode = 0
		Else
			
		End If
		
	End Sub
	
	Private Sub Frm_Est_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' ReDim with loCNT gives indices 0 to loCNT, one more slot than the number of controls.
		loCNT = Me.Controls.Count
		
		ReDim loControlName(loCNT)
		
		losubControlmember(Me, loControlName)
		
		' 機関種類
		If lofncSetCombo("T_機関種別", Cbo_Type) = False Then
			' Each lookup table must load, or Load stops there. In that case loFormLoad stays
			' False and KeyPreview is never set, so Enter does not move focus.
			Exit Sub
		End If
		
		' 保険種類
		If lofncSetCombo("T_保険種別", Cbo_Insurance) = False Then
			Exit Sub
		End If
		
		' 入外区分
		If lofncSetCombo("T_入外区分", Cbo_Hospitalization) = False Then
			Exit Sub
		End If
		
		' T_診療科 fills Lst_Treatment with all departments. Txt_Treatment_TextChanged later refills
		' it with a filtered query.
		If lofncSetCombo("T_診療科", Lst_Treatment) = False Then
			Exit Sub
		End If
		' While loFormLoad is True, the auto-advance and department-filter TextChanged handlers
		' return at once, so lofncInitial's field writes do not move focus or requery the list.
		loFormLoad = True
		If lofncInitial = False Then
			Exit Sub
		End If
		' 機関番号データを確認用データに格納する
		loSvKikanNo = Txt_No_Pref.Text & Txt_No_Mark.Text & Txt_No.Text & Txt_No_Eda.Text
		' The snapshot is taken before the flag is cleared, so it holds exactly the loaded number.
		loFormLoad = False
		' Lets the form's KeyDown see Enter before the focused control does.
		KeyPreview = True
	End Sub
	
	Private Sub Txt_Name_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Name.TextChanged
		If loFormLoad = True Then
			Exit Sub
		End If
		
		' Twenty characters completes the name and moves focus to the insurance combo. Len counts
		' characters, so full-width text counts one per character.
		If Len(Txt_Name.Text) = 20 Then
			Cbo_Insurance.Focus()
		End If
	End Sub
	
	Private Sub Txt_Name_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Name.Enter
		
		' Selects the whole text on entry, so typing replaces it. The other Enter handlers do the
		' same.
		Txt_Name.SelectionStart = 0
		Txt_Name.SelectionLength = Len(Txt_Name.Text)
	End Sub
	
	Private Sub Txt_Name_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Name.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Return (13) is swallowed so the box neither beeps nor inserts it. Moving on is left to
		' the form's KeyDown.
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			KeyAscii = 0
		End If
		
		' A zeroed key is marked Handled, which drops it from the text box.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	'UPGRADE_WARNING: イベント Txt_Name.Leave は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Txt_Name_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Name.Leave
		
		' A blank name is left to lofncInputCheck. Only a non-blank name that losubChkZenkaku
		' rejects gets the message and focus back.
		If Trim(Txt_Name.Text) <> "" Then
			If losubChkZenkaku(Txt_Name.Text) = False Then
				Dim wkMsg As String
				wkMsg = ""
				wkMsg = wkMsg & "機関名は全角で入力してください" & vbCr
				MsgBox(wkMsg, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, "処理確認")
				Txt_Name.Focus()
			End If
		End If
		
	End Sub
	
	Private Sub Txt_No_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_No.TextChanged
		If loFormLoad = True Then
			Exit Sub
		End If
		
		' At seven digits, focus goes to the branch field when it is enabled (type 2), otherwise
		' to the name.
		If Len(Txt_No.Text) = 7 Then
			If Txt_No_Eda.Enabled = True Then
				Txt_No_Eda.Focus()
			Else
				Txt_Name.Focus()
			End If
		End If
	End Sub
	
	''UPGRADE_WARNING: イベント Txt_No_Eda.TextChanged は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Txt_No_Eda_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_No_Eda.TextChanged
		If loFormLoad = True Then
			Exit Sub
		End If
		
		' A single branch digit completes the field and moves focus to the name.
		If Len(Txt_No_Eda.Text) = 1 Then
			Txt_Name.Focus()
		End If
	End Sub
	
	Private Sub Txt_No_Eda_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_No_Eda.Enter
		Txt_No_Eda.SelectionStart = 0
		Txt_No_Eda.SelectionLength = Len(Txt_No_Eda.Text)
	End Sub
	
	Private Sub Txt_No_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_No.Enter
		
		Txt_No.SelectionStart = 0
		Txt_No.SelectionLength = Len(Txt_No.Text)
	End Sub
	
	Private Sub Txt_No_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_No.Leave
		
		' Pads numeric input with leading zeros to seven digits, for example "123" becomes
		' "0000123". When that changes the text, TextChanged sees seven characters and runs its
		' focus jump.
		Txt_No.Text = VB6.Format(Txt_No.Text, "0000000")
		
	End Sub
	
	Private Sub Txt_No_Mark_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_No_Mark.TextChanged
		If loFormLoad = True Then
			Exit Sub
		End If
		
		' One mark digit completes the field and moves focus to the number.
		If Len(Txt_No_Mark.Text) = 1 Then
			Txt_No.Focus()
		End If
	End Sub
	
	Private Sub Txt_No_Mark_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_No_Mark.Enter
		Txt_No_Mark.SelectionStart = 0
		Txt_No_Mark.SelectionLength = Len(Txt_No_Mark.Text)
	End Sub
	
	Private Sub Txt_No_Pref_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_No_Pref.TextChanged
		If loFormLoad = True Then
			Exit Sub
		End If
		
		' Two prefecture digits complete the field and move focus to the mark.
		If Len(Txt_No_Pref.Text) = 2 Then
			Txt_No_Mark.Focus()
		End If
	End Sub
	
	Private Sub Txt_No_Pref_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_No_Pref.Enter
		Txt_No_Pref.SelectionStart = 0
		Txt_No_Pref.SelectionLength = Len(Txt_No_Pref.Text)
	End Sub
	
	''UPGRADE_WARNING: イベント Txt_Treatment.KeyPress は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Txt_Treatment_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Treatment.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Backspace passes, Return is dropped, and any other key passes only if it is a single
		' digit 0 to 9.
		If KeyAscii = System.Windows.Forms.Keys.Back Then
		ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then 
			KeyAscii = 0
		Else
			If Chr(KeyAscii) Like "[0-9]" Then
			Else
				KeyAscii = 0
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	'UPGRADE_WARNING: イベント Txt_Treatment.Leave は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Txt_Treatment_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Treatment.Leave
		' A typed code, not a list pick, takes the name of the first item in the filtered list.
		' For example, "1" with items "10:…" and "11:…" shows the name of "10" while the box still
		' holds "1".
		If Txt_Treatment.Text <> "" Then
			If loClick = False Then
				' A code that matches no department leaves the list empty and the name blank.
				If Lst_Treatment.Items.Count > 0 Then Lbl_TreatmentName.Text = Mid(VB6.GetItemString(Lst_Treatment, 0), InStr(VB6.GetItemString(Lst_Treatment, 0), ":") + 1)
			Else
				' Leaving after a pick ends the pick, so later typing clears and completes the
				' label again.
				loClick = False
			End If
		End If
		
		' An empty code always leaves the label empty, whatever path was taken above.
		If Txt_Treatment.Text = "" Then
			Lbl_TreatmentName.Text = ""
		End If
		
		If Txt_Treatment.Text = "" Then
			
			Lbl_TreatmentName.Text = ""
			
		End If
		
	End Sub
	
	''' <summary>
	''' Requeries Lst_Treatment with codes starting with the typed text, and completes the code when
	''' exactly one matches.
	''' </summary>
	Private Sub Txt_Treatment_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Treatment.TextChanged
		Dim wkCode As String
		Dim wkSql As String
		
		If loFormLoad = True Then
			Exit Sub
		End If
		
		' Typed edits blank the name until a match fills it again. A pick keeps the name it just
		' set.
		If loClick = False Then
			Lbl_TreatmentName.Text = ""
		End If
		
		wkCode = Txt_Treatment.Text
		' Removing from index 0 until the list is empty clears every item before the refill.
		Do While Lst_Treatment.Items.Count <> 0
			Lst_Treatment.Items.RemoveAt(0)
		Loop 
		
		' Jet's Like with a trailing * matches by prefix, and doubled single quotes keep a quote
		' inside the literal. An empty code matches every department.
		wkSql = "SELECT * FROM T_診療科 Where (T_診療科.code) Like '" & Replace(wkCode, "'", "''") & "*'"
		If lofncSetCombo(wkSql, Lst_Treatment) = False Then
		ElseIf loClick = False And Lst_Treatment.Items.Count = 1 Then
			' For example, "0" matching only "05:Name" sets the label and then the code box to
			' "05". That re-enters this handler, which finds the same single item and leaves the
			' text as it is.
			Lbl_TreatmentName.Text = Mid(VB6.GetItemString(Lst_Treatment, 0), InStr(VB6.GetItemString(Lst_Treatment, 0), ":") + 1)
			' KKH032 Start Change
			Txt_Treatment.Text = Microsoft.VisualBasic.Left(VB6.GetItemString(Lst_Treatment, 0), InStr(VB6.GetItemString(Lst_Treatment, 0), ":") - 1)
			' KKH032 End Change
		End If
		
		' A two-character code counts as complete and moves focus to the register button.
		If Len(Txt_Treatment.Text) = 2 Then
			Cmd_Reg.Focus()
		End If
		
	End Sub
	
	Private Sub Txt_Treatment_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Treatment.Enter
		'診療科番号
		Txt_Treatment.SelectionStart = 0
		Txt_Treatment.SelectionLength = Len(Txt_Treatment.Text)
		' The list is shown on entry and hidden again by a pick or by an empty selection.
		Lst_Treatment.Visible = True
	End Sub
	
	''UPGRADE_WARNING: イベント Txt_No_Pref.KeyPress は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Txt_No_Pref_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_No_Pref.KeyPress
		
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Backspace passes, Return is dropped, and any other key passes only if it is a single
		' digit.
		If KeyAscii = System.Windows.Forms.Keys.Back Then 'BackSpace
		ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then 
			KeyAscii = 0
		Else
			If Chr(KeyAscii) Like "[0-9]" Then
			Else
				KeyAscii = 0
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''UPGRADE_WARNING: イベント Txt_No_Mark.KeyPress は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Txt_No_Mark_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_No_Mark.KeyPress
		
		' Same digit-only filter as the prefecture field.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Back Then 'BackSpace
		ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then 
			KeyAscii = 0
		Else
			If Chr(KeyAscii) Like "[0-9]" Then
			Else
				KeyAscii = 0
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''UPGRADE_WARNING: イベント Txt_No.KeyPress は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Txt_No_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_No.KeyPress
		
		' Same digit-only filter. The seven-digit padding happens on Leave.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Back Then 'BackSpace
		ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then 
			KeyAscii = 0
		Else
			If Chr(KeyAscii) Like "[0-9]" Then
			Else
				KeyAscii = 0
			End If
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''UPGRADE_WARNING: イベント Txt_No_Eda.KeyPress は、フォームのコントロールの配列を使って宣言できます。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="4EB30465-BEA9-476B-9ED9-5F666466583A"' をクリックしてください。
	Private Sub Txt_No_Eda_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_No_Eda.KeyPress
		
		' Same digit-only filter for the one-digit branch number.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Back Then 'BackSpace
		ElseIf KeyAscii = System.Windows.Forms.Keys.Return Then 
			KeyAscii = 0
		Else
			If Chr(KeyAscii) Like "[0-9]" Then
			Else
				KeyAscii = 0
			End If
		End If
		
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Returns True only when every required field passes and, for type 1, the check digit matches
	''' or the user accepts a mismatch. Every failing field is collected before anything is shown.
	''' </summary>
	Private Function lofncInputCheck() As Boolean
		'********************************************************************************
		'   機能
		'       初期設定入力チェック
		'   返り値
		'       True     :  チェックＯＫ
		'       False    :  チェックＮＧ
		'
		'   機能説明
		'       必須入力項目のチェック
		'       数字項目に数字以外の文字が入力されているかチェック
		'       日付項目に日付として認識されない値が入力されていないかをチェック
		'
		'   備考
		'       なし
		'
		'   履歴
		'       98.07.29        (pend) 保険種類チェックを追加
		'       99.01.06    エラー表示を、すべて表示するよう変更
		'********************************************************************************
		
		Dim wkRtn As Boolean
		Dim wkConfirmFlg As String
		Dim wkMsg As String
		Dim wkLen As Short
		Dim wkPos As Short
		Dim wkCheckDgt As String
		Dim mRtn As Short
		Dim wkType As String
		
		wkRtn = False
		wkMsg = ""
		' Clears the first-error record, the message buffer and iErrFlg, so results from an
		' earlier call do not carry over.
		typ_FirstErr.obErrControl = Nothing
		typ_FirstErr.szErrMsgNo = ""
		szMsgAry = ""
		iErrFlg = 0
		
		' 機関種類
		If Cbo_Type.SelectedIndex < 0 Then
			' Each failure adds its message to szMsgAry, passes the control to losubCheckFirstErr
			' and paints it COM_RED. A passing field goes to losubEntRepaint instead.
			Call lofncComMessageArray("ERR01", szMsgAry, False, "機関種別", "")
			Call losubCheckFirstErr(typ_FirstErr, Cbo_Type, "ERR01", "機関種別", "")
			Cbo_Type.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
			Cbo_Type.Focus()
			iErrFlg = 1
		Else
			Call losubEntRepaint(Me, Cbo_Type)
		End If
		
		wkLen = 0
		wkPos = InStr(Cbo_Type.Text, ":")
		If wkPos > 0 Then
			wkLen = wkPos - 1
		End If
		
		' The type code is cut out as in Cbo_Type_SelectedIndexChanged. A type other than "1" or
		' "2" skips all number checks.
		wkType = Microsoft.VisualBasic.Left(Cbo_Type.Text, wkLen)
		
		'機関種類が共済組合の場合
		If wkType = "1" Then
			' 県区分
			If IsDBNull(Txt_No_Pref.Text) Or Trim(Txt_No_Pref.Text) = "" Or Not IsNumeric(Txt_No_Pref.Text) Or Not Len(Trim(Txt_No_Pref.Text)) = 2 Then
				' The prefecture must be numeric and exactly two characters once trimmed.
				Call lofncComMessageArray("ERR01", szMsgAry, False, "県区分", "")
				Call losubCheckFirstErr(typ_FirstErr, Txt_No_Pref, "ERR01", "県区分", "")
				Txt_No_Pref.Focus()
				Txt_No_Pref.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
				iErrFlg = 1
			Else
				Call losubEntRepaint(Me, Txt_No_Pref)
			End If
			
			' 点数区分
			If IsDBNull(Txt_No_Mark.Text) Or Trim(Txt_No_Mark.Text) = "" Or Not IsNumeric(Txt_No_Mark.Text) Then
				' The mark must be numeric. Its one-character length is not enforced here.
				Call lofncComMessageArray("ERR01", szMsgAry, False, "点数区分", "")
				Call losubCheckFirstErr(typ_FirstErr, Txt_No_Mark, "ERR01", "点数区分", "")
				Txt_No_Mark.Focus()
				Txt_No_Mark.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
				iErrFlg = 1
			Else
				Call losubEntRepaint(Me, Txt_No_Mark)
			End If
			
			' 機関番号
			If IsDBNull(Txt_No.Text) Or Trim(Txt_No.Text) = "" Or Not IsNumeric(Txt_No.Text) Then
				' The number must be numeric. Its seven-digit form comes from Txt_No_Leave.
				Call lofncComMessageArray("ERR01", szMsgAry, False, "機関番号", "")
				Call losubCheckFirstErr(typ_FirstErr, Txt_No, "ERR01", "機関番号", "")
				Txt_No.Focus()
				Txt_No.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
				iErrFlg = 1
			Else
				Call losubEntRepaint(Me, Txt_No)
			End If
			
		ElseIf wkType = "2" Then 
			' 機関番号
			If IsDBNull(Txt_No.Text) Or Trim(Txt_No.Text) = "" Or Not IsNumeric(Txt_No.Text) Then
				' Type 2 needs a numeric number and a numeric branch, and ignores the blanked
				' prefecture and mark.
				Call lofncComMessageArray("ERR01", szMsgAry, False, "機関番号", "")
				Call losubCheckFirstErr(typ_FirstErr, Txt_No, "ERR01", "機関番号", "")
				Txt_No.Focus()
				Txt_No.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
				iErrFlg = 1
			Else
				Call losubEntRepaint(Me, Txt_No)
			End If
			
			' 枝番号
			If IsDBNull(Txt_No_Eda.Text) Or Trim(Txt_No_Eda.Text) = "" Or Not IsNumeric(Txt_No_Eda.Text) Then
				' The branch must be numeric. Its one-digit length is not enforced here.
				Call lofncComMessageArray("ERR01", szMsgAry, False, "枝番号", "")
				Call losubCheckFirstErr(typ_FirstErr, Txt_No_Eda, "ERR01", "枝番号", "")
				Txt_No_Eda.Focus()
				Txt_No_Eda.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
				iErrFlg = 1
			Else
				Call losubEntRepaint(Me, Txt_No_Eda)
			End If
		End If
		
		' 名称
		If IsDBNull(Txt_Name.Text) Or Trim(Txt_Name.Text) = "" Then
			' The name is only required to be non-blank here. Full-width text is checked on Leave.
			Call lofncComMessageArray("ERR01", szMsgAry, False, "名称", "")
			Call losubCheckFirstErr(typ_FirstErr, Txt_Name, "ERR01", "名称", "")
			Txt_Name.Focus()
			Txt_Name.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
			iErrFlg = 1
		Else
			Call losubEntRepaint(Me, Txt_Name)
		End If
		
		
		' 保険種類
		If Cbo_Insurance.SelectedIndex < 0 Then
			' An insurance type must be selected. The hospitalization combo is optional.
			Call lofncComMessageArray("ERR01", szMsgAry, False, "保険種別", "")
			Call losubCheckFirstErr(typ_FirstErr, Cbo_Insurance, "ERR01", "保険種別", "")
			Cbo_Insurance.BackColor = System.Drawing.ColorTranslator.FromOle(COM_RED)
			Cbo_Insurance.Focus()
			iErrFlg = 1
		Else
			Call losubEntRepaint(Me, Cbo_Insurance)
		End If
		
		If iErrFlg = 1 Then
			' Called once more with True and the collected szMsgAry, after all fields have been
			' checked.
			mRtn = lofncComMessageArray("", szMsgAry, True)
		Else
			
			' The check digit is tested only when all fields pass and the type text starts with 1.
			If Microsoft.VisualBasic.Left(Cbo_Type.Text, 1) = 1 Then 
				
				' Builds prefecture, mark, "00" and the first six digits of the number. For
				' example, "12", "3" and "4567890" give "12300456789", whose lofncCheckDigit
				' result must equal the last digit "0".
				wkCheckDgt = Txt_No_Pref.Text & Txt_No_Mark.Text & "00" & Microsoft.VisualBasic.Left(Txt_No.Text, 6)
				'入力したデータが何かをチェックデジット
				If lofncCheckDigit(wkCheckDgt) <> Microsoft.VisualBasic.Right(Trim(Txt_No.Text), 1) Then
					wkMsg = ""
					wkMsg = wkMsg & "機関番号が間違っています。" & vbCr
					wkMsg = wkMsg & "登録してもよろしいですか？" & vbCr
					' A mismatch does not block saving. Yes goes on to return True.
					wkConfirmFlg = MsgBox(wkMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "入力チェック")
					' 7 is the value of MsgBoxResult.No. Exit Function here returns False, because
					' the function result was never set.
					If wkConfirmFlg = CStr(7) Then 'NO
						Txt_No.Focus()
						Exit Function
					End If
				End If
			End If
			' チェク終了後戻り値にTrueセット
			wkRtn = True
		End If
		
		' The many Focus calls above leave focus on the last failing field, so focus is moved to
		' the control stored in typ_FirstErr.
		If iErrFlg = 1 Then
			typ_FirstErr.obErrControl.Focus()
			
			' Text boxes also get their whole text selected. Combos are only focused.
			If Not TypeOf typ_FirstErr.obErrControl Is System.Windows.Forms.ComboBox Then
				CType(typ_FirstErr.obErrControl, System.Windows.Forms.TextBox).SelectionStart = 0
				CType(typ_FirstErr.obErrControl, System.Windows.Forms.TextBox).SelectionLength = Len(typ_FirstErr.obErrControl.Text)
			End If
		End If
		
		' wkRtn becomes True only on the path where all fields passed.
		lofncInputCheck = wkRtn
		
	End Function
	
	''' <summary>
	''' Clears every field, then copies in the first row of T_設定, or sets up a type-1 layout when
	''' the table is empty. It is used both by Load and after registration.
	''' </summary>
	Private Function lofncInitial() As Boolean
		'********************************************************************************
		'   機能
		'       初期設定
		'   返り値
		'       True     :  チェックＯＫ
		'       False    :  チェックＮＧ
		'   機能説明
		'       画面初期表示設定を行う
		'   備考
		'       なし
		'   履歴
		'   　98. 6.20        (pend)        新規作成
		'       98. 8.19        (pend)        機関名と診療科名クリア追加
		'       99. 1.25        T_設定を読み込み、機関種類にコードNo.をセット
		'********************************************************************************
		
		Dim wkRtn As Boolean
		Dim wkSvMsg2 As String
		Dim wkType As String
		Dim wkInsurance As String
		Dim wkHospitalization As String
		
		Dim obT_Setting As DAO.Recordset
		
		Dim wkSql As String
		
		' Choosing index 0 in the type combo runs Cbo_Type_SelectedIndexChanged, and the field
		' clears below then undo whatever that handler filled in.
		wkType = ""
		wkRtn = False
		
		' 機関種類
		Cbo_Type.SelectedIndex = 0
		' 県区分
		Txt_No_Pref.Text = ""
		' 点数区分
		Txt_No_Mark.Text = ""
		' 機関番号
		Txt_No.Text = ""
		' 枝番号
		Txt_No_Eda.Text = ""
		' 名称
		Txt_Name.Text = ""
		' 保険種類
		Cbo_Insurance.SelectedIndex = -1
		
		' KESSAI ADD 入外区分
		Cbo_Hospitalization.SelectedIndex = -1
		
		'診療科コード
		Txt_Treatment.Text = ""
		'診療科名
		Lbl_TreatmentName.Text = ""
		
		' Undoes any COM_RED painting of the name left from a failed check.
		Txt_Name.BackColor = FromOleColor(&H80000005)
		
		Cmd_Reg.Enabled = True
		
		' A snapshot is enough because the row is only read here.
		wkSql = ""
		wkSql = wkSql & "SELECT * FROM T_設定 " & vbCr
		obT_Setting = gbSess.OpenRecordset(wkSql, DAO.RecordsetTypeEnum.dbOpenSnapshot)
		With obT_Setting 
			' The type is selected before the fields are filled, so the defaults and clears made
			' by Cbo_Type_SelectedIndexChanged are overwritten by the stored values.
			If .EOF = False Then
				' A Null type looks up code "0" in the combo.
				If IsDBNull(obT_Setting.Fields("type").Value) Then
					wkType = 0
					Call lofncSelectComboList(Cbo_Type, wkType)
				Else
					Call lofncSelectComboList(Cbo_Type, .Fields("type").Value)
				End If
				' wkType is only set on the Null path. Otherwise it is still "", and
				' lofncSelectComboList returns without changing the selection.
				Call lofncSelectComboList(Cbo_Type, wkType)
				' Appending "" turns a Null type into "", which Val reads as 0, so neither branch
				' fills the number fields.
				If Val(.Fields("type").Value & "") = 2 Then
					Txt_No_Pref.Text = ""
					Txt_No_Mark.Text = ""
					Txt_No.Text = IIf(IsDBNull(.Fields("no").Value) = True, "", .Fields("no").Value)
					Txt_No_Eda.Text = IIf(IsDBNull(.Fields("eda").Value) = True, "", .Fields("eda").Value)
					Txt_Name.Text = IIf(IsDBNull(.Fields("name").Value) = True, "", .Fields("name").Value)
				ElseIf Val(.Fields("type").Value & "") = 1 Then 
					' For type 1, the stored kencd replaces the "46" that selecting type 1 put
					' into the prefecture field.
					Txt_No_Pref.Text = IIf(IsDBNull(.Fields("kencd").Value) = True, "", .Fields("kencd").Value)
					Txt_No_Mark.Text = IIf(IsDBNull(.Fields("tencd").Value) = True, "", .Fields("tencd").Value)
					Txt_No.Text = IIf(IsDBNull(.Fields("no").Value) = True, "", .Fields("no").Value)
					Txt_No_Eda.Text = ""
					Txt_Name.Text = IIf(IsDBNull(.Fields("name").Value) = True, "", .Fields("name").Value)
				End If
				
				''''KKH032 診療科コード or 外保連 TreatmentはNULL許容とする　
				If IsDBNull(obT_Setting.Fields("treatment").Value) Then
					' A Null department loads as an empty code, and the Leave call below then
					' blanks the name label.
					Txt_Treatment.Text = ""
				Else
					Txt_Treatment.Text = .Fields("treatment").Value
				End If
				
				' TextChanged, which narrows the list to the code, is suppressed during load: the stored
				' code's item is selected, which fills the department label as a click does, then leaving
				' the field is run.
				Lst_Treatment.SelectedIndex = Lst_Treatment.FindString(Txt_Treatment.Text & ":")
				Call Txt_Treatment_Leave(Txt_Treatment, New System.EventArgs())
				
				' A Null insurance or hospitalization looks up code "0". When no item has that
				' code, the combo stays unselected.
				If IsDBNull(obT_Setting.Fields("insurance").Value) Then
					wkInsurance = 0
					Call lofncSelectComboList(Cbo_Insurance, wkInsurance)
				Else
					Call lofncSelectComboList(Cbo_Insurance, .Fields("insurance").Value)
				End If
				
				If IsDBNull(obT_Setting.Fields("hospitalization").Value) Then
					wkHospitalization = 0
					Call lofncSelectComboList(Cbo_Hospitalization, wkHospitalization)
				Else
					Call lofncSelectComboList(Cbo_Hospitalization, .Fields("hospitalization").Value)
				End If
			Else
				' With no stored row, the form shows the type-1 layout with "46" in the prefecture
				' field.
				Txt_No_Pref.ReadOnly = False
				Txt_No_Pref.Enabled = True
				Txt_No_Pref.BackColor = FromOleColor(&H80000005)
				Txt_No_Mark.ReadOnly = False
				Txt_No_Mark.Enabled = True
				Txt_No_Mark.BackColor = FromOleColor(&H80000005)
				Txt_No.ReadOnly = False
				Txt_No.Enabled = True
				Txt_No.BackColor = FromOleColor(&H80000005)
				Txt_No_Eda.Text = ""
				Txt_No_Eda.ReadOnly = True
				Txt_No_Eda.Enabled = False
				Txt_No_Eda.BackColor = FromOleColor(&H8000000F)
				Txt_No_Pref.Text = "46"
			End If
		End With
		obT_Setting.Close()
		obT_Setting = Nothing
		
		
		' Nothing in the shown body sets False, so the function returns True whenever it runs to
		' the end.
		wkRtn = True
		
		lofncInitial = wkRtn
		
	End Function
	
	''' <summary>
	''' Selects the first item whose code, the text before its first colon or the whole text when it
	''' has none, equals wkCode exactly. It returns whether one was found.
	''' </summary>
	Private Function lofncSelectComboList(ByRef obCombo As System.Windows.Forms.ComboBox, ByVal wkCode As String) As Boolean
		'**************************************************************************
		'
		'   機能
		'       コンボボックスにコードがあればセレクト
		'   返り値
		'       true: 該当データあり false: 該当データなし
		'
		'   機能説明
		'
		'   備考
		'       Parameter:  Typ_CTL_TEXT Screen.ActiveControl
		'                   Set              OBJ_MENU
		'**************************************************************************
		
		Dim wkPos As Short
		Dim I As Short
		
		' 初期値
		lofncSelectComboList = False
		
		' A blank code returns False and leaves the current selection unchanged.
		If Trim(wkCode) = "" Then
			Exit Function
		End If
		
		' コンボボックスにコードがあればセレクト
		For I = 0 To obCombo.Items.Count - 1
			
			' A colon at position p gives a code length of p - 1. Without a colon, the whole item
			' text is the code.
			wkPos = InStr(Microsoft.VisualBasic.Compatibility.VB6.GetItemString(obCombo, I), ":")
			
			If wkPos > 0 Then
				wkPos = wkPos - 1
			Else
				wkPos = Len(Microsoft.VisualBasic.Compatibility.VB6.GetItemString(obCombo, I))
			End If
			
			' The match is exact, so code "1" does not select "12:…". When nothing matches, the
			' selection is left as it was and False is returned.
			If wkCode = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Compatibility.VB6.GetItemString(obCombo, I), wkPos) Then
				obCombo.SelectedIndex = I
				lofncSelectComboList = True
				Exit For
			End If
		Next 
		
	End Function
End Class
