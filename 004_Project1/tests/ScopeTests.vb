' The jobs of 004's window ("Scope") through its own code on the driver stand-in. The window is shown
' once and never closed (closing runs End).
Public Class ScopeTests
	Private Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance

	Private Shared ReadOnly Results() As String = {"Min", "Max", "Min_PtNum", "Max_PtNum"}

	Private Shared Function Field(name As String) As Reflection.FieldInfo
		Return GetType(EndUser_Window).GetField("gAnalysis_" & name, Hidden)
	End Function

	Private Shared Function Analysis(name As String) As Double()
		Return Field(name).GetValue(Window())
	End Function

	' As in a new process: the window's Load code again, and no analysis results yet.
	Private Shared Sub FreshStart()
		Window().EndUser_StartProgram()
		For Each name In Results
			Field(name).SetValue(Window(), Nothing)
		Next
	End Sub

	Private Shared Sub Wait(seconds As Double, Optional untilIdle As Boolean = True)
		Dim limit As Date = Now.AddSeconds(seconds)
		While Now < limit AndAlso (gCurrentlyDigitizing OrElse Not untilIdle)
			Application.DoEvents()
			Threading.Thread.Sleep(20)
		End While
		Assert.False(untilIdle And gCurrentlyDigitizing, "the run did not end")
	End Sub

	Private Shared Sub Run(points As Integer, rate As Integer, scans As Integer)
		FreshStart()
		RunSetup(points, rate, scans, True)
		Window().StartStopButton.PerformClick()
		Wait(points * scans / rate + 10)
	End Sub

	Private Shared Function Dat() As String
		Dim folder As String = ""
		iNet_VB_cString(0, 0, 1, 3, -19, 1, 1, folder)
		Return IO.Path.Combine(folder, "EndUser.dat")
	End Function

	' The x and y window of a box's first display.
	Private Shared Function Win(b As Integer) As Double()
		With gBox(b).disp(0)
			Return {.dispLeft_xEU, .dispRight_xEU, .dispTop_yEu, .dispBot_yEu}
		End With
	End Function

	' Pixels of a trace colour in a box (names and frames are drawn in other colours).
	Private Shared Function Count(pic As Bitmap, box As Integer, c As Color) As Integer
		Dim r As Rectangle = gBox(box).rect
		Return Enumerable.Range(r.Left, r.Width).Sum(Function(x) Enumerable.Range(r.Top, r.Height).Count(Function(y) pic.GetPixel(x, y).ToArgb() = c.ToArgb()))
	End Function

	<Fact>
	Public Sub StartUp_PutsTwoVinChannelsInTheTimeFftAndXyBoxes()
		FreshStart()
		Assert.Equal({2, 1, 2, 3}, {gNumDigiCh, gDigiChan(0).chanNum, gDigiChan(1).chanNum, gNumBoxes})
		Assert.Equal({"Time Waveforms", "Frequency Waveforms", "XY Display"}, gBox.Select(Function(b) b.title))
		Assert.Equal({"Vin+ 1", "Vin+ 2"}, gBox(0).disp.Select(Function(d) d.name))
		Dim fft As Display = gBox(1).disp.Single(), xy As Display = gBox(2).disp.Single()
		Assert.Equal({"fft", "1", "xy", "2"}, {fft.name, CStr(fft.displayType), xy.name, CStr(xy.displayType)})
		' 10000 points at 1000 Hz: a spectrum of 8192 points, 4096 bins over 0..500 Hz.
		Assert.Equal({0.0, 500, 10, 0, -10, 10, 10, -10}, Win(1).Concat(Win(2)))
		Assert.Equal({4096, 10000}, {fft.dataArrayY.numValidPts, xy.dataArrayY.numBufferPts})
		Assert.Same(Window().Notes, gPrint_to_TextBox_TextBox)
	End Sub

	<Fact>
	Public Sub Start_Runs10000PointsAt1000HzPlotsEveryBoxAndReportsInNotes()
		FreshStart()
		Dim w As EndUser_Window = Window(), onScreen As Graphics = gEndUser_GRAPHICS
		Dim pic As New Bitmap(w.ClientSize.Width, w.ClientSize.Height), notesBefore As Integer = w.Notes.TextLength
		gEndUser_GRAPHICS = Graphics.FromImage(pic) ' keeps what the run draws
		Try
			w.StartStopButton.PerformClick()
			Assert.Equal("Stop", w.StartStopButton.Text)
			Wait(25)
		Finally
			gEndUser_GRAPHICS = onScreen
		End Try
		Assert.Equal("Start", w.StartStopButton.Text)
		' Vin+ 1 (blue) and Vin+ 2 (red) in the time box, the spectrum, the X-Y figure.
		Assert.True(Count(pic, 0, Color.Blue) > 5000 And Count(pic, 0, Color.Red) > 5000)
		Assert.True(Count(pic, 1, Color.Blue) > 30 And Count(pic, 2, Color.Blue) > 150)
		' Vin+ 1 is 1 + 4 sin(2 pi 10 t): its spectrum peaks at 10 Hz.
		Dim fft As DataArray = gBox(1).disp(0).dataArrayY
		Assert.Equal(10.0, Array.IndexOf(fft.data, fft.data.Take(4096).Max()) / fft.ptsPerXunit, 1)
		Dim report() As String = w.Notes.Text.Substring(notesBefore).Split({vbCrLf}, 0)
		Assert.Matches("^" & Text.RegularExpressions.Regex.Escape(Today.ToString("D")) & ", \d\d:\d\d:\d\d [AP]M$", report(0))
		Assert.Equal({" Sample Interval =  1000 [Hz]", " Number of Data Points =  10000", " Channel# 0, Vin+ 1, Max = 5, Min = -3"}, report.Skip(1).Take(3))
		Assert.Matches("^ Channel# 1, Vin\+ 2, Max = 5\.99\d*, Min = -1\.99\d*$", report(4))
	End Sub

	<Fact>
	Public Sub Stop_EndsARunEarly_MeanwhileChannelsIsRefusedAndSaveWritesNothing()
		FreshStart()
		IO.File.Delete(Dat())
		Window().StartStopButton.PerformClick()
		Wait(0.6, False)
		DialogAnswerer.Answer()
		Window().Channels_Button.PerformClick()
		Window().Save_button.PerformClick()
		Window().StartStopButton.PerformClick()
		Assert.Equal({"We cannot open this window while digitizing."}, DialogAnswerer.Messages)
		Assert.False(IO.File.Exists(Dat()) Or gCurrentlyDigitizing)
		Assert.Equal("Start", Window().StartStopButton.Text)
		Assert.InRange(gDigiChan(0).dataArrayY.numValidPts, 1, 9999)
		Assert.InRange(gBox(2).disp(0).dataArrayX.numValidPts, 1, 9998)
		' No spectrum: it waits for the scan's last point. The results are made all the same.
		Assert.True(gBox(1).disp(0).dataArrayY.data.All(Function(v) v = 0))
		Assert.NotNull(Analysis("Max"))
	End Sub

	<Fact>
	Public Sub Setup_OkRebuildsTheDisplaysWithTheNewSettingsAndCancelKeepsThem()
		FreshStart()
		RunSetup(2048, 2000, 1, True)
		Assert.Equal({2048.0, 2000}, {gPtsPerScan_nextDigi, gSampleRate_nextDigi})
		Assert.Equal({3, 2, 2}, {gNumBoxes, gNumDigiCh, gBox(0).numDisp})
		Dim fft As Display = gBox(1).disp(0)
		Assert.Equal({1.024, 1024, 1.024, 1000, 2048}, {gBox(0).disp(1).dispRight_xEU, fft.dataArrayY.numValidPts, fft.dataArrayY.ptsPerXunit, fft.dispRight_xEU, gBox(2).disp(0).dataArrayY.numBufferPts})
		RunSetup(4096, 500, 3, False)
		Assert.Equal({2048.0, 2000, 1}, {gPtsPerScan_nextDigi, gSampleRate_nextDigi, gNumScans})
		Assert.Equal({3, 2}, {gNumBoxes, gBox(0).numDisp})
	End Sub

	<Fact>
	Public Sub SaveThenLoadInAFreshStart_RestoresSettingsAndResults()
		' At 2000 Hz both sines peak and dip on points; the first of the equal extremes counts.
		Run(2048, 2000, 1)
		Window().Save_button.PerformClick()
		Assert.Equal({"0,""EndUser_Start"",2",
					  "0,""gAnalysis_Min"",-3", "0,""gAnalysis_Max"",5", "0,""gAnalysis_Min_PtNum"",150", "0,""gAnalysis_Max_PtNum"",50",
					  "1,""gAnalysis_Min"",-2", "1,""gAnalysis_Max"",6", "1,""gAnalysis_Min_PtNum"",75", "1,""gAnalysis_Max_PtNum"",25",
					  "0,""EndUser_End"",0"}, IO.File.ReadAllLines(Dat()))
		FreshStart()
		Window().load_button.PerformClick()
		Assert.Equal(2048, gPtsPerScan_nextDigi)
		Assert.Equal({-3.0, -2, 5, 6, 150, 75, 50, 25}, Results.SelectMany(Function(n) Analysis(n).Take(2)))
	End Sub

	<Fact>
	Public Sub Channels_LeavesTheTwoChannelsAndDisablesDigitizingAgain()
		FreshStart()
		DialogAnswerer.Answer()
		Window().Channels_Button.PerformClick()
		Assert.Empty(DialogAnswerer.Messages)
		Assert.Equal({2, 2, 1, 2}, {gNumDigiCh, gBox(0).numDisp, gDigiChan(0).chanNum, gDigiChan(1).chanNum})
		' The Network page file turns Digitize on (1) for both; Channels turns it off (2) after.
		Assert.Equal({2, 2}, {iNet_int32(1, 1, 1, 1, -7, 1, 1, 0), iNet_int32(1, 1, 1, 2, -7, 1, 1, 0)})
	End Sub

	<Fact>
	Public Sub Help_OpensTheNotes()
		Window().Help_button.PerformClick()
		Assert.True(TextWindow.DefInstance.Visible)
		Assert.Equal("VB Help", TextWindow.DefInstance.Text)
		Assert.StartsWith("Working with Visual BASIC .Net", TextWindow.DefInstance.TheText.Text)
	End Sub

	' With the PDF printer of the README (stubs/pdf_printer.sh) a PDF of the three boxes appears.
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
		Dim w As EndUser_Window = Window(), keyDown = GetType(Control).GetMethod("OnKeyDown", Hidden)
		For b As Short = 0 To 2
			Dim a() As Double = Win(b), half As Double = (a(1) - a(0)) / 2, m As Double = (a(2) + a(3)) / 2, h As Double = (a(2) - a(3)) / 4
			w.hPos_increment(b).PerformClick()
			w.vPos_increment(b).PerformClick()
			Assert.Equal({a(0), a(0) + half, m + h, m - h}, Win(b))
			w.hPos_scroll(b).Value = 32767
			keyDown.Invoke(w.hPos_scroll(b), {New KeyEventArgs(Keys.End)})
			Assert.Equal(a(0) + half, Win(b)(0))
			w.vPos_scroll(b).Value = 0
			keyDown.Invoke(w.vPos_scroll(b), {New KeyEventArgs(Keys.Home)})
			Assert.Equal(m + 3 * h, Win(b)(2), 2)
			w.hPos_decrement(b).PerformClick() : w.hPos_decrement(b).PerformClick() : w.vPos_decrement(b).PerformClick()
			' Full spans again, the y window moved up by half its height.
			Assert.Equal({a(0), a(1), a(2) + 2 * h, a(3) + 2 * h}, Win(b).Select(Function(v) Math.Round(v, 2)))
		Next
	End Sub

	<Fact>
	Public Sub ClickInTheTimeOrFftBox_MovesThatBoxsMarker()
		FreshStart()
		Dim mouseDown = GetType(Form).GetMethod("OnMouseDown", Hidden)
		For b As Short = 0 To 1
			' The plots: from 52 pixels into a box to 6 before its right edge.
			Dim r As Rectangle = gBox(b).rect, quarter As Integer = (r.Width - 58) \ 4
			mouseDown.Invoke(Window(), {New MouseEventArgs(MouseButtons.Left, 1, r.Left + 52 + quarter, r.Top + 40, 0)})
			Assert.Equal({quarter / (r.Width - 58), 0.5}, {gBox(b).marker_fraction(0), gBox(1 - b).marker_fraction(0)})
			gBox(b).marker_fraction(0) = 0.5
		Next
	End Sub

	' Each scan ends with the spectrum of its 2^n points in Hz; the X-Y buffers start again at each
	' scan's point 0 and take every point of every segment.
	<Fact>
	Public Sub TwoScans_SpectrumBinsInHzAndXyBuffersFromEachScansSegments()
		Run(2048, 2000, 2)
		Dim fft As DataArray = gBox(1).disp(0).dataArrayY, xy As Display = gBox(2).disp(0)
		Assert.Equal({1024.0, 1.024, 0, 0, 1000}, {fft.numValidPts, fft.ptsPerXunit, fft.firstPt_Xunits, gBox(1).disp(0).dispLeft_xEU, gBox(1).disp(0).dispRight_xEU})
		Assert.Equal(10, Array.IndexOf(fft.data, fft.data.Take(1024).Max()))
		Assert.Equal({2048, 2051, 2048}, {xy.dataArrayX.numBufferPts, xy.dataArrayX.data.Length, xy.dataArrayY.numValidPts})
		Assert.Equal(gDigiChan(0).dataArrayY.data.Take(2048), xy.dataArrayX.data.Take(2048))
		Assert.Equal(gDigiChan(1).dataArrayY.data.Take(2048), xy.dataArrayY.data.Take(2048))
	End Sub

	<Fact>
	Public Sub EndUserDat_ZerosBeforeAnyRun_UnknownRecordsCounted_MissingFileReported()
		FreshStart()
		Window().Save_button.PerformClick()
		Assert.Equal("0,""gAnalysis_Max"",0", IO.File.ReadAllLines(Dat())(2))
		IO.File.WriteAllLines(Dat(), {"0,""EndUser_Start"",2", "0,""gAnalysis_Max"",7.5", "5,""gAnalysis_Max"",1", "1,""Bogus"",1", "0,""EndUser_End"",0"})
		DialogAnswerer.Answer()
		Window().load_button.PerformClick()
		Assert.Equal({"We hit  2 lines of unrecognized End User data."}, DialogAnswerer.Messages)
		IO.File.Delete(Dat())
		DialogAnswerer.Answer()
		Window().load_button.PerformClick()
		Assert.Contains("EndUser.dat", DialogAnswerer.Messages.Single())
		Assert.Equal(7.5, Analysis("Max")(0))
	End Sub

End Class
