' Stand-in for the VB6 compatibility library's control arrays, drive list and folder list: only the
' members that SyoukanH calls.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    ''' <summary>Controls kept by the index the designer gives them.</summary>
    Public MustInherit Class BaseControlArray(Of T As Control)
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly items As New Dictionary(Of Short, T)

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Overridable Sub SetIndex(ByVal o As T, ByVal Index As Short)
            items(Index) = o
        End Sub

        Public Function GetIndex(ByVal o As T) As Short
            For Each pair In items
                If pair.Value Is o Then Return pair.Key
            Next
            Return -1
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return items(Index)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class LabelArray
        Inherits BaseControlArray(Of Label)
        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class TextBoxArray
        Inherits BaseControlArray(Of TextBox)

        ''' <summary>Raised with the element as sender.</summary>
        Public Event DoubleClick As EventHandler

        Public Sub New(ByVal container As IContainer)
            MyBase.New(container)
        End Sub

        Public Overrides Sub SetIndex(ByVal o As TextBox, ByVal Index As Short)
            MyBase.SetIndex(o, Index)
            AddHandler o.DoubleClick, Sub(sender, e) RaiseEvent DoubleClick(sender, e)
        End Sub
    End Class

    ''' <summary>The drives of this machine, as "x:" or their root.</summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each name As String In Environment.GetLogicalDrives()
                ' Items here hold only the drive letter and colon. The VB6 DriveListBox also shows
                ' a drive's volume label in brackets after the letter.
                Items.Add(name.TrimEnd("\"c))
            Next
        End Sub

        Public Property Drive() As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                For i As Integer = 0 To Items.Count - 1
                    If value.StartsWith(Items(i).ToString(), StringComparison.OrdinalIgnoreCase) Then
                        SelectedIndex = i
                        Return
                    End If
                Next
            End Set
        End Property
    End Class

    ''' <summary>A folder list: Path and its Change event.</summary>
    Public Class DirListBox
        Inherits ListBox

        Private folder As String = IO.Directory.GetCurrentDirectory()

        Public Event Change As EventHandler

        Public Property Path() As String
            Get
                Return folder
            End Get
            Set(ByVal value As String)
                ' Setting Path here only stores it and raises Change, and the list stays empty.
                ' The compatibility DirListBox lists the folders of the path it is given.
                folder = value
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property
    End Class
End Namespace
