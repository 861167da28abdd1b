' Starts a desktop data-entry application backed by an Access database opened through DAO, and
' holds the helpers its forms share. Main blocks a second copy with a named mutex, installs the
' global exception handlers and opens the database into gbSess and wkSess. If T_基本 still has its
' seven-column layout, it migrates the data into a fresh database file before showing the menu
' form. Validation messages flow through losubCheckFirstErr, which keeps the error on the earliest
' tab stop, and lofncComMessageArray, which builds text with Com_GetErrMsgInfo and later shows it.
' The focus helpers work on a control array indexed by TabIndex, built by losubControlmember.
Imports Microsoft.VisualBasic.Compatibility

Module Mod_Main
#Region "定数宣言"
	''' <summary>
	''' Together with COM_AP_MESSAGE_MAX this sizes typMessageTbl: 163 + 50 gives an upper bound of
	''' 213, so 214 slots.
	''' </summary>
	Private Const COM_COMMON_MESSAGE_MAX As Short = 50
	Private Const COM_AP_MESSAGE_MAX As Short = 163

	''' <summary>
	''' Button results returned by lofncComMessageArray: Yes and OK map to COM_OK_BTN, while No and
	''' Cancel map to COM_CAN_BTN.
	''' </summary>
	Public Const COM_OK_BTN As Short = 2
	Public Const COM_CAN_BTN As Short = 3

	''' <summary>
	''' Status codes returned by Com_GetErrMsgInfo and by lofncComMessageArray; a function that
	''' exits without assigning its result also yields 0, which is COM_OK.
	''' </summary>
	Public Const COM_OK As Short = 0
	Public Const COM_ERR As Short = 1

	''' <summary>
	''' OLE colours store red in the low byte, so &amp;HFF is pure red.
	''' </summary>
	Public Const COM_RED As Integer = &HFF
#End Region

	''' <summary>
	''' Records the erroring control with the lowest TabIndex and its message id, as maintained by
	''' losubCheckFirstErr.
	''' </summary>
	Public Structure FIRSTERR
		Public obErrControl As Control
		Public szErrMsgNo As String
		Public szErrMsg1 As String
		Public szErrMsg2 As String
	End Structure

	''' <summary>
	''' iBtn, iIcon, iFocus and iModal are MsgBoxStyle parts that are added together into a single
	''' style; szBaseMsg holds the template first and the expanded text afterwards.
	''' </summary>
	Public Structure MSG_INF
		Public szMsgID As String
		Public iBtn As Short
		Public iIcon As Short
		Public iFocus As Short
		Public iModal As Short
		Public szBaseMsg As String
	End Structure

	'共通定数
	Public gbSess As DAO.Database 'データベース
	Public wkSess As DAO.Workspace 'ﾜｰｸｽﾍﾟｰｽ


    ''' <summary>
    ''' Written to only by the two unhandled-exception handlers.
    ''' </summary>
    Private _Logger As New Management.Logger

	Public gbSQL As String 'SQL格納

	Public gbRequest As String 'レスポンスファイルパス
    Public iErrFlg As Short
	Public typMessageTbl(COM_AP_MESSAGE_MAX + COM_COMMON_MESSAGE_MAX) As MSG_INF
	Public typ_FirstErr As FIRSTERR
	''' <summary>
	''' Inside lofncComMessageArray, the parameter of the same name shadows this field.
	''' </summary>
	Public szMsgAry As String


    <STAThread()> _
    Sub Main()
		Dim createdNew As Boolean
		' Backslashes are reserved in Windows mutex names, so the install path is rewritten with
		' slashes; copies installed in different folders get different names and can run side by
		' side. createdNew comes back False when another process already holds the name.
		Dim pr As New System.Threading.Mutex(True, Replace(My.Application.Info.DirectoryPath, "\", "/") & "_" & My.Application.Info.AssemblyName, createdNew)
		Try
			' The second instance only reports and returns; the Finally block still disposes its
			' handle.
			If Not createdNew Then
				Dim wkMsg As String
				wkMsg = ""
				wkMsg = wkMsg & "ひとり親家庭等医療費入力システム。" & Chr(13)
				wkMsg = wkMsg & "2重起動はできません。"

				MsgBox(wkMsg, MsgBoxStyle.Critical, "処理確認")
				Exit Sub
			End If

            ' ThreadException catches exceptions raised on the UI message loop, and
            ' UnhandledException covers other threads. Both are hooked before Application.Run so
            ' they cover the whole session.
            AddHandler Application.ThreadException, AddressOf Application_ThreadException

            AddHandler System.Threading.Thread.GetDomain.UnhandledException, AddressOf Application_UnhandledException

            ' SetCompatibleTextRenderingDefault must run before any window is created, which is
            ' why it comes before the database checks and the menu form.
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)


            If lofncConnectDB = False Then
				Dim wkMsg As String
				wkMsg = ""
				wkMsg = wkMsg & "データベースの接続に失敗しました。" & Chr(13)

				MsgBox(wkMsg, MsgBoxStyle.Critical, "処理確認")
				End
			End If


			Dim fsize As Short
			' The column count of T_基本 decides whether a migration is needed: seven columns
			' matches the layout that lofncMdbUpdate copies, and any other count skips it.
			With gbSess.OpenRecordset("SELECT * FROM T_基本", DAO.RecordsetTypeEnum.dbOpenSnapshot)
				fsize = .Fields.Count
				.Close()
			End With
			If fsize = 7 Then
				If lofncMdbUpdate = False Then
					Dim wkMsg As String
					wkMsg = ""
					wkMsg = wkMsg & "データベースのアップデートに失敗しました。" & Chr(13)

					MsgBox(wkMsg, MsgBoxStyle.Critical, "処理確認")
					End
				End If
			End If


			' Application.Run blocks until the menu form closes; only then are settings saved and
			' the mutex released.
			Application.Run(New Frm_Menu)
            My.Settings.Save()
			pr.ReleaseMutex()


		Finally
			If pr IsNot Nothing Then
				pr.Dispose()
			End If
		End Try


	End Sub

    Public Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        Dim ex As Exception = e.Exception

        _Logger.Fatal(ex)
        showErrorMessage()
    End Sub

    ''' <summary>
    ''' ExceptionObject is typed as Object, so the value is cast and logged only when it is not
    ''' Nothing.
    ''' </summary>
    Public Sub Application_UnhandledException(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
        Dim ex As Exception = CType(e.ExceptionObject, Exception)
        If Not ex Is Nothing Then
            _Logger.Fatal(ex)
            showErrorMessage()
        End If
    End Sub

    Private Sub showErrorMessage()
        MsgBox("大変申し訳ございません。アプリケーションでエラーが発生しました。" & vbCrLf & _
               "しばらくお待ちいただいてから、再度ご利用ください。" & vbCrLf & vbCrLf & _
               "改善しない場合は、ヘルプデスクまでお知らせください。", _
          MsgBoxStyle.Critical Or MsgBoxStyle.MsgBoxSetForeground, _
                "アプリケーションエラー")
    End Sub

    ''' <summary>
    ''' Opens Medic_ins.mdb from the executable's folder and takes the default workspace (index 0).
    ''' A failure in OpenDatabase surfaces as an exception; when the function returns, the result is
    ''' True.
    ''' </summary>
    Public Function lofncConnectDB() As Boolean
        Dim errflg As Boolean = False

        gbSess = DAODBEngine_definst.OpenDatabase(My.Application.Info.DirectoryPath & "\" & "Medic_ins.mdb")
        wkSess = DAODBEngine_definst.Workspaces(0)


        errflg = True

        lofncConnectDB = errflg
    End Function

    ''' <summary>
    ''' Requires a prior successful lofncConnectDB, because both objects are closed without checks.
    ''' </summary>
    Public Function lofncDisConnect() As Boolean
        Dim errflg As Boolean = False

        gbSess.Close()
        gbSess = Nothing

        wkSess.Close()
        wkSess = Nothing


        errflg = True

        lofncDisConnect = errflg
    End Function

    ''' <summary>
    ''' Builds a lookup where cmember(n) is the control whose TabIndex is n, using late binding on
    ''' fname. Only direct children of fname are visited. With Resume Next, a TabIndex beyond the
    ''' array's bound is skipped silently, and when two controls share a TabIndex the later one
    ''' wins.
    ''' </summary>
    Public Sub losubControlmember(ByRef fname As Object, ByRef cmember() As Control)
        On Error Resume Next

        Dim cnt As Short
        Dim i As Short
        Dim PosNo As Short

        cnt = fname.Controls.Count

        For i = 0 To cnt - 1
            PosNo = fname.Controls(i).TabIndex
            cmember(PosNo) = fname.Controls(i)
        Next i

    End Sub

    ''' <summary>
    ''' Moves focus to the next control in tab order that has TabStop set, wrapping to 0 at wkCnt.
    ''' Example: with the active TabIndex 3, wkCnt 5 and cmember(4).TabStop False, the search goes 4
    ''' and then 0.
    ''' </summary>
    Public Sub losubNextfocus(ByRef fname As Object, ByRef cmember() As Control, ByRef wkCnt As Short)

        On Error GoTo losubNextfocus_Err

        Dim wkPosNo As Short
        wkPosNo = fname.ActiveControl.TabIndex

' Any error, such as a Nothing slot in cmember or no ActiveControl (wkPosNo stays 0), jumps to the
' handler. The handler clears it and resumes here, so the search continues from the next index.
losubNextfocus_Next:
        Do
            wkPosNo = wkPosNo + 1
            If wkPosNo = wkCnt Then
                wkPosNo = 0
            End If
        Loop Until cmember(wkPosNo).TabStop = True

        cmember(wkPosNo).Focus()


        Exit Sub

losubNextfocus_Err: 
        If Err.Number = 0 Then
            Exit Sub
        End If

        Err.Clear()
        Resume losubNextfocus_Next

    End Sub


    ''' <summary>
    ''' wkTbl is passed straight to OpenRecordset, so it can be a table name or a SELECT statement,
    ''' as long as the result has "code" and "name" fields. Each item is shown as "code:name", for
    ''' example "3:Name", and code is stored as ItemData. Codes must fit in a Short.
    ''' </summary>
    Public Function lofncSetCombo(ByRef wkTbl As String, ByRef wkConbo As ComboBox) As Boolean
        Dim errflg As Boolean = False

        Dim rs As DAO.Recordset
        Dim temp_code As Short
        Dim temp_name As String

        '受診者コンボボックスにデータをセット
        rs = gbSess.OpenRecordset(wkTbl, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        ' The list is cleared only when the source has rows, so an empty source leaves the
        ' existing items in place.
        If rs.RecordCount <> 0 Then
            wkConbo.Items.Clear()


            Do While Not rs.EOF
                temp_code = rs.Fields("code").Value
                temp_name = rs.Fields("name").Value
                wkConbo.Items.Add(CStr(temp_code) & ":" & temp_name)
                Call VB6.SetItemData(wkConbo, wkConbo.Items.Count - 1, temp_code)
                rs.MoveNext()
            Loop
        End If
        rs.Close()
        rs = Nothing

        errflg = True

        lofncSetCombo = errflg

    End Function

    ''' <summary>
    ''' Unlike the ComboBox overload, this one never clears the list, so calling it twice appends
    ''' the rows again.
    ''' </summary>
    Public Function lofncSetCombo(ByRef wkTbl As String, ByRef wkList As System.Windows.Forms.ListBox) As Boolean
        Dim errflg As Boolean = False

        Dim rs As DAO.Recordset
        Dim temp_code As Short
        Dim temp_name As String

        '受診者コンボボックスにデータをセット
        rs = gbSess.OpenRecordset(wkTbl, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        If rs.RecordCount <> 0 Then
            Do While Not rs.EOF

                temp_code = rs.Fields("code").Value
                temp_name = rs.Fields("name").Value
                wkList.Items.Add(CStr(temp_code) & ":" & temp_name)
                Call VB6.SetItemData(wkList, wkList.Items.Count - 1, temp_code)
                rs.MoveNext()
            Loop
        End If
        rs.Close()
        rs = Nothing

        errflg = True

        lofncSetCombo = errflg

    End Function

    ''' <summary>
    ''' Computes a mod-10 check digit with Luhn weighting over at most 11 digits, read from the
    ''' right. Positions 1, 3 … 11 are doubled and their digits summed; positions 2 … 10 are added
    ''' as they are. Missing or non-digit characters count as 0 through Val. The largest possible
    ''' sum is 99.
    ''' </summary>
    Public Function lofncCheckDigit(ByRef wkNo As String) As String
        Dim pubCheck As String = ""
        Dim i As Short


        Dim wksgn As String = StrReverse(wkNo)
        Dim wkedsel As String = 0
        Dim wkkseg As String = 0
        Dim wkcnt As Integer = 0

        For i = 1 To 11 Step 2
            wkedsel = CStr(Val(Mid(wksgn, i, 1)) * 2)
            wkedsel = VB6.Format(wkedsel, "00")
            wkcnt = wkcnt + CDbl(Left(wkedsel, 1)) + CDbl(Right(wkedsel, 1))
        Next i

        For i = 2 To 10 Step 2
            wkkseg = CStr((Val(Mid(wksgn, i, 1))))
            wkkseg = VB6.Format(wkkseg, "00")
            wkcnt = wkcnt + CDbl(Left(wkkseg, 1)) + CDbl(Right(wkkseg, 1))
        Next i

        wkcnt = VB6.Format(wkcnt, "00")


        ' tens×10 − units always ends in (10 − units) mod 10. Example: wkNo "12" reversed is "21",
        ' and the sum is 4 (2×2) + 1 = 5. A single digit has the same tens and units, so 5×10 − 5
        ' = 45, and the check digit is "5". A sum of 23 gives 20 − 3 = 17, so "7".
        wkcnt = CDbl(Left(CStr(wkcnt), 1)) * 10 - CDbl(Right(CStr(wkcnt), 1))

        pubCheck = Right(CStr(wkcnt), 1)


        lofncCheckDigit = pubCheck

    End Function

    ''' <summary>
    ''' ColorTranslator.FromOle, except that the two system colours the forms use (&H80000005 window,
    ''' &H8000000F button face) become those colours: Mono reads them as plain RGB, nearly black.
    ''' </summary>
    Public Function FromOleColor(ByVal oleColor As Integer) As System.Drawing.Color
        Select Case oleColor
            Case &H80000005
                Return System.Drawing.SystemColors.Window
            Case &H8000000F
                Return System.Drawing.SystemColors.Control
        End Select
        Return System.Drawing.ColorTranslator.FromOle(oleColor)
    End Function

    ''' <summary>
    ''' Restores the target's background to the system window colour; going through FromOleColor
    ''' keeps that correct under Mono.
    ''' </summary>
    Public Sub losubEntRepaint(ByRef obForm As Form, ByRef ctlTarget As Control)

        ctlTarget.BackColor = FromOleColor(&H80000005)

    End Sub

    ''' <summary>
    ''' Works in two modes. With bDspflg False, it expands message szErrCd with the given arguments
    ''' and appends the result plus CRLF to szMsgAry. With bDspflg True, it shows the accumulated
    ''' text and maps the button pressed to COM_OK_BTN or COM_CAN_BTN.
    ''' </summary>
    Public Function lofncComMessageArray(ByRef szErrCd As String, ByRef szMsgAry As String, ByRef bDspflg As Boolean, ByVal ParamArray szMsgArgs() As Object) As Short
        On Error GoTo lofncComMessageArray_err

        Dim typMsgInf As MSG_INF
        Dim iRet As Short
        Dim szGetErrMsgInfo(0) As String
        Dim iMsgArgsStartIndex, iMsgArgsEndIndex As Short
        Dim szMsgWork() As String

        If bDspflg = True Then
            Dim wkBtn As Short
            ' Characters 2 to 6 are the id of the first accumulated message, after its "[" prefix
            ' (for example "[ERR01]…" gives "ERR01"), and that message's style is used for the
            ' whole box.
            Call Com_GetErrMsgInfo(Mid(szMsgAry, 2, 5), typMsgInf, szGetErrMsgInfo)
            ' For ERR01 to ERR06 this is OkOnly 0 + Critical 16 + DefaultButton1 0 + SystemModal
            ' 4096 = 4112.
            wkBtn = typMsgInf.iBtn + typMsgInf.iIcon + typMsgInf.iFocus + typMsgInf.iModal

            Select Case MsgBox(szMsgAry, wkBtn, "入力チェック")
                Case MsgBoxResult.Yes
                    lofncComMessageArray = COM_OK_BTN
                    Exit Function
                Case MsgBoxResult.Cancel
                    lofncComMessageArray = COM_CAN_BTN
                Case MsgBoxResult.Ok
                    lofncComMessageArray = COM_OK_BTN
                Case MsgBoxResult.No
                    lofncComMessageArray = COM_CAN_BTN
                Case Else
            End Select

            Exit Function
        Else
            Dim ri As Short


            iMsgArgsStartIndex = LBound(szMsgArgs)
            iMsgArgsEndIndex = UBound(szMsgArgs)
            ' An empty ParamArray has an upper bound of −1; a one-element array is still created
            ' because Com_GetErrMsgInfo calls UBound on what it receives.
            If iMsgArgsEndIndex = -1 Then
                ReDim szMsgWork(0)
            Else
                ReDim szMsgWork(iMsgArgsEndIndex)
                For ri = iMsgArgsStartIndex To iMsgArgsEndIndex
                    szMsgWork(ri) = szMsgArgs(ri)
                Next ri
            End If


        End If


        ' Example: ("ERR01", s, False, "氏名") appends "[ERR01]氏名は必ず入力してください。" followed by the
        ' full-width space and CRLF.
        iRet = Com_GetErrMsgInfo(szErrCd, typMsgInf, szMsgWork)

        szMsgAry = szMsgAry & typMsgInf.szBaseMsg

        szMsgAry = szMsgAry & vbCrLf

        Exit Function

