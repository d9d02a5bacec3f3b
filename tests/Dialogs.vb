''' <summary>
''' Answers the modal dialogs (MsgBox, InputBox) that a job shows, from a WinForms timer that
''' ticks inside the dialog's own message loop. Each dialog takes the next answer: for an
''' InputBox the text to type (Nothing presses Cancel), for a message box the caption of the
''' button to press (Nothing presses its default button). Shown keeps each dialog's message.
''' </summary>
Friend Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly Answers As Queue(Of String)
    Private WithEvents Clock As New Timer With {.Interval = 50}

    Public Sub New(ParamArray answers() As String)
        Me.Answers = New Queue(Of String)(answers)
        Clock.Start()
    End Sub

    Private Sub Clock_Tick(sender As Object, e As EventArgs) Handles Clock.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If Not (f.Modal AndAlso f.Visible) Then Continue For
            Dim answer = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
            Dim message = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim buttons = f.Controls.OfType(Of Button)().ToList()
            Dim box = f.Controls.OfType(Of TextBox)().FirstOrDefault()
            If box IsNot Nothing Then
                Shown.Add(String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text)))
                If answer IsNot Nothing Then box.Text = answer
                buttons.First(Function(b) b.Text = If(answer Is Nothing, "Cancel", "OK")).PerformClick()
            Else
                Shown.Add(If(message Is Nothing, f.Text, CStr(message.GetValue(f))))
                Dim pick = If(buttons.FirstOrDefault(Function(b) b.Text = answer), TryCast(f.AcceptButton, Button))
                If pick Is Nothing Then f.Close() Else pick.PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Clock.Stop()
        Clock.Dispose()
    End Sub
End Class
