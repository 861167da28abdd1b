' Looks up the record being entered by the city code and recipient number typed on the form, plus
' the diagnosis and request months, and fills the entry form from what it finds. Matching data
' rows are copied into the WK_データ work table, which yields the next branch number, and the T_基本
' row supplies name, birthday, insurance and public payment fields. When no T_基本 row exists, the
' form is cleared and the insurance default is taken from T_設定. On every completed path the
' hospitalization and treatment defaults then come from T_設定, and focus moves to the control
' suited to the result. All database work goes through the shared gbSess session.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Frm_Entry
	Inherits System.Windows.Forms.Form

	'-------------------------------------------------------------------------------
	'   NAME        :   lofncSearchData
	'   FUNCTION    :   入力中レコードが既に存在するかを検証するする
	'   ARGUMENT    :   なし
	'   RETURN      :   True      正常終了
	'               :   False     検索条件未入力または例外
	'   CREATE      :   03.10.14
	'   HISTORY     :
	'-------------------------------------------------------------------------------
	Private Function lofncSearchData() As Object
		Dim lobjBaseRS As DAO.Recordset
		Dim lobjDataRS As DAO.Recordset
        Dim lobjSettingRS As DAO.Recordset
		Dim lstrSQL As String
		Dim lstrCity As String
		Dim lstrRecipient As String
		Dim lstrInsuranceNo As String
		Dim lstrData As String
		Dim lintIdx As Short
		Dim lintEda As Short
		Dim lstrTmp As String
		' Despite its name, this holds an updatable dynaset on WK_データ that is used only to append
		' the copied rows.
		Dim lobjWorkDB As DAO.Recordset
		Dim lstrDiagnosis As String
		Dim lstrRequest As String
		
		' Any runtime error, including DAO failures, jumps to LblError, and the function then
		' returns False.
		On Error GoTo LblError

		' False stays the result unless the end of the normal path is reached, so both the early
		' exit on blank keys and the error path return False.
		lofncSearchData = False
		
		''UPGRADE_ISSUE: Screen オブジェクト はアップグレードされません。 詳細は 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="125E2FDC-C26A-40E3-8F35-849B0D06FC53"' をクリックしてください。
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		'------------------------------------------------------------------------------------------
		'   検索条件が未入力なら終了
		'------------------------------------------------------------------------------------------
		If Trim(Txt_City.Text) = "" Or Trim(Txt_Recipient.Text) = "" Then
			Exit Function
		End If
		
		'------------------------------------------------------------------------------------------
		'   LINKボタンを非活性
		'------------------------------------------------------------------------------------------
		Cmd_Link.Enabled = False
		
		'------------------------------------------------------------------------------------------
		'   データ検索用条件設定
		'------------------------------------------------------------------------------------------
		'交換情報管理番号
		lstrCity = Replace(Txt_City.Text, "'", "''")
		
		'診療年月
        lstrDiagnosis = Txt_Diagonosis.Text & Txt_Diagonosis_Y.Text & "年" & Txt_Diagonosis_M.Text & "月"
        ' The era, year and month texts are parsed as a date and rewritten as year/month with the
        ' day fixed at 01, so year 2003, month 4 becomes "2003/04/01", ready for a # date literal.
        lstrDiagnosis = VB6.Format(lstrDiagnosis, "yyyy/mm") & "/" & "01"
		
		'受診者番号
		lstrRecipient = Replace(Trim(Txt_Recipient.Text), "'", "''")
		
		'要求年月
		lstrRequest = VB6.Format(Txt_Request.Text, "yyyy/mm") & "/" & "01"
		
		'------------------------------------------------------------------------------------------
		'   該当レコードがあれば、代入する
		'------------------------------------------------------------------------------------------
		lstrSQL = ""
		' Because the WHERE clause tests T_データ columns, only T_基本 rows that have a matching T_データ
		' row for both months come back, one row per data record.
		lstrSQL = lstrSQL & "SELECT * FROM T_基本 LEFT JOIN T_データ ON " & vbCr
		lstrSQL = lstrSQL & "(T_基本.recipient = T_データ.recipient) AND " & vbCr
		lstrSQL = lstrSQL & "(T_基本.code = T_データ.code) " & vbCr
		lstrSQL = lstrSQL & " WHERE T_基本.code= '" & lstrCity & "'" & vbCr
		lstrSQL = lstrSQL & "   AND T_基本.recipient = '" & lstrRecipient & "'" & vbCr
		' The # delimiters make Jet read the value as a date, so it matches only rows stored on
		' the first of the month.
		lstrSQL = lstrSQL & "   AND T_データ.diagnosis = #" & lstrDiagnosis & "#" & vbCr
		lstrSQL = lstrSQL & "   AND T_データ.request = #" & lstrRequest & "#" & vbCr
		' A read-only snapshot is enough here, since these rows are only read and copied.
		lobjDataRS = gbSess.OpenRecordset(lstrSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)
		
		If Not lobjDataRS.EOF Then
			lstrSQL = ""
			lstrSQL = lstrSQL & "delete * " & vbCr
			lstrSQL = lstrSQL & " FROM WK_データ" & vbCr
			' The work table is emptied first so that the maximum computed below covers only this
			' search's rows.
			gbSess.Execute(lstrSQL)
			
			'ワークテーブル初期化
			lstrSQL = ""
			lstrSQL = lstrSQL & "SELECT * " & vbCr
			lstrSQL = lstrSQL & " FROM WK_データ" & vbCr
			
			lobjWorkDB = gbSess.OpenRecordset(lstrSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
			Do Until lobjDataRS.EOF
				lobjWorkDB.AddNew()
				lobjWorkDB.Fields("枝番").Value = lobjDataRS.Fields("eda").Value
				lobjWorkDB.Fields("氏名").Value = lobjDataRS.Fields("Name").Value
				lobjWorkDB.Fields("保険者番号").Value = lobjDataRS.Fields("insurance_no").Value
				lobjWorkDB.Fields("合計点数").Value = lobjDataRS.Fields("total").Value
				lobjWorkDB.Fields("自己負担支払額").Value = lobjDataRS.Fields("payment").Value
				' The row is written immediately, so the Max query below sees it.
				lobjWorkDB.Update(Type:=DAO.UpdateCriteriaEnum.dbFieldCurrentValue)
				lobjDataRS.MoveNext()
			Loop 
			lobjWorkDB.Close()
			lobjWorkDB = Nothing
			
			'枝番（枝番の最大+1を求める）
			lobjDataRS.Close()
			lobjDataRS = Nothing
			' The aggregate always returns one row. Its value comes only from the branch numbers
			' just copied.
			lobjDataRS = gbSess.OpenRecordset("select Max(枝番) AS 枝番の最大 FROM WK_データ", DAO.RecordsetTypeEnum.dbOpenSnapshot)
			
			If Not lobjDataRS.EOF Then
				lobjDataRS.MoveFirst()
				' With existing branch numbers 1 and 2 the maximum is 2, so the new entry gets 3.
				lintEda = lobjDataRS.Fields("枝番の最大").Value + 1
				Txt_Eda.Text = CStr(lintEda)
			End If
			'枝番（枝番の最大+1を求める）
			lobjDataRS.Close()
			lobjDataRS = Nothing
			
			' Called only after the work table is filled and its recordset closed.
			Call WkDataAriChk()
			
			Cmd_Del.Enabled = True
			Cmd_Link.Enabled = True
		Else
			' No data rows match, so lintEda keeps its initial 0 and the next step turns it into
			' 1.
			lobjDataRS.Close()
		End If
		
		'万が一ない場合は、１をセット
		If IsDBNull(lintEda) Or lintEda = 0 Then
			' A new recipient or month therefore starts at branch number 1.
			lintEda = 1
		End If
		Txt_Eda.Text = CStr(lintEda)
		
		'------------------------------------------------------------------------------------------
		'   該当レコードがあれば、代入する
		'------------------------------------------------------------------------------------------
		lstrSQL = ""
		lstrSQL = lstrSQL & "SELECT * " & vbCr
		lstrSQL = lstrSQL & "  FROM T_基本 " & vbCr
        lstrSQL = lstrSQL & " WHERE code      = '" & lstrCity & "'" & vbCr
        lstrSQL = lstrSQL & "   AND recipient = '" & lstrRecipient & "'" & vbCr

		' This second query reads the base record on its own, so personal details load even when
		' no data rows matched the months.
		lobjBaseRS = gbSess.OpenRecordset(lstrSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)
		With lobjBaseRS
			If Not .EOF Then
				Txt_Name.Text = IIf(IsDBNull(.Fields("name").Value), "", .Fields("name").Value)
				' A blank birthday gives "" and leaves the date fields empty.
				lstrTmp = Trim(.Fields("birthday").Value & "")
				If lstrTmp <> "" Then
					' The "ggg" format gives the Japanese era name. An era other than the three
					' listed leaves the combo with no selection.
					lstrData = VB6.Format(lstrTmp, "ggg")
					If lstrData = "平成" Then
						Cbo_BD.SelectedIndex = 0
					ElseIf lstrData = "昭和" Then 
						Cbo_BD.SelectedIndex = 1
					ElseIf lstrData = "大正" Then 
						Cbo_BD.SelectedIndex = 2
					Else
						Cbo_BD.SelectedIndex = -1
					End If
					' "ee" gives the year within the era, for example 15 for the fifteenth year.
					Txt_BD_Y.Text = VB6.Format(lstrTmp, "ee")
					Txt_BD_M.Text = VB6.Format(lstrTmp, "mm")
					Txt_BD_D.Text = VB6.Format(lstrTmp, "dd")
				Else
					Txt_BD_Y.Text = ""
					Txt_BD_M.Text = ""
					Txt_BD_D.Text = ""
				End If
				
				' Val turns a blank or non-numeric field into 0, and the number is stored in a
				' String variable for the comparison below.
				lstrInsuranceNo = Val(.Fields("n_insurance").Value & "")
				
				For lintIdx = 0 To Cbo_Insurance.Items.Count - 1
					' With Option Strict Off, the item data is compared with the field's number, 0
					' when it is blank. The first match wins, and with no match the current
					' selection stays.
					If CInt(VB6.GetItemData(Cbo_Insurance, lintIdx)) = lstrInsuranceNo Then
						Cbo_Insurance.SelectedIndex = lintIdx
						Exit For
					End If
				Next 
				Txt_InsuranceNo.Text = IIf(IsDBNull(.Fields("n_insurance_no").Value), "", .Fields("n_insurance_no").Value)                '２０００．１
				Txt_Rate.Text = IIf(IsDBNull(.Fields("n_ratio").Value), "", .Fields("n_ratio").Value)
				
				If Txt_Rate.Text <> "" Then
					' The rate label takes the text after the first colon of Lst_Rate's first
					' item, so "1:name" gives "name". Without a colon, InStr returns 0 and the
					' whole item text is used.
					Lbl_RateName.Text = Mid(VB6.GetItemString(Lst_Rate, 0), InStr(VB6.GetItemString(Lst_Rate, 0), ":") + 1)
				End If
				' An empty rate name also empties the rate code, so the two fields never disagree.
				If Lbl_RateName.Text = "" Then
					Txt_Rate.Text = ""
				End If
				
				Txt_PublicPay1.Text = IIf(IsDBNull(.Fields("PublicPay1").Value), "", .Fields("PublicPay1").Value)
				Txt_PublicPay2.Text = IIf(IsDBNull(.Fields("PublicPay2").Value), "", .Fields("PublicPay2").Value)
			Else
				Txt_Name.Text = ""
				' Sets the combo's text to the first era item instead of selecting an index.
				Cbo_BD.Text = VB6.GetItemString(Cbo_BD, 0)
				Txt_BD_Y.Text = ""
				Txt_BD_M.Text = ""
				Txt_BD_D.Text = ""
				' Starting at -1 means a settings value that matches no item leaves the insurance
				' combo empty.
				Cbo_Insurance.SelectedIndex = -1
				Txt_InsuranceNo.Text = ""
				Cbo_Hospitalization.SelectedIndex = -1
				Txt_Rate.Text = ""
				Lbl_RateName.Text = ""
				Txt_PublicPay1.Text = ""
				Txt_PublicPay2.Text = ""
				
				Txt_Total.Text = ""
				Txt_Payment.Text = ""
				Txt_Treatment.Text = ""
				Lbl_TreatmentName.Text = ""
				
				'---- 2000.11.11 ---- start
				lobjSettingRS = gbSess.OpenRecordset("SELECT * FROM T_設定", DAO.RecordsetTypeEnum.dbOpenSnapshot)
				With lobjSettingRS
					If Not .EOF Then
						' The default insurance item comes from the settings table only when no
						' base record exists.
						lstrInsuranceNo = Trim(IIf(IsDBNull(.Fields("insurance").Value), "", .Fields("insurance").Value))
						If lstrInsuranceNo <> "" Then
							For lintIdx = 0 To Cbo_Insurance.Items.Count - 1
								If CInt(VB6.GetItemData(Cbo_Insurance, lintIdx)) = lstrInsuranceNo Then
									Cbo_Insurance.SelectedIndex = lintIdx
									Exit For
								End If
							Next 
						Else
							' A blank setting selects the first insurance item.
							Cbo_Insurance.SelectedIndex = 0
						End If
					End If
				End With
				lobjSettingRS.Close()
				lobjSettingRS = Nothing
				'---- 2000.11.11 ---- end
				
			End If
		End With
		lobjBaseRS.Close()
		
		'---- 2000.11.12 ---- start
		Txt_Total.Text = ""
		Txt_Payment.Text = ""
        ' The settings table is read again on every completed path, so hospitalization and
        ' treatment are reset even for a known recipient.
        lobjSettingRS = gbSess.OpenRecordset("SELECT * FROM T_設定", DAO.RecordsetTypeEnum.dbOpenSnapshot)
		With lobjSettingRS
			If Not .EOF Then
				lstrInsuranceNo = Trim(IIf(IsDBNull(.Fields("hospitalization").Value), "", .Fields("hospitalization").Value))
				If lstrInsuranceNo <> "" Then
					For lintIdx = 0 To Cbo_Hospitalization.Items.Count - 1
						If CInt(VB6.GetItemData(Cbo_Hospitalization, lintIdx)) = lstrInsuranceNo Then
							Cbo_Hospitalization.SelectedIndex = lintIdx
							Exit For
						End If
					Next 
				Else
                    ' A blank hospitalization setting selects the first item, and a value that
                    ' matches no item keeps the current selection.
                    Cbo_Hospitalization.SelectedIndex = 0
				End If
				Txt_Treatment.Text = IIf(IsDBNull(.Fields("treatment").Value), "", .Fields("treatment").Value)
				' Runs the treatment box's Leave handler directly, as if focus had left the box,
				' so that its work follows the new value.
				Call Txt_Treatment_Leave(Txt_Treatment, New System.EventArgs())
			End If
		End With
		lobjSettingRS.Close()
		lobjSettingRS = Nothing
		'---- 2000.11.12 ---- end
		
		Cmd_Del.Enabled = False
		' Cmd_Del has just been disabled on this path. A branch number above 1 means earlier data
		' rows exist, so focus goes to Cmd_Link. Otherwise it goes to the total when a name was
		' loaded, or to the name for a new recipient.
		If lintEda > 1 Then
			Cmd_Link.Focus()
		Else
			If Txt_Name.Text <> "" Then
				Txt_Total.Focus()
			Else
				Txt_Name.Focus()
			End If
		End If
		
		'------------------------------------------------------------------------------------------
		'   機能説明：MDI表示後にカーソルを元に戻す処理
		'------------------------------------------------------------------------------------------
		''UPGRADE_ISSUE: Screen オブジェクト はアップグレードされません。 詳細は 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="125E2FDC-C26A-40E3-8F35-849B0D06FC53"' をクリックしてください。
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		' Processes pending window messages so that the cursor and focus changes take effect
		' before control returns.
		System.Windows.Forms.Application.DoEvents()
		
		' True is reached only when every query and form update finished without error.
		lofncSearchData = True
		Exit Function
		
LblError: 
		''UPGRADE_ISSUE: Screen オブジェクト はアップグレードされません。 詳細は 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="125E2FDC-C26A-40E3-8F35-849B0D06FC53"' をクリックしてください。
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Shows the error number and description, and leaves the result False.
        MsgBox("予期せぬエラーです。" & vbCrLf & "エラーコード：" & Str(Err.Number) & vbCrLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
	End Function
End Class
