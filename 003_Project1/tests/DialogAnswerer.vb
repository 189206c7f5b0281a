' Test helper: answers the modal MsgBox and InputBox dialogs that the programs show, from a timer on
' the test's thread, and keeps the text of every message box.
Public Class DialogAnswerer
    Public Shared ReadOnly Messages As New List(Of String)
    Private Shared ReadOnly pendingAnswers As New Queue(Of String)
    Private Shared answerTimer As System.Windows.Forms.Timer

    ' The InputBox answers, in order; once they run out an InputBox gets an empty answer.
    Public Shared Sub Answer(ParamArray answers() As String)
        Messages.Clear()
        pendingAnswers.Clear()
        For Each oneAnswer As String In answers
            pendingAnswers.Enqueue(oneAnswer)
        Next
        If answerTimer Is Nothing Then
            answerTimer = New System.Windows.Forms.Timer()
            answerTimer.Interval = 50
            AddHandler answerTimer.Tick, AddressOf AnswerOpenDialogs
            answerTimer.Start()
        End If
    End Sub

    Private Shared Sub AnswerOpenDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not dialog.Modal OrElse TypeOf dialog Is instruNet_Setup_Dialog Then Continue For
            Dim textField = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If textField IsNot Nothing Then Messages.Add(CStr(textField.GetValue(dialog)))
            For Each c As Control In dialog.Controls
                If TypeOf c Is TextBox Then c.Text = If(pendingAnswers.Count > 0, pendingAnswers.Dequeue(), "")
            Next
            For Each c As Control In dialog.Controls
                If TypeOf c Is Button AndAlso c.Text = "OK" Then CType(c, Button).PerformClick() : Exit For
            Next
        Next
    End Sub
End Class