lofncComMessageArray_err: 
        lofncComMessageArray = COM_ERR

        Exit Function

    End Function

    ''' <summary>
    ''' Keeps the earliest error by tab order. When both the stored and new entries have ids and
    ''' controls, the new one replaces the stored one only if its TabIndex is lower (stored 5, new 2
    ''' gives 2). When either control is Nothing, it replaces only if the new control exists. An
    ''' empty stored id takes any non-empty new id.
    ''' </summary>
    Public Sub losubCheckFirstErr(ByRef typ_FirstErr As FIRSTERR, ByVal obControl As Object, ByVal szErrMsgNo As String, ByVal szErrMsg1 As String, ByVal szErrMsg2 As String)

        If typ_FirstErr.szErrMsgNo <> "" And szErrMsgNo <> "" Then
            If Not typ_FirstErr.obErrControl Is Nothing And Not obControl Is Nothing Then
                If typ_FirstErr.obErrControl.TabIndex > obControl.TabIndex Then
                    typ_FirstErr.obErrControl = obControl
                    typ_FirstErr.szErrMsgNo = szErrMsgNo
                End If
            Else
                If Not obControl Is Nothing Then
                    typ_FirstErr.obErrControl = obControl
                    typ_FirstErr.szErrMsgNo = szErrMsgNo
                End If
            End If
        Else
            If szErrMsgNo <> "" Then
                typ_FirstErr.obErrControl = obControl
                typ_FirstErr.szErrMsgNo = szErrMsgNo
            End If
        End If

    End Sub

    ''' <summary>
    ''' Looks up one of ERR01 to ERR06, which all use an OK button, a critical icon and system-modal
    ''' style. It fills the "%s" placeholders in order from szMsgArgs and turns "%n" into CRLF,
    ''' matching both without regard to case. It prefixes the text with "[id]". An unknown id
    ''' returns COM_ERR and leaves typMsg untouched.
    ''' </summary>
    Public Function Com_GetErrMsgInfo(ByRef szMsgID As String, ByRef typMsg As MSG_INF, ByRef szMsgArgs() As String) As Short
        On Error GoTo Com_GetErrMsgInfo_err

        Dim i, MsgArgs_Count, MsgArgs_Start, MsgArgs_End As Short
        Dim szMsgWork As String
        Dim after_str() As String


        Select Case szMsgID

            Case "ERR01"
                typMsg.szMsgID = "ERR01"
                typMsg.iBtn = MsgBoxStyle.OkOnly
                typMsg.iIcon = MsgBoxStyle.Critical
                typMsg.iFocus = MsgBoxStyle.DefaultButton1
                typMsg.iModal = MsgBoxStyle.SystemModal
                typMsg.szBaseMsg = "%sは必ず入力してください。" & ChrW(12288)

            Case "ERR02"
                typMsg.szMsgID = "ERR02"
                typMsg.iBtn = MsgBoxStyle.OkOnly
                typMsg.iIcon = MsgBoxStyle.Critical
                typMsg.iFocus = MsgBoxStyle.DefaultButton1
                typMsg.iModal = MsgBoxStyle.SystemModal
                typMsg.szBaseMsg = "%sの入力に誤りがあります。" & ChrW(12288)

            Case "ERR03"
                typMsg.szMsgID = "ERR03"
                typMsg.iBtn = MsgBoxStyle.OkOnly
                typMsg.iIcon = MsgBoxStyle.Critical
                typMsg.iFocus = MsgBoxStyle.DefaultButton1
                typMsg.iModal = MsgBoxStyle.SystemModal
                typMsg.szBaseMsg = "%sに請求月より未来の年月が入力されています。" & ChrW(12288)

            Case "ERR04"
                typMsg.szMsgID = "ERR04"
                typMsg.iBtn = MsgBoxStyle.OkOnly
                typMsg.iIcon = MsgBoxStyle.Critical
                typMsg.iFocus = MsgBoxStyle.DefaultButton1
                typMsg.iModal = MsgBoxStyle.SystemModal
                typMsg.szBaseMsg = "請求月にシステム日付より未来の年月が入力されています。" & ChrW(12288)

            Case "ERR05"
                typMsg.szMsgID = "ERR05"
                typMsg.iBtn = MsgBoxStyle.OkOnly
                typMsg.iIcon = MsgBoxStyle.Critical
                typMsg.iFocus = MsgBoxStyle.DefaultButton1
                typMsg.iModal = MsgBoxStyle.SystemModal
                typMsg.szBaseMsg = "%sの値が最大値を超えています。" & ChrW(12288)

            Case "ERR06"
                typMsg.szMsgID = "ERR06"
                typMsg.iBtn = MsgBoxStyle.OkOnly
                typMsg.iIcon = MsgBoxStyle.Critical
                typMsg.iFocus = MsgBoxStyle.DefaultButton1
                typMsg.iModal = MsgBoxStyle.SystemModal
                typMsg.szBaseMsg = "生年月日に実診療年月より未来の年月が入力されています。" & ChrW(12288)


            Case Else
                GoTo Com_GetErrMsgInfo_err

        End Select


        szMsgWork = typMsg.szBaseMsg

        MsgArgs_Count = 0
        ' Counts placeholders so after_str gets count + 1 slots.
        For i = 1 To Len(szMsgWork)
            If StrConv(Mid(szMsgWork, i, 2), vbLowerCase) = "%s" Then
                MsgArgs_Count = MsgArgs_Count + 1
            End If
        Next i

        MsgArgs_End = UBound(szMsgArgs)

        If MsgArgs_Count <> 0 Then
            ReDim after_str(MsgArgs_Count)
            ' MsgArgs_Start is still 0 at this point because it is assigned further down, so the
            ' copy runs from 0 up to the upper bound. Passing more arguments than placeholders + 1
            ' raises an error, and the function returns COM_ERR.
            For i = MsgArgs_Start To MsgArgs_End
                after_str(i) = szMsgArgs(i)
            Next i
        Else
            ReDim after_str(0)
        End If

        MsgArgs_Start = LBound(szMsgArgs)

        Dim wkafter As String = ""
        Dim wkargcnt As Short = 0

        For i = 1 To Len(szMsgWork)

            If StrConv(Mid(szMsgWork, i, 2), vbLowerCase) = "%s" Then
                wkafter = wkafter & after_str(wkargcnt)
                ' Changing i inside the For loop skips the second character of the two-character
                ' token.
                i = i + 1
                wkargcnt = wkargcnt + 1
            Else
                If StrConv(Mid(szMsgWork, i, 2), vbLowerCase) = "%n" Then
                    wkafter = wkafter & Chr(13) & Chr(10)
                    i = i + 1
                Else
                    wkafter = wkafter & Mid(szMsgWork, i, 1)
                End If
            End If

        Next i

        typMsg.szBaseMsg = "[" & szMsgID & "]" & wkafter

        Com_GetErrMsgInfo = COM_OK

        Exit Function

