' The jobs of 003's window, run through its own code on the driver stand-in. The window is shown once
' and never closed: closing it would run End.
Public Class InstrumentTests

    ' The channels of the shipped Network page window file: Vin+ 1 and Vin+ 2.
    Private Shared Sub PressChannels()
        ' Window() shows the window on first use, so a test may begin with this call. The click
        ' takes the channels from the Network page file, as
        ' Channels_CopiesTheNetworkPageIntoTheBox checks.
        Window().Channels_Button.PerformClick()
    End Sub

    ''' <summary>
    ''' Returns when the run ends or the limit passes, whichever is first. It never fails by itself,
    ''' so each caller asserts on what the run left behind.
    ''' </summary>
    Private Shared Sub WaitWhileDigitizing(ByVal seconds As Double)
        Dim limit As Date = Now.AddSeconds(seconds)
        While gCurrentlyDigitizing And Now < limit
            ' The run advances only through the window's own events on this thread, so the loop
            ' must pump messages; the Sleep keeps it from spinning at full speed.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    ' A short run over the two channels, complete when this returns.
    Private Shared Sub RunOnce(ByVal ptsPerScan As Integer, ByVal numScans As Integer)
        PressChannels()
        ' The rate is fixed at 1000 Hz, so ptsPerScan * numScans / 1000 is the run's length in
        ' seconds.
        RunSetup(CStr(ptsPerScan), "1000", CStr(numScans), True)
        Window().StartStopButton.PerformClick()
        ' For example, 500 points times 2 scans is 1 s, and the wait allows 1 + 5 = 6 s.
        WaitWhileDigitizing(ptsPerScan * numScans / 1000.0 + 5)
    End Sub

    Private Shared Function Average(ByVal cNum As Integer) As Double
        ' Only the first numValidPts values hold data, because the buffer can be longer than the
        ' run (2002 buffer points for 2000 in the Setup test).
        Return gDigiChan(cNum).dataArrayY.data.Take(CInt(gDigiChan(cNum).dataArrayY.numValidPts)).Average(Function(v) CDbl(v))
    End Function

    <Fact>
    Public Sub StartUp_ShowsTheTimeWaveformsBoxInPlaceOfItsPictureBox()
        Window()
        Assert.Equal(1, gNumBoxes)
        Assert.Equal("Time Waveforms", gBox(0).title)
        Assert.Equal(1, gBox(0).numMarkers)
        Assert.False(gBox(0).placeHolder.Visible)
        ' The other tests share this window. Resize_StretchesTheBoxByItsAnchors puts the client
        ' size back, so this rectangle holds whatever the test order.
        Assert.Equal(New Rectangle(0, 24, 728, 531), gBox(0).rect)
        Assert.Same(Window(), gEndUser_CLASS)
    End Sub

    <Fact>
    Public Sub Resize_StretchesTheBoxByItsAnchors()
        Dim w As EndUser_Window = Window()
        Dim oldSize As Size = w.ClientSize
        ' Growing the window by 100 by 50 grows the box by the same amounts, 728 + 100 = 828 and
        ' 531 + 50 = 581, while its top-left corner stays at (0, 24).
        w.ClientSize = New Size(oldSize.Width + 100, oldSize.Height + 50)
        Application.DoEvents()
        Assert.Equal(New Rectangle(0, 24, 828, 581), gBox(0).rect)
        ' Restores the shared window's size for the tests that expect the first rectangle.
        w.ClientSize = oldSize
        Application.DoEvents()
        Assert.Equal(New Rectangle(0, 24, 728, 531), gBox(0).rect)
    End Sub

    <Fact>
    Public Sub Channels_CopiesTheNetworkPageIntoTheBox()
        PressChannels()
        Assert.Equal(2, gNumDigiCh)
        Assert.Equal(2, gBox(0).numDisp)
        Assert.Equal({"Vin+ 1", "Vin+ 2"}, gBox(0).disp.Take(2).Select(Function(d) d.name).ToArray())
        ' Display i points at digitize channel i, and channel i points back at display i.
        Assert.Equal({0, 1}, gBox(0).disp.Take(2).Select(Function(d) CInt(d.cNum)).ToArray())
        Assert.Equal({0, 1}, gDigiChan.Take(2).Select(Function(c) CInt(c.dNum)).ToArray())
    End Sub

    <Fact>
    Public Sub Start_DigitizesBothChannelsAndTheButtonFollows()
        PressChannels()
        ' 1000 points at 1000 Hz in one scan is a one-second run, well inside the six seconds
        ' waited below.
        RunSetup("1000", "1000", "1", True)
        Window().StartStopButton.PerformClick()
        Assert.Equal("Stop", Window().StartStopButton.Text)
        Assert.True(gCurrentlyDigitizing)
        WaitWhileDigitizing(6)
        Assert.Equal("Start", Window().StartStopButton.Text)
        Assert.Equal(1000, gDigiChan(0).dataArrayY.numValidPts)
        Assert.Equal(1000, gDigiChan(1).dataArrayY.numValidPts)
        ' Over whole periods a sine averages to its offset, so the means fall within 0.05 of 1 and
        ' 2.
        Assert.InRange(Average(0), 0.95, 1.05)
        Assert.InRange(Average(1), 1.95, 2.05)
        ' Each point lands at its place in the scan: point 25 of Vin+ 1 is at the sine's top.
        Assert.Equal(5.0!, gDigiChan(0).dataArrayY.data(25), 3)
        ' After the run ends by itself, the driver also reports the controller idle.
        Assert.Equal(0, CONTROLLER_IS_DIGITIZING(1))
    End Sub

    <Fact>
    Public Sub Start_RunsItsScansAndEndsByItself()
        RunOnce(500, 2)
        Assert.False(gCurrentlyDigitizing)
        ' The scan counter counts from 1, so after two scans it reads 2.
        Assert.Equal(2, gScanNumberToPull_base1)
        ' 500 points, not 1000: the array holds one scan's points, not both scans.
        Assert.Equal(500, gDigiChan(1).dataArrayY.numValidPts)
        Assert.Equal("Start", Window().StartStopButton.Text)
    End Sub

    <Fact>
    Public Sub Stop_EndsARunMidway()
        PressChannels()
        ' 10000 points at 1000 Hz is a ten-second run, so the stop click half a second in lands
        ' midway.
        RunSetup("10000", "1000", "1", True)
        Window().StartStopButton.PerformClick()
        Dim limit As Date = Now.AddSeconds(0.5)
        While Now < limit
            Application.DoEvents()
        End While
        Window().StartStopButton.PerformClick()
        Assert.False(gCurrentlyDigitizing)
        Assert.Equal("Start", Window().StartStopButton.Text)
        Assert.Equal(0, CONTROLLER_IS_DIGITIZING(1))
        ' Some points but not all were taken before the stop.
        Assert.InRange(gDigiChan(0).dataArrayY.numValidPts, 1, 9999)
        Assert.False(gDigiChan(0).dataArrayY.arrayIsPinned)
    End Sub

    <Fact>
    Public Sub Start_WithNoChannels_SaysSo()
        ' Window() comes first so that the box and gEndUser_GRAPHICS exist before the box is
        ' rebuilt with an empty list.
        Window()
        ' As after Channels with nothing enabled on the Network page.
        DigitizeList_ResetList()
        AutoAddChannelsToThisDisplayBox(0, gEndUser_GRAPHICS)
        ' Clears Messages, so the assertion below sees only the box that this click shows.
        DialogAnswerer.Answer()
        Window().StartStopButton.PerformClick()
        Assert.False(gCurrentlyDigitizing)
        Assert.Equal({gMessageThatWeShowWhenUserTrysToDigitizeWithNoChannelsEnabledForDigitizing}, DialogAnswerer.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub Setup_ShowsTheSettingsAndOkAppliesThemButCancelDoesNot()
        PressChannels()
        ' Sets known values first, since earlier tests leave their own settings in the shared
        ' globals.
        RunSetup("1000", "1000", "1", True)
        ' Cancel still shows the settings that were in force, and the globals below keep them.
        Assert.Equal({"1000", "1000", "1", "No", "Little Segments"}, RunSetup("2000", "3000", "3", False))
        Assert.Equal(1000, gPtsPerScan_nextDigi)
        Assert.Equal(1, gNumScans)

        RunSetup("2000", "3000", "3", True)
        Assert.Equal(2000, gPtsPerScan_nextDigi)
        Assert.Equal(3, gNumScans)
        ' The rate is the one the driver measures: 3000 Hz on its 1 MHz clock.
        Assert.Equal(1000000.0 / 333, gSampleRate_nextDigi, 2)
        Assert.Equal(2002, gDigiChan(0).dataArrayY.numBufferPts)
        Assert.Equal(2, gBox(0).numDisp)
        ' The x span is one scan's duration: 2000 points / 3003.003 Hz, about 0.666 s.
        Assert.Equal(2000 / gSampleRate_nextDigi, gBox(0).disp(0).dispRight_xEU, 3)
        ' The rebuilt displays set the vertical scroll bar to 16383, the value
        ' ZoomAndScroll_StayWithinTheFullSpan also restores.
        Assert.Equal(16383, Window().vPos_scroll(0).Value)
    End Sub

    <Fact>
    Public Sub SaveThenLoad_RestoresTheSettingsTheListAndTheData()
        RunOnce(1000, 1)
        Dim saved() As Single = gDigiChan(1).dataArrayY.data.Take(1000).ToArray()
        Window().Save_button.PerformClick()
        Dim folder As String = ""
        ' The same call that the 004 tests use to find the folder where Save writes its files.
        iNet_VB_cString(0, 0, 1, 3, -19, 1, 1, folder)
        Assert.True(IO.File.Exists(IO.Path.Combine(folder, "Internal.iNt")))
        Assert.True(IO.File.Exists(IO.Path.Combine(folder, "iNet_state.txt")))

        ' As in a fresh start: no channels, no displays, other settings.
        DigitizeList_ResetList()
        AutoAddChannelsToThisDisplayBox(0, gEndUser_GRAPHICS)
        ' Puts other timing settings in force, so the values checked below can only come from the
        ' loaded files.
        DigitizeProcess_SetTimingParams(5000, 4, 200, False, True, True, False, True, False)
        Window().load_button.PerformClick()
        Assert.Equal(1000, gPtsPerScan_nextDigi)
        Assert.Equal(1, gNumScans)
        Assert.Equal(1000.0, gSampleRate_nextDigi)
        Assert.Equal(2, gNumDigiCh)
        ' chanNum is the channel's number, 2 for Vin+ 2, while its index in gDigiChan is 1.
        Assert.Equal(2, gDigiChan(1).chanNum)
        Assert.Equal(2, gBox(0).numDisp)
        Assert.Equal(saved, gDigiChan(1).dataArrayY.data.Take(1000).ToArray())
    End Sub

    <Fact>
    Public Sub Print_WritesThePdfOfTheBoxes()
        RunOnce(1000, 1)
        Dim pdfFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' A count taken before the click shows exactly one new PDF, whatever files are already
        ' there.
        Dim before As Integer = If(IO.Directory.Exists(pdfFolder), IO.Directory.GetFiles(pdfFolder, "*.pdf").Length, 0)
        DialogAnswerer.Answer()
        Window().Print_button.PerformClick()
        Assert.Empty(DialogAnswerer.Messages)
        Dim limit As Date = Now.AddSeconds(30)
        ' The file may appear after the click returns, so this polls every 200 ms for up to 30 s.
        While Now < limit AndAlso (Not IO.Directory.Exists(pdfFolder) OrElse IO.Directory.GetFiles(pdfFolder, "*.pdf").Length = before)
            Threading.Thread.Sleep(200)
        End While
        Assert.Equal(before + 1, IO.Directory.GetFiles(pdfFolder, "*.pdf").Length)
    End Sub

    <Fact>
    Public Sub ZoomAndScroll_StayWithinTheFullSpan()
        RunOnce(1000, 1)
        Dim w As EndUser_Window = Window()
        w._hPos_increment_0.PerformClick()
        ' The full span is 1 s (1000 points at 1000 Hz), and zooming in halves it to 0.5 s.
        Assert.Equal(0.5, gBox(0).disp(0).dispRight_xEU - gBox(0).disp(0).dispLeft_xEU, 6)
        w.hPos_scroll(0).Value = 32767
        ' OnKeyDown is protected, so reflection invokes it. The control array passes the KeyDown
        ' on to the window, which scrolls to the end.
        w.hPos_scroll(0).GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w.hPos_scroll(0), {New KeyEventArgs(Keys.Right)})
        ' Display 1 moves too and stops at the end of the data, 0.5 to 1.0 s.
        Assert.Equal({0.5, 1.0}, {gBox(0).disp(1).dispLeft_xEU, gBox(0).disp(1).dispRight_xEU})
        w._hPos_decrement_0.PerformClick()
        w._hPos_decrement_0.PerformClick()
        ' Two zoom-outs from 0.5 s stop at the full span, 0 to 1 s, and go no wider.
        Assert.Equal({0.0, 1.0}, {gBox(0).disp(0).dispLeft_xEU, gBox(0).disp(0).dispRight_xEU})

        w._vPos_increment_0.PerformClick()
        Assert.Equal({5.0, -5.0}, {gBox(0).disp(0).dispTop_yEu, gBox(0).disp(0).dispBot_yEu})
        w.vPos_scroll(0).Value = 0
        w.vPos_scroll(0).GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w.vPos_scroll(0), {New KeyEventArgs(Keys.Up)})
        ' Scrolling to the top moves the ±5 window up, so its top reaches 15.
        Assert.Equal(15.0, gBox(0).disp(0).dispTop_yEu, 2)
        w._vPos_decrement_0.PerformClick()
        Assert.Equal(20.0, gBox(0).disp(0).dispTop_yEu - gBox(0).disp(0).dispBot_yEu, 6)
        ' Puts both scroll bars back, because the window and its boxes are shared with later
        ' tests.
        w.vPos_scroll(0).Value = 16383
        w.hPos_scroll(0).Value = 0
    End Sub

    <Fact>
    Public Sub ClickInTheBox_MovesTheMarkerAndReadsTheValuesThere()
        RunOnce(1000, 1)
        Dim w As EndUser_Window = Window()
        ' The plots start 52 pixels into the box and are 670 pixels wide: a click at 52 + 16.75
        ' is at 25 ms, Vin+ 1's first top.
        w.GetType().GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w, {New MouseEventArgs(MouseButtons.Left, 1, 52 + 17, 100, 0)})
        ' 670 pixels span 1 s, so 25 ms is 16.75 pixels. The click lands on the whole pixel 17,
        ' about 25.4 ms, which is why x is given a range.
        Assert.Equal(17 / 670, gBox(0).marker_fraction(0), 6)
        Dim x, y As Double
        Assert.True(Marker_Value_OneDisp(gBox(0).disp(0), gBox(0).marker_fraction(0), x, y))
        Assert.InRange(x, 0.024, 0.027)
        Assert.InRange(y, 4.9, 5.0)
    End Sub

    <Fact>
    Public Sub Help_OpensTheNotes()
        Window().Help_button.PerformClick()
        Assert.True(TextWindow.DefInstance.Visible)
        Assert.Equal("VB Help", TextWindow.DefInstance.Text)
        Assert.StartsWith("Working with Visual BASIC .Net", TextWindow.DefInstance.TheText.Text)
    End Sub

    <Fact>
    Public Sub OSErr_TO_iNetError_WithNoErrorPending_GivesZeroOrOne()
        Assert.Equal(0, OSErr_TO_iNetError(0))
        ' With no error pending, 0 gives 0 and a nonzero code such as -5 gives 1.
        Assert.Equal(1, OSErr_TO_iNetError(-5))
    End Sub

    <Fact>
    Public Sub FFT_DataArray_PutsTheSineAtItsBinInHz()
        Dim arr As New DataArray
        ReDim arr.data(1023)
        For pt As Integer = 0 To 1023
            arr.data(pt) = CSng(Math.Sin(2 * Math.PI * 50 * pt / 1000))
        Next
        Dim errCode As Integer = -1
        ' 2^10 = 1024 points at 1000 Hz give 512 bins over 0 to 500 Hz, which is 1.024 bins per
        ' Hz.
        FFT_DataArray(arr, 10, errCode, 1000)
        Assert.Equal(0, errCode)
        Assert.Equal(512, arr.numValidPts)
        Assert.Equal(512 / 500.0, arr.ptsPerXunit, 6)
        Dim peak As Integer = Array.IndexOf(arr.data, arr.data.Take(512).Max())
        ' The 50 Hz sine falls near bin 50 * 1.024 = 51.2. The largest bin divided by 1.024 is
        ' within rounding of 50.
        Assert.Equal(50.0, peak / arr.ptsPerXunit, 0)

        ReDim arr.data(99)
        FFT_DataArray(arr, 10, errCode, 1000)
        ' 100 points are fewer than the 2^10 the call asks for, so it returns error 1.
        Assert.Equal(1, errCode)
    End Sub
End Class
