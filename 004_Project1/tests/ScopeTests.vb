' The jobs of 004's window ("Scope"), run through its own code on the driver stand-in. The window is
' shown once and never closed: closing it would run End.
Public Class ScopeTests
    Private Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

    Private Shared Function Window() As EndUser_Window
        If Not EndUser_Window.DefInstance.Visible Then
            DialogAnswerer.Answer()
            EndUser_Window.DefInstance.Show()
            Application.DoEvents()
        End If
        Return EndUser_Window.DefInstance
    End Function

    ' As after the program's start: its Load code again, and no analysis results yet.
    Private Shared Sub FreshStart()
        Window().EndUser_StartProgram()
        For Each name In {"gAnalysis_Min", "gAnalysis_Max", "gAnalysis_Min_PtNum", "gAnalysis_Max_PtNum"}
            GetType(EndUser_Window).GetField(name, Hidden).SetValue(Window(), Nothing)
        Next
    End Sub

    Private Shared Function Analysis(name As String) As Double()
        Return GetType(EndUser_Window).GetField(name, Hidden).GetValue(Window())
    End Function

    ' Drives the modal Setup dialog from a timer on the test's thread.
    Private Shared Sub Setup(points As Integer, rate As Integer, scans As Integer, Optional ok As Boolean = True)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim d = Application.OpenForms.OfType(Of instruNet_Setup_Dialog).FirstOrDefault()
                               If d Is Nothing OrElse Not d.Visible Then Exit Sub
                               t.Stop()
                               d.ptsPerScan_field.Text = points : d.SampleRate_field.Text = rate : d.NumOfScans_Field.Text = scans
                               If ok Then d.OK_button.PerformClick() Else d.Cancel_button.PerformClick()
                           End Sub
        t.Start()
        Window().Setup_Button.PerformClick()
        t.Dispose()
    End Sub

    Private Shared Sub Wait(seconds As Double, Optional untilIdle As Boolean = True)
        Dim limit As Date = Now.AddSeconds(seconds)
        While Now < limit AndAlso (gCurrentlyDigitizing OrElse Not untilIdle)
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Shared Sub Run(points As Integer, rate As Integer, scans As Integer)
        FreshStart()
        Setup(points, rate, scans)
        Window().StartStopButton.PerformClick()
        Wait(points * scans / rate + 10)
        Assert.False(gCurrentlyDigitizing, "the run did not end")
    End Sub

    Private Shared Function Folder() As String
        Dim f As String = ""
        iNet_VB_cString(0, 0, 1, 3, -19, 1, 1, f)
        Return f
    End Function

    Private Shared Function Count(pic As Bitmap, box As Integer, c As Color, lowerHalf As Boolean) As Integer
        Dim r As Rectangle = gBox(box).rect
        Dim n As Integer
        For x = r.Left To r.Right - 1
            For y = If(lowerHalf, r.Top + r.Height \ 2, r.Top) To If(lowerHalf, r.Bottom, r.Top + r.Height \ 2) - 1
                If pic.GetPixel(x, y).ToArgb() = c.ToArgb() Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub StartUp_PutsTwoVinChannelsInTheTimeFftAndXyBoxes()
        FreshStart()
        Assert.Equal({"Vin+ 1", "Vin+ 2"}, {GET_CHANNEL_NAME(1, 1, 1, gDigiChan(0).chanNum), GET_CHANNEL_NAME(1, 1, 1, gDigiChan(1).chanNum)})
        Assert.Equal(2, gNumDigiCh)
        Assert.Equal({"Time Waveforms", "Frequency Waveforms", "XY Display"}, gBox.Take(gNumBoxes).Select(Function(b) b.title).ToArray())
        Assert.Equal({"Vin+ 1", "Vin+ 2"}, gBox(0).disp.Take(gBox(0).numDisp).Select(Function(d) d.name).ToArray())
        Assert.Equal({0, 1}, gBox(0).disp.Take(2).Select(Function(d) CInt(d.cNum)).ToArray())
        Dim fft As Display = gBox(1).disp(0), xy As Display = gBox(2).disp(0)
        Assert.Equal({"fft", "xy"}, {fft.name, xy.name})
        Assert.Equal({1, 2, 1, 1}, {fft.displayType, xy.displayType, gBox(1).numDisp, gBox(2).numDisp})
        ' 10000 points: a spectrum of 8192 points, 4096 bins over 0..500 Hz.
        Assert.Equal(4096, fft.dataArrayY.numValidPts)
        Assert.Equal({0.0, 500.0, 10.0, 0.0}, {fft.dispLeft_xEU, fft.dispRight_xEU, fft.dispTop_yEu, fft.dispBot_yEu})
        Assert.Equal({-10.0, 10.0, 10000.0}, {xy.dispLeft_xEU, xy.dispRight_xEU, xy.dataArrayY.numBufferPts})
        Assert.Same(Window().Notes, gPrint_to_TextBox_TextBox)
    End Sub

    <Fact>
    Public Sub Start_Runs10000PointsAt1000HzPlotsEveryBoxAndReportsInNotes()
        FreshStart()
        Dim w As EndUser_Window = Window(), onScreen As Graphics = gEndUser_GRAPHICS
        Dim pic As New Bitmap(w.ClientSize.Width, w.ClientSize.Height)
        Dim notesBefore As Integer = w.Notes.Text.Length
        gEndUser_GRAPHICS = Graphics.FromImage(pic) ' what the run draws, kept to be looked at
        Try
            w.StartStopButton.PerformClick()
            Assert.Equal("Stop", w.StartStopButton.Text)
            Wait(25)
        Finally
            gEndUser_GRAPHICS = onScreen
        End Try
        Assert.False(gCurrentlyDigitizing)
        Assert.Equal("Start", w.StartStopButton.Text)
        Assert.Equal({10000, 10000}, {gDigiChan(0).dataArrayY.numValidPts, gDigiChan(1).dataArrayY.numValidPts})
        ' Traces: Vin+ 1 (blue) and Vin+ 2 (red) in the time box, the spectrum and the X-Y figure.
        Assert.InRange(Count(pic, 0, Color.Blue, False), 1000, Integer.MaxValue)
        Assert.InRange(Count(pic, 0, Color.Red, True), 1000, Integer.MaxValue)
        Assert.InRange(Count(pic, 1, Color.Blue, True), 30, Integer.MaxValue)
        Assert.InRange(Count(pic, 2, Color.Blue, True), 100, Integer.MaxValue)
        ' Vin+ 1 is 1 + 4 sin(2 pi 10 t): its spectrum peaks at 10 Hz, on an x axis of 0..500 Hz.
        Dim fft As DataArray = gBox(1).disp(0).dataArrayY
        Dim peak As Integer = Array.IndexOf(fft.data, fft.data.Take(4096).Max())
        Assert.Equal(10.0, peak / fft.ptsPerXunit, 1)
        Assert.Equal(500.0, gBox(1).disp(0).dispRight_xEU, 6)
        Dim report() As String = w.Notes.Text.Substring(notesBefore).Split({vbCrLf}, StringSplitOptions.None)
        Assert.StartsWith(Today.ToString("D") & ", ", report(0))
        Assert.Matches("^\d\d:\d\d:\d\d [AP]M$", report(0).Substring(Today.ToString("D").Length + 2))
        Assert.Equal({" Sample Interval =  1000 [Hz]", " Number of Data Points =  10000", " Channel# 0, Vin+ 1, Max = 5, Min = -3"}, report.Skip(1).Take(3).ToArray())
        Assert.Matches("^ Channel# 1, Vin\+ 2, Max = 5\.99\d*, Min = -1\.99\d*$", report(4))
    End Sub

    <Fact>
    Public Sub Stop_EndsARunEarly()
        FreshStart()
        Window().StartStopButton.PerformClick()
        Wait(0.6, False)
        Window().StartStopButton.PerformClick()
        Assert.False(gCurrentlyDigitizing)
        Assert.Equal("Start", Window().StartStopButton.Text)
        Assert.InRange(gDigiChan(0).dataArrayY.numValidPts, 1, 9999)
        Assert.InRange(gBox(2).disp(0).dataArrayX.numValidPts, 1, 9998)
        ' The spectrum waits for the scan's last point, which never came.
        Assert.True(gBox(1).disp(0).dataArrayY.data.All(Function(v) v = 0))
        Assert.NotNull(Analysis("gAnalysis_Max"))
    End Sub

    <Fact>
    Public Sub Setup_OkRebuildsTheDisplaysWithTheNewSettingsAndCancelKeepsThem()
        FreshStart()
        Setup(2048, 2000, 1)
        Assert.Equal({2048.0, 2000.0}, {gPtsPerScan_nextDigi, gSampleRate_nextDigi})
        Assert.Equal({3, 2, 2}, {gNumBoxes, gNumDigiCh, gBox(0).numDisp})
        Assert.Equal(1.024, gBox(0).disp(1).dispRight_xEU, 6)
        Assert.Equal({1024.0, 1.024, 1000.0}, {gBox(1).disp(0).dataArrayY.numValidPts, Math.Round(gBox(1).disp(0).dataArrayY.ptsPerXunit, 6), gBox(1).disp(0).dispRight_xEU})
        Assert.Equal(2048, gBox(2).disp(0).dataArrayY.numBufferPts)
        Setup(4096, 500, 3, False)
        Assert.Equal({2048.0, 2000.0, 1.0}, {gPtsPerScan_nextDigi, gSampleRate_nextDigi, gNumScans})
        Assert.Equal({3, 2}, {gNumBoxes, gBox(0).numDisp})
    End Sub

    <Fact>
    Public Sub SaveThenLoadInAFreshStart_RestoresSettingsAndResults()
        ' At 2000 Hz the tops and bottoms of both sines fall on points: the first of each is kept.
        Run(2048, 2000, 1)
        Window().Save_button.PerformClick()
        Assert.Equal({"0,""EndUser_Start"",2",
                      "0,""gAnalysis_Min"",-3", "0,""gAnalysis_Max"",5", "0,""gAnalysis_Min_PtNum"",150", "0,""gAnalysis_Max_PtNum"",50",
                      "1,""gAnalysis_Min"",-2", "1,""gAnalysis_Max"",6", "1,""gAnalysis_Min_PtNum"",75", "1,""gAnalysis_Max_PtNum"",25",
                      "0,""EndUser_End"",0"}, IO.File.ReadAllLines(IO.Path.Combine(Folder(), "EndUser.dat")))
        FreshStart()
        Window().load_button.PerformClick()
        Assert.Equal(2048, gPtsPerScan_nextDigi)
        Assert.Equal({-3.0, -2.0}, Analysis("gAnalysis_Min").Take(2))
        Assert.Equal({5.0, 6.0}, Analysis("gAnalysis_Max").Take(2))
        Assert.Equal({150.0, 75.0}, Analysis("gAnalysis_Min_PtNum").Take(2))
        Assert.Equal({50.0, 25.0}, Analysis("gAnalysis_Max_PtNum").Take(2))
    End Sub

    <Fact>
    Public Sub Channels_LeavesTheTwoChannelsAndDisablesDigitizingAgain()
        FreshStart()
        DialogAnswerer.Answer()
        Window().Channels_Button.PerformClick()
        Assert.Empty(DialogAnswerer.Messages)
        Assert.Equal({2, 2, 1, 2}, {gNumDigiCh, gBox(0).numDisp, gDigiChan(0).chanNum, gDigiChan(1).chanNum})
        ' The Network page file turns Digitize on for Vin+ 1 and 2; Channels turns it off after.
        Assert.Equal({2, 2}, {iNet_int32(1, 1, 1, 1, -7, 1, 1, 0), iNet_int32(1, 1, 1, 2, -7, 1, 1, 0)})
    End Sub

    <Fact>
    Public Sub Help_OpensTheNotes()
        Window().Help_button.PerformClick()
        Assert.True(TextWindow.DefInstance.Visible)
        Assert.Equal("VB Help", TextWindow.DefInstance.Text)
        Assert.StartsWith("Working with Visual BASIC .Net", TextWindow.DefInstance.TheText.Text)
    End Sub

    ' With the PDF printer of the README (stubs/pdf_printer.sh) a PDF of the boxes appears.
    <Fact>
    Public Sub Print_WritesThePdfOfTheBoxes()
        Dim pdf As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim pdfs = Function() If(IO.Directory.Exists(pdf), IO.Directory.GetFiles(pdf, "*.pdf").Length, 0)
        Dim before As Integer = pdfs()
        DialogAnswerer.Answer()
        Window().Print_button.PerformClick()
        Assert.Empty(DialogAnswerer.Messages)
        Dim limit As Date = Now.AddSeconds(30)
        While pdfs() = before AndAlso Now < limit
            Threading.Thread.Sleep(200)
        End While
        Assert.Equal(before + 1, pdfs())
    End Sub

    <Fact>
    Public Sub ZoomButtonsAndScrollBars_ActOnEachOfTheThreeBoxes()
        FreshStart()
        Dim w As EndUser_Window = Window()
        Dim keyDown = GetType(Control).GetMethod("OnKeyDown", Hidden)
        For b As Short = 0 To 2
            Dim d As Display = gBox(b).disp(0)
            Dim l As Double = d.dispLeft_xEU, r As Double = d.dispRight_xEU, top As Double = d.dispTop_yEu, bot As Double = d.dispBot_yEu
            w.hPos_increment(b).PerformClick()
            Assert.Equal({l, (l + r) / 2}, {gBox(b).disp(0).dispLeft_xEU, gBox(b).disp(0).dispRight_xEU})
            w.hPos_scroll(b).Value = 32767
            keyDown.Invoke(w.hPos_scroll(b), {New KeyEventArgs(Keys.End)})
            Assert.Equal({(l + r) / 2, r}, {gBox(b).disp(0).dispLeft_xEU, gBox(b).disp(0).dispRight_xEU})
            w.hPos_decrement(b).PerformClick()
            w.hPos_decrement(b).PerformClick()
            Assert.Equal({l, r}, {gBox(b).disp(0).dispLeft_xEU, gBox(b).disp(0).dispRight_xEU})
            w.vPos_increment(b).PerformClick()
            Assert.Equal({(3 * top + bot) / 4, (top + 3 * bot) / 4}, {gBox(b).disp(0).dispTop_yEu, gBox(b).disp(0).dispBot_yEu})
            w.vPos_scroll(b).Value = 0
            keyDown.Invoke(w.vPos_scroll(b), {New KeyEventArgs(Keys.Home)})
            w.vPos_decrement(b).PerformClick()
            Assert.Equal(top - bot, gBox(b).disp(0).dispTop_yEu - gBox(b).disp(0).dispBot_yEu, 6)
            Assert.Equal(top + (top - bot) / 2, gBox(b).disp(0).dispTop_yEu, 2)
        Next
    End Sub

    <Fact>
    Public Sub ClickInTheTimeOrFftBox_MovesThatBoxsMarker()
        FreshStart()
        Dim mouseDown = GetType(Form).GetMethod("OnMouseDown", Hidden)
        For b As Short = 0 To 1
            ' The plots start 52 pixels into a box and end 6 before its right edge.
            Dim r As Rectangle = gBox(b).rect, quarter As Integer = (r.Width - 58) \ 4
            mouseDown.Invoke(Window(), {New MouseEventArgs(MouseButtons.Left, 1, r.Left + 52 + quarter, r.Top + 40, 0)})
            Assert.Equal(quarter / (r.Width - 58), gBox(b).marker_fraction(0), 6)
            Assert.Equal(0.5, gBox(1 - b).marker_fraction(0))
            gBox(b).marker_fraction(0) = 0.5
        Next
    End Sub

    ' Each scan ends with a spectrum of its 2^n points in Hz, and the X-Y buffers start again at each
    ' scan's point 0 and take every point of every segment.
    <Fact>
    Public Sub TwoScans_SpectrumBinsInHzAndXyBuffersFromEachScansSegments()
        Run(2048, 2000, 2)
        Dim fft As DataArray = gBox(1).disp(0).dataArrayY
        Assert.Equal({1024.0, 1.024, 0.0}, {fft.numValidPts, Math.Round(fft.ptsPerXunit, 6), fft.firstPt_Xunits})
        Assert.Equal({0.0, 1000.0}, {gBox(1).disp(0).dispLeft_xEU, gBox(1).disp(0).dispRight_xEU})
        Assert.Equal(10, Array.IndexOf(fft.data, fft.data.Take(1024).Max()))
        Dim xy As Display = gBox(2).disp(0)
        Assert.Equal({2048, 2048}, {xy.dataArrayX.numBufferPts, xy.dataArrayX.data.Length - 3})
        Assert.Equal(gDigiChan(0).dataArrayY.data.Take(2048), xy.dataArrayX.data.Take(2048))
        Assert.Equal(gDigiChan(1).dataArrayY.data.Take(2048), xy.dataArrayY.data.Take(2048))
    End Sub

    <Fact>
    Public Sub EndUserDat_ZerosBeforeAnyRun_UnrecognizedRecordsCounted_MissingFileReported()
        FreshStart()
        Window().Save_button.PerformClick()
        Dim dat As String = IO.Path.Combine(Folder(), "EndUser.dat")
        Assert.Equal("0,""gAnalysis_Max"",0", IO.File.ReadAllLines(dat)(2))
        IO.File.WriteAllLines(dat, {"0,""EndUser_Start"",2", "0,""gAnalysis_Max"",7.5", "5,""gAnalysis_Max"",1", "1,""Bogus"",1", "0,""EndUser_End"",0"})
        DialogAnswerer.Answer()
        Window().load_button.PerformClick()
        Assert.Equal({"We hit  2 lines of unrecognized End User data."}, DialogAnswerer.Messages.ToArray())
        Assert.Equal(7.5, Analysis("gAnalysis_Max")(0))
        IO.File.Delete(dat)
        DialogAnswerer.Answer()
        Window().load_button.PerformClick()
        Assert.Contains("EndUser.dat", DialogAnswerer.Messages.Single())
        Assert.Equal(7.5, Analysis("gAnalysis_Max")(0))
    End Sub

    <Fact>
    Public Sub WhileDigitizing_ChannelsIsRefusedAndSaveWritesNothing()
        FreshStart()
        Dim dat As String = IO.Path.Combine(Folder(), "EndUser.dat")
        IO.File.Delete(dat)
        Window().StartStopButton.PerformClick()
        DialogAnswerer.Answer()
        Window().Channels_Button.PerformClick()
        Window().Save_button.PerformClick()
        Window().StartStopButton.PerformClick()
        Assert.Equal({"We cannot open this window while digitizing."}, DialogAnswerer.Messages.ToArray())
        Assert.False(IO.File.Exists(dat))
    End Sub
End Class
