' Runs the menu form: most buttons hide the menu, open another screen modally, dispose it and show
' the menu again. The entry button first updates the municipality table, then checks the first
' T_設定 row and opens the entry screen only when the required settings are present. The report
' button previews the billing list for the current request month. The FD check runs in order:
' losubFdChk builds the CSV name from the settings, reads drive a: line by line and splits each
' line into loString, lofncStrCheck validates the parts, and losubErrlog appends each finding to a
' text log. The three share the class fields, so loFileNM and loHouYmd must be set before the
' other two are called.
Option Strict Off
Option Explicit On
Imports ActiveReports
Imports ActiveReports.Application
Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' The fields below hold the state of one FD check. losubFdChk fills them, and lofncStrCheck and
''' losubErrlog read them and change them while the file is read.
''' </summary>
Friend Class Frm_Menu
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Holds the fields of the current CSV line, indexes 0 to 21. Both splitting loops skip index
    ''' 1, and they do not write indexes 20 and 21, so those slots keep whatever they held before.
    ''' </summary>
    Private loString(21) As String       'csvファイルデータ退避配列
    Private loKikanno As String         '機関番号、事業番号
    ''' <summary>
    ''' Reset for each line. It is set by hard errors, and losubErrlog reads it to label a log line
    ''' エラー rather than ﾜｰﾆﾝｸﾞ.
    ''' </summary>
    Private loRErrFlg As Boolean        'レコードエラーフラグ
    ''' <summary>
    ''' Stays False until the first log line of a run. That first call deletes the old log and
    ''' writes the title lines. Any later True, from an error or a warning, makes the run end with
    ''' the error message and Notepad.
    ''' </summary>
    Private loAErrFlg As Boolean        'ファイルエラーフラグ
    Private loWFlg As Boolean           '件数エラー無フラグ
    ''' <summary>
    ''' Captured only on the first log call of a run, in yymmddhhnnss form.
    ''' </summary>
    Private loYMDHNS As String          '年月日時分秒
    ''' <summary>
    ''' Set to drive a: plus loFileNM when a settings row exists. With no row it keeps its previous
    ''' value.
    ''' </summary>
    Private loPath As String            'ＣＳＶファイル読込パス
    ''' <summary>
    ''' Built from the settings in losubFdChk. It also names the log file and starts every log line.
    ''' </summary>
    Private loFileNM As String          'ファイル名
    ''' <summary>
    ''' The raw line as read, with its quotes still in it. Kind 1 log lines print it.
    ''' </summary>
    Private loRec As String             'レコードイメージ
    ''' <summary>
    ''' The row count taken from header field 5 through Val, so text that is not a number gives 0.
    ''' </summary>
    Private loGyoCnt As Integer         '行数
    Private loFileName As String
    ''' <summary>
    ''' Incremented for every line read, the header included. The kind 3 log message prints it.
    ''' </summary>
    Private loRCnt As Integer           'レコード件数
    ''' <summary>
    ''' The log path: the application directory plus loFileNM plus "_Error.txt".
    ''' </summary>
    Private loErrLogPass As String      'エラーログパス名
    ''' <summary>
    ''' The request month from the settings. lofncStrCheck takes its era, year and month from this
    ''' date and from the month before it.
    ''' </summary>
    Private loHouYmd As Date            '対象月

    '---------------------------------------------------------------------------------------
    ' Procedure : Cmd_Csv_Click    ＣＳＶファイル出力ボタン　Click
    ' DateTime  : 04/09/02 09:09
    '---------------------------------------------------------------------------------------
    Private Sub Cmd_Csv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Csv.Click
        ' The menu is hidden while the modal screen is open and shown again after it closes. The screen
        ' is disposed, with the message boxes it owned, so that none is left to the finalizer at exit.
        Me.Hide()
        Frm_Csv.ShowDialog()
        Frm_Csv.Dispose()
        Me.Show()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Cmd_Demand_Click   請求月更新ボタン　Click
    ' DateTime  : 04/09/02 09:09
    '---------------------------------------------------------------------------------------
    Private Sub Cmd_Demand_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Demand.Click
        Me.Hide()
        ' Disposing the screen's default instance after ShowDialog means the next click creates a
        ' fresh instance, so no control values carry over from the last visit.
        Frm_Demand.ShowDialog()
        Frm_Demand.Dispose()
        Me.Show()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Cmd_End_Click     終了ボタン　Click
    ' DateTime  : 04/09/02 09:59
    ' Purpose   : アプリケーション終了
    '---------------------------------------------------------------------------------------
    Private Sub Cmd_End_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_End.Click

        ' Closing the menu raises Frm_Menu_FormClosing, and that handler calls lofncDisConnect.
        Me.Close()          'Form_Unload　へ！！

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Cmd_Entry_Click   入力ボタン　Click
    ' DateTime  : 04/09/02 09:10
    '---------------------------------------------------------------------------------------
    Private Sub Cmd_Entry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Entry.Click

        ' Ret becomes True when any required setting is missing, and that blocks the entry screen.
        ' Each failing check shows its own message, so one click can show several messages.
        Dim Ret As Boolean
        Dim Msg As String
        Dim rcd As DAO.Recordset
        ' GappeiAdd runs on every click, before the settings check and whatever that check finds.
        Ret = False

        '********　市町村マスタメンテ処理　*********
        Call GappeiAdd()
        '********************************************

        '<<<<246>>>>-------------------------------------------------------------------------
        '   請求月・データタイプ・国保連支払先の設定が完了しているか確認する

        rcd = gbSess.OpenRecordset("SELECT * FROM T_設定", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        ' Only the first row of T_設定 is examined. EOF means the table has no settings row at all.
        With rcd
            If Not .EOF Then
                If IsDBNull(.Fields("request").Value) Or .Fields("request").Value.ToString.Trim = "" Then
                    Msg = ""
                    Msg = Msg & "請求月更新機能にて、請求月を設定してください。" & vbCr
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
                    Ret = True
                End If
                ' The request month check and this check are independent. A row missing both shows
                ' both messages.
                If IsDBNull(.Fields("type").Value) Or .Fields("type").Value.ToString.Trim = "" Or
                   IsDBNull(.Fields("no").Value) Or .Fields("no").Value.ToString.Trim = "" Or
                   IsDBNull(.Fields("name").Value) Or .Fields("name").Value.ToString.Trim = "" Or
                   IsDBNull(.Fields("insurance").Value) Or .Fields("insurance").Value.ToString.Trim = "" Then
                    Msg = ""
                    Msg = Msg & "設定機能にて、項目を設定してください。" & vbCr
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
                    Ret = True
                Else
                    ' Type 1 also needs kencd and tencd, and type 2 also needs eda. These are the
                    ' fields losubFdChk uses to build the CSV file name for each type.
                    If Trim(.Fields("type").Value = 1) Then
                        If IsDBNull(.Fields("kencd").Value) Or .Fields("kencd").Value.ToString.Trim = "" Or IsDBNull(.Fields("tencd").Value) Or .Fields("tencd").Value.ToString.Trim = "" Then
                            Msg = ""
                            Msg = Msg & "設定機能にて、項目を設定してください。" & vbCr
                            MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
                            Ret = True
                        End If
                    ElseIf Trim(.Fields("type").Value = 2) Then
                        If IsDBNull(.Fields("eda").Value) Or .Fields("eda").Value.ToString.Trim = "" Then
                            Msg = ""
                            Msg = Msg & "設定機能にて、項目を設定してください。" & vbCr
                            MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
                            Ret = True
                        End If
                    End If
                End If
            Else
                ' An empty settings table gets one combined message naming both setup screens.
                Msg = ""
                Msg = Msg & "請求月更新機能にて、請求月を設定してください。" & vbCr
                Msg = Msg & "設定機能にて、項目を設定してください。" & vbCr
                MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
                Ret = True
            End If
        End With

        'レコードセットクローズ
        rcd.Close()
        rcd = Nothing
        '<<<<246>>>>-------------------------------------------------------------------------

        If Ret = False Then

            ' The entry screen opens only when no check set Ret.
            Me.Hide()
            Frm_Entry.ShowDialog()
            Frm_Entry.Dispose()
            Me.Show()
        End If
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Cmd_Est_Click       初期設定 ボタン　Click
    ' DateTime  : 04/09/02 09:10
    '---------------------------------------------------------------------------------------
    Private Sub Cmd_Est_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Est.Click
        ' Same hide, modal show, dispose and show pattern as the other screen buttons.
        Me.Hide()
        Frm_Est.ShowDialog()
        Frm_Est.Dispose()
        Me.Show()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Cmd_fdChk_Click  ＦＤチェック ボタン　Click
    ' DateTime  : 04/09/02 09:10
    '---------------------------------------------------------------------------------------
    Private Sub Cmd_fdChk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_fdChk.Click
        ' The CSV (5) and the log (4) are closed even when the check stops on an error.
        Try
            losubFdChk()
        Finally
            FileClose(4, 5)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Cmd_Report_Click
    ' DateTime  : 04/09/02 09:23
    '---------------------------------------------------------------------------------------
    Private Sub Cmd_Report_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmd_Report.Click
        Call losubPrint()
    End Sub

    ''' <summary>
    ''' Loads the request month into gbRequest and builds the billing list query. It stops with a
    ''' message when no rows match. Otherwise it keeps the query in gbSQL, runs the report and shows
    ''' the result in a modal preview.
    ''' </summary>
    Private Sub losubPrint()
        Dim wk_rpt As REP_ITIRAN2
        Dim rcd As DAO.Recordset
        Dim SQL As String

        wk_rpt = New REP_ITIRAN2()

        SQL = ""
        SQL = SQL & "SELECT request FROM T_設定 " & vbCr
        ' A snapshot is enough because the settings are only read here.
        rcd = gbSess.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        With rcd
            If Not .EOF Then
                If Not IsDBNull(.Fields("request").Value) Or .Fields("request").Value.ToString.Trim <> "" Then
                    gbRequest = Trim(.Fields("request").Value)
                End If
            End If
        End With
        'レコードセットクローズ
        rcd.Close()
        rcd = Nothing

        SQL = ""
        ' The select aliases give the report Japanese column names. Access SQL needs the nested
        ' parentheses to chain several joins. The LEFT JOINs keep every T_データ row even when a
        ' master row is missing, and the name columns are then Null.
        SQL = SQL & "SELECT T_基本.name As 氏名, " & vbCr
        SQL = SQL & "       T_基本.birthday As 生年月日, " & vbCr
        SQL = SQL & "       T_市町村.name As 市町村, " & vbCr
        SQL = SQL & "       T_基本.recipient As 受給NO, " & vbCr
        SQL = SQL & "       T_保険種別.name As 保険, " & vbCr
        SQL = SQL & "       T_データ.insurance_no As 保険番号, " & vbCr
        SQL = SQL & "       T_入外区分.name As 入外, " & vbCr
        SQL = SQL & "       T_割合.name As 割合, " & vbCr
        SQL = SQL & "       T_データ.diagnosis As 実診療年月, " & vbCr
        SQL = SQL & "       T_データ.total As 合計点数, " & vbCr
        SQL = SQL & "       T_データ.payment As 自己負担額, " & vbCr
        SQL = SQL & "       T_診療科.name As 診療科, " & vbCr
        SQL = SQL & "       T_データ.PublicPay1 As 公費1, " & vbCr
        SQL = SQL & "       T_データ.PublicPay2 As 公費2  " & vbCr
        SQL = SQL & "  FROM (((((T_データ " & vbCr
        SQL = SQL & "  LEFT JOIN T_基本 " & vbCr
        SQL = SQL & "    ON T_データ.recipient = T_基本.recipient " & vbCr
        SQL = SQL & "   AND T_データ.code = T_基本.code) " & vbCr
        SQL = SQL & "  LEFT JOIN T_診療科 " & vbCr
        SQL = SQL & "    ON T_データ.treatment = T_診療科.code) " & vbCr
        SQL = SQL & "  LEFT JOIN T_入外区分 " & vbCr
        SQL = SQL & "    ON T_データ.hospitalization = T_入外区分.code) " & vbCr
        SQL = SQL & "  LEFT JOIN T_保険種別 " & vbCr
        SQL = SQL & "    ON T_データ.insurance = T_保険種別.code) " & vbCr
        SQL = SQL & "  LEFT JOIN T_割合 " & vbCr
        SQL = SQL & "    ON T_データ.ratio = T_割合.code) " & vbCr
        SQL = SQL & "  LEFT  JOIN T_市町村 " & vbCr
        ' T_市町村 is reached through T_基本, so a data row with no matching T_基本 row also gets no
        ' municipality name. The municipality code is turned into text before it is compared with
        ' T_基本.code.
        SQL = SQL & "    ON T_基本.code = CStr(T_市町村.code) " & vbCr
        ' Comparisons with Null are not true in SQL, so rows whose total or payment is Null are
        ' dropped together with the zero rows.
        SQL = SQL & " WHERE T_データ.total <> 0 " & vbCr                           '合計点数が０以外
        SQL = SQL & "   AND T_データ.payment <> 0 " & vbCr                         '自己負担額が０以外
        ' The request column is compared as text, and doubled quotes keep any quote in gbRequest
        ' inside the literal. The match depends on gbRequest having the same text form as CStr of
        ' the stored request value.
        SQL = SQL & "   AND CStr(T_データ.request) = '" & Replace(gbRequest, "'", "''") & "'" & vbCr   '請求月
        ' The order groups lines by municipality code, then recipient, then treatment month and
        ' branch.
        SQL = SQL & " ORDER BY T_データ.code, T_データ.recipient, T_データ.diagnosis, T_データ.eda"

        'マウスカーソルを砂時計にする
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Here the recordset is only tested for rows. It is not handed to the report.
        rcd = gbSess.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)

        ' When nothing matches, the cursor is restored and the recordset closed before leaving,
        ' and gbSQL keeps its previous value.
        If rcd.EOF Then
            MsgBox("該当データがありません。", MsgBoxStyle.Information, "該当件数チェック")
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            rcd.Close()
            Exit Sub
        End If

        ' gbSQL is updated only when the query returns at least one row.
        gbSQL = SQL
        'マウスカーソルをもとに戻す
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' The report is run before the preview opens, and its Document is handed to the preview.
        ' Using disposes the preview once its modal window closes.
        Using frmPreview As New frm_Preview
            wk_rpt.Run(False)
            frmPreview.ARDocument = wk_rpt.Document
            frmPreview.ShowDialog()

        End Using
        'レコードセットクローズ
        rcd.Close()
        rcd = Nothing

    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Form_Load
    ' DateTime  : 04/09/02 09:18
    ' Purpose   : フォームロード時処理
    '---------------------------------------------------------------------------------------
    Private Sub Frm_Menu_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Runs the same settings checks as the entry button but only warns and never blocks. It
        ' then fills the version label from the same row.
        Dim Msg As String
        Dim rcd As DAO.Recordset


        '<<<<246>>>>-------------------------------------------------------------------------
        '   請求月・データタイプ・国保連支払先の設定が完了しているか確認する

        rcd = gbSess.OpenRecordset("SELECT * FROM T_設定", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        With rcd
            If Not .EOF Then
                If IsDBNull(.Fields("request").Value) Or .Fields("request").Value.ToString.Trim = "" Then
                    Msg = ""
                    Msg = Msg & "請求月更新機能にて、請求月を設定してください。" & vbCr
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
                End If
                If IsDBNull(.Fields("type").Value) Or .Fields("type").Value.ToString.Trim = "" Or
                   IsDBNull(.Fields("no").Value) Or .Fields("no").Value.ToString.Trim = "" Or
                   IsDBNull(.Fields("name").Value) Or .Fields("name").Value.ToString.Trim = "" Or
                   IsDBNull(.Fields("insurance").Value) Or .Fields("insurance").Value.ToString.Trim = "" Then
                    Msg = ""
                    Msg = Msg & "設定機能にて、項目を設定してください。" & vbCr
                    MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
                Else
                    If Trim(.Fields("type").Value = 1) Then
                        If IsDBNull(.Fields("kencd").Value) Or .Fields("kencd").Value.ToString.Trim = "" Or IsDBNull(.Fields("tencd").Value) Or .Fields("tencd").Value.ToString.Trim = "" Then
                            Msg = ""
                            Msg = Msg & "設定機能にて、項目を設定してください。" & vbCr
                            MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
                        End If
                    ElseIf Trim(.Fields("type").Value = 2) Then
                        If IsDBNull(.Fields("eda").Value) Or .Fields("eda").Value.ToString.Trim = "" Then
                            Msg = ""
                            Msg = Msg & "設定機能にて、項目を設定してください。" & vbCr
                            MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
                        End If
                    End If
                End If
            Else
                Msg = ""
                Msg = Msg & "請求月更新機能にて、請求月を設定してください。" & vbCr
                Msg = Msg & "設定機能にて、項目を設定してください。" & vbCr
                MsgBox(Msg, MsgBoxStyle.Exclamation, "処理確認")
            End If
        End With

        ' The recordset is still on the first settings row, so the version is read without a
        ' second query.
        If Not rcd.EOF Then

            If IsDBNull(rcd.Fields("Ver").Value) Or rcd.Fields("Ver").Value.ToString.Trim = "" Then
                Me.lbl_Ver.Text = ""
            Else
                ' The "#.00" format always shows two decimals, so a stored 1.1 appears as
                ' "Ver.1.10" and 1 appears as "Ver.1.00".
                Me.lbl_Ver.Text = "Ver." & VB6.Format(Trim(rcd.Fields("Ver").Value), "#.00")
            End If
        Else
            ' With no settings row the version label is left blank.
            Me.lbl_Ver.Text = ""
        End If

        rcd.Close()
        rcd = Nothing
        '<<<<246>>>>-------------------------------------------------------------------------
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : Form_Unload
    ' DateTime  : 04/09/02 09:18
    ' Purpose   :  アプリケーション終了
    '---------------------------------------------------------------------------------------
    'UPGRADE_WARNING: イベント Frm_Menu.FormClosing には Cancel パラメータがあり、動作が Visual Basic 6.0 と異なる場合があります。 その他の情報については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"' をクリックしてください。
    Private Sub Frm_Menu_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ' The disconnect runs on every close, whatever the reason, and the close is not cancelled
        ' here.
        Call lofncDisConnect()

    End Sub

    '********************************************************************************
    '*　機能：　合併処理追加対応　　　　　　　　　　　　　　　　　　　　　　　　　　*
    '*　　　　　　　　　　　バージョン：　Ver.1.01→1.11→1.12　              　　　　*
    Private Sub GappeiAdd()

        ' Brings the T_市町村 rows up to date in steps, each chosen by the table's state at that
        ' moment, and writes the matching version into T_設定. Because each step checks the current
        ' row count, a table of 49 rows gets all three new rows in one call and ends at 52 rows
        ' with version 1.12.
        Dim rcd As DAO.Recordset
        ' Starts as Nothing so that the closes below can test whether a settings recordset was
        ' ever opened.
        Dim gir As DAO.Recordset = Nothing
        Dim SQL As String

        '市町村マスタ(追加)
        SQL = ""
        SQL = SQL & "SELECT * FROM T_市町村 "
        ' A dynaset is needed because this recordset is edited and added to.
        rcd = gbSess.OpenRecordset(SQL, DAO.RecordsetTypeEnum.dbOpenDynaset)
        With rcd
            '------Ｖｅｒ1.01：H15.04.01---------------------------------------
            .MoveLast()
            ' Only an exact count of 49 adds codes 50 and 51. Any other count skips this step.
            If .RecordCount = 49 Then
                .AddNew()
                'UPGRADE_WARNING: オブジェクト .Fields("code").Value の既定プロパティを解決できませんでした。"
                .Fields("code").Value = 50
                'UPGRADE_WARNING: オブジェクト .Fields("name").Value の既定プロパティを解決できませんでした。"
                .Fields("name").Value = "屋久島町"
                .Update()
                .AddNew()
                'UPGRADE_WARNING: オブジェクト .Fields("code").Value の既定プロパティを解決できませんでした。"
                .Fields("code").Value = 51
                'UPGRADE_WARNING: オブジェクト .Fields("name").Value の既定プロパティを解決できませんでした。"
                .Fields("name").Value = "南九州市"
                .Update()

                'ＤＢオープン
                gir = gbSess.OpenRecordset("SELECT * FROM T_設定", DAO.RecordsetTypeEnum.dbOpenDynaset)
                With gir
                    .Edit()
                    'UPGRADE_WARNING: オブジェクト .Fields("Ver").Value の既定プロパティを解決できませんでした。"
                    .Fields("Ver").Value = 1.01
                    .Update()
                End With

            End If
            '------Ｖｅｒ1.01：H15.04.01---------------------------------------

            '------Ｖｅｒ1.11：H16.02.01---------------------------------------
            .MoveFirst()
            ' Renames the first row with code 6 that is not yet 伊佐市 and stops the scan, so the
            ' rename and the Ver write run once.
            While Not rcd.EOF
                'UPGRADE_WARNING: オブジェクト .Fields("code").Value の既定プロパティを解決できませんでした。"
                If .Fields("code").Value = 6 And .Fields("name").Value & "" <> "伊佐市" Then
                    .Edit()
                    'UPGRADE_WARNING: オブジェクト .Fields("name").Value の既定プロパティを解決できませんでした。"
                    .Fields("name").Value = "伊佐市"
                    .Update()

                    'ＤＢオープン
                    If gir Is Nothing = False Then gir.Close()
                    gir = gbSess.OpenRecordset("SELECT * FROM T_設定", DAO.RecordsetTypeEnum.dbOpenDynaset)
                    With gir
                        .Edit()
                        'UPGRADE_WARNING: オブジェクト .Fields("Ver").Value の既定プロパティを解決できませんでした。"
                        .Fields("Ver").Value = 1.11
                        .Update()
                    End With
                    Exit While
                End If
                .MoveNext()
            End While
            '------Ｖｅｒ1.11：H16.02.01---------------------------------------

            '------Ｖｅｒ1.12：H16.02.01---------------------------------------
            .MoveFirst()
            ' RecordCount includes rows added earlier in this call, so the two rows added by the
            ' first step lead straight into this one.
            If .RecordCount = 51 Then
                .AddNew()
                'UPGRADE_WARNING: オブジェクト .Fields("code").Value の既定プロパティを解決できませんでした。"
                .Fields("code").Value = 52
                'UPGRADE_WARNING: オブジェクト .Fields("name").Value の既定プロパティを解決できませんでした。"
                .Fields("name").Value = "姶良市"
                .Update()

                'ＤＢオープン
                If gir Is Nothing = False Then gir.Close()
                gir = gbSess.OpenRecordset("SELECT * FROM T_設定", DAO.RecordsetTypeEnum.dbOpenDynaset)
                With gir
                    .Edit()
                    'UPGRADE_WARNING: オブジェクト .Fields("Ver").Value の既定プロパティを解決できませんでした。"
                    .Fields("Ver").Value = 1.12
                    .Update()
                End With

            End If
            '------Ｖｅｒ1.12：H16.02.01---------------------------------------

            'レコードセットクローズ
            .Close()
        End With

        ' Closes whichever settings recordset was opened last, if any.
        If gir Is Nothing = False Then
            gir.Close()
        End If
        '********************************************************************************

    End Sub

    ''' <summary>
    ''' Asks for the floppy, builds the expected CSV path from the settings and stops if the file is
    ''' missing. Otherwise it reads the first line as the header and every later line as a detail
    ''' line, splits each line into loString and passes complete lines to lofncStrCheck. At the end
    ''' it reports the result and opens the log if anything was written.
    ''' </summary>
    Private Sub losubFdChk()

        Dim wkC As String       '区切り用文字
        Dim wkP As Short         '区切位置
        Dim wkS As Short         '区切スタート位置
        Dim Msg As String       'メッセージ内容格納用
        Dim wkHFlg As Boolean   'ヘッダ判断フラグ
        Dim wkRec As String     'レコードイメージ退避用
        Dim rcd As DAO.Recordset 'レコードセット

        Msg = ""      'メッセージ

        Msg = Msg & "国保連合会提出用フロッピーのチェックを行います。" & vbCr
        Msg = Msg & "フロッピーをセットして下さい。"
        ' Cancel leaves before the settings, the drive or any file is touched.
        If MsgBox(Msg, MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "確認") = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        '設定からＣＳＶファイルのパスを作成
        Msg = ""
        Msg = Msg & "SELECT * FROM T_設定 " & vbCr
        ' Msg is reused here to hold the SQL text.
        rcd = gbSess.OpenRecordset(Msg, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        With rcd
            If Not .EOF Then
                loPath = "a:"
                ' For type 1 the name is the 2-digit Kencd, then tencd, then the 7-digit no, then
                ' "-2-", then the era year and month of the month before the request month. For
                ' example, no 123 becomes "0000123".
                If .Fields("type").Value = 1 Then
                    loFileNM = ""
                    'UPGRADE_WARNING: オブジェクト .Fields("Kencd").Value の既定プロパティを解決できませんでした。"
                    loFileNM = loFileNM & VB6.Format(.Fields("Kencd").Value, "00")
                    'UPGRADE_WARNING: オブジェクト .Fields("tencd").Value の既定プロパティを解決できませんでした。"
                    loFileNM = loFileNM & .Fields("tencd").Value & VB6.Format(.Fields("no").Value, "0000000")
                    'UPGRADE_WARNING: オブジェクト .Fields("request").Value の既定プロパティを解決できませんでした。"
                    loFileNM = loFileNM & "-2-" & VB6.Format(DateAdd(Microsoft.VisualBasic.DateInterval.Month, -1, CDate(.Fields("request").Value)), "EEMM") & ".CSV"
                Else
                    ' Every type other than 1 uses the 7-digit no, a hyphen, eda and the same
                    ' "-2-" era year and month suffix.
                    loFileNM = ""
                    'UPGRADE_WARNING: オブジェクト .Fields("no").Value の既定プロパティを解決できませんでした。"
                    loFileNM = loFileNM & VB6.Format(.Fields("no").Value, "0000000") & "-"
                    'UPGRADE_WARNING: オブジェクト .Fields("eda").Value の既定プロパティを解決できませんでした。"
                    loFileNM = loFileNM & .Fields("eda").Value
                    'UPGRADE_WARNING: オブジェクト .Fields("request").Value の既定プロパティを解決できませんでした。"
                    loFileNM = loFileNM & "-2-" & VB6.Format(DateAdd(Microsoft.VisualBasic.DateInterval.Month, -1, CDate(.Fields("request").Value)), "EEMM") & ".CSV"
                End If
                loPath = loPath & "\" & loFileNM
                'UPGRADE_WARNING: オブジェクト .Fields("request").Value の既定プロパティを解決できませんでした。"
                loHouYmd = CDate(.Fields("request").Value)
            End If
        End With
        'レコードセットクローズ
        rcd.Close()
        rcd = Nothing

        '**********************************************************************************
        'データチェック(ＦＤエラーデータチェック)
        '**********************************************************************************

        'ＦＤデータ存在チェック
        If Dir(loPath) = "" Then
            ' Dir returns an empty string when the file is absent. The check then ends with the
            ' expected name shown and without opening anything.
            Msg = ""
            Msg = Msg & "ＣＳＶファイルが登録されていないか、名称が正しくありません。" & vbCr
            Msg = Msg & "当月のＣＳＶファイル名 = [ " & loFileNM & " ]"
            MsgBox(Msg, MsgBoxStyle.Exclamation, "エラー")
            Exit Sub
        End If

        'DISPLAYVIEW.VBから移築　初期化(03.05.28)

        FileOpen(5, loPath, OpenMode.Input)

        ' Only the first line read is handled as the header.
        wkHFlg = True       'ヘッダ判断フラグセット
        ' Clearing this makes the first log line of this run delete the old log and write new
        ' title lines.
        loAErrFlg = False    'ファイルエラー無し
        '**********************************************************************************
        'すべてのレコードを読込むまでループする
        '**********************************************************************************
        Do While Not EOF(5)

            ' Both flags describe the current line only, so they are cleared before each line.
            loRErrFlg = False   'レコードエラー無し
            loWFlg = False      '警告フラグ
            Dim sFlg As Boolean    '別種別検索用フラグ
            sFlg = False
            '**********************************************************************************
            'ヘッダならばファイルチェック処理をする
            '**********************************************************************************
            If wkHFlg Then              'ヘッダーか否か
                loRec = ""
                ' LineInput reads a whole line. All double quotes are then removed, so a comma
                ' inside a quoted field still splits it.
                loRec = LineInput(5)
                wkRec = Replace(loRec, """", "")

                wkS = 0
                Dim Fcnt As Short
                Fcnt = 0            '項目数
                loGyoCnt = 0        '行数
                'データの分解
                Do
                    ' wkRec is cut after every field, so the search always starts at position 1 of
                    ' the remaining text. For "1,,0503" the first pass takes "1", the second takes
                    ' "" because the comma is at position 1, and the last pass takes "0503".
                    wkC = ","                   '区切り文字
                    wkS = 1                     '開始位置
                    wkP = InStr(wkS, wkRec, wkC)

                    'UPGRADE_WARNING: オブジェクト loString() の下限を設定できません。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE3-D91E-46D5-9CE0-1035CA41DD3D"' をクリックしてください。
                    If wkP = 0 Then
                        '第１データ後チェック
                        If Fcnt < 6 Then             '項目数不足
                            ' When no comma is left, the remaining text is the last field. It is
                            ' stored only when the count is exactly 6, and a shorter header is
                            ' logged as too short.
                            loRErrFlg = True
                            Call losubErrlog(1, "ヘッダーの項目数が不足です", -1)    'ワーニング出力
                        ElseIf Fcnt = 6 Then

                            'UPGRADE_WARNING: オブジェクト loString() の下限を設定できません。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE3-D91E-46D5-9CE0-1035CA41DD3D"' をクリックしてください。
                            loString(Fcnt) = wkRec
                        End If
                        Exit Do
                    ElseIf wkP = 1 Then
                        loString(Fcnt) = ""
                    Else
                        'UPGRADE_WARNING: オブジェクト loString() の下限を設定できません。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE3-D91E-46D5-9CE0-1035CA41DD3D"' をクリックしてください。
                        loString(Fcnt) = Mid(wkRec, wkS, wkP - wkS)
                    End If

                    If Fcnt = 5 Then
                        ' The header row count is taken from header field 5; a blank or non-numeric
                        ' count gives 0.
                        loGyoCnt = Val(loString(5))
                    End If

                    ' Mid from wkP + 1 drops the field just taken together with its comma.
                    wkRec = Mid(wkRec, wkP + wkS)
                    Fcnt = Fcnt + 1

                    ' Moving the counter from 1 to 2 puts the header fields in slots 0 and 2 to 6.
                    ' A valid header therefore has exactly 6 fields.
                    If Fcnt = 1 Then Fcnt = 2

                    ' A comma after the sixth field pushes the counter to 7, and the header is
                    ' logged as too long.
                    If Fcnt > 6 Then     '項目数エラー
                        loRErrFlg = True
                        Call losubErrlog(1, "ヘッダーの項目数が多いです", -1)
                        Exit Do
                    End If
                Loop

                ' Fcnt is 6 only when the header had exactly 6 fields, so the content checks run
                ' only then.
                If Fcnt = 6 Then        '第１データ継承＋区切りが取れた場合
                    Call lofncStrCheck(True)                        'ヘッダー内容のチェック

                    loKikanno = loString(3) & "," & loString(6)    '2005/02/01 byte追加
                    loGyoCnt = Val(loString(5))          'ヘッダー行数
                End If
                wkHFlg = False
            Else
                '**********************************************************************************
                'レコード(明細)内容チェック処理（ヘッダー以外)
                '**********************************************************************************
                loRec = ""
                loRec = LineInput(5)      'レコードをイメージで受け取る
                wkRec = Replace(loRec, """", "")      '" 有りを処理
                Dim ItemCnt As Short    '項目数
                wkS = 0
                ItemCnt = 0
                Do
                    wkC = ","                                           '区切り文字
                    wkS = 1                                             '開始位置
                    ' Same splitting as the header, but a detail line must have exactly 19 fields,
                    ' stored in slot 0 and slots 2 to 19.
                    wkP = InStr(wkS, wkRec, wkC)

                    'UPGRADE_WARNING: オブジェクト loString() の下限を設定できません。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE3-D91E-46D5-9CE0-1035CA41DD3D"' をクリックしてください。
                    If wkP = 0 Then
                        If ItemCnt < 19 Then   '項目数不足
                            loRErrFlg = True
                            If (wkHFlg) Then
                                Call losubErrlog(1, "ヘッダーの項目数が不足です", -1)
                            Else
                                Call losubErrlog(1, "明細の項目数が不足です　　", -1)
                            End If
                        ElseIf ItemCnt = 19 Then
                            'UPGRADE_WARNING: オブジェクト loString() の下限を設定できません。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE3-D91E-46D5-9CE0-1035CA41DD3D"' をクリックしてください。
                            loString(ItemCnt) = wkRec
                        End If

                        Exit Do
                    ElseIf wkP = 1 Then
                        'UPGRADE_WARNING: オブジェクト loString() の下限を設定できません。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE3-D91E-46D5-9CE0-1035CA41DD3D"' をクリックしてください。
                        loString(ItemCnt) = ""
                    Else
                        'UPGRADE_WARNING: オブジェクト loString() の下限を設定できません。詳細は、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="0F1C9BE3-D91E-46D5-9CE0-1035CA41DD3D"' をクリックしてください。
                        loString(ItemCnt) = Mid(wkRec, wkS, wkP - wkS)
                    End If
                    wkRec = Mid(wkRec, wkP + wkS)         '次回の検索処理へ移行    
                    ItemCnt = ItemCnt + 1
                    If ItemCnt = 1 Then ItemCnt = 2     '項目数が1だったら 論理ファイル名を読んだということなので次へ

                    ' A comma after the nineteenth field pushes the count to 20, and the line is
                    ' logged with too many items.
                    If ItemCnt > 19 Then
                        'レコードの項目数がおかしい
                        loRErrFlg = True
                        If (wkHFlg) Then
                            Call losubErrlog(1, "ヘッダーの項目数が多いです", -1)
                        Else
                            Call losubErrlog(1, "明細の項目数が多いです　　", -1)
                        End If
                        Exit Do
                    End If
                Loop
                ' The content checks run only when the field count was exact.
                If ItemCnt = 19 Then
                    Call lofncStrCheck(False)                   'レコード内容のチェック
                End If
            End If

            loRCnt = loRCnt + 1     'レコード件数
            ' From here on every line is read as a detail line.
            wkHFlg = False
        Loop

        FileClose(5)    'ファイルクローズ

        '**********************************************************************************
        ' チェックリスト作成
        '**********************************************************************************

        'メッセージを設定する
        If loAErrFlg Then
            ' loAErrFlg is True once any line has been logged, warnings included. Notepad is then
            ' opened on the log path.
            Msg = ""
            Msg = Msg & "ＦＤデータにエラーがあります。" & vbCr
            Msg = Msg & "内容を確認して下さい。"
            MsgBox(Msg, MsgBoxStyle.Exclamation, "エラー")

            'Notepad.exeでエラーログファイルをオープンする
            Shell("NOTEPAD " & loErrLogPass, AppWinStyle.NormalFocus)

        Else
            Msg = ""
            Msg = Msg & "ＦＤデータにエラーはありませんでした。"
            MsgBox(Msg, MsgBoxStyle.Information, "エラーなし")
        End If

    End Sub

    ''' <summary>
    ''' Validates the fields in loString: header rules when wkHFlg is True, detail rules otherwise.
    ''' Most checks form ElseIf chains, so the first failure in a chain is the only one logged for
    ''' it, and GoTo PrgExit ends all further checks on the line. Each failure sets loRErrFlg or
    ''' loWFlg before calling losubErrlog, because the log label depends on loRErrFlg.
    ''' </summary>
    Public Sub lofncStrCheck(ByRef wkHFlg As Boolean)

        Dim wkStr As String     '文字列退避用
        Dim wkwarekan As Long
        Dim wkwarekan2 As Long
        Dim wkH151 As String    'チェックデジット用

        Dim Ymd As String       '当月年月(未来チェック用)
        Dim strYmd As String
        Dim rcd As DAO.Recordset
        Dim Gengo As String     '元号名称
        Dim tmpYmd As Date
        Dim strTmpYmd As String
        Dim strGE As String     '元号年月算出用パラメータ(元号)
        Dim strYE As String     '元号年月算出パラメータ(年)
        Dim strME As String     '元号年月算出パラメータ(月)
        Dim strGB As String     '生年月日算出用パラメータ(元号)
        Dim strYB As String     '生年月日算出パラメータ(年)
        Dim strMB As String     '生年月日算出パラメータ(月)
        Dim strgengoYmdB As String     '元号生年月日
        Dim wkGengo As String          '実診療年月の元号

        strgengoYmdB = ""
        wkGengo = ""
        ' tmpYmd starts at the request month and later moves back one month. The birth date check
        ' compares against that earlier value.
        tmpYmd = loHouYmd

        '当月年月取得
        strGE = "" & VB6.Format(tmpYmd, "ggg")     '対象月Ｙ・Ｍ取得
        ' Format with ggg, ee and mm gives the era name, the 2-digit era year and the month of the
        ' request month.
        strYE = "" & VB6.Format(tmpYmd, "ee")
        strME = "" & VB6.Format(tmpYmd, "mm")

        '<<<241>>>----------------------------------------------------------------------------
        '   SQLのWHERE句　元号がnullの時エラーになる
        wkStr = ""
        wkStr = wkStr & "SELECT * FROM T_元号 " & vbCr
        wkStr = wkStr & " WHERE name = '" & strGE & "'"
        Gengo = strGE
        ' When the name is found in T_元号, strGE is replaced by its code. Gengo keeps the era name.
        rcd = gbSess.OpenRecordset(wkStr, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        With rcd
            If Not .EOF Then
                'UPGRADE_WARNING: オブジェクト .Fields("code").Value の既定プロパティを解決できませんでした。"
                strGE = .Fields("code").Value
            End If
        End With

        'レコードセットクローズ
        rcd.Close()
        rcd = Nothing
        '<<<241>>>----------------------------------------------------------------------------

        tmpYmd = DateAdd(DateInterval.Month, -1, tmpYmd)          '１ヶ月前

        '１ヶ月前年月取得
        strGB = "" & VB6.Format(tmpYmd, "ggg")     '対象月Ｙ・Ｍ取得
        ' The same three parts are taken for the month before the request month.
        strYB = "" & VB6.Format(tmpYmd, "ee")
        strMB = "" & VB6.Format(tmpYmd, "mm")

        '<<<241>>>----------------------------------------------------------------------------
        '   SQLのWHERE句　元号がnullの時エラーになる
        wkStr = ""
        wkStr = wkStr & "SELECT * FROM T_元号 " & vbCr
        wkStr = wkStr & " WHERE name = '" & strGB & "'"

        ' Gengo ends as the era name of the previous month. Every year and month text built from
        ' the CSV below uses it.
        Gengo = strGB
        rcd = gbSess.OpenRecordset(wkStr, DAO.RecordsetTypeEnum.dbOpenSnapshot)
        With rcd
            If Not .EOF Then
                'UPGRADE_WARNING: オブジェクト .Fields("code").Value の既定プロパティを解決できませんでした。"
                strGB = .Fields("code").Value
            End If
        End With
        'レコードセットクローズ
        rcd.Close()
        rcd = Nothing
        '<<<241>>>----------------------------------------------------------------------------

        '診療年月(請求年月)取得
        strYmd = "" & Gengo & strYB & "年" & VB6.Format(strMB, "00") & "月"

        ' strYmd is the expected treatment month. For a request month of 令和6年4月 it is "令和06年03月",
        ' while Ymd below is "令和06年04月".
        If (wkHFlg) Then
            'レコード区分のチェック
            If Not IsNumeric(loString(0)) Then
                loRErrFlg = True
                Call losubErrlog(2, "レコード区分が数値ではない", -1)    'ワーニング出力
            ElseIf (Len(loString(0)) <> 1) Or (CDbl(loString(0)) <> 1 And CDbl(loString(0)) <> 3) Then
                loRErrFlg = True
                Call losubErrlog(2, "レコード区分の文字数不正", -1)    'ワーニング出力
            ElseIf Not IsNumeric(loString(2)) Then
                loRErrFlg = True
                Call losubErrlog(2, "診療年月が数値ではない", -1)     'ワーニング出力
            ElseIf Len(loString(2)) <> 5 Then
                loRErrFlg = True
                Call losubErrlog(2, "診療年月の文字数不正", -1)       'ワーニング出力
            Else

                '<<<245>>>-------------------------------------------------------------------
                '   存在しない日付をチェックしたい時①

                '診療年月(未来)チェック用
                Ymd = "" & Gengo & strYE & "年" & VB6.Format(strME, "00") & "月"
                ' A month after the request month is an error, a month before the threshold is a
                ' warning, and any other month that differs from the previous month is also a
                ' warning.
                strTmpYmd = "" & Gengo & Mid(loString(2), 2, 2) & "年" & VB6.Format(Mid(loString(2), 4, 2), "00") & "月"

                ' The tests below compare text, not dates, except the fixed 平成24年4月 threshold, which
                ' is compared as a date since an era name such as 令和 sorts below 平成 as text. Text
                ' orders months correctly only when both sides carry the same era name and a
                ' zero-padded two-digit year and month.
                If Not IsDate(strTmpYmd) Then
                    loRErrFlg = True
                    Call losubErrlog(2, "診療年月の年月不正", -1)
                ElseIf strTmpYmd > Ymd Then
                    loRErrFlg = True
                    Call losubErrlog(2, "診療年月が未来年月", -1)
                ElseIf CDate(strTmpYmd) < #4/1/2012# Then
                    loWFlg = True
                    Call losubErrlog(2, "診療年月が２４年３月以前", -1)
                Else
                    If strTmpYmd <> strYmd Then
                        loWFlg = True
                        Call losubErrlog(2, "診療年月が当月でない", -1)
                    End If

                    ' Record type 1 needs a 10-character institution number. lofncCheckDigit is
                    ' applied to the first 9 characters and its result compared with the last one,
                    ' and a mismatch is only a warning.
                    If loString(0) = 1 Then
                        '<<<245>>>-------------------------------------------------------------------
                        '   存在しない日付をチェックしたい時②

                        If Len(loString(3)) <> 10 Then
                            loRErrFlg = True
                            Call losubErrlog(2, "医療機関番号の文字数不正", -1)
                            ' Jumping to PrgExit skips the business number check that follows.
                            GoTo PrgExit
                        Else
                            'チェックデジットにはフルバイトのまま
                            wkH151 = Strings.Left(loString(3), 9)
                            If lofncCheckDigit(wkH151) <> Strings.Right(Trim(loString(3)), 1) Then
                                loWFlg = True
                                Call losubErrlog(2, "★★★医療機関番号の番号不正", -1)
                            End If
                        End If
                    ElseIf loString(0) = 3 Then
                        'チェックデジットにしない場合
                        If Not IsNumeric(Strings.Left(loString(3), 7)) Or Not IsNumeric(Strings.Right(loString(3), 1)) Then
                            loRErrFlg = True
                            Call losubErrlog(2, "施術機関番号が数値ではない", 0)
                            GoTo PrgExit
                        ElseIf Len(loString(3)) <> 9 Then
                            loRErrFlg = True
                            Call losubErrlog(2, "施術機関番号の文字数不正", -1)
                            GoTo PrgExit
                        End If
                    End If
                    ' The business number in field 4 must be exactly "2".
                    If Not IsNumeric(loString(4)) Then
                        loRErrFlg = True
                        Call losubErrlog(2, "事業番号が数値ではない", -1)
                    ElseIf (Len(loString(4)) <> 1) Or (CDbl(loString(4)) <> 2) Then         '不一致
                        loRErrFlg = True
                        Call losubErrlog(2, "事業番号の文字数不正", -1)
                    End If
                End If
            End If

        Else    'ヘッダ以外の場合

            'レコード明細区分のチェック
            If Not IsNumeric(loString(0)) Then
                loRErrFlg = True
                Call losubErrlog(2, "レコード区分が数値ではない", 0)    'ワーニング出力
            ElseIf (Len(loString(0)) <> 1) Or (CDbl(loString(0)) <> 2 And CDbl(loString(0)) <> 4) Then
                loRErrFlg = True
                Call losubErrlog(2, "レコード区分の文字数不正", 0)    'ワーニング出力
            Else

                ' Type 2 details need a 10-digit institution number, checked with the check digit
                ' like the header. Type 4 details use the 9-character numeric rule instead.
                If CDbl(loString(0)) = 2 Then
                    '機関番号のチェック
                    If Not IsNumeric(loString(2)) Then
                        loRErrFlg = True
                        Call losubErrlog(2, "医療機関番号が数値ではない", -1)
                        GoTo PrgExit
                    ElseIf Len(loString(2)) <> 10 Then
                        loRErrFlg = True
                        Call losubErrlog(2, "医療機関番号の文字数不正", 0)    'ワーニング出力
                        GoTo PrgExit
                    Else
                        '機関番号チェック
                        'チェックデジットにはフルバイトのまま
                        wkH151 = Strings.Left(loString(2), 9)
                        If lofncCheckDigit(wkH151) <> Strings.Right(Trim(loString(2)), 1) Then
                            loWFlg = True
                            Call losubErrlog(2, "★★★医療機関番号の番号不正", 0)    'ワーニング出力
                        End If
                    End If
                ElseIf CDbl(loString(0)) = 4 Then
                    'チェックデジットにしない場合
                    If Not IsNumeric(Strings.Left(loString(2), 7)) Or Not IsNumeric(Strings.Right(loString(2), 1)) Then
                        loRErrFlg = True
                        Call losubErrlog(2, "施術機関番号が数値ではない", 0)
                        GoTo PrgExit
                    ElseIf Len(loString(2)) <> 9 Then
                        loRErrFlg = True
                        Call losubErrlog(2, "施術機関番号の文字数不正", 0)
                        GoTo PrgExit
                    End If
                End If

                '診療科のチェック
                If CDbl(loString(0)) = 2 Then
                    If Len(loString(3)) >= 3 Then
                        loRErrFlg = True
                        Call losubErrlog(2, "診療科コードの文字数不正", 0)
                        GoTo PrgExit
                    End If
                ElseIf CDbl(loString(0)) = 4 Then
                    If Len(loString(3)) <> 0 Then
                        loRErrFlg = True
                        Call losubErrlog(2, "診療科コードの文字数不正", 0)
                        GoTo PrgExit
                    End If
                End If

                '診療年月のチェック
                If Not IsNumeric(loString(4)) Then
                    loRErrFlg = True
                    Call losubErrlog(2, "診療年月が数値ではない", 0)
                ElseIf Len(loString(4)) <> 5 Then
                    loRErrFlg = True
                    Call losubErrlog(2, "診療年月の文字数不正", 0)
                Else
                    '<<<252>>>----------------------------------------------------------------------------
                    '   請求年月と診療年月のチェック

                    '診療年月(未来)チェック用
                    Ymd = "" & Gengo & strYE & "年" & VB6.Format(strME, "00") & "月"
                    strTmpYmd = "" & Gengo & Mid(loString(4), 2, 2) & "年" & VB6.Format(Mid(loString(4), 4, 2), "00") & "月"

                    If Not IsDate(strTmpYmd) Then
                        loRErrFlg = True
                        Call losubErrlog(2, "診療年月の年月不正", 0)
                    Else
                        If strTmpYmd > Ymd Then
                            loRErrFlg = True
                            Call losubErrlog(2, "診療年月が未来年月", 0)
                        End If
                        If CDate(strTmpYmd) < #4/1/2012# Then
                            loWFlg = True
                            Call losubErrlog(2, "診療年月が24年3月以前", 0)
                        End If
                        If strTmpYmd <> strYmd Then
                            loWFlg = True
                            Call losubErrlog(2, "診療年月が当月でない", 0)
                        End If


                        '市町村番号のチェック
                        If Not IsNumeric(loString(5)) Then
                            loRErrFlg = True
                            Call losubErrlog(2, "市町村番号が数値ではない", 0)
                        ElseIf Len(loString(5)) > 2 Then
                            loRErrFlg = True
                            Call losubErrlog(2, "市町村番号の文字数不正", 0)

                            '事業番号のチェック
                        ElseIf Not IsNumeric(loString(6)) Then
                            loRErrFlg = True
                            Call losubErrlog(2, "事業番号が数値ではない", 0)
                        ElseIf (Len(loString(6)) <> 1) Or (CDbl(loString(6)) <> 2) Then
                            loRErrFlg = True
                            Call losubErrlog(2, "事業番号の文字数不正", 0)

                            '受給者番号のチェック
                        ElseIf Len(loString(7)) > 9 Then
                            loRErrFlg = True
                            Call losubErrlog(2, "受給者番号の文字数不正", 0)
                        Else

                            '氏名をTrim
                            loString(8) = Trim(loString(8))

                            '氏名長さチェック （１５桁以上）
                            If Len(loString(8)) > 15 Then
                                ' A name longer than 15 characters is only a warning. It is cut to
                                ' 15 characters so the log shows the shortened name.
                                loWFlg = True
                                Call losubErrlog(2, "氏名の文字数不正（１５桁以上）", 0)
                                loString(8) = Strings.Left(Trim(loString(8)), 15)
                            End If

                            '生年月日のチェック
                            If Not IsNumeric(loString(9)) Then
                                loRErrFlg = True
                                Call losubErrlog(2, "生年月日が数値ではない", 0)
                            ElseIf Len(loString(9)) <> 7 Then
                                loRErrFlg = True
                                Call losubErrlog(2, "生年月日の文字数不正", 0)
                            Else
                                '生年月日
                                If Len(loString(9)) = 7 Then
                                    ' The first digit of the 7-digit birth date selects an era in
                                    ' T_元号_生年月日. Digits 2 to 5 give the year and month, and the
                                    ' last two digits are not read.
                                    wkStr = ""
                                    wkStr = wkStr & "SELECT * FROM T_元号_生年月日 " & vbCr
                                    wkStr = wkStr & " WHERE code = " & Val(Strings.Left(loString(9), 1))
                                    rcd = gbSess.OpenRecordset(wkStr, DAO.RecordsetTypeEnum.dbOpenSnapshot)
                                    With rcd
                                        If Not .EOF Then
                                            'UPGRADE_WARNING: オブジェクト .Fields("name").Value の既定プロパティを解決できませんでした。"
                                            strgengoYmdB = .Fields("name").Value
                                        End If
                                    End With
                                    rcd.Close()

                                    '生年月日(未来)チェック用
                                    strTmpYmd = "" & strgengoYmdB & Mid(loString(9), 2, 2) & "年" & VB6.Format(Mid(loString(9), 4, 2), "00") & "月"
                                End If

                                ' An unknown era code leaves strgengoYmdB empty, which is logged
                                ' as an invalid birth month.
                                If Not IsDate(strTmpYmd) Or strgengoYmdB = "" Then
                                    loWFlg = True
                                    Call losubErrlog(2, "生年月日の年月不正", 0)
                                ElseIf CDate(strTmpYmd) > tmpYmd Then
                                    loWFlg = True
                                    Call losubErrlog(2, "生年月日が未来年月", 0)

                                    '保険区分のチェック
                                ElseIf Not IsNumeric(loString(10)) Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "保険区分が数値ではない", 0)
                                ElseIf Len(loString(10)) > 1 Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "保険区分の文字数不正", 0)

                                    '保険番号
                                ElseIf Not IsNumeric(loString(11)) Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "保険者番号が数値ではない", 0)
                                ElseIf Len(loString(11)) > 8 Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "保険者番号の文字数不正", 0)

                                    '入外区分のチェック
                                ElseIf Not IsNumeric(loString(12)) Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "入外区分が数値ではない", 0)
                                ElseIf Len(loString(12)) > 1 Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "入外区分の文字数不正", 0)

                                    '割合のチェック
                                ElseIf Not IsNumeric(loString(13)) Then
                                    ' The ratio must be a single digit, 1, 2 or 3. A longer value
                                    ' only warns but still stops the chain.
                                    loRErrFlg = True
                                    Call losubErrlog(2, "割合が数値ではない", 0)
                                ElseIf Len(loString(13)) > 1 Then
                                    loWFlg = True
                                    Call losubErrlog(2, "割合の文字数不正", 0)

                                ElseIf loString(13) <> "1" And loString(13) <> "2" And loString(13) <> "3" Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "割合値不正", 0)

                                    '日数のチェック
                                ElseIf Len(loString(14)) >= 3 Then
                                    ' The day count may have at most 2 characters.
                                    loRErrFlg = True
                                    Call losubErrlog(2, "実日数の文字数不正", 0)

                                    '合計点数のチェック
                                ElseIf Not IsNumeric(loString(15)) Then
                                    ' A total that is not numeric is set to 0. The message names
                                    ' points for type 2 and the billed amount for type 4.
                                    loString(15) = 0
                                    If CDbl(loString(0)) = 2 Then
                                        loRErrFlg = True
                                        Call losubErrlog(2, "合計点数が数値ではない", 0)
                                    ElseIf CDbl(loString(0)) = 4 Then
                                        loRErrFlg = True
                                        Call losubErrlog(2, "請求金が数値ではない", 0)
                                    End If
                                ElseIf Len(loString(15)) > 10 Then
                                    If CDbl(loString(0)) = 2 Then
                                        loRErrFlg = True
                                        Call losubErrlog(2, "合計点数の文字数不正", 0)
                                    ElseIf CDbl(loString(0)) = 4 Then
                                        loRErrFlg = True
                                        Call losubErrlog(2, "請求金の文字数不正", 0)
                                    End If
                                ElseIf Not IsNumeric(loString(15)) Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "合計点数が数値ではない", 0)
                                ElseIf Len(loString(15)) > 10 Then      '点数桁数
                                    loRErrFlg = True
                                    Call losubErrlog(2, "自己負担支払額の文字数不正", 0)
                                ElseIf Int(CDbl(loString(15))) = 0 Then
                                    ' Only the integer part counts, so a total of "0.5" is logged
                                    ' as having no total.
                                    loRErrFlg = True
                                    Call losubErrlog(2, "合計点数なし", 0)

                                    '自己負担額のチェック
                                ElseIf Not IsNumeric(loString(16)) Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "自己負担支払額が数値ではない", 0)
                                ElseIf Len(loString(16)) > 10 Then
                                    loRErrFlg = True
                                    Call losubErrlog(2, "自己負担支払額の文字数不正", 0)
                                ElseIf Int(CDbl(loString(16))) = 0 Then
                                    ' A payment whose integer part is 0 is an error, and the range
                                    ' test below is skipped.
                                    loRErrFlg = True
                                    Call losubErrlog(2, "自己負担支払額なし", 0)
                                Else
                                    '自己負担額の算出
                                    If CDbl(loString(0)) = 4 Then
                                        ' Type 4 totals are in yen: total × ratio / 10 ± 10%.
                                        wkwarekan = (Int(CDbl(loString(15))) * Int(CDbl(loString(13))) * 0.1) - (Int(CDbl(loString(15))) * Int(CDbl(loString(13))) * 0.1 * 0.1)
                                        ' For example, a total of 10000 with ratio 3 gives 3000,
                                        ' so the accepted payment is 2700 to 3300. Assigning the
                                        ' bounds to Long rounds away any fraction.
                                        wkwarekan2 = (Int(CDbl(loString(15))) * Int(CDbl(loString(13))) * 0.1) + (Int(CDbl(loString(15))) * Int(CDbl(loString(13))) * 0.1 * 0.1)
                                    Else
                                        ' Type 2 uses points times ratio, plus or minus 10%. A
                                        ' total of 1000 with ratio 3 gives 3000, so 2700 to 3300
                                        ' passes and 4000 is logged.
                                        wkwarekan = (Int(CDbl(loString(15))) * Int(CDbl(loString(13)))) - (Int(CDbl(loString(15))) * Int(CDbl(loString(13))) * 0.1)
                                        wkwarekan2 = (Int(CDbl(loString(15))) * Int(CDbl(loString(13)))) + (Int(CDbl(loString(15))) * Int(CDbl(loString(13))) * 0.1)
                                    End If

                                    '合計点数の10分の１の数
                                    If (wkwarekan > Int(CDbl(loString(16)))) Or (wkwarekan2 < Int(CDbl(loString(16)))) Then
                                        ' Neither flag is set here. The line is labeled ﾜｰﾆﾝｸﾞ
                                        ' unless an earlier month check on this line set
                                        ' loRErrFlg. The actual month and public expense checks
                                        ' run only when the payment is inside the range.
                                        Call losubErrlog(2, "自己負担支払額確認", 0)    '04.03.29
                                    Else

                                        '実診療年月の入力がない場合
                                        If VB6.Format(loString(17), "00000") = "00000" Or IsDBNull(loString(17)) Or loString(17) = "" Then
                                            ' A blank or all-zero actual treatment month is copied
                                            ' from the treatment month in field 4, so it then
                                            ' passes the comparison below.
                                            loString(17) = loString(4)
                                        End If

                                        '実診療年月のチェック
                                        If Len(loString(17)) <> 5 Then
                                            loRErrFlg = True
                                            Call losubErrlog(2, "実診療年月の文字数不正", 0)
                                        Else
                                            '診療年月
                                            strTmpYmd = "" & Gengo & Mid(loString(4), 2, 2) & "年" & VB6.Format(Mid(loString(4), 4, 2), "00") & "月"


                                            '<<<241>>>----------------------------------------------------------------------------
                                            '   SQLのWHERE句　元号がnullの時エラーになる
                                            wkStr = ""
                                            ' The first digit of the actual treatment month
                                            ' selects an era in T_元号. An unknown code leaves
                                            ' wkGengo empty, so strYmd is not a date and the line
                                            ' is logged as an error.
                                            wkStr = wkStr & "SELECT * FROM T_元号 " & vbCr
                                            wkStr = wkStr & " WHERE code = " & Val(Strings.Left(loString(17), 1))

                                            rcd = gbSess.OpenRecordset(wkStr, DAO.RecordsetTypeEnum.dbOpenSnapshot)
                                            With rcd
                                                If Not .EOF Then
                                                    'UPGRADE_WARNING: オブジェクト .Fields("name").Value の既定プロパティを解決できませんでした。"
                                                    wkGengo = .Fields("name").Value
                                                End If
                                            End With
                                            rcd.Close()
                                            '<<<241>>>----------------------------------------------------------------------------

                                            '実診療年月
                                            strYmd = "" & wkGengo & Mid(loString(17), 2, 2) & "年" & VB6.Format(Mid(loString(17), 4, 2), "00") & "月"
                                            ' An actual treatment month later than the treatment
                                            ' month, or not a month at all, is an error. The two may
                                            ' carry different era names, so they are compared as dates.
                                            If Not IsDate(strYmd) OrElse CDate(strTmpYmd) < CDate(strYmd) Then
                                                loRErrFlg = True
                                                Call losubErrlog(2, "実診療年月が未来年月", 0)
                                            ElseIf CDate(strTmpYmd) < #4/1/2012# Then
                                                loRErrFlg = True
                                                Call losubErrlog(2, "実診療年月が２４年３月以前", 0)
                                            Else
                                                ' Each public expense number may have at most 2
                                                ' characters. A blank insurer number is only a
                                                ' warning.
                                                If Len(loString(18)) >= 3 Then
                                                    loRErrFlg = True
                                                    Call losubErrlog(2, "公費番号１の文字数不正", 0)
                                                ElseIf Len(loString(19)) >= 3 Then
                                                    loRErrFlg = True
                                                    Call losubErrlog(2, "公費番号２の文字数不正", 0)

                                                ElseIf IsDBNull(loString(11)) Or loString(11) = "" Then
                                                    loWFlg = True
                                                    Call losubErrlog(2, "保険者番号なし", 0)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The normal path leaves here. PrgExit is the target for the early exits above.
        Exit Sub

