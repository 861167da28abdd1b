' Stand-in for DataDynamics.ActiveReports, a report engine and viewer (a renderer), which is not
' rebuilt here. This plain engine reads the sections and controls of an embedded layout, raises the
' report's events in order and keeps, page by page, the text each section showed; the viewer shows
' those pages as text. Only the members SyoukanH calls are here.
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Xml.Linq

Namespace Global.DataDynamics.ActiveReports

    Public Class ActiveReport
        ''' <summary>Detail rows on one page of this plain engine.</summary>
        Private Const RowsPerPage As Integer = 20

        Private ReadOnly sectionList As New List(Of Section)
        Public ReadOnly PageSettings As New PageSettings()
        Public ReadOnly Document As New Global.DataDynamics.ActiveReports.Document.Document()
        Private page As Integer

        Public Event ReportStart As EventHandler
        Public Event FetchData As FetchEventHandler
        Public Event ReportEnd As EventHandler

        Public Delegate Sub FetchEventHandler(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean = True
        End Class

        ''' <summary>Reads the layout that the assembly of type embeds under resourceName.</summary>
        Public Sub LoadLayout(ByVal type As Type, ByVal resourceName As String)
            Using stream As IO.Stream = type.Assembly.GetManifestResourceStream(resourceName)
                If stream Is Nothing Then Throw New IO.FileNotFoundException("Layout not embedded", resourceName)
                For Each element As XElement In XDocument.Load(stream).Root.Elements("Section")
                    Dim section As Section = CType(Activator.CreateInstance(System.Type.GetType(GetType(Section).Namespace & "." & element.@Type, True)), Section)
                    section.Name = element.@Name
                    For Each control As XElement In element.Elements()
                        Dim item As ARControl = CType(Activator.CreateInstance(System.Type.GetType(GetType(Section).Namespace & "." & control.Name.LocalName, True)), ARControl)
                        item.Name = control.@Name
                        item.Text = If(control.@Text, "")
                        item.Left = CSng(If(control.@Left, "0"))
                        item.Top = CSng(If(control.@Top, "0"))
                        section.Controls.Add(item)
                    Next
                    sectionList.Add(section)
                Next
            End Using
        End Sub

        Public ReadOnly Property Sections(ByVal name As String) As Section
            Get
                Return sectionList.Find(Function(s) s.Name = name)
            End Get
        End Property

        Public ReadOnly Property PageNumber As Integer
            Get
                Return page
            End Get
        End Property

        ''' <summary>ReportStart, then FetchData until EOF stays True, a Detail a row and a PageHeader
        ''' a page, the ReportFooter, then ReportEnd.</summary>
        Public Sub Run(ByVal syncDocument As Boolean)
            Document.Pages.Clear()
            page = 0
            RaiseEvent ReportStart(Me, EventArgs.Empty)
            Print("ReportHeader")
            Dim rows As Integer = RowsPerPage
            Do
                Dim args As New FetchEventArgs()
                RaiseEvent FetchData(Me, args)
                If args.EOF Then Exit Do
                ' Pages here break after a fixed count of detail rows. ActiveReports starts a new
                ' page when the printed heights of the sections fill the paper.
                If rows = RowsPerPage Then
                    If page > 0 Then Print("PageFooter")
                    page += 1
                    Document.Pages.Add(New List(Of String))
                    Print("PageHeader")
                    rows = 0
                End If
                Print("Detail")
                rows += 1
            Loop
            If page = 0 Then
                page = 1
                Document.Pages.Add(New List(Of String))
                Print("PageHeader")
            End If
            Print("ReportFooter")
            Print("PageFooter")
            RaiseEvent ReportEnd(Me, EventArgs.Empty)
        End Sub

        Private Sub Print(ByVal name As String)
            Dim section As Section = Sections(name)
            If section Is Nothing Then Return
            section.RaiseFormat()
            If Document.Pages.Count = 0 Then Return
            For Each row In section.Controls.Where(Function(c) Not TypeOf c Is Line).GroupBy(Function(c) c.Top).OrderBy(Function(g) g.Key)
                Document.Pages(Document.Pages.Count - 1).Add(String.Join(" ", row.OrderBy(Function(c) c.Left).Select(Function(c) c.Text)))
            Next
        End Sub
    End Class

    ''' <summary>
    ''' In this stub these settings are only stored and play no part in laying out pages.
    ''' ActiveReports sizes and turns its pages by them.
    ''' </summary>
    Public Class PageSettings
        Public PaperKind As PaperKind
        Public Orientation As Document.PageOrientation
    End Class

    Public MustInherit Class Section
        Public Name As String
        Public ReadOnly Controls As New List(Of ARControl)
        Public Event Format As EventHandler

        Friend Sub RaiseFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ReportHeader
        Inherits Section
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class Detail
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    Public Class ReportFooter
        Inherits Section
    End Class

    Public MustInherit Class ARControl
        Public Name As String
        Public Text As String
        Public Left As Single
        Public Top As Single
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    Public Class TextBox
        Inherits ARControl
    End Class

    Public Class Line
        Inherits ARControl
    End Class
End Namespace

Namespace Global.DataDynamics.ActiveReports.Document
    Public Enum PageOrientation
        Portrait = 1
        Landscape = 2
    End Enum

    ''' <summary>The pages of a run, each the text lines its sections showed.</summary>
    Public Class Document
        Public ReadOnly Pages As New List(Of List(Of String))
    End Class
End Namespace

Namespace Global.DataDynamics.ActiveReports.Viewer
    ''' <summary>Shows a document's pages as text.</summary>
    Public Class Viewer
        Inherits System.Windows.Forms.TextBox

        Private shown As DataDynamics.ActiveReports.Document.Document

        Public Sub New()
            Multiline = True
            Me.ReadOnly = True
            ScrollBars = ScrollBars.Both
            WordWrap = False
        End Sub

        Public Property Document As DataDynamics.ActiveReports.Document.Document
            Get
                Return shown
            End Get
            Set(ByVal value As DataDynamics.ActiveReports.Document.Document)
                shown = value
                Dim lines As New List(Of String)
                For i As Integer = 0 To value.Pages.Count - 1
                    lines.Add("- " & (i + 1) & " -")
                    lines.AddRange(value.Pages(i))
                Next
                ' This stub shows each page as plain text lines under a "- n -" marker. The
                ' ActiveReports viewer draws each page as laid out, with its lines and fonts.
                Text = String.Join(vbCrLf, lines)
            End Set
        End Property
    End Class
End Namespace
