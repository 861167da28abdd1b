' Lists the sub-entries (branch numbers, 枝番) held in WK_データ and hands control back to Frm_Entry,
' either to add a new branch or to edit an existing one. Load fills at most ten rows of the
' Txt_edaban, Txt_simei, Txt_hoken, Txt_goukei and Txt_jiko control arrays, one row per record in
' branch order. The add button and a double-click on a branch number both read the city code and
' recipient already typed on Frm_Entry. They look up T_基本 through the shared gbSess session and
' write the results into Frm_Entry's controls, then close this form, restore Frm_Entry and focus
' its total box. Adding takes defaults from T_設定, while editing loads the saved T_データ row for that
' branch and switches Frm_Entry to 修正 mode.
Option Strict Off
Option Explicit On

Imports DAO
Imports Microsoft.VisualBasic.Compatibility

Friend Class Frm_SubEntry
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Closes without touching any of Frm_Entry's fields, only returning that form to its normal
	''' window state.
	''' </summary>
	Private Sub Cmd_modoru_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_modoru.Click
		Me.Close()
		Frm_Entry.WindowState = System.Windows.Forms.FormWindowState.Normal
	End Sub
	
	''' <summary>
	''' Prepares Frm_Entry for a new branch: sets the next branch number, refills the person's
	''' details from T_基本, clears total and payment, and applies the defaults from T_設定.
	''' </summary>
	Private Sub Cmd_tuika_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_tuika.Click
		
		Dim wkEda As String
		Dim code As String
		Dim diagnosis As String
		Dim request As String
		Dim recipient As String
		Dim i As Integer
		Dim Insurance As Object
		Dim Hospitalization As Object
		Dim bday As Object
		Dim era As String
		Dim Treat_Flg As Boolean
		
		Dim SQL As String
		Dim DAO_rs As Recordset
		
		SQL = ""
		SQL = SQL & "select Max(WK_データ.枝番) AS 枝番の最大" & vbCr
		SQL = SQL & "  FROM WK_データ" & vbCr
		' The highest branch is read from the whole WK_データ table, with no filter by code or
		' recipient.
		DAO_rs = gbSess.OpenRecordset(SQL, RecordsetTypeEnum.dbOpenSnapshot)
		
		code = Frm_Entry.Txt_City.Text
		recipient = Trim(Frm_Entry.Txt_Recipient.Text)
		diagnosis = Frm_Entry.Txt_Diagonosis.Text & Frm_Entry.Txt_Diagonosis_Y.Text & "年" & Frm_Entry.Txt_Diagonosis_M.Text & "月"
		diagnosis = VB6.Format(diagnosis, "yyyy/mm") + "/01"
		
		request = VB6.Format(Frm_Entry.Txt_Request.Text, "yyyy/mm") + "/01"
		
		If Not DAO_rs.EOF Then
			DAO_rs.MoveFirst()
			' A new sub-entry takes the next branch number after the highest one in WK_データ. For
			' example, existing branches 1, 2 and 3 give 4, and an empty table gives 1.
			wkEda = IIf(IsDBNull(DAO_rs.Fields("枝番の最大").Value), 0, DAO_rs.Fields("枝番の最大").Value) + 1
			Frm_Entry.Txt_Eda.Text = wkEda
		Else
			DAO_rs.Close()
			' If no row comes back, the handler leaves with this form still open and Frm_Entry
			' unchanged.
			GoTo EventExitSub
		End If
		DAO_rs.Close()
		
		SQL = ""
		SQL = SQL & "SELECT * " & vbCr
		SQL = SQL & "  FROM T_基本 " & vbCr
		' Single quotes are doubled so that a quote in the typed code or recipient stays inside
		' the SQL string literal.
		SQL = SQL & " WHERE code      = '" & Replace(code, "'", "''") & "'" & vbCr
		SQL = SQL & "   AND recipient = '" & Replace(recipient, "'", "''") & "'" & vbCr
		DAO_rs = gbSess.OpenRecordset(SQL, RecordsetTypeEnum.dbOpenSnapshot)
		
		With DAO_rs
			
			' If no person matches, the name, birthday and insurance controls keep whatever
			' Frm_Entry showed before.
			If Not .EOF Then
				Frm_Entry.Txt_Name.Text = IIf(IsDBNull(.Fields("name").Value), "", .Fields("name").Value)
				bday = Trim(.Fields("birthday").Value & "")
				If bday <> "" Then
					' The ggg format yields the Japanese era name, which picks the era combo item,
					' and an era outside the three listed clears the selection; the ee format
					' below then gives the year within that era.
					era = VB6.Format(bday, "ggg")
					If era = "平成" Then
						Frm_Entry.Cbo_BD.SelectedIndex = 0
					ElseIf era = "昭和" Then 
						Frm_Entry.Cbo_BD.SelectedIndex = 1
					ElseIf era = "大正" Then 
						Frm_Entry.Cbo_BD.SelectedIndex = 2
					Else
						Frm_Entry.Cbo_BD.SelectedIndex = - 1
					End If
					Frm_Entry.Txt_BD_Y.Text = VB6.Format(bday, "ee")
					Frm_Entry.Txt_BD_M.Text = VB6.Format(bday, "mm")
					Frm_Entry.Txt_BD_D.Text = VB6.Format(bday, "dd")
				Else
					Frm_Entry.Txt_BD_Y.Text = ""
					Frm_Entry.Txt_BD_M.Text = ""
					Frm_Entry.Txt_BD_D.Text = ""
				End If
				
				' A blank insurance gives 0, which matches no item.
				Insurance = Val(.Fields("n_insurance").Value & "")
				' Finds the combo item whose ItemData equals the stored insurance value; with no
				' match the current selection is left as it was.
				For i = 0 To Frm_Entry.Cbo_Insurance.Items.Count - 1
					If VB6.GetItemData(Frm_Entry.Cbo_Insurance, i) = Insurance Then
						Frm_Entry.Cbo_Insurance.SelectedIndex = i
						Exit For
					End If
				Next 
				Frm_Entry.Txt_InsuranceNo.Text = IIf(IsDBNull(.Fields("n_insurance_no").Value), "", .Fields("n_insurance_no").Value)
				Frm_Entry.Txt_Rate.Text = IIf(IsDBNull(.Fields("n_ratio").Value), "", .Fields("n_ratio").Value)
				If Frm_Entry.Txt_Rate.Text <> "" Then
					' The rate label takes the text after the first colon of Lst_Rate's first
					' item, so an item "A:B" gives "B"; with no colon InStr returns 0 and the
					' whole item is used.
					Frm_Entry.Lbl_RateName.Text = Mid(VB6.GetItemString(Frm_Entry.Lst_Rate, 0), InStr(VB6.GetItemString(Frm_Entry.Lst_Rate, 0), ":") + 1)
				End If
			End If
			
		End With
		DAO_rs.Close()
		
		' A new branch starts with empty amounts.
		Frm_Entry.Txt_Total.Text = ""
		Frm_Entry.Txt_Payment.Text = ""
		
		Dim T_settei As Object
		T_settei = gbSess.OpenRecordset("SELECT * FROM T_設定", RecordsetTypeEnum.dbOpenSnapshot)
		
		With T_settei
			
			' T_設定 is read after T_基本, so a non-empty insurance setting that matches an item
			' replaces the selection made from the person's record, and an empty setting forces
			' the first item.
			If .eof = False Then
				
				'自己負担割合の設定
				'--------------------
				'以下でエラー発生している場合「サンショウドクシ管理」を起動して一度
				'データの書き込みを行えば問題なくなります。
				If IsDBNull(.Fields("insurance").Value) Then
					Insurance = ""
				Else
					Insurance = Trim(.Fields("insurance").Value)
				End If
				If Insurance <> "" Then
					For i = 0 To Frm_Entry.Cbo_Insurance.Items.Count - 1
						If VB6.GetItemData(Frm_Entry.Cbo_Insurance, i) = Insurance Then
							Frm_Entry.Cbo_Insurance.SelectedIndex = i
							Exit For
						End If
					Next 
				Else
					Frm_Entry.Cbo_Insurance.SelectedIndex = 0
				End If
				
				'入院時食事療養減額率
				If IsDBNull(.Fields("hospitalization").Value) Then
					Hospitalization = ""
				Else
					Hospitalization = Trim(.Fields("hospitalization").Value)
				End If
				If Hospitalization <> "" Then
					For i = 0 To Frm_Entry.Cbo_Hospitalization.Items.Count - 1
						If VB6.GetItemData(Frm_Entry.Cbo_Hospitalization, i) = Hospitalization Then
							Frm_Entry.Cbo_Hospitalization.SelectedIndex = i
							Exit For
						End If
					Next 
				Else
					' An empty default selects the first item, as for insurance.
					Frm_Entry.Cbo_Hospitalization.SelectedIndex = 0
				End If
				
				Frm_Entry.Txt_Treatment.Text = IIf(IsDBNull(.Fields("treatment").Value), "", .Fields("treatment").Value)
				Frm_Entry.Lst_Treatment.Visible = False
				' Treat_Flg is not assigned in this handler, so only the treatment text decides
				' whether the name label is refreshed.
				If Frm_Entry.Txt_Treatment.Text <> "" And Treat_Flg = False Then
					Frm_Entry.Lbl_TreatmentName.Text = Mid(VB6.GetItemString(Frm_Entry.Lst_Treatment, 0), InStr(VB6.GetItemString(Frm_Entry.Lst_Treatment, 0), ":") + 1)
				End If
				' A treatment code is kept only while a treatment name is shown; an empty label
				' clears it.
				If Frm_Entry.Lbl_TreatmentName.Text = "" Then
					Frm_Entry.Txt_Treatment.Text = ""
				End If
				
			End If
			
		End With
		
		T_settei.Close()
		T_settei = Nothing
		
		' Closing first and then restoring Frm_Entry returns the user to the main entry form with
		' the cursor on the total.
		Me.Close()
		Frm_Entry.WindowState = System.Windows.Forms.FormWindowState.Normal
		Frm_Entry.Txt_Total.Focus()
		