PrgExit:
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : losubErrlog    エラーログ作成処理
    ' DateTime  : 04/09/06 09:38
    ' Purpose   : エラーログを作成する。エラーログファイル名は、「ＣＳＶファイル名
    '             ＋__Error .txt」とする。
    ' Argument  : wkErrKind  ...エラー種別
    '              wkErrItem ...エラー内容
    '              wkHFlg    ...レコードタイプ
    '---------------------------------------------------------------------------------------
    Public Sub losubErrlog(ByRef wkErrKind As Short, Optional ByRef wkErrItem As String = "", Optional ByRef wkHFlg As Short = 0)

        ' Appends one line to the log for each call and opens and closes file 4 every time. Kind 1
        ' lines report a line with the wrong structure, kind 2 lines show the parsed fields in
        ' fixed columns, and kind 3 lines report a header count that differs from the detail
        ' count.
        Dim wkInfo As String        '印字イメージ作成用
        Dim wkInfoNG As String      '印字イメージ作成用

        wkInfo = ""             '印字イメージ作成用

        '発生年月日時分秒取得
        If loAErrFlg = False Then
            loYMDHNS = VB6.Format(Now, "yymmddhhnnss")
        End If

        'エラーログのネーミングルール
        loErrLogPass = My.Application.Info.DirectoryPath & "\" & loFileNM & "_Error.txt"
        '1回目はDIR
        If loAErrFlg = False Then
            ' The old log is deleted only before the first line of a run. Later calls in the same
            ' run append to it. For a CSV named X.CSV the log is X.CSV_Error.txt in the
            ' application directory.
            If Dir(loErrLogPass) <> "" Then
                Kill(loErrLogPass)
            End If
        End If

        ' Append mode creates the file when it does not exist.
        FileOpen(4, loErrLogPass, OpenMode.Append, , OpenShare.Shared)


        If wkErrKind = 1 Then 'ロジック上のエラー
            ' Kind 1 lines are always labeled エラー, whatever the flags say, and end with the raw
            ' line.
            wkInfo = VB6.Format(loFileNM, "!@@@@@@@@@@@@@@@@@@@@@@") & "/エラー/" & VB6.Format(wkErrItem, "!@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@@") & "/" & loRec
        ElseIf wkErrKind = 2 Then 'CSVファイルの内容エラー
            ' The header layout is used when slot 0 holds "1" or "3". Every other value gets the
            ' detail layout.
            If loString(0) = "1" Or loString(0) = "3" Then  '請求リスト(基本)
                ' Header field 5 goes through Val and Int, so a blank or non-numeric count shows 0.
                wkInfo = VB6.Format(loString(0) & " ", "@@@") & "|" & VB6.Format(loString(1) & " ", "@@@@@@@") & "|" & VB6.Format(loString(2) & " ", "@@@@@@@@@@@@") & "|" & VB6.Format(loString(3) & " ", "@@@@@@@@@@@@") & "|" & VB6.Format(loString(4) & " ", "@@@@") & "| " & VB6.Format(Int(Val(loString(5))) & " ", "@@@@@@@@@@@@@@@!") & "|" & loString(6)

                If wkHFlg = 0 And loRErrFlg = True Then
                    wkInfoNG = loRec
                End If

            Else    '請求リスト(明細)
                ' These lines rewrite loString(15) and loString(16) in place. A blank becomes 0
                ' and a number becomes its integer part, so lofncStrCheck sees the changed values
                ' after this call returns. Other text is kept and logged as it is.
                If loString(15) = "" Then
                    loString(15) = "0"
                ElseIf IsNumeric(loString(15)) Then
                    loString(15) = Int(CDbl(loString(15)))
                End If
                If loString(16) = "" Then
                    loString(16) = "0"
                ElseIf IsNumeric(loString(16)) Then
                    loString(16) = Int(CDbl(loString(16)))
                End If

                ' Each field gets a trailing space and is then padded by an @ mask, right-aligned
                ' because there is no "!". The name is padded with full-width spaces and cut to 10
                ' characters. Slots 1, 20 and 21 are printed as they stand.
                wkInfo = VB6.Format(loString(0) & " ", "@@@") & "|" & VB6.Format(loString(1) & " ", "@@@@@@@") & "|" & VB6.Format(loString(2) & " ", "@@@@@@@@@@@@") & "|" & VB6.Format(loString(3) & " ", "@@@@") & "|" & VB6.Format(loString(4) & " ", "@@@@@@@") & "|" & VB6.Format(loString(5) & " ", "@@@@") & "|" & VB6.Format(loString(6) & " ", "@@@") & "|" & VB6.Format(loString(7) & " ", "@@@@@@@@@@@@") & "|" & Strings.Left(loString(8) & "　　　　　　　　　　　　　　　", 10) & "|" & VB6.Format(loString(9), "@@@@@@@@@") & "|" & VB6.Format(loString(10) & " ", "@@@") & "|" & VB6.Format(loString(11) & " ", "@@@@@@@@@@") & "|" & VB6.Format(loString(12) & " ", "@@@@") & "|" & VB6.Format(loString(13) & " ", "@@@@") & "|" & VB6.Format(loString(14) & " ", "@@@@") & "|" & VB6.Format(loString(15) & " ", "@@@@@@@@@@@@") & "|" & VB6.Format(loString(16) & " ", "@@@@@@@@@@@@") & "|" & VB6.Format(loString(17) & " ", "@@@@@@@") & "|" & VB6.Format(loString(18) & " ", "@@@@") & "|" & VB6.Format(loString(19) & " ", "@@@@") & "|" & VB6.Format(loString(20) & " ", "@@@@") & "|" & loString(21) & " "

                If wkHFlg = 0 And loRErrFlg = True Then
                    wkInfoNG = loRec
                End If
            End If

            ' The label depends only on loRErrFlg. The message is padded with full-width spaces
            ' and cut to 20 characters so the columns stay aligned.
            If loRErrFlg = True Then
                wkInfo = VB6.Format(loFileNM, "!@@@@@@@@@@@@@@@@@@@@@@") & "/エラー/" & Strings.Left(wkErrItem & "　　　　　　　　　　　　　　　　　　　　　　　　　", 20) & "/" & wkInfo
            Else
                wkInfo = VB6.Format(loFileNM, "!@@@@@@@@@@@@@@@@@@@@@@") & "/ﾜｰﾆﾝｸﾞ/" & Strings.Left(wkErrItem & "　　　　　　　　　　　　　　　　　　　　　　　　　", 20) & "/" & wkInfo
            End If

        ElseIf wkErrKind = 3 Then 'ヘッダー件数と明細数が異なる
            ' Prints the header count loGyoCnt and the lines counted in loRCnt in 3-character
            ' fields.
            wkInfo = VB6.Format(loFileNM, "!@@@@@@@@@@@@@@@@@@@@@@") & "/ﾜｰﾆﾝｸﾞ/ﾍｯﾀﾞｰ件数          " & VB6.Format(loGyoCnt, "@@@") & "件と明細件数" & VB6.Format(loRCnt, "@@@") & "件の不一致 /" & wkErrItem

        End If

        ' The title and column header are written once per run, before the first entry.
        If loAErrFlg = False Then

            'テーブルヘッダーの設定
            PrintLine(4, "ひとり親家庭等医療　ＦＤデータ確認リスト")
            PrintLine(4, "　")
            PrintLine(4, "ファイル名            /種類  /内容　　　　　　　　      　  　　　　　/    送付  　機関番号     科  診療年月 市町村   受給者番号   氏名                 生年月日 保区 保険番号   入外 負担 日数    点数       自己負担額  実診療  公１ 公２ 返戻  備考")
        End If
        PrintLine(4, wkInfo)

        ' The file is closed after every line, so nothing stays open between calls.
        FileClose(4)

        ' Set after every write, so any logged line, even a warning, makes losubFdChk report
        ' errors and open the log.
        loAErrFlg = True    'ファイルレベルのエラーが起こっている。

    End Sub

End Class
