' The jobs of 001's window, run through its own code on the driver stand-in. The window is shown once
' and never closed: closing it would run End.
Public Class ExampleOneTests
    ''' <summary>
    ''' Results of the first Start press, kept for every test so the start-up runs only once. While
    ''' firstStartNotes is Nothing, Start has not been pressed yet.
    ''' </summary>
    Private Shared firstStartNotes, firstStartMessages As List(Of String)

    ''' <summary>
    ''' Turns the Notes list box items into strings, so a test can count the lines before a call and
    ''' take only the lines added after it.
    ''' </summary>
    Private Shared Function NotesLines() As List(Of String)
        Return Window().Notes.Items.Cast(Of Object).Select(Function(item) CStr(item)).ToList()
    End Function

    ' The first Start press, with the field exercise answered as a user would: read Vout 1's value,
    ' write 2.5 into it, then leave.
    Private Shared Sub PressStartOnce()
        ' Whichever test calls this first makes the press, and later callers reuse the kept lists.
        If firstStartNotes IsNot Nothing Then Exit Sub
        Dim startButton As Button = Window().Start
        ' The answers are set before the click because the click runs the whole example, field
        ' prompts included, and consumes them in this order.
        DialogAnswerer.Answer("1,1,1,5,1,1", "M", "2.5", "E")
        startButton.PerformClick()
        firstStartNotes = NotesLines()
        ' The list is copied because other tests call Answer again and expect Messages to hold
        ' only their own messages.
        firstStartMessages = DialogAnswerer.Messages.ToList()
    End Sub

    <Fact>
    Public Sub Start_RunsTheWholeExampleAndASecondPressSkipsTheStartUp()
        PressStartOnce()
        Dim notes As List(Of String) = firstStartNotes
        Assert.Contains("We just loaded the instruNet driver successfully (good!).", notes)
        ' Val reads the number after the "=", and the range -3..5 only checks that it parsed to a
        ' plausible reading.
        Dim vin As Single = CSng(Val(notes.First(Function(l) l.StartsWith("First Vin+ Input Voltage is =")).Split("="c)(1)))
        Assert.InRange(vin, -3.0!, 5.0!)
        Assert.Contains("We just set the first Vout channel Voltage to  2", notes)
        ' Counts the lines between the "Channel Values:" heading and the next blank line, which
        ' should be one line per channel, so 5.
        Assert.Equal(5, notes.SkipWhile(Function(l) l <> "Channel Values:").Skip(1).TakeWhile(Function(l) l <> "").Count())
        ' The field list is counted the same way and should have 3 lines.
        Assert.Equal(3, notes.SkipWhile(Function(l) l <> "Field Values:").Skip(1).TakeWhile(Function(l) l <> "").Count())
        ' The field prompt printed Vout 1's value, then the 2.5 written with M.
        Assert.Contains("( 1, 1, 1, 5) = Value = 2", notes)
        Assert.Contains("( 1, 1, 1, 5) = Value = 2.5", notes)
        ' Each digitize result line carries its average in its third comma-separated field.
        Dim results = notes.Where(Function(l) l.StartsWith("Digitize Channel #")).ToList()
        Assert.Equal(3, results.Count)
        For channel As Integer = 0 To 2
            Assert.Contains(" 1000 points,  1000 sample rate,", results(channel))
            Dim average As Double = Val(results(channel).Split(","c)(2))
            ' Channel n should average n + 1 within 0.2, so channel 1 accepts 1.8 to 2.2.
            Assert.InRange(average, channel + 1 - 0.2, channel + 1 + 0.2)
        Next
        Assert.Contains("We finished processing the tasks in the START function (very good!!!).", firstStartMessages)

        ' A single empty answer covers the second press, because the start-up prompts should not
        ' come again.
        DialogAnswerer.Answer("")
        Window().Start.PerformClick()
        Dim secondNotes As List(Of String) = NotesLines()
        ' The driver line still appears once while the digitize lines grow from 3 to 6, so only
        ' digitizing ran again.
        Assert.Equal(1, secondNotes.Where(Function(l) l.StartsWith("We just loaded the instruNet driver")).Count())
        Assert.Equal(6, secondNotes.Where(Function(l) l.StartsWith("Digitize Channel #")).Count())
        Assert.DoesNotContain("We are now executing the Start function (in file 'EndUser Example1.vb').  This will read several instruNet voltages and digitize several channels.  We recommend that you step through this function, one line at a time.", DialogAnswerer.Messages)
    End Sub

    <Fact>
    Public Sub StopDigitizing_WhenNothingRuns_SaysSo()
        PressStartOnce()
        DialogAnswerer.Answer()
        ' Stop_Renamed is the Stop button. With nothing digitizing, the only message expected is
        ' the refusal.
        Window().Stop_Renamed.PerformClick()
        Assert.Equal({"You cannot stop digitizing if you are not digitizing."}, DialogAnswerer.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub Help_OpensTheNotes()
        ' Help needs no Start press. It only has to open the text window, read-only and titled.
        Window().Help_button.PerformClick()
        Assert.True(TextWindow.DefInstance.Visible)
        Assert.Equal("VB Help", TextWindow.DefInstance.Text)
        Assert.StartsWith("Working with Visual BASIC .Net", TextWindow.DefInstance.TheText.Text)
        Assert.True(TextWindow.DefInstance.TheText.ReadOnly)
    End Sub

    <Fact>
    Public Sub ReadWriteFields_LooksAtAnotherFieldThenRefusesAnAddressOutOfRange()
        PressStartOnce()
        ' The first address names a field of Vin+ 1. The last address has 25 in its fourth place,
        ' which the code must reject as out of range.
        DialogAnswerer.Answer("1,1,1,1,1,3", "L", "1,1,1,25,1,1")
        Dim before As Integer = NotesLines().Count
        Window().ReadWriteFields_iNet()
        Dim added = NotesLines().Skip(before).ToList()
        ' Added lines are a blank, the heading and the one field line. Nothing is printed for the
        ' rejected address.
        Assert.Equal({"", "Read and write fields:", "( 1, 1, 1, 1) = Name = Vin+ 1"}, added.ToArray())
        Assert.Equal({"Since you did not enter a valid address, we're going to proceed with the next exercise."}, DialogAnswerer.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub ReadWriteFields_RepeatsTheLastNumberOfAShortAddress()
        PressStartOnce()
        ' "1,1,1,2,1" stands for 1,1,1,2,1,1: the value of Vin+ 2.
        DialogAnswerer.Answer("1,1,1,2,1", "E")
        Dim before As Integer = NotesLines().Count
        Window().ReadWriteFields_iNet()
        ' Index before + 2 skips the blank line and the heading that open the exercise.
        Assert.StartsWith("( 1, 1, 1, 2) = Value = ", NotesLines()(before + 2))
    End Sub

    <Fact>
    Public Sub PrintFieldsAndChannels_StopAtTheirMaximum()
        PressStartOnce()
        Dim before As Integer = NotesLines().Count
        ' Both calls return 0. They should add 2 + 7 + 2 + 2 = 13 lines: a blank and a heading
        ' with 7 field lines, then a blank and a heading with 2 channel lines.
        Assert.Equal(0, Window().Print_iNet_Fields(7))
        Assert.Equal(0, Window().Print_iNet_Channels(2))
        Dim added = NotesLines().Skip(before).ToList()
        Assert.Equal(2 + 7 + 2 + 2, added.Count)
        ' Only the first 24 characters are compared, because the value after them varies.
        Assert.Equal("( 1, 1, 1, 1) = Value = ", added(2).Substring(0, 24))
        Assert.Equal("Channel Values:", added(10))
    End Sub

    <Fact>
    Public Sub ExerciseTheMacros_RunsThroughAndLeavesItsSettings()
        PressStartOnce()
        Window().Exercise_The_iNet_Macros()
        ' The state left behind is checked: a sample rate of 100 Hz to 3 decimals, the
        ' show-message status at 1, and digitizing at 0.
        Assert.Equal(100.0, GET_SAMPLE_RATE_IN_HZ(1), 3)
        Assert.Equal(1, GET_SHOW_MESSAGE_UPON_ERROR_STATUS())
        Assert.Equal(0, CONTROLLER_IS_DIGITIZING(1))
    End Sub
End Class
