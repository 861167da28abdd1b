' Lets the user set the single billing month held in T_設定 and clears older rows from T_データ. On
' load the form builds a list of its controls for Enter-key navigation, fills the era combo, and
' shows the stored month split into era, two-digit year and month. Typing two digits in the year
' or month box moves focus forward. Cmd_Reg_Click validates the input through lofncInputCheck,
' rejects months before 2012/05, asks for confirmation twice, then writes the month and deletes
' rows in one transaction. The loFormLoad flag stops the auto-advance handlers from firing while
' load code fills the boxes.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class Frm_Demand
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Filled on load by losubControlmember and passed on each Enter press to losubNextfocus, which
	''' uses it to find the next control.
	''' </summary>
	Private loControlName() As System.Windows.Forms.Control
	''' <summary>
	''' Number of controls on the form, captured at load; it also sets the array's upper bound.
	''' </summary>
	Private loCNT As Short
	''' <summary>
	''' True only while lofncInitial_demand fills the boxes, so the TextChanged handlers do not move
	''' focus during load.
	''' </summary>
	Private loFormLoad As Boolean

	'--------------------------------------------------------------------------------
	'   機能：  終了ボタン処理（請求月登録画面）
	'
	'   引数：  なし
	'
	'   戻値：  なし
	'
	'   備考：  請求月登録画面を終了する。
	'--------------------------------------------------------------------------------
	Private Sub Cmd_End_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_End.Click
		
		Me.Close()
		
	End Sub
	'--------------------------------------------------------------------------------
	'   機能：  登録ボタン処理（請求月登録画面）
	'
	'   引数：  なし
	'
	'   戻値：  なし
	'
	'   備考：  請求月を更新する。
	'--------------------------------------------------------------------------------
	Private Sub Cmd_Reg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Reg.Click
		' Because lofncInputCheck fills its first argument with the current month and its second
		' with the entered billing month, wkday ends up as the entered month and wkuptime as
		' today's month.
		Dim wkdate1 As Date
		Dim stsql As String
		Dim rs1 As DAO.Recordset
		Dim wkMsg As String
		Dim wkAnser As String
		Dim wkday As Date
		Dim wkdelday As Date
		Dim wkuptime As Date
		Dim oka As Boolean

        ' Any runtime error jumps to L_ERR, which closes the open recordset and rolls back the
        ' transaction.
        On Error GoTo L_ERR

        '入力チェック ①
        If Not lofncInputCheck(wkuptime, wkday) Then  'msg表示有り

            Exit Sub
        End If
        '入力された日付が平成24年4月以前のとき
        If VB6.Format(wkday, "yyyy/mm") < VB6.Format("2012/5", "yyyy/mm") Then
            wkMsg = ""
            wkMsg = wkMsg + "請求月が、平成24年4月以前のものは入力できません。　" & vbCr
            MsgBox(wkMsg, MsgBoxStyle.Critical, "確認")
            Txt_Year.BackColor = ColorTranslator.FromOle(COM_RED)
            Txt_Month.BackColor = ColorTranslator.FromOle(COM_RED)
            Txt_Year.Focus()
            Exit Sub
        End If
        'カーソルをビジー状態にする
        Cursor.Current = Cursors.WaitCursor

        ' The transaction starts before the prompts, and CommitTrans below runs whether the user
        ' answers Yes or No, so a cancel still ends the transaction.
        wkSess.BeginTrans()

        wkMsg = ""
        wkMsg = wkMsg + "請求月を更新します。" & vbCr
        wkMsg = wkMsg + "更新すると、過去分のデータが消えます。" & vbCr
        wkMsg = wkMsg + "よろしいですか？" & vbCr
        wkAnser = MsgBox(wkMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Question, "確認")
        If wkAnser = vbYes Then

            wkMsg = ""
            wkMsg = wkMsg + "過去分のデータを消します。" & vbCr
            wkMsg = wkMsg + "本当によろしいですか？" & vbCr
            wkAnser = MsgBox(wkMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Question, "確認")
            If wkAnser = vbYes Then

                ' Counts rows first so the next step knows whether to edit the existing setting
                ' row or add the first one.
                stsql = ""
                stsql = stsql & "SELECT count(*) as cnt FROM T_設定 " & vbCr
                rs1 = gbSess.OpenRecordset(stsql, DAO.RecordsetTypeEnum.dbOpenDynaset)
                With rs1
                    If .Fields("cnt").Value <> 0 Then
                        oka = True
                    End If
                End With
                rs1.Close()
                rs1 = Nothing

                stsql = ""
                stsql = stsql & "SELECT * FROM T_設定 " & vbCr
                rs1 = gbSess.OpenRecordset(stsql, DAO.RecordsetTypeEnum.dbOpenDynaset)
                With rs1
                    ' Edit changes the current row, which is the first row of the dynaset; T_設定 is
                    ' treated as holding one setting record.
                    If oka Then

                        .Edit()
                        .Fields("request").Value = wkday

                        .Update()


                    Else

                        .AddNew()
                        .Fields("request").Value = wkday

                        .Update()

                    End If


                End With
                rs1.Close()
                rs1 = Nothing
                ' Deletes every data row dated one month or more before the new billing month. For
                ' example, billing month 2024/06/01 gives a cutoff of 2024/05/01, and rows up to
                ' and including that date are removed. The date is placed between # delimiters as
                ' a date literal.
                wkdelday = DateAdd(DateInterval.Month, -1, wkday)
                gbSess.Execute("DELETE FROM T_データ WHERE request <= #" & wkdelday & "#")


                wkMsg = ""
                wkMsg = wkMsg + "登録が完了しました。"
                MsgBox(wkMsg, MsgBoxStyle.Information, "処理確認")
                Cmd_End.Focus()
            End If

        End If
        wkSess.CommitTrans(0)

        Cursor.Current = Cursors.Default


        Exit Sub

' The recordset may be Nothing here if the error happened before any query or after rs1 was
' released.
L_ERR:
        If Not rs1 Is Nothing Then rs1.Close()
        wkSess.Rollback()
        'カーソルを元に戻す
        Cursor.Current = Cursors.Default
        MsgBox("予期せぬエラーです。" & vbNewLine & "エラーコード：" & Str(Err.Number) & vbNewLine & Err.Description, MsgBoxStyle.Exclamation, "エラー")
    End Sub
	
	
	'--------------------------------------------------------------------------------
	'   機能：  キープレスイベント（請求月登録画面）
	'
	'   引数：  なし
	'
	'   戻値：  なし
	'
	'   備考：  ENTER押下時にタブオーダーの次のコントロールに移動する。
	'--------------------------------------------------------------------------------
	Private Sub Frm_Demand_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Shift is computed but the handler only acts on the key code.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' This fires for Enter in any child control because KeyPreview is turned on at the end of
		' Load.
		If KeyCode = System.Windows.Forms.Keys.Return Then  'ENTER
			Call losubNextfocus(Me, loControlName, loCNT)
		End If
		
		
		
	End Sub
	'--------------------------------------------------------------------------------
	'   機能：  ロード処理（請求月登録画面）
	'
	'   引数：  なし
	'
	'   戻値：  なし
	'
	'   備考：  なし
	'--------------------------------------------------------------------------------
	Private Sub Frm_Demand_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'オブジェクト数取得
		loCNT = Me.Controls.Count
		' ReDim with loCNT creates indices 0 through loCNT, one more slot than there are controls.
		ReDim loControlName(loCNT)
		
		'コントロールの名前を取得する
		Call losubControlmember(Me, loControlName)
		' If the era combo cannot be filled, the load stops here, leaving KeyPreview off and the
		' boxes empty.
		If lofncSetCombo("T_元号", Cbo_Demand) = False Then
			Exit Sub
		End If

        ' Suppresses the auto-advance focus jumps while lofncInitial_demand writes the stored year
        ' and month into the text boxes.
        loFormLoad = True

        If lofncInitial_demand() = False Then
            Exit Sub
        End If
        loFormLoad = False

        Me.KeyPreview = True    '共通ENTER処理

    End Sub
    '--------------------------------------------------------------------------------
    '   機能：  テキストエリア変更処理(Txt_Month)
    '
    '   引数：  なし
    '
    '   戻値：  なし
    '
    '   備考：  なし
    '--------------------------------------------------------------------------------
    Private Sub Txt_Month_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Month.TextChanged
        If loFormLoad = True Then Exit Sub

		' When a second digit is entered, focus jumps to the register button; KeyPress already
		' limits the box to digits.
		If Len(Txt_Month.Text) = 2 Then
			
			
			Cmd_Reg.Focus()
			
		End If
		
	End Sub


    Private Sub Txt_Month_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Month.Enter
        ' Selecting all text on entry lets new typing replace the old value, so the two-character
        ' auto-advance can fire again.
        Txt_Month.SelectionStart = 0
        Txt_Month.SelectionLength = Len(Txt_Month.Text)
    End Sub
    '--------------------------------------------------------------------------------
    '   機能：  リーブ処理（請求月登録画面）
    '
    '   引数：  なし
    '
    '   戻値：  なし
    '
    '   備考：  月のフォーマット(MM)をして、数値チェックする。
    '--------------------------------------------------------------------------------
    Private Sub Txt_Month_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Month.Leave
        'フォーマット
        Txt_Month.Text = VB6.Format(Txt_Month.Text, "00")

        If lofncCheckNumeric(Txt_Month, "請求月") = True Then 'OK

            Exit Sub
        Else
            Exit Sub
        End If

    End Sub
    '--------------------------------------------------------------------------------
    '   機能：  テキストエリア変更処理(Txt_Year)
    '
    '   引数：  なし
    '
    '   戻値：  なし
    '
    '   備考：  なし
    '--------------------------------------------------------------------------------
    Private Sub Txt_Year_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Year.TextChanged
        If loFormLoad = True Then Exit Sub

		' When a second digit is typed, focus moves on to the month box.
		If Len(Txt_Year.Text) = 2 Then
			
			
			Txt_Month.Focus()
			
		End If
		
	End Sub

    Private Sub Txt_Year_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Year.Enter
        Txt_Year.SelectionStart = 0
        Txt_Year.SelectionLength = Len(Txt_Year.Text)
    End Sub

    '--------------------------------------------------------------------------------
    '   機能：  キープレスイベント（請求月登録画面）
    '
    '   引数：  なし
    '
    '   戻値：  なし
    '
    '   備考：  年は半角数字のみに制限する。
    '--------------------------------------------------------------------------------
    Private Sub Txt_Year_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Year.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Keys.Back and Keys.Enter are compared with the character code, 8 and 13. Backspace
        ' passes through; Enter is swallowed so only the form's KeyDown navigation reacts; any
        ' other non-digit is dropped.
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Back 'BackSpace
            Case System.Windows.Forms.Keys.Enter
                KeyAscii = 0
            Case Else
                If Not Chr(KeyAscii) Like "[0-9]" Then
                    KeyAscii = 0
                End If
        End Select

        ' A zero code marks the key as rejected, and Handled keeps it out of the text box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    '--------------------------------------------------------------------------------
    '   機能：  キープレスイベント（請求月登録画面）
    '
    '   引数：  なし
    '
    '   戻値：  なし
    '
    '   備考：  月は半角数字のみに制限する。
    '--------------------------------------------------------------------------------
    Private Sub Txt_Month_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txt_Month.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Same filtering as the year box: backspace kept, Enter and non-digits dropped.
        Select Case KeyAscii
            Case System.Windows.Forms.Keys.Back 'BackSpace
            Case System.Windows.Forms.Keys.Enter
                KeyAscii = 0
            Case Else
                If Not Chr(KeyAscii) Like "[0-9]" Then
                    KeyAscii = 0
                End If
        End Select

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    '--------------------------------------------------------------------------------
    '   機能：  請求月登録　画面初期処理
    '
    '   引数：  なし
    '
    '   戻値：  True      - 初期処理完了
    '           False     - 初期処理中断
    '
    '   備考：  なし
    '--------------------------------------------------------------------------------
    Private Function lofncInitial_demand() As Boolean

        lofncInitial_demand = False

        ' Resets to the first era entry before lofncSearchData tries to select the era of the
        ' stored month.
        Cbo_Demand.SelectedIndex = 0
        Txt_Year.Text = ""
        Txt_Month.Text = ""

        ' Clears any error colouring left from a previous failed check.
        Txt_Year.BackColor = FromOleColor(&H80000005)
        Txt_Month.BackColor = FromOleColor(&H80000005)

        Call lofncSearchData()

        lofncInitial_demand = True

    End Function
    '--------------------------------------------------------------------------------
    '   機能：  請求月登録　登録ボタン押下時チェック処理
    '
    '   引数：  wkDay      - 当月（年月）
    '           wkDate     - 請求年月
    '
    '   戻値：  True      - 入力チェック正常終了
    '           False     - 入力チェック異常終了
    '
    '   備考：  なし
    '--------------------------------------------------------------------------------
    Private Function lofncInputCheck(Optional ByRef wkDay As Date = #12:00:00 AM#, Optional ByRef wkDate As Date = #12:00:00 AM#) As Boolean

        Dim wkYear As String
        Dim wkMonth As String
        Dim wkResult As Short
        Dim wksejinen As String
        Dim nen As String
        Dim tuki As String
        Dim wkjinen As Date
        Dim dummy As String
        Dim err_demand As Boolean
        wkMonth = ""
        lofncInputCheck = False
        dummy = ""


        ' Resets the shared first-error record and message buffer so messages from an earlier
        ' click do not carry over.
        typ_FirstErr.obErrControl = Nothing
        typ_FirstErr.szErrMsgNo = ""
        szMsgAry = ""
        iErrFlg = 0

        '請求月の入力チェック（必須チェック）
        If IsDBNull(Txt_Year.Text) Or Trim(Txt_Year.Text) = "" Then

            '                               "E001",'%1を入力してください。
            '                               "%1は必須入力項目です。",
            Call lofncComMessageArray("ERR01", szMsgAry, False, "年", "")

            Call losubCheckFirstErr(typ_FirstErr, Txt_Year, "ERR01", "年", "")
            Txt_Year.BackColor = ColorTranslator.FromOle(COM_RED)

            iErrFlg = 1

        Else

            Call losubEntRepaint(Me, Txt_Year)

        End If
        '請求月の入力チェック（必須チェック）
        If IsDBNull(Txt_Month.Text) Or Trim(Txt_Month.Text) = "" Then

            '                               "E001",'%1を入力してください。
            '                               "%1は必須入力項目です。",
            Call lofncComMessageArray("ERR01", szMsgAry, False, "月", "")

            Call losubCheckFirstErr(typ_FirstErr, Txt_Month, "ERR01", "月", "")
            Txt_Month.BackColor = ColorTranslator.FromOle(COM_RED)

            iErrFlg = 1
            ' Tracks an empty month so the range check below does not run on a blank value.
            err_demand = True

        Else

            Call losubEntRepaint(Me, Txt_Month)

        End If
        If Not err_demand Then


            ' With Option Strict Off the trimmed text is compared as a number, so "00" or "13"
            ' fails and "01" to "12" passes.
            If Trim(Txt_Month.Text) > 12 Or Trim(Txt_Month.Text) = 0 Then


                Call lofncComMessageArray("ERR02", szMsgAry, False, "月", "")

                Call losubCheckFirstErr(typ_FirstErr, Txt_Month, "ERR02", "月", "")
                Txt_Month.BackColor = ColorTranslator.FromOle(COM_RED)

                iErrFlg = 1
            Else
                Call losubEntRepaint(Me, Txt_Month)

            End If
        End If
        ' Builds a date only when both boxes are filled and the month is between 1 and 12;
        ' otherwise wkjinen and wkYear keep their defaults.
        If Not IsDBNull(Txt_Year.Text) AndAlso Trim(Txt_Year.Text) <> "" AndAlso Not IsDBNull(Txt_Month.Text) AndAlso Trim(Txt_Month.Text) <> "" AndAlso Trim(Txt_Month.Text) <= 12 AndAlso Trim(Txt_Month.Text) >= 1 Then

            wkjinen = Today
            ' The "YYYY/MM" string is converted back into a Date when stored in wkjinen.
            wkjinen = VB6.Format(wkjinen, "YYYY/MM")

            ' Characters 3 and 4 of the selected era item are put before the two-digit year. The
            ' result is formatted to "YYYY/MM/01", and IsDate then checks that the text forms a
            ' real date.
            nen = Mid(Cbo_Demand.Text, 3, 2)

            wkYear = VB6.Format(nen & Txt_Year.Text & "年" & Txt_Month.Text & "月", "YYYY/MM/01")
            '実在しない日付チェック
            '実在する：TRUE
            '実在しない：FALSE
            If Not IsDate(wkYear) Then

                'E002:日付を正しい形式で入力してください。
                'S000:日付を正しい形式で入力してください。
                Call lofncComMessageArray("ERR02", szMsgAry, False, "請求月", "")

                Call losubCheckFirstErr(typ_FirstErr, Txt_Year, "ERR02", "請求月", "")

                Txt_Year.BackColor = ColorTranslator.FromOle(COM_RED)
                Txt_Month.BackColor = ColorTranslator.FromOle(COM_RED)
                iErrFlg = 1
            Else


                Call losubEntRepaint(Me, Txt_Year)
                Call losubEntRepaint(Me, Txt_Month)

            End If
        End If

        ' On any error, calling with True completes the collected messages. Otherwise the out
        ' parameters are filled and the function returns True right away.
        If iErrFlg = 1 Then

            wkResult = lofncComMessageArray("", szMsgAry, True)            '確定処理
        Else

            wkDay = wkjinen
            wkDate = wkYear

            lofncInputCheck = True

            Exit Function

        End If


        ' Reached only on failure: focus goes to the first control that failed, and its text is
        ' selected unless it is a combo box.
        If iErrFlg = 1 Then

            'フォーカス設定
            typ_FirstErr.obErrControl.Focus()
            If TypeOf typ_FirstErr.obErrControl Is ComboBox Then
            Else

                '文字列を全選択
                CType(typ_FirstErr.obErrControl, TextBox).SelectionStart = 0
                CType(typ_FirstErr.obErrControl, TextBox).SelectionLength = Len(typ_FirstErr.obErrControl.Text)

            End If

        End If

    End Function

    '--------------------------------------------------------------------------------
    '   機能：  コンボ ボックス リストアイテム選択
    '
    '   引数：  obCombo     - 対象コンボボックス
    '           wkCode      - 検索するコード
    '
    '   戻値：  True      - 該当あり
    '           False     - 該当なし
    '
    '   備考：  なし
    '--------------------------------------------------------------------------------
    Private Function lofncSelectComboList(ByRef obCombo As ComboBox, ByVal wkCode As String) As Boolean

        On Error GoTo L_ERR

        Dim lorow As Short
        Dim loStart As Short
        Dim wkName As String

        lofncSelectComboList = False


        ' An empty or blank code returns False without scanning the list.
        If Trim(wkCode) <> "" Then

            ' Compares the code with the part of each item before the first ":", or with the whole
            ' item if there is no colon. For example, in "12:ABC" InStr gives 3, so the first 2
            ' characters "12" are compared. The first match is selected.
            For lorow = 0 To obCombo.Items.Count - 1
                loStart = InStr(VB6.GetItemString(obCombo, lorow), ":")
                If loStart > 0 Then
                    loStart = loStart - 1
                Else
                    loStart = Len(VB6.GetItemString(obCombo, lorow))
                End If
                If wkCode = Strings.Left(VB6.GetItemString(obCombo, lorow), loStart) Then
                    obCombo.SelectedIndex = lorow
                    lofncSelectComboList = True
                    Exit For
                End If
            Next

        End If

        Exit Function

L_ERR:
        MsgBox("予期せぬエラーです。" & vbNewLine & "エラーコード：" & Str(Err.Number) & vbNewLine & Err.Description, MsgBoxStyle.Exclamation, "エラー")
    End Function
    ''' <summary>
    ''' Returns an untyped value, True after reading; if T_設定 has no row, the boxes stay as
    ''' lofncInitial_demand cleared them.
    ''' </summary>
    Private Function lofncSearchData()

        Dim stsql As String
        Dim rs As DAO.Recordset

        '戻り値初期化
        lofncSearchData = False


        stsql = ""
        stsql = stsql & "SELECT request FROM T_設定 " & vbCr
        rs = gbSess.OpenRecordset(stsql, DAO.RecordsetTypeEnum.dbOpenSnapshot)

        With rs

            If Not .EOF Then
                Dim wkno As String
                Dim nengo As String

                ' The "GGGEE" pattern gives the era name followed by a two-digit era year. The era
                ' name is taken as the first 2 characters, the year as characters 3–4, and the
                ' month as characters 6–7, after the "年" at position 5.
                wkno = VB6.Format(.Fields("request").Value, "GGGEE年MM月DD日")
                nengo = Strings.Left(wkno, 2)
                ' Finds the era row by name, then selects the combo item whose code prefix matches
                ' that row's code.
                stsql = "SELECT * FROM T_元号 " & "WHERE name='" & nengo & "'" & vbCr
                rs.Close()
                rs = gbSess.OpenRecordset(stsql, DAO.RecordsetTypeEnum.dbOpenSnapshot)
                With rs

                    If Not .EOF Then
                        Call lofncSelectComboList(Cbo_Demand, .Fields("code").Value)

                    End If

                End With
                Txt_Year.Text = Mid(wkno, 3, 2)
                Txt_Month.Text = Mid(wkno, 6, 2)

            End If
        End With

        rs.Close()
        rs = Nothing

        lofncSearchData = True

    End Function
    Private Sub Txt_Year_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Year.Leave
        'フォーマット
        Txt_Year.Text = VB6.Format(Txt_Year.Text, "00")

        If lofncCheckNumeric(Txt_Year, "請求月") = True Then   'OK

            Exit Sub
        Else
            Exit Sub
        End If
    End Sub
End Class
