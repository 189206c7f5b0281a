' Test helpers, shared by the three test projects (each compiles them against its own program).
' DialogAnswerer answers the modal MsgBox and InputBox dialogs that the programs show, from a timer on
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

' The program's window, shown once and never closed (closing it runs End), and the Setup dialog.
Friend Module TestWindow
    Function Window() As EndUser_Window
        If Not EndUser_Window.DefInstance.Visible Then
            DialogAnswerer.Answer()
            EndUser_Window.DefInstance.Show()
            Application.DoEvents()
        End If
        Return EndUser_Window.DefInstance
    End Function

    ' Drives the modal Setup dialog from a timer on the test's thread and returns what it showed.
    Function RunSetup(ByVal ptsPerScan As String, ByVal sampleRate As String, ByVal numScans As String, ByVal pressOk As Boolean) As String()
        Dim shown() As String = Nothing
        Dim dialogTimer As New Timer With {.Interval = 50}
        AddHandler dialogTimer.Tick,
            Sub(sender As Object, e As EventArgs)
                Dim dialog As instruNet_Setup_Dialog = Application.OpenForms.OfType(Of instruNet_Setup_Dialog).FirstOrDefault()
                If dialog Is Nothing OrElse Not dialog.Visible Then Exit Sub
                dialogTimer.Stop()
                shown = {dialog.ptsPerScan_field.Text, dialog.SampleRate_field.Text, dialog.NumOfScans_Field.Text, dialog.ContScans_Popup.Text, dialog.ProcessSegOrScan.Text}
                dialog.ptsPerScan_field.Text = ptsPerScan
                dialog.SampleRate_field.Text = sampleRate
                dialog.NumOfScans_Field.Text = numScans
                If pressOk Then dialog.OK_button.PerformClick() Else dialog.Cancel_button.PerformClick()
            End Sub
        dialogTimer.Start()
        Dim setupWindow As Object = Window() ' 001's window has no Setup button
        setupWindow.Setup_Button.PerformClick()
        dialogTimer.Dispose()
        Return shown
    End Function
End Module
