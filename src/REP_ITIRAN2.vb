' Builds an A4 landscape list report with ActiveReports in unbound mode, giving one detail row per
' record of a DAO snapshot opened from the SQL text in gbSQL. ReportStart opens the recordset.
' Each FetchData call copies the current record into the Detail text boxes, numbers the row and
' moves to the next record, and ReportEnd closes the recordset; these three handlers share loRS
' and the running counter loGyoNo. A setting row in T_設定 decides the wording of two header labels
' and whether the amount column gets a backslash prefix. The page header shows gbRequest, today's
' date and the page number, and the report footer shows the final row count.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Public Class REP_ITIRAN2
    Inherits DataDynamics.ActiveReports.ActiveReport
    ''' <summary>
    ''' The section fields are cleared first and then filled by InitializeReport, so the WithEvents
    ''' Format handlers below are attached only when InitializeReport assigns the real sections.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.ReportHeader = Nothing
        Me.PageHeader = Nothing
        Me.Detail = Nothing
        Me.PageFooter = Nothing
        Me.ReportFooter = Nothing
        Me.InitializeReport()
    End Sub
    ''' <summary>
    ''' WithEvents lets the Handles clauses on PageHeader_Format, Detail_Format and the other
    ''' section handlers fire once these fields hold the sections taken from the loaded layout.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter
    Private Label51 As DataDynamics.ActiveReports.Label
    Private lbl点数金額 As DataDynamics.ActiveReports.Label
    Private fldPage As DataDynamics.ActiveReports.TextBox
    Private Label57 As DataDynamics.ActiveReports.Label
    Private Label49 As DataDynamics.ActiveReports.Label
    Private Label24 As DataDynamics.ActiveReports.Label
    Private Label47 As DataDynamics.ActiveReports.Label
    Private Label46 As DataDynamics.ActiveReports.Label
    Private Label16 As DataDynamics.ActiveReports.Label
    Private Label10 As DataDynamics.ActiveReports.Label
    Private Label11 As DataDynamics.ActiveReports.Label
    Private Label21 As DataDynamics.ActiveReports.Label
    Private Line3 As DataDynamics.ActiveReports.Line
    Private Line12 As DataDynamics.ActiveReports.Line
    Private Line8 As DataDynamics.ActiveReports.Line
    Private Line10 As DataDynamics.ActiveReports.Line
    Private Line13 As DataDynamics.ActiveReports.Line
    Private Line2 As DataDynamics.ActiveReports.Line
    Private Label45 As DataDynamics.ActiveReports.Label
    Private Line6 As DataDynamics.ActiveReports.Line
    Private Line11 As DataDynamics.ActiveReports.Line
    Private Line15 As DataDynamics.ActiveReports.Line
    Private Line16 As DataDynamics.ActiveReports.Line
    Private Line17 As DataDynamics.ActiveReports.Line
    Private lbl年月 As DataDynamics.ActiveReports.Label
    Private Label61 As DataDynamics.ActiveReports.Label
    Private Line43 As DataDynamics.ActiveReports.Line
    Private lbl印刷日 As DataDynamics.ActiveReports.Label
    Private lbl請求月 As DataDynamics.ActiveReports.Label
    Private Line5 As DataDynamics.ActiveReports.Line
    Private Line38 As DataDynamics.ActiveReports.Line
    Private Line40 As DataDynamics.ActiveReports.Line
    Private Label62 As DataDynamics.ActiveReports.Label
    Private Line42 As DataDynamics.ActiveReports.Line
    Private fld実診療年月 As DataDynamics.ActiveReports.TextBox
    Private fld診療科 As DataDynamics.ActiveReports.TextBox
    Private fld自己負担額 As DataDynamics.ActiveReports.TextBox
    Private fld保険番号 As DataDynamics.ActiveReports.TextBox
    Private fld生年月日 As DataDynamics.ActiveReports.TextBox
    Private fld割合 As DataDynamics.ActiveReports.TextBox
    Private fld合計点数 As DataDynamics.ActiveReports.TextBox
    Private fld入外 As DataDynamics.ActiveReports.TextBox
    Private fld受給NO As DataDynamics.ActiveReports.TextBox
    Private fld氏名 As DataDynamics.ActiveReports.TextBox
    Private fldNO As DataDynamics.ActiveReports.TextBox
    Private fld市町村 As DataDynamics.ActiveReports.TextBox
    Private fld保険 As DataDynamics.ActiveReports.TextBox
    Private Line18 As DataDynamics.ActiveReports.Line
    Private Line37 As DataDynamics.ActiveReports.Line
    Private Line22 As DataDynamics.ActiveReports.Line
    Private Line27 As DataDynamics.ActiveReports.Line
    Private Line30 As DataDynamics.ActiveReports.Line
    Private Line24 As DataDynamics.ActiveReports.Line
    Private Line19 As DataDynamics.ActiveReports.Line
    Private Line20 As DataDynamics.ActiveReports.Line
    Private Line25 As DataDynamics.ActiveReports.Line
    Private Line34 As DataDynamics.ActiveReports.Line
    Private Line35 As DataDynamics.ActiveReports.Line
    Private Line36 As DataDynamics.ActiveReports.Line
    Private Line39 As DataDynamics.ActiveReports.Line
    Private Line41 As DataDynamics.ActiveReports.Line
    Private fld公費1 As DataDynamics.ActiveReports.TextBox
    Private fld公費2 As DataDynamics.ActiveReports.TextBox
    Private lineDBottom As DataDynamics.ActiveReports.Line
    Private fld総件数 As DataDynamics.ActiveReports.TextBox
    Private Label58 As DataDynamics.ActiveReports.Label
    Private Label59 As DataDynamics.ActiveReports.Label
    Public Sub InitializeReport()
        ' The layout is read from the embedded .rpx resource. Every index below assumes the
        ' control order stored in that resource, so reordering controls in the designer can make a
        ' CType throw InvalidCastException (for example, a Line where a Label is expected) or
        ' silently bind the wrong control when the types match.
        Me.LoadLayout(Me.GetType, "SyoukanH.REP_ITIRAN2.rpx")
        ' Sections are looked up by name, and assigning the WithEvents fields here is the step
        ' that connects the section handlers.
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' PageHeader controls 0 to 33 are bound by position. Only lbl点数金額, lbl年月, lbl請求月, lbl印刷日
        ' and fldPage are written to at run time; the rest keep their layout text.
        Me.Label51 = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lbl点数金額 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.fldPage = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.Label57 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.Label49 = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.Label)
        Me.Label24 = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.Label)
        Me.Label47 = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.Label)
        Me.Label46 = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.Label16 = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.Label)
        Me.Label10 = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.Label)
        Me.Label11 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label21 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Line3 = CType(Me.PageHeader.Controls(12), DataDynamics.ActiveReports.Line)
        Me.Line12 = CType(Me.PageHeader.Controls(13), DataDynamics.ActiveReports.Line)
        Me.Line8 = CType(Me.PageHeader.Controls(14), DataDynamics.ActiveReports.Line)
        Me.Line10 = CType(Me.PageHeader.Controls(15), DataDynamics.ActiveReports.Line)
        Me.Line13 = CType(Me.PageHeader.Controls(16), DataDynamics.ActiveReports.Line)
        Me.Line2 = CType(Me.PageHeader.Controls(17), DataDynamics.ActiveReports.Line)
        Me.Label45 = CType(Me.PageHeader.Controls(18), DataDynamics.ActiveReports.Label)
        Me.Line6 = CType(Me.PageHeader.Controls(19), DataDynamics.ActiveReports.Line)
        Me.Line11 = CType(Me.PageHeader.Controls(20), DataDynamics.ActiveReports.Line)
        Me.Line15 = CType(Me.PageHeader.Controls(21), DataDynamics.ActiveReports.Line)
        Me.Line16 = CType(Me.PageHeader.Controls(22), DataDynamics.ActiveReports.Line)
        Me.Line17 = CType(Me.PageHeader.Controls(23), DataDynamics.ActiveReports.Line)
        Me.lbl年月 = CType(Me.PageHeader.Controls(24), DataDynamics.ActiveReports.Label)
        Me.Label61 = CType(Me.PageHeader.Controls(25), DataDynamics.ActiveReports.Label)
        Me.Line43 = CType(Me.PageHeader.Controls(26), DataDynamics.ActiveReports.Line)
        Me.lbl印刷日 = CType(Me.PageHeader.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lbl請求月 = CType(Me.PageHeader.Controls(28), DataDynamics.ActiveReports.Label)
        Me.Line5 = CType(Me.PageHeader.Controls(29), DataDynamics.ActiveReports.Line)
        Me.Line38 = CType(Me.PageHeader.Controls(30), DataDynamics.ActiveReports.Line)
        Me.Line40 = CType(Me.PageHeader.Controls(31), DataDynamics.ActiveReports.Line)
        Me.Label62 = CType(Me.PageHeader.Controls(32), DataDynamics.ActiveReports.Label)
        Me.Line42 = CType(Me.PageHeader.Controls(33), DataDynamics.ActiveReports.Line)
        ' Detail controls 0 to 12 and 27 to 28 are the text boxes filled per record in FetchData,
        ' and the Line controls draw the row grid.
        Me.fld実診療年月 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.fld診療科 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.fld自己負担額 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.fld保険番号 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.fld生年月日 = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.fld割合 = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.fld合計点数 = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.fld入外 = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.fld受給NO = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.fld氏名 = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.fldNO = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.fld市町村 = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.fld保険 = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.Line18 = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Line)
        Me.Line37 = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Line)
        Me.Line22 = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Line)
        Me.Line27 = CType(Me.Detail.Controls(16), DataDynamics.ActiveReports.Line)
        Me.Line30 = CType(Me.Detail.Controls(17), DataDynamics.ActiveReports.Line)
        Me.Line24 = CType(Me.Detail.Controls(18), DataDynamics.ActiveReports.Line)
        Me.Line19 = CType(Me.Detail.Controls(19), DataDynamics.ActiveReports.Line)
        Me.Line20 = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.Line)
        Me.Line25 = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.Line)
        Me.Line34 = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.Line)
        Me.Line35 = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.Line)
        Me.Line36 = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.Line)
        Me.Line39 = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.Line)
        Me.Line41 = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.Line)
        Me.fld公費1 = CType(Me.Detail.Controls(27), DataDynamics.ActiveReports.TextBox)
        Me.fld公費2 = CType(Me.Detail.Controls(28), DataDynamics.ActiveReports.TextBox)
        Me.lineDBottom = CType(Me.Detail.Controls(29), DataDynamics.ActiveReports.Line)
        ' ReportFooter control 0 receives the total row count in ReportFooter_Format.
        Me.fld総件数 = CType(Me.ReportFooter.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Label58 = CType(Me.ReportFooter.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label59 = CType(Me.ReportFooter.Controls(2), DataDynamics.ActiveReports.Label)
    End Sub

    ''' <summary>
    ''' loSQL is a copy of gbSQL taken at report start. loRS is opened in ReportStart, advanced in
    ''' FetchData and closed in ReportEnd. loGyoNo starts from the field default of zero for each
    ''' new instance.
    ''' </summary>
    Private loSQL As String
    Private loRS As DAO.Recordset
    Private loGyoNo As Long

    '------------------------------------------------------------------
    ' レポートの印刷開始時に実行（PrintReportメソッドの実行時）
    '------------------------------------------------------------------
    Private Sub REP_ITIRAN_ReportStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        ' Copying gbSQL here fixes the query for this run, so changing gbSQL after printing starts
        ' does not affect the rows fetched.
        loSQL = gbSQL
        ' Paper size and orientation are set before any page is laid out, which overrides what the
        ' .rpx layout stores.
        Me.PageSettings.PaperKind = Printing.PaperKind.A4
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape

        ' A snapshot recordset is a static, read-only copy read front to back by FetchData. It
        ' must be open before the first FetchData call, because that handler reads loRS.EOF with
        ' no check for Nothing.
        loRS = gbSess.OpenRecordset(loSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)

    End Sub

    '------------------------------------------------------------------
    ' デフォルト印刷いべける
    '------------------------------------------------------------------
    Private Sub REP_ITIRAN_FetchData(ByVal sender As System.Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

        ' RS and iType are local, so the setting is read again and iType starts at zero on every
        ' FetchData call.
        Dim RS As DAO.Recordset
        Dim TSQL As String
        Dim iType As Integer
        ' ActiveReports treats eArgs.EOF as True unless the handler sets it to False, so returning
        ' here ends the detail stream. With an empty result no detail rows print and the footer
        ' shows 0.
        If loRS.EOF Then
            Exit Sub
        End If
        eArgs.EOF = False

        '--------------------------------------------------
        ' レイアウトのフォーマット(L側)  
        '--------------------------------------------------

        TSQL = ""
        ' Only the first row of T_設定 is used. This query runs once per detail record, not once per
        ' report.
        TSQL = TSQL & "SELECT type FROM T_設定 " + vbCr
        RS = gbSess.OpenRecordset(TSQL, DAO.RecordsetTypeEnum.dbOpenSnapshot)

        ' iType stays 0 when the table has no row or type is null or blank, which selects the
        ' non-1 wording. Under Option Strict Off the trimmed text is converted to Integer
        ' implicitly, so "1" becomes 1 and non-numeric text raises InvalidCastException.
        If Not RS.EOF Then
            If Not IsDBNull(RS.Fields("type").Value) AndAlso Trim(RS.Fields("type").Value) <> "" Then
                iType = Trim(RS.Fields("type").Value)
            End If
        End If
        ' Only the settings recordset is closed here; loRS stays open for the next fetch.
        RS.Close()
        RS = Nothing

        '--------------------------------------------------
        ' レイアウトのフォーマット(L側)  
        '--------------------------------------------------
        If iType = 1 Then
            ' The header labels are rewritten on every record. Because iType comes from the same
            ' table each time, they keep the same text unless T_設定 changes during the run.
            lbl点数金額.Text = "合計点数"
            lbl年月.Text = "実診療 年月"
        Else
            lbl点数金額.Text = "請求金額"
            lbl年月.Text = " 施術 年月"
        End If

        ' The counter advances once per fetched record. After the third record fldNO shows 3, and
        ' the last value is reused as the total in ReportFooter_Format.
        loGyoNo = loGyoNo + 1
        fldNO.Text = loGyoNo

        ' Concatenating with "" turns a DBNull field into empty text instead of raising an error,
        ' because the VB & operator treats DBNull as an empty string.
        fld氏名.Text = "" & loRS.Fields("氏名").Value
        ' VB6.Format applies the "GEE.MM.DD" pattern to the birth date, and the same approach is
        ' used below for 実診療年月 with year and month only.
        fld生年月日.Text = "" & VB6.Format(loRS.Fields("生年月日").Value, "GEE.MM.DD")
        fld市町村.Text = "" & loRS.Fields("市町村").Value
        fld受給NO.Text = "" & loRS.Fields("受給NO").Value
        fld保険.Text = "" & loRS.Fields("保険").Value
        fld保険番号.Text = "" & loRS.Fields("保険番号").Value
        fld入外.Text = "" & loRS.Fields("入外").Value
        fld割合.Text = "" & loRS.Fields("割合").Value

        If iType = 1 Then
            ' When iType is 1 the value is shown as a plain grouped number: 1234567 becomes
            ' "1,234,567". Because every digit position is #, a zero formats as empty text.
            fld合計点数.Text = "" & Format(loRS.Fields("合計点数").Value, "#,###,###,###")
        Else
            ' For any other iType a backslash prefix is added, so 1234567 becomes "\1,234,567" and
            ' 0 becomes "\" alone.
            fld合計点数.Text = "\" & Format(loRS.Fields("合計点数").Value, "#,###,###,###")
        End If

        ' 自己負担額 always gets the backslash prefix, whatever iType is, and follows the same
        ' zero-to-empty rule.
        fld自己負担額.Text = "\" & Format(loRS.Fields("自己負担額").Value, "#,###,###,###")
        ' "GEE.MM" drops the day, so only the year and month of 実診療年月 are printed.
        fld実診療年月.Text = "" & VB6.Format(loRS.Fields("実診療年月").Value, "GEE.MM")

        fld診療科.Text = "" & loRS.Fields("診療科").Value
        fld公費1.Text = "" & loRS.Fields("公費1").Value
        fld公費2.Text = "" & loRS.Fields("公費2").Value

        ' Moving forward only after all fields are copied lets the next FetchData call see the
        ' next record. Without this step EOF is never reached and the same record repeats without
        ' end.
        loRS.MoveNext()


    End Sub


    '------------------------------------------------------------------
    ' レポートの印刷完了時に実行（プレビュー画面等を閉じる時）
    '------------------------------------------------------------------
    Private Sub REP_ITIRAN_ReportEnd(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ReportEnd

        ' ReportEnd runs after the last fetch and releases the snapshot opened in ReportStart.
        loRS.Close()
        loRS = Nothing

    End Sub


    '--------------------------------------------------
    ' ページヘッダー部  フォーマットイベント
    '--------------------------------------------------
    Private Sub PageHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.Format

        ' gbRequest is formatted with the "gee年MM月" pattern on every page header, so each page
        ' shows the same month.
        lbl請求月.Text = VB6.Format(gbRequest, "gee年MM月")
        ' Now() is read each time a page header is formatted, so it reflects the moment that page
        ' was laid out.
        lbl印刷日.Text = VB6.Format(Now(), "gee年MM月dd日")
        ' PageNumber is the current page, assigned to text through the implicit conversion allowed
        ' by Option Strict Off.
        fldPage.Text = PageNumber

    End Sub


    '--------------------------------------------------
    ' レポートフッター部  フォーマットイベント
    '--------------------------------------------------
    Private Sub ReportFooter_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportFooter.Format

        ' 総件数の算出
        fld総件数.Text = loGyoNo

    End Sub


    '--------------------------------------------------
    ' レポートヘッダー部  フォーマットイベント
    '--------------------------------------------------
    Private Sub ReportHeader_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReportHeader.Format

    End Sub


    '--------------------------------------------------
    '明細  フォーマットイベント
    '--------------------------------------------------
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format

    End Sub


    '--------------------------------------------------
    ' ページフッター部  フォーマットイベント
    '--------------------------------------------------
    Private Sub PageFooter_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageFooter.Format


    End Sub


End Class
