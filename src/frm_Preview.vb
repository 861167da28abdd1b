Option Strict Off
Option Explicit On
Namespace Global.ActiveReports.Application
    ''' <summary>
    ''' Preview window for a report run. The document handed in through ARDocument is shown in the
    ''' viewer.
    ''' </summary>
    Friend Class frm_Preview
        Inherits System.Windows.Forms.Form

        Public WithEvents Viewer1 As DataDynamics.ActiveReports.Viewer.Viewer

        Public Sub New()
            MyBase.New()
            Me.Viewer1 = New DataDynamics.ActiveReports.Viewer.Viewer
            ' Fill docking keeps the viewer covering the whole client area whenever the window is
            ' resized.
            Me.Viewer1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.Viewer1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
            Me.Controls.Add(Me.Viewer1)
            Me.ClientSize = New System.Drawing.Size(1000, 600)
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "一覧表"
        End Sub

        ''' <summary>
        ''' Passes straight through to the viewer and keeps nothing on the form. Setting it replaces
        ''' what the viewer shows, and reading it returns the viewer's current document, which is
        ''' whatever was last assigned.
        ''' </summary>
        Public Property ARDocument() As DataDynamics.ActiveReports.Document.Document
            Get
                Return Me.Viewer1.Document
            End Get
            Set(ByVal value As DataDynamics.ActiveReports.Document.Document)
                Me.Viewer1.Document = value
            End Set
        End Property
    End Class
End Namespace
