' Exports point-total and payment rows from a local database to a fixed-format CSV file. Loading
' the form reads the settings table, builds a file name the user may not change, and shows the
' output folder plus that name; the reference button lets only the folder change. The register
' button reads the same settings, counts and selects the matching data rows for the request month,
' and writes a header line and one detail line per row in one of two layouts chosen by the
' settings type. It then stores the chosen folder back into the settings; the form-level path and
' file name fields carry this state between the handlers.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class Frm_Csv
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Filled at load with the form's controls; together with loCNT it drives Enter-key focus
	''' movement.
	''' </summary>
	Private loControlName() As System.Windows.Forms.Control
	Private loCNT As Short
	
	Private locsvFile As String
	''' <summary>
	''' Output folder: set from the settings at load, replaced by the folder picked in the save
	''' dialog, used to build the output path and written back to the settings after export.
	''' </summary>
	Private loPath As String
	''' <summary>
	''' Output file name built once at load; the save dialog cannot change it.
	''' </summary>
	Private loFileNM As String
	
	Private Sub Cmd_End_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_End.Click
		
		Me.Close()
	End Sub
	
    ''' <summary>
    ''' Lets the user pick a folder through the save dialog while keeping the file name built at
    ''' load.
    ''' </summary>
    Private Sub Cmd_Reference_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Reference.Click
        Dim loNowPath As String

        sfd.FileName = loFileNM
        sfd.InitialDirectory = loPath
        sfd.Filter = "CSVファイル(*.csv)|*.csv"
        sfd.OverwritePrompt = True
        sfd.CheckPathExists = True

        If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Txt_Path.Text = sfd.FileName
        Else
            Exit Sub
        End If

        ' Only the file part of the chosen name is compared; the directory is accepted as picked.
        loNowPath = System.IO.Path.GetFileName(sfd.FileName)

        ' The new folder is kept even when the name is refused below, so the export goes to this
        ' folder under the original name.
        loPath = System.IO.Path.GetDirectoryName(sfd.FileName)

        If loFileNM <> loNowPath Then
            MsgBox("ＣＳＶファイル名(" & loFileNM & ")は変更できません。")
            Txt_Path.Text = loPath & "\" & loFileNM
        End If


    End Sub
	
    ''' <summary>
    ''' Writes the CSV in four steps: read settings, count rows and stop when the count is zero,
    ''' build the era-coded header month, then write the joined data rows one line each. Any runtime
    ''' error jumps to Err_Reg_Click.
    ''' </summary>
    Private Sub Cmd_Reg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Reg.Click
        Dim loHGCD As String
        Dim loKEN As String
        Dim loTEN As String
        Dim loNo As String
        Dim loEda As String
        Dim loTYPE As Short
        Dim loCnt As Short
        Dim loRecNo As Short
        Dim loFileSt As Short
        Dim loString As String
        Dim loMsg As String
        Dim loName As String = ""
        Dim loseikyu As DateTime
        Dim loseikyu1 As DateTime

        Dim loSQL As String = ""
        Dim loCode As Short
        Dim loBirGengouCode1 As String
        Dim logJisyou As String
        Dim logBirYYMM As String

        Dim loRecordSet As DAO.Recordset
        Dim loRecordSet2 As DAO.Recordset

        'エラー時の処理の設定
        On Error GoTo Err_Reg_Click

        'カーソル形状変更
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        loSQL = ""
        loSQL = loSQL & "SELECT T_設定.type, " & vbCr
        loSQL = loSQL & "       T_設定.kencd, " & vbCr
        loSQL = loSQL & "       T_設定.tencd, " & vbCr
        loSQL = loSQL & "       T_設定.no, " & vbCr
        loSQL = loSQL & "       T_設定.eda, " & vbCr
        loSQL = loSQL & "       T_設定.name, " & vbCr
        loSQL = loSQL & "       T_設定.request " & vbCr
        loSQL = loSQL & "  FROM T_設定 " & vbCr

        loRecordSet = gbSess.OpenRecordset(loSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)

        ' Only the first settings row is read; if there is none, every value keeps its default and
        ' the later queries run with those defaults.
        If loRecordSet.EOF = False Then
            If Not IsDBNull(loRecordSet.Fields("type").Value) Or Not (loRecordSet.Fields("type").Value.ToString.Trim = "") Then
                loTYPE = CShort(Trim(loRecordSet.Fields("type").Value))
            End If
            If Not IsDBNull(loRecordSet.Fields("kencd").Value) Or Not (loRecordSet.Fields("kencd").Value.ToString.Trim = "") Then
                loKEN = Trim(loRecordSet.Fields("kencd").Value)
            End If
            If Not IsDBNull(loRecordSet.Fields("tencd").Value) Or Not (loRecordSet.Fields("tencd").Value.ToString.Trim = "") Then
                loTEN = Trim(loRecordSet.Fields("tencd").Value)
            End If
            If Not IsDBNull(loRecordSet.Fields("no").Value) Or Not (loRecordSet.Fields("no").Value.ToString.Trim = "") Then
                loNo = Trim(loRecordSet.Fields("no").Value)
            End If
            If Not IsDBNull(loRecordSet.Fields("eda").Value) Or Not (loRecordSet.Fields("eda").Value.ToString.Trim = "") Then
                loEda = Trim(loRecordSet.Fields("eda").Value)
            End If
            If Not IsDBNull(loRecordSet.Fields("name").Value) Or Not (loRecordSet.Fields("name").Value.ToString.Trim = "") Then
                loName = Trim(loRecordSet.Fields("name").Value)
            End If
            If Not IsDBNull(loRecordSet.Fields("request").Value) Or Not (loRecordSet.Fields("request").Value.ToString.Trim = "") Then
                loseikyu = CDate(Trim(loRecordSet.Fields("request").Value))
                ' Example: a request date of 2020-03-31 gives 2020-02-29, since DateAdd clamps the
                ' day to the shorter month. This previous month drives the header code and the era
                ' comparison below.
                loseikyu1 = DateAdd(Microsoft.VisualBasic.DateInterval.Month, -1, loseikyu)
            End If
        End If

        loRecordSet.Close()
        loRecordSet = Nothing

        '対象ﾃﾞｰﾀチェック
        loSQL = ""
        loSQL = loSQL & "SELECT count(*) As cnt" & vbCr
        loSQL = loSQL & "  FROM T_データ " & vbCr
        loSQL = loSQL & " WHERE T_データ.total <> 0 " & vbCr
        loSQL = loSQL & "   AND T_データ.payment <> 0 " & vbCr
        loSQL = loSQL & "   AND T_データ.request = #" & loseikyu & "#" & vbCr

        loRecordSet = gbSess.OpenRecordset(loSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)

        ' The count both gates the export and becomes the record count in the header; on zero, the
        ' jump to Exit_Reg_Click closes this still-open recordset.
        If loRecordSet.Fields("cnt").Value <> 0 Then
            loCnt = loRecordSet.Fields("cnt").Value
            loRecordSet.Close()
            loRecordSet = Nothing
        Else
            MsgBox("該当データがありません。", MsgBoxStyle.Information, "該当件数チェック")

            'カーソル形状復元
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            GoTo Exit_Reg_Click
        End If

        ' The GGG part of the format is the era name, so the first two characters hold the
        ' previous month's era name; this value is also compared with each row's treatment month.
        logJisyou = Microsoft.VisualBasic.Left(VB6.Format(loseikyu1, "GGGEEMM"), 2)

        loSQL = ""
        loSQL = loSQL & "SELECT code FROM T_元号 WHERE name = '" & Replace(logJisyou, "'", "''") & "'" & vbCr
        loRecordSet = gbSess.OpenRecordset(loSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)

        ' If the era name is not in the table, loHGCD stays empty and loCode stays 0, so the
        ' header and detail fields are written without a looked-up era code.
        If loRecordSet.EOF = False Then
            loCode = loRecordSet.Fields("code").Value
            ' Example: code 5 with era year 2 and month 4 gives "5" & "0204" = "50204"; the code
            ' itself is written without padding.
            loHGCD = CStr(CInt(loCode)) & VB6.Format(loseikyu1, "EEMM")
        End If

        loRecordSet.Close()
        loRecordSet = Nothing


        loSQL = ""
        loSQL = loSQL & "SELECT T_基本.name As 氏名, " & vbCr
        loSQL = loSQL & "       T_基本.birthday As 生年月日, " & vbCr
        loSQL = loSQL & "       T_基本.code As 市町村番号, " & vbCr
        loSQL = loSQL & "       T_基本.recipient As 受給NO, " & vbCr
        loSQL = loSQL & "       T_データ.diagnosis As 実診療年月, " & vbCr
        loSQL = loSQL & "       T_データ.total As 合計点数, " & vbCr
        loSQL = loSQL & "       T_データ.payment As 自己負担額, " & vbCr
        loSQL = loSQL & "       T_データ.treatment As 診療科コード, " & vbCr
        loSQL = loSQL & "       T_データ.insurance As 保険区分, " & vbCr
        loSQL = loSQL & "       T_データ.insurance_no As 保険番号, " & vbCr
        loSQL = loSQL & "       T_データ.hospitalization As 入外, " & vbCr
        loSQL = loSQL & "       T_データ.ratio As 割合, " & vbCr
        loSQL = loSQL & "       T_データ.PublicPay1 As 公費1, " & vbCr
        loSQL = loSQL & "       T_データ.PublicPay2 As 公費2 " & vbCr
        loSQL = loSQL & "  FROM T_データ " & vbCr
        ' The LEFT JOIN keeps data rows that have no matching person; their name, birthday and
        ' municipality columns come back null.
        loSQL = loSQL & "  LEFT JOIN T_基本 " & vbCr
        loSQL = loSQL & "    ON T_データ.recipient = T_基本.recipient " & vbCr
        loSQL = loSQL & "   AND T_データ.code = T_基本.code " & vbCr
        loSQL = loSQL & " WHERE T_データ.total <> 0 " & vbCr
        loSQL = loSQL & "   AND T_データ.payment <> 0 " & vbCr
        ' Compares the request date as text with the text form of loseikyu, unlike the date
        ' literal used in the count query above.
        loSQL = loSQL & "   AND CStr(T_データ.request) = '" & loseikyu & "'" & vbCr
        ' Rows come out grouped by municipality and recipient, then by treatment month and branch.
        loSQL = loSQL & " ORDER BY T_データ.code, T_データ.recipient, T_データ.diagnosis, T_データ.eda"

        loRecordSet = gbSess.OpenRecordset(loSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)

        ' Type 1 and type 2 differ in their record codes (1/2 versus 3/4), the length of the
        ' file-name prefix (10 versus 9) and whether the department column is filled; any other
        ' type writes no file.
        If loTYPE = 1 Then

            'ＣＳＶファイルオープン
            loFileSt = FreeFile()
            ' OpenMode.Output creates or truncates the file, so an earlier export with the same
            ' name is replaced.
            FileOpen(loFileSt, loPath & "\" & loFileNM, OpenMode.Output)

            'ヘッダーの設定
            loRecNo = 1

            loString = ""
            ' Header: record code 1, the era-coded month, the first 10 characters of the file
            ' name, the constant 2, the row count and the quoted name from the settings.
            loString = loString & "1," & loHGCD & "," & Microsoft.VisualBasic.Left(loFileNM, 10) & ",2," & CStr(CInt(loCnt)) & ",""" & loName & """"

            PrintLine(loFileSt, loString)

            Do While loRecordSet.EOF = False

                ' The era name of the birth date is looked up separately for each row; a name
                ' missing from the table falls back to code 4.
                logBirYYMM = Microsoft.VisualBasic.Left(VB6.Format(loRecordSet.Fields("生年月日").Value, "GGGEEMM"), 2)

                loSQL = ""
                loSQL = loSQL & "SELECT code FROM T_元号_生年月日 WHERE name = '" & Replace(logBirYYMM, "'", "''") & "'" & vbCr
                loRecordSet2 = gbSess.OpenRecordset(loSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)

                If loRecordSet2.EOF = False Then
                    loBirGengouCode1 = loRecordSet2.Fields("code").Value
                Else
                    loBirGengouCode1 = CStr(4)
                End If

                loRecordSet2.Close()

                'レコード情報単位
                loString = ""

                ' Detail record code 2 is followed by the same 10-character file-name prefix as
                ' the header, then the department code.
                loString = loString & "2," & Microsoft.VisualBasic.Left(loFileNM, 10) & "," & loRecordSet.Fields("診療科コード").Value & ","
                ' This field is the header's loHGCD: the looked-up era code with the era year and
                ' month of the previous month.
                loString = loString & loHGCD & "," & loRecordSet.Fields("市町村番号").Value
                ' Pads the recipient number to nine digits, so 12345 becomes 000012345.
                loString = loString & ",2," & VB6.Format(loRecordSet.Fields("受給NO").Value, "000000000") & ","""

                ' The birth date is written as the era code followed by a two-digit era year,
                ' month and day; for example, code 3 with era year 5, March 7 gives 3050307.
                loString = loString & loRecordSet.Fields("氏名").Value & Chr(34) & "," & loBirGengouCode1 & VB6.Format(loRecordSet.Fields("生年月日").Value, "EEMMDD")

                loString = loString & "," & loRecordSet.Fields("保険区分").Value & "," & loRecordSet.Fields("保険番号").Value & ","

                ' The empty field between ratio and total points appears in both layouts.
                loString = loString & loRecordSet.Fields("入外").Value & "," & loRecordSet.Fields("割合").Value & ",," & loRecordSet.Fields("合計点数").Value

                ' The treatment month takes the header's era code when it is in the same era as the
                ' previous month; an earlier era can only be 平成, code 4.
                loString = loString & "," & loRecordSet.Fields("自己負担額").Value & "," & IIf(Microsoft.VisualBasic.Left(VB6.Format(loRecordSet.Fields("実診療年月").Value, "GGGEEMM"), 2) = logJisyou, CStr(CInt(loCode)), "4") & VB6.Format(loRecordSet.Fields("実診療年月").Value, "EEMM") & ","

                loString = loString & loRecordSet.Fields("公費1").Value & "," & loRecordSet.Fields("公費2").Value

                PrintLine(loFileSt, loString)


                loRecordSet.MoveNext()

            Loop

        ElseIf loTYPE = 2 Then

            ' Same steps as the type 1 branch; only the record layout differs.
            loFileSt = FreeFile()
            FileOpen(loFileSt, loPath & "\" & loFileNM, OpenMode.Output)


            'ヘッダーの設定
            loRecNo = 1

            loString = ""
            ' Header record code 3 uses the first 9 characters of the file name instead of 10.
            loString = loString & "3," & loHGCD & "," & Microsoft.VisualBasic.Left(loFileNM, 9) & ",2," & CStr(CInt(loCnt)) & ",""" & loName & """"

            PrintLine(loFileSt, loString)

            Do While loRecordSet.EOF = False

                logBirYYMM = Microsoft.VisualBasic.Left(VB6.Format(loRecordSet.Fields("生年月日").Value, "GGGEEMM"), 2)

                loSQL = ""
                loSQL = loSQL & "SELECT code FROM T_元号_生年月日 WHERE name = '" & Replace(logBirYYMM, "'", "''") & "'" & vbCr
                loRecordSet2 = gbSess.OpenRecordset(loSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)

                If loRecordSet2.EOF = False Then
                    loBirGengouCode1 = loRecordSet2.Fields("code").Value
                Else
                    loBirGengouCode1 = CStr(4)
                End If

                loRecordSet2.Close()

                'レコード情報単位
                loString = ""

                ' Record code 4 leaves the department field empty, whereas type 1 fills it.
                loString = loString & "4," & Microsoft.VisualBasic.Left(loFileNM, 9) & ",," & loHGCD & ","
                loString = loString & loRecordSet.Fields("市町村番号").Value & ",2," & VB6.Format(loRecordSet.Fields("受給NO").Value, "000000000")

                loString = loString & "," & """" & loRecordSet.Fields("氏名").Value & Chr(34) & "," & loBirGengouCode1 & VB6.Format(loRecordSet.Fields("生年月日").Value, "EEMMDD")

                loString = loString & "," & loRecordSet.Fields("保険区分").Value & "," & loRecordSet.Fields("保険番号").Value & ","

                loString = loString & loRecordSet.Fields("入外").Value & "," & loRecordSet.Fields("割合").Value & ",," & loRecordSet.Fields("合計点数").Value

                loString = loString & "," & loRecordSet.Fields("自己負担額").Value & "," & IIf(Microsoft.VisualBasic.Left(VB6.Format(loRecordSet.Fields("実診療年月").Value, "GGGEEMM"), 2) = logJisyou, CStr(CInt(loCode)), "4") & VB6.Format(loRecordSet.Fields("実診療年月").Value, "EEMM") & ","

                loString = loString & loRecordSet.Fields("公費1").Value & "," & loRecordSet.Fields("公費2").Value

                PrintLine(loFileSt, loString)

                loRecordSet.MoveNext()

            Loop

        End If

        FileClose(loFileSt)

        'Update設定
        gbSess.Execute("update T_設定 set path = '" & Replace(loPath, "'", "''") & "';")

        loMsg = ""
        loMsg = loMsg & "ＣＳＶ出力終了しました。" & vbCr

        MsgBox(loMsg, MsgBoxStyle.Information, "処理確認")
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

Exit_Reg_Click:
        ' Reached both after a normal export and from the zero-count branch; in each case
        ' loRecordSet is still open here.
        loRecordSet.Close()
        loRecordSet = Nothing
        Exit Sub

Err_Reg_Click:
        ' The file and the open recordset are let go, so a later run can write the file again.
        If loFileSt <> 0 Then FileClose(loFileSt)
        If Not loRecordSet Is Nothing Then loRecordSet.Close()
        ' Error 61 is the Visual Basic disk-full error, and its message names the folder shown in
        ' the directory list rather than loPath. Any other error shows its number and description.
        ' No Resume is used, so the export stops here.
        Select Case Err.Number
            Case 61
                MsgBox(Dir_csv.Path & "の容量が不足しています。" & vbCr & vbLf & "不要なものを削除してください。", MsgBoxStyle.Exclamation, "ﾒｯｾｰｼﾞ")
            Case Else
                MsgBox("予期せぬエラーです。" & vbCr & vbLf & "エラーコード：" & Str(Err.Number) & vbCr & vbLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
        End Select

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
	
	''' <summary>
	''' Checks that the drive of FileName is ready and that the folder in loPath exists, optionally
	''' offering to create it, and deletes any existing file of that name. Returns True when writing
	''' can proceed and False otherwise; when MsgFlg is False no prompt appears, so a missing folder
	''' simply returns False.
	''' </summary>
	Private Function lofncCheckFile(ByRef FileName As String, ByRef MsgFlg As Boolean) As Object
		Dim loMsg As String
		
		'出力データ用フォルダをチェック
		lofncCheckFile = False
		
		'ファイルシステムオブジェクト
		Dim adrive As Object
		Dim afs As Object 
        afs = CreateObject("Scripting.FileSystemObject")
		
		'ドライブの存在判断
		adrive = afs.GetDrive(afs.GetDriveName(afs.GetAbsolutePathName(FileName)))
		
		If adrive.IsReady = False Then
			If MsgFlg = True Then
				
				loMsg = ""
				loMsg = loMsg & "出力先が見つかりません。" & vbCr
				MsgBox(loMsg, MsgBoxStyle.Exclamation, "処理確認")
				adrive = Nothing
				afs = Nothing
				
			End If
			
			Exit Function
			
		End If
		
		adrive = Nothing
		
		'フォルダの存在判断
		If loPath = "" Or Dir(loPath, FileAttribute.Directory) = "" Then
			
			If MsgFlg = True Then
				
				loMsg = ""
				loMsg = loMsg & "出力先が見つかりません。" & vbCr
				loMsg = loMsg & "フォルダを作成しますか？" & vbCr
                If MsgBox(loMsg, MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo, "処理確認") = MsgBoxResult.Yes Then
					' Returns True right after creating the folder without looking for an old
					' file, since a new folder holds none.
					MkDir(loPath)
					lofncCheckFile = True
				End If
			End If
		Else
			
			'ファイルの存在判断
			If Dir(FileName, FileAttribute.Normal) <> "" Then
				' Deleting the old file first means the caller always writes to a fresh file.
				Kill(FileName)
			End If
			
			afs = Nothing
			lofncCheckFile = True
			
		End If
		
	End Function
	
	''' <summary>
	''' Shows only the folder, without the file name that Load and the reference button append.
	''' </summary>
	Private Sub Dir_csv_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir_csv.Change
		
		'出力ディレクトリの表示
		Txt_Path.Text = Dir_csv.Path
		
	End Sub
	
	Private Sub Drv_csv_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drv_csv.SelectedIndexChanged
		
		On Error GoTo Err_Drv_csv_SelectedIndexChanged
		' Pointing the directory list at a drive that is not ready raises error 68, the
		' device-unavailable error.
		Dir_csv.Path = Drv_csv.Drive
		
		Exit Sub
		
Err_Drv_csv_SelectedIndexChanged: 
		Select Case Err.Number
			Case 68
				MsgBox("出力先が見つかりません。", MsgBoxStyle.Exclamation, "処理確認")
				
				' Puts the drive list back on the drive of the current directory, then Resume Next
				' continues after the failed assignment.
				Drv_csv.Drive = Dir_csv.Path
				Resume Next
			Case Else
				MsgBox("予期せぬエラーです。" & vbCr & vbLf & "エラーコード：" & Str(Err.Number) & vbCr & vbLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
		End Select
		
	End Sub
	
	Private Function lofncInputCheck() As Boolean
		
		Dim loMsg As String
		
		lofncInputCheck = False
		
		loMsg = ""
		lofncInputCheck = True
		
	End Function
	
	''' <summary>
	''' Enter moves focus using the control list filled at load; KeyPreview, set in Load, lets the
	''' form see keys before the focused control does.
	''' </summary>
	Private Sub Frm_Csv_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Select Case KeyCode
			'ファンクションキー設定
			Case System.Windows.Forms.Keys.Return
				losubNextfocus(Me, loControlName, loCNT)
		End Select
	End Sub
	
	Private Sub Frm_Csv_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Load
		On Error GoTo Err_Form_Load
		Dim i As Short
		Dim lorecPath As DAO.Recordset
		Dim loSQL As String
		Dim loPathN As String
		Dim loPathY As String
		
		'フォームの初期化
        loCNT = Me.Controls.Count
        ' ReDim with loCNT makes indices 0 to loCNT, one slot more than the control count.
        ReDim loControlName(loCNT)
		
        Call losubControlmember(Me, loControlName)

        loSQL = ""
        loSQL = loSQL & "SELECT * FROM T_設定 " & vbCr

        lorecPath = gbSess.OpenRecordset(loSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        '変数の初期化
        If lorecPath.EOF = False Then
            ' The file name is built only when the settings row supplies a path; otherwise
            ' Txt_Path keeps its designed text.
            If Not IsDBNull(lorecPath.Fields("path").Value) Or Not (lorecPath.Fields("path").Value.ToString.Trim = "") Then
                loPathN = Trim(lorecPath.Fields("path").Value)
                loPathY = loPathN
                loPath = loPathY

                If lorecPath.Fields("type").Value = 1 Then
                    loFileNM = ""
                    ' Example for type 1: kencd 7 formatted "00" gives 07, then tencd as stored,
                    ' then no 123 padded to 0000123, then -2-, the previous month of the request
                    ' date as era year and month, and .CSV.
                    loFileNM = loFileNM & VB6.Format(lorecPath.Fields("Kencd").Value, "00")
                    loFileNM = loFileNM & lorecPath.Fields("tencd").Value & VB6.Format(lorecPath.Fields("no").Value, "0000000")
                    loFileNM = loFileNM & "-2-" & VB6.Format(DateAdd(Microsoft.VisualBasic.DateInterval.Month, -1, CDate(lorecPath.Fields("request").Value)), "EEMM") & ".CSV"
                Else
                    loFileNM = ""
                    ' Other types use the padded no, a dash and the eda value, then the same -2-,
                    ' month and .CSV suffix.
                    loFileNM = loFileNM & VB6.Format(lorecPath.Fields("no").Value, "0000000") & "-"
                    loFileNM = loFileNM & lorecPath.Fields("eda").Value
                    loFileNM = loFileNM & "-2-" & VB6.Format(DateAdd(Microsoft.VisualBasic.DateInterval.Month, -1, CDate(lorecPath.Fields("request").Value)), "EEMM") & ".CSV"
                End If
                Txt_Path.Text = loPathY & "\" & loFileNM

            End If
        End If
        lorecPath.Close()
        lorecPath = Nothing

        Me.KeyPreview = True
        Exit Sub
Err_Form_Load:
        ' For error 68 the message appears only on the first failure. Each retry puts the next
        ' drive list entry into loPathN, and Resume re-runs the failed statement while i steps
        ' through the list.
        Select Case Err.Number
            'ドライブが準備できていません。
            Case 68
                If i = 0 Then
                    MsgBox(loPathN & "のﾃﾞﾊﾞｲｽが準備されていません。" & vbCr & vbLf & "準備ができたら「OK」を押してください。", MsgBoxStyle.Exclamation, "ﾒｯｾｰｼﾞ")
                End If
                loPathN = Drv_csv.Items(i) & "\"
                i = i + 1
                Resume
            Case Else
                MsgBox("予期せぬエラーです。" & vbCr & vbLf & "エラーコード：" & Str(Err.Number) & vbCr & vbLf & Err.Description, MsgBoxStyle.Exclamation, "エラー")
        End Select
	End Sub
	
	Private Sub txt_Path_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txt_Path.Enter
        ' Selects the whole path on entry so that typing replaces it.
        Txt_Path.SelectionStart = 0
        Txt_Path.SelectionLength = Len(Txt_Path.Text)
    End Sub

    Private Sub SaveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles sfd.FileOk

    End Sub
End Class