EventExitSub: 
	End Sub
	
	''' <summary>
	''' All ten rows are emptied and hidden first, so only rows that receive a record become
	''' visible; records fill rows from index 0 in 枝番 order.
	''' </summary>
	Private Sub Frm_SubEntry_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		
		For i = 0 To 9
			Txt_edaban(i).Text = ""
			Txt_simei(i).Text = ""
			Txt_hoken(i).Text = ""
			Txt_goukei(i).Text = ""
			Txt_jiko(i).Text = ""
			Txt_edaban(i).Visible = False
			Txt_simei(i).Visible = False
			Txt_hoken(i).Visible = False
			Txt_goukei(i).Visible = False
			Txt_jiko(i).Visible = False
			Cmd_tuika.Visible = True
		Next 
		
		Dim DAO_rs As Recordset
		Dim SQL As String
		
		SQL = ""
		SQL = SQL & "SELECT * " & vbCr
		SQL = SQL & "  FROM WK_データ" & vbCr
		SQL = SQL & " order by 枝番" & vbCr
		DAO_rs = gbSess.OpenRecordset(SQL, RecordsetTypeEnum.dbOpenSnapshot)
		If Not DAO_rs.EOF Then
			DAO_rs.MoveFirst()
			
			i = 0
			Do While Not DAO_rs.EOF
				Txt_edaban(i).Visible = True
				Txt_simei(i).Visible = True
				Txt_hoken(i).Visible = True
				Txt_goukei(i).Visible = True
				Txt_jiko(i).Visible = True
				
				Txt_edaban(i).Text = DAO_rs.Fields("枝番").Value
				Txt_simei(i).Text = DAO_rs.Fields("氏名").Value
				Txt_hoken(i).Text = DAO_rs.Fields("保険者番号").Value
				' Amounts are shown with thousands separators, e.g. 1234567 becomes 1,234,567.
				Txt_goukei(i).Text = VB6.Format(DAO_rs.Fields("合計点数").Value, "###,###,###")
				Txt_jiko(i).Text = VB6.Format(DAO_rs.Fields("自己負担支払額").Value, "###,###,###")
				DAO_rs.MoveNext()
				
				i = i + 1
				' Once ten rows are filled the add button is hidden, so no further branch can be
				' added from this form.
				If i = 10 Then
					Cmd_tuika.Visible = False
				End If
				' An eleventh record has no row to show.
				If i = 10 And Not DAO_rs.EOF Then
					MsgBox("枝番が１０を超えています。")
					Exit Do
				End If
			Loop 
		End If
		DAO_rs.Close()
	End Sub
	
	''' <summary>
	''' Loads the clicked branch into Frm_Entry for editing.
	''' </summary>
	Private Sub Txt_edaban_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_edaban.DoubleClick
		
		Dim flgTreatment As Boolean
		Dim City As String
		Dim diagnosis As String
		Dim requset As String
		Dim recipient As String
		Dim bday As Object
		Dim eda As String
		Dim EDARec As Recordset
		Dim i As Object
		Dim Insurance As Object
		Dim Hospitalization As Object
		Dim era As String
		
		' All rows share this handler; GetIndex gives the clicked row, whose branch number is then
		' read from the same index.
		Dim Index As Short = Txt_edaban.GetIndex(eventSender)
		
		' A branch number of 0 or an empty box leaves both forms unchanged.
		If Txt_edaban(Index).Text = 0 Then
			Exit Sub
		End If
		If Txt_edaban(Index).Text = "" Then
			Exit Sub
		End If
		If IsDBNull(Txt_edaban(Index).Text) Then
			Exit Sub
		End If
		
		City = Frm_Entry.Txt_City.Text
		recipient = Trim(Frm_Entry.Txt_Recipient.Text)
		' The diagnosis text is built from era, year, 年, month and 月01日, then cut to year and
		' month with the day forced to 01; the request date is cut to its month the same way, so
		' the query below compares first-of-month dates.
		diagnosis = Frm_Entry.Txt_Diagonosis.Text & Frm_Entry.Txt_Diagonosis_Y.Text & "年" & Frm_Entry.Txt_Diagonosis_M.Text & "月01日"
		diagnosis = VB6.Format(diagnosis, "yyyy/mm") + "/01"
		requset = VB6.Format(Frm_Entry.Txt_Request.Text, "yyyy/mm") + "/01"
		eda = Txt_edaban(Index).Text
		Frm_Entry.Txt_Eda.Text = Txt_edaban(Index).Text
		
		Dim SQL As String
		Dim DAO_rs As Object
		SQL = ""
		SQL = SQL & "SELECT * " & vbCr
		SQL = SQL & "  FROM T_基本 " & vbCr
		SQL = SQL & " WHERE code      = '" & Replace(City, "'", "''") & "'" & vbCr
		SQL = SQL & "   AND recipient = '" & Replace(recipient, "'", "''") & "'" & vbCr
		DAO_rs = gbSess.OpenRecordset(SQL, RecordsetTypeEnum.dbOpenSnapshot)
		With DAO_rs
			If .eof = False Then
				Frm_Entry.Txt_Eda.Text = eda
				Frm_Entry.Txt_Name.Text = IIf(IsDBNull(.Fields("name").Value), "", .Fields("name").Value)
				bday = Trim(.Fields("birthday").Value & "")
				If bday <> "" Then
					era = VB6.Format(bday, "ggg")
					If era = "平成" Then
						Frm_Entry.Cbo_BD.SelectedIndex = 0
					ElseIf era = "昭和" Then 
						Frm_Entry.Cbo_BD.SelectedIndex = 1
					ElseIf era = "大正" Then 
						Frm_Entry.Cbo_BD.SelectedIndex = 2
					Else
						Frm_Entry.Cbo_BD.SelectedIndex = - 1
					End If
					Frm_Entry.Txt_BD_Y.Text = VB6.Format(bday, "ee")
					Frm_Entry.Txt_BD_M.Text = VB6.Format(bday, "mm")
					Frm_Entry.Txt_BD_D.Text = VB6.Format(bday, "dd")
				Else
					Frm_Entry.Txt_BD_Y.Text = ""
					Frm_Entry.Txt_BD_M.Text = ""
					Frm_Entry.Txt_BD_D.Text = ""
				End If
			End If
		End With
		DAO_rs.Close()
			
		SQL = ""
		SQL = SQL & "SELECT * " & vbCr
		SQL = SQL & "  FROM T_データ" & vbCr
		SQL = SQL & " WHERE code      = '" & Replace(City, "'", "''") & "'" & vbCr
		SQL = SQL & "   AND recipient = '" & Replace(recipient, "'", "''") & "'" & vbCr
		' Dates are written as Jet #yyyy/MM/dd# literals with the invariant culture, so the slash
		' separator does not depend on the user's regional settings.
		SQL = SQL & "   AND diagnosis = #" & CDate(diagnosis).ToString("yyyy\/MM\/dd", System.Globalization.CultureInfo.InvariantCulture) & "#" & vbCr
		SQL = SQL & "   AND request = #" & CDate(requset).ToString("yyyy\/MM\/dd", System.Globalization.CultureInfo.InvariantCulture) & "#" & vbCr
		' The branch number goes in unquoted, so it is compared as a number.
		SQL = SQL & "   AND eda = " & eda & vbCr
		EDARec = gbSess.OpenRecordset(SQL, RecordsetTypeEnum.dbOpenSnapshot)
		If Not EDARec.EOF Then
			' Without a matching row, total and payment are blanked and the controls filled below
			' keep their previous values.
			Frm_Entry.Txt_Total.Text = VB6.Format(EDARec.Fields("total").Value, "#,###,###,###")
			Frm_Entry.Txt_Payment.Text = VB6.Format(EDARec.Fields("payment").Value, "#,###,###,###")
		Else
			Frm_Entry.Txt_Total.Text = ""
			Frm_Entry.Txt_Payment.Text = ""
		End If
		
		With EDARec
			' The rest is read only from a matching row.
			If Not .EOF Then
			
				' Insurance and hospitalization are matched to combo items by ItemData, as in the
				' add handler; with no match the earlier selection stays.
				Insurance = Trim(.Fields("insurance").Value)
				For i = 0 To Frm_Entry.Cbo_Insurance.Items.Count - 1
					If VB6.GetItemData(Frm_Entry.Cbo_Insurance, i) = Insurance Then
						Frm_Entry.Cbo_Insurance.SelectedIndex = i
						Exit For
					End If
				Next i
			
				Frm_Entry.Txt_InsuranceNo.Text = IIf(IsDBNull(.Fields("insurance_no").Value), "", .Fields("insurance_no").Value)
			
				Hospitalization = Trim(.Fields("hospitalization").Value)
				For i = 0 To Frm_Entry.Cbo_Hospitalization.Items.Count - 1
					If VB6.GetItemData(Frm_Entry.Cbo_Hospitalization, i) = Hospitalization Then
						Frm_Entry.Cbo_Hospitalization.SelectedIndex = i
						Exit For
					End If
				Next i
			
				Frm_Entry.Txt_Rate.Text = IIf(IsDBNull(.Fields("ratio").Value), "", .Fields("ratio").Value)
			
				If Frm_Entry.Txt_Rate.Text <> "" Then
					Frm_Entry.Lbl_RateName.Text = Mid(VB6.GetItemString(Frm_Entry.Lst_Rate, 0), InStr(VB6.GetItemString(Frm_Entry.Lst_Rate, 0), ":") + 1)
				End If
			
				' A rate is kept only while its name label has text.
				If Frm_Entry.Lbl_RateName.Text = "" Then
					Frm_Entry.Txt_Rate.Text = ""
				End If
			
				Frm_Entry.Txt_Treatment.Text = IIf(IsDBNull(.Fields("treatment").Value), "", .Fields("treatment").Value)
				Frm_Entry.Lst_Treatment.Visible = False
				If Frm_Entry.Txt_Treatment.Text <> "" And flgTreatment = False Then
					Frm_Entry.Lbl_TreatmentName.Text = Mid(VB6.GetItemString(Frm_Entry.Lst_Treatment, 0), InStr(VB6.GetItemString(Frm_Entry.Lst_Treatment, 0), ":") + 1)
				End If
			
				If Frm_Entry.Lbl_TreatmentName.Text = "" Then
					Frm_Entry.Txt_Treatment.Text = ""
				End If
			
			End If
		End With
		
		EDARec.Close()
		EDARec = Nothing
		' Marks Frm_Entry as editing an existing branch and allows that branch to be deleted.
		Frm_Entry.Lbl_EditMode.Text = "修正"
		Frm_Entry.Lbl_EditMode.ForeColor = System.Drawing.Color.Blue
		Frm_Entry.Cmd_Del.Enabled = True
		
		Me.Close()
		Frm_Entry.WindowState = System.Windows.Forms.FormWindowState.Normal
		Frm_Entry.Txt_Total.Focus()
		
	End Sub
End Class