Com_GetErrMsgInfo_err: 
        Com_GetErrMsgInfo = COM_ERR

        Exit Function

    End Function

    ''' <summary>
    ''' Returns True only if every character takes more than one byte in Shift_JIS, that is, if the
    ''' text is full-width. Half-width katakana and characters that Shift_JIS cannot encode (the
    ''' replacement "?" is one byte) give False. An empty string gives True.
    ''' </summary>
    Public Function losubChkZenkaku(ByVal wkChkStr As String) As Boolean
        Dim wkEncoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim i As Integer

        losubChkZenkaku = False
        For i = 1 To Len(wkChkStr)
            If (wkEncoding.GetByteCount(Mid(wkChkStr, i, 1)) = 1) Then
                Exit Function
            End If
        Next
        losubChkZenkaku = True

    End Function

    ''' <summary>
    ''' Blank text returns False with no message, just as invalid text does; only invalid text shows
    ''' a message and moves focus to the control. The test follows IsNumeric's rules, so text such
    ''' as "1,000" passes.
    ''' </summary>
    Public Function lofncCheckNumeric(ByRef wkCTL As Control, ByRef wkName As String) As Boolean
        Dim wkMsg As String

        If Trim(wkCTL.Text) = "" Then
            Exit Function
        End If
        lofncCheckNumeric = False
        If Not IsNumeric(wkCTL.Text) Then
            wkMsg = ""
            wkMsg = wkMsg & wkName & "の入力に誤りがあります" & Chr(13)
            MsgBox(wkMsg, MsgBoxStyle.Exclamation, "処理確認")
            wkCTL.Focus()
            Exit Function
        End If
        lofncCheckNumeric = True
    End Function

    ''' <summary>
    ''' Migrates an old database. The live file is backed up to Medic_ins_OLD.mdb and replaced with
    ''' Medic_ins_NEW.mdb, then T_設定 and T_基本 in the new file are emptied and refilled from the
    ''' backup. Finally it reconnects so that gbSess and wkSess point at the new file.
    ''' Medic_ins_NEW.mdb must exist in the application folder.
    ''' </summary>
    Public Function lofncMdbUpdate() As Boolean
        Dim errflg As Boolean = False
        ' The live file is closed before the copy so it can be read and then overwritten; wkSess
        ' stays Nothing until lofncConnectDB runs at the end.
        gbSess.Close()
        gbSess = Nothing
        wkSess.Close()
        wkSess = Nothing

        FileCopy(My.Application.Info.DirectoryPath & "\" & "Medic_ins.mdb", My.Application.Info.DirectoryPath & "\" & "Medic_ins_OLD.mdb")
        FileCopy(My.Application.Info.DirectoryPath & "\" & "Medic_ins_NEW.mdb", My.Application.Info.DirectoryPath & "\" & "Medic_ins.mdb")

        gbSess = DAODBEngine_definst.OpenDatabase(My.Application.Info.DirectoryPath & "\" & "Medic_ins.mdb")
        Dim DBSessOLD As DAO.Database
        DBSessOLD = DAODBEngine_definst.OpenDatabase(My.Application.Info.DirectoryPath & "\" & "Medic_ins_OLD.mdb")

        Dim BaseSQL As String
        Dim lCnt As Short
        Dim NewTD As DAO.Recordset
        Dim OldTD As DAO.Recordset
        Dim wkMsg As String

        BaseSQL = ""
        ' The new file's own rows are deleted so that only the migrated data remains.
        BaseSQL = BaseSQL & "DELETE * FROM T_設定"
        gbSess.Execute(BaseSQL)

        BaseSQL = ""
        BaseSQL = BaseSQL & "select * from T_設定"
        NewTD = gbSess.OpenRecordset(BaseSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
        OldTD = DBSessOLD.OpenRecordset(BaseSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)


        lCnt = OldTD.RecordCount
        If lCnt = 0 Then
            GoTo lofncMdbUpdate_kihon
        End If

        OldTD.MoveFirst()
        Do While OldTD.EOF = False

            NewTD.AddNew()

            NewTD.Fields("type").Value = OldTD.Fields("type").Value
            NewTD.Fields("kencd").Value = OldTD.Fields("kencd").Value
            NewTD.Fields("tencd").Value = OldTD.Fields("tencd").Value
            NewTD.Fields("no").Value = OldTD.Fields("no").Value
            NewTD.Fields("eda").Value = OldTD.Fields("eda").Value
            NewTD.Fields("name").Value = OldTD.Fields("name").Value
            NewTD.Fields("insurance").Value = OldTD.Fields("insurance").Value
            NewTD.Fields("hospitalization").Value = OldTD.Fields("hospitalization").Value
            NewTD.Fields("treatment").Value = OldTD.Fields("treatment").Value
            NewTD.Fields("request").Value = OldTD.Fields("request").Value
            NewTD.Fields("path").Value = OldTD.Fields("path").Value
            ' Ver is stamped on every settings row rather than copied from the old data.
            NewTD.Fields("Ver").Value = "1.10"
            NewTD.Update()

            OldTD.MoveNext()
        Loop
        NewTD.Close()
        NewTD = Nothing
        OldTD.Close()
        OldTD = Nothing

lofncMdbUpdate_kihon:

        BaseSQL = ""
        BaseSQL = BaseSQL & "DELETE * FROM T_基本"
        gbSess.Execute(BaseSQL)

        BaseSQL = ""
        BaseSQL = BaseSQL & "select * from T_基本"
        NewTD = gbSess.OpenRecordset(BaseSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
        OldTD = DBSessOLD.OpenRecordset(BaseSQL, DAO.RecordsetTypeEnum.dbOpenDynaset)


        lCnt = OldTD.RecordCount
        If lCnt = 0 Then
            GoTo lofncMdbUpdate_ok
        End If

        OldTD.MoveFirst()
        Do While OldTD.EOF = False

            NewTD.AddNew()

            ' These are the seven columns that Main's field count looks for.
            NewTD.Fields("code").Value = OldTD.Fields("code").Value
            NewTD.Fields("recipient").Value = OldTD.Fields("recipient").Value
            NewTD.Fields("name").Value = OldTD.Fields("name").Value
            NewTD.Fields("birthday").Value = OldTD.Fields("birthday").Value
            NewTD.Fields("n_insurance").Value = OldTD.Fields("n_insurance").Value
            NewTD.Fields("n_insurance_no").Value = OldTD.Fields("n_insurance_no").Value
            NewTD.Fields("n_ratio").Value = OldTD.Fields("n_ratio").Value
            NewTD.Update()


            OldTD.MoveNext()
        Loop
        NewTD.Close()
        NewTD = Nothing
        OldTD.Close()
        OldTD = Nothing

lofncMdbUpdate_ok:

        ' Medic_ins_OLD.mdb is closed but kept on disk as the backup.
        gbSess.Close()
        gbSess = Nothing
        DBSessOLD.Close()
        DBSessOLD = Nothing

        If lofncConnectDB = False Then
            wkMsg = ""
            wkMsg = wkMsg & "データベースの接続に失敗しました。" & Chr(13)

            MsgBox(wkMsg, MsgBoxStyle.Critical, "処理確認")
            End
        End If

        errflg = True

        lofncMdbUpdate = errflg

    End Function


End Module
