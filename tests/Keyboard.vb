Imports System.Reflection

''' <summary>Types as a user does, key by key, through the control's own key events.</summary>
Public Module Keyboard
    ''' <summary>Message boxes shown so far, counted by the Robot.</summary>
    Friend Boxes As Integer

    Private Sub Raise(ByVal control As Control, ByVal name As String, ByVal args As EventArgs)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {args})
    End Sub

    ''' <summary>Focuses the box, selects its text and types: KeyDown, KeyPress (a key not handled
    ''' goes in), KeyUp, which a message box opened by the key takes instead.</summary>
    Public Sub Type(ByVal box As TextBox, ByVal text As String)
        box.Focus()
        box.SelectAll()
        For Each c As Char In text
            Dim key As Keys = If(Char.IsDigit(c), CType(AscW(c), Keys), Keys.ProcessKey)
            Dim shown As Integer = Boxes
            Raise(box, "OnKeyDown", New KeyEventArgs(key))
            Dim press As New KeyPressEventArgs(c)
            Raise(box, "OnKeyPress", press)
            If Not press.Handled AndAlso Not box.ReadOnly Then box.SelectedText = press.KeyChar
            If Boxes = shown Then Raise(box, "OnKeyUp", New KeyEventArgs(key))
        Next
    End Sub

    Public Sub DoubleClick(ByVal control As Control)
        Raise(control, "OnDoubleClick", EventArgs.Empty)
    End Sub
End Module
