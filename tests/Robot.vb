Imports System.Reflection
Imports System.Threading

''' <summary>
''' Plays the user: runs a test on a UI thread of its own, answers each window the program opens
''' with the next scripted step and keeps the text of every message box.
''' </summary>
Public Class Robot
    Private ReadOnly steps As New Queue(Of Object)
    Private ReadOnly seen As New HashSet(Of Form)
    Public ReadOnly Messages As New List(Of String)
    Private stopped As Boolean

    ''' <summary>A MsgBoxResult answers a message box; an Action(Of Form) is done on another window.</summary>
    Public Sub New(ParamArray answers() As Object)
        For Each answer In answers
            steps.Enqueue(answer)
        Next
    End Sub

    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim ui As New Thread(
            Sub()
                Dim onError As Threading.ThreadExceptionEventHandler = Sub(o, e) failure = e.Exception
                AddHandler Application.ThreadException, onError
                Using timer As New System.Windows.Forms.Timer With {.Interval = 50}
                    AddHandler timer.Tick, AddressOf Tick
                    timer.Start()
                    Try
                        body()
                    Catch ex As Exception
                        failure = ex
                    End Try
                End Using
                RemoveHandler Application.ThreadException, onError
            End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        If Not ui.Join(TimeSpan.FromSeconds(60)) Then stopped = True : Throw New TimeoutException("UI stuck; messages: " & String.Join(" / ", Messages))
        If failure IsNot Nothing Then Throw New Exception(failure.ToString() & "; messages: " & String.Join(" / ", Messages), failure)
        If steps.Count > 0 Then Throw New Exception(steps.Count & " steps left; messages: " & String.Join(" / ", Messages))
    End Sub

    ''' <summary>A window hidden and shown again (a dialog reopened) is a new step.</summary>
    Private Sub Hidden(ByVal sender As Object, ByVal e As EventArgs)
        Dim form As Form = CType(sender, Form)
        If form.Visible Then Return
        seen.Remove(form)
        RemoveHandler form.VisibleChanged, AddressOf Hidden
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If stopped Then Return
        ' Only the windows of this robot's own thread.
        For Each form As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso Not f.InvokeRequired).ToArray()
            If seen.Contains(form) Then Continue For
            Dim isMessage As Boolean = form.GetType().Name = "MessageBoxForm"
            ' A window is taken only by a step of its kind, so a form still loading waits for its messages.
            If steps.Count > 0 AndAlso isMessage <> (TypeOf steps.Peek() Is MsgBoxResult) Then Continue For
            seen.Add(form)
            AddHandler form.VisibleChanged, AddressOf Hidden
            If isMessage Then
                Messages.Add(CStr(form.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)))
                Boxes += 1
            End If
            If steps.Count = 0 Then
                If isMessage Then form.DialogResult = DialogResult.Cancel
            ElseIf isMessage Then
                form.DialogResult = CType(CInt(steps.Dequeue()), DialogResult)
            Else
                form.BeginInvoke(steps.Dequeue(), form)
            End If
        Next
    End Sub
End Class
