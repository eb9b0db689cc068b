Imports System.Reflection

''' <summary>
''' Works Main's forms as a user would: raises a control's own events, and answers each modal
''' dialog that opens beside Main from a timer on the test's thread, which the dialog's own message
''' loop keeps running.
''' </summary>
Friend Class Forms
    Implements IDisposable

    ''' <summary>Each dialog answered, as "caption|message", or "caption|default text" for input.</summary>
    Public ReadOnly Seen As New List(Of String)
    ''' <summary>What to type into the next file dialog or InputBox; Nothing presses Cancel.</summary>
    Public ReadOnly Answers As New Queue(Of String)
    Private WithEvents Timer As New Timer With {.Interval = 50}
    Private ReadOnly answered As New HashSet(Of Form)

    Public Sub New()
        Timer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles Timer.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not dialog.Modal OrElse Not dialog.Visible OrElse Not answered.Add(dialog) Then Continue For
            Dim message = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If message IsNot Nothing Then
                Seen.Add(dialog.Text + "|" + message.GetValue(dialog))
                dialog.Close()
            Else
                Seen.Add(dialog.Text + "|" + dialog.ActiveControl.Text)
                Dim typed As String = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
                Dim button = dialog.CancelButton
                If typed IsNot Nothing Then
                    dialog.ActiveControl.Text = typed
                    button = dialog.AcceptButton
                End If
                ' Posted, so that this tick ends and the timer can answer what the click opens. A file
                ' dialog's form is shown again for the next file, and then answered again.
                dialog.BeginInvoke(New MethodInvoker(Sub()
                                                         button.PerformClick()
                                                         answered.Remove(dialog)
                                                     End Sub))
            End If
        Next
    End Sub

    ''' <summary>Double-clicks the control and types the answer into what that opens.</summary>
    Public Sub DoubleClick(ByVal control As Control, ByVal typed As String)
        Answers.Enqueue(typed)
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Public Shared Sub Scroll(ByVal bar As TrackBar, ByVal value As Integer)
        bar.Value = value
        GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(bar, {EventArgs.Empty})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Timer.Dispose()
    End Sub
End Class
