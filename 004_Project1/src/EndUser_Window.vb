' Runs a data-acquisition window that digitizes two voltage inputs and shows them in three display
' boxes: time waveforms, an FFT spectrum and an XY plot. On load, EndUser_StartProgram sets one
' non-continuous scan with segment processing and then builds the boxes and the digitize list.
' During the scan, EndUser_SegmentProcessor is called for each channel segment. It fills the FFT
' box once channel 0's scan is complete and grows the XY plot as channel 1 arrives. After the
' scan, EndUser_Calculations stores each channel's min and max in the four gAnalysis arrays, which
' EndUser_SaveLoadResults writes to or reads from EndUser.dat.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class EndUser_Window

	''' <summary>
	''' Default instance shared by code that refers to EndUser_Window.DefInstance rather than to a
	''' particular form object; the constructor and the DefInstance getter both set it.
	''' </summary>
	Private Shared m_vb6FormDefInstance As EndUser_Window
	''' <summary>
	''' True only while the DefInstance getter is running New, so the constructor knows to register
	''' itself as the default instance.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Per-channel analysis results indexed by channel number, sized by ReDim in
	''' EndUser_Calculations or on save and load; they stay Nothing until one of those runs.
	''' </summary>
	Private gAnalysis_Min() As Double
	Private gAnalysis_Max() As Double
	Private gAnalysis_Min_PtNum() As Double
	Private gAnalysis_Max_PtNum() As Double

	Public Sub New()
		MyBase.New()
		' A form becomes the default instance if DefInstance is creating it, or if this form class
		' is the assembly's startup type. The Try swallows any failure of that reflection check,
		' such as an entry point that can't be read.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		InitializeComponent()
		' These KeyDown handlers are attached by hand because their Sub declarations have no
		' Handles clause.
		AddHandler vPos_scroll.KeyDown, AddressOf vPos_scroll_KeyDown
		AddHandler hPos_scroll.KeyDown, AddressOf hPos_scroll_KeyDown
	End Sub

	'******************************************************************************
	'******************************************************************************
	Public Shared Property DefInstance() As EndUser_Window
		Get
			' A closed form is disposed, so a fresh one is built here rather than returning the
			' dead instance.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New EndUser_Window()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As EndUser_Window)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	'******************************************************************************
	'******************************************************************************
	Public Sub EndUser_StartProgram()
		' Initializes the instruNet layer for this window first, because the timing and display
		' calls below depend on it.
		Initialize_instruNet_MAIN(Me, EndUser_Window.DefInstance, wJumpIntoDemoModeIfNoDeviceExists)
		Call Setup_TextBox(Notes)
		' One non-continuous scan of 10000 points at 1000 Hz, handed to the driver in segments.
		' Both the segment processor and the post-acquisition analysis are enabled, so each scan
		' runs EndUser_SegmentProcessor and then EndUser_PostAcqAnalysis.
		gNumScans = 1
		gPtsPerScan_nextDigi = 10000
		gSampleRate_nextDigi = 1000
		gContinuousScans = 0
		gProcessSegmentsInsteadOfScans = True
		gRun_EndUser_PostAcqAnalysis = True
		gRun_EndUser_SegmentProcessor = True
		gCopyChannelsFromNetworkPage = False
		gWaitTillDigitizationCompletes = False
		' gContinuousScans is passed as a Boolean by comparing it with zero.
		Call DigitizeProcess_SetTimingParams(gPtsPerScan_nextDigi, gNumScans, gSampleRate_nextDigi, gContinuousScans <> 0, gProcessSegmentsInsteadOfScans, gRun_EndUser_PostAcqAnalysis, gRun_EndUser_SegmentProcessor, gCopyChannelsFromNetworkPage, gWaitTillDigitizationCompletes)
		Call DigitizeProcess_SetControlItems(StartStopButton)
		' The displays need the timing above, because the FFT sizing reads gPtsPerScan_nextDigi
		' and gSampleRate_nextDigi.
		Call Setup_All_Displays_From_Scratch()
	End Sub

	'******************************************************************************
	'******************************************************************************
	Public Sub Setup_All_Displays_From_Scratch()
		Dim ptsPerHz As Double
		Dim numFftPts As Integer
		Dim powerOf2 As Integer
		Dim searchArraySizeBytes As Integer
		Dim numVinFound As Short
		' Clears every display box and the digitize list, so the Setup button can call this again
		' and rebuild from nothing.
		ReDim gBox(0)
		gNumBoxes = 0
		Call DigitizeList_ResetList()
		If gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll < 10 Then EndProgram_iNet("gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll had not been sent in vb init routine.")
		Dim dispChAddrP(gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll) As chAddrP
		' The buffer holds 4 bytes per channel address. With 64 system channels, for example, the
		' search is given 256 bytes.
		searchArraySizeBytes = gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll * 4
		Call Get_List_of_Voltage_Input_Channels(dispChAddrP(0), searchArraySizeBytes, gZeroStart_ChAddr, 0, gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll, -1, 0, -1, 0, 0, 0, numVinFound)
		' Only the first two voltage inputs found are used: element 0 as the X source and element
		' 1 as the Y source of the XY plot.
		If numVinFound < 2 Then
			EndProgram_iNet("we could not locate at least TWO high speed Vin+ channels")
		End If
		Dim retFlag As Short
		retFlag = DigitizeList_AddOneItem_ChAddrP(dispChAddrP(0), jNoMassage, -1)
		If retFlag = 0 Then EndProgram_iNet("")
		retFlag = DigitizeList_AddOneItem_ChAddrP(dispChAddrP(1), jNoMassage, -1)
		If retFlag = 0 Then EndProgram_iNet("")
		' Replaces the requested rate with the rate the hardware will actually run at, so the
		' FFT's points-per-Hz below uses the real value.
		gSampleRate_nextDigi = DigitizeProcess_MeasureActualSampleRate()
		Add_One_DisplayBox_To_Window(_Box_0, hPos_scroll(0), vPos_scroll(0), DefInstance, "Time Waveforms", 1, gEndUser_GRAPHICS)
		Call Add_One_Marker_To_OneBox(0)
		' The time box shows digitize channels 0 through 1 together.
		Call Add_DigitizeChannels_To_OneBox(0, 0, 1, 1, gEndUser_GRAPHICS)
		'
		Add_One_DisplayBox_To_Window(_Box_1, hPos_scroll(1), vPos_scroll(1), DefInstance, "Frequency Waveforms", 1, gEndUser_GRAPHICS)
		Call Add_One_Marker_To_OneBox(1)
		' This sizes the spectrum axis from the requested scan length. For example, 10000 points
		' gives powerOf2 = 13, 2^13 / 2 = 4096 numFftPts, and at 1000 Hz ptsPerHz = 4096 / 500 =
		' 8.192.
		powerOf2 = Int(Math.Log(gPtsPerScan_nextDigi) / Math.Log(2))
		numFftPts = 2 ^ powerOf2 / 2
		ptsPerHz = numFftPts / (gSampleRate_nextDigi / 2)
		Call Add_NonDigitizeDisplay_To_OneBox(1, 1, numFftPts, gPtsPerScan_nextDigi, ptsPerHz, "fft", gEndUser_GRAPHICS)
		'
		Add_One_DisplayBox_To_Window(_Box_2, hPos_scroll(2), vPos_scroll(2), DefInstance, "XY Display", 1, gEndUser_GRAPHICS)
		' The XY display is sized for one full scan of points; its data is filled later by
		' EndUser_SegmentProcessor.
		Call Add_NonDigitizeDisplay_To_OneBox(2, 2, gPtsPerScan_nextDigi, gPtsPerScan_nextDigi, gSampleRate_nextDigi, "xy", gEndUser_GRAPHICS)
		Call Redraw_AllBoxes(gEndUser_GRAPHICS)
	End Sub
	'******************************************************************************
	'******************************************************************************
	Public Sub EndUser_SegmentProcessor(ByVal cNum As Short, ByVal segmentStart_ptNum As Long, ByVal segmentEnd_ptNum As Long, ByVal scanNumberToPull_base1 As Long)
		Dim segmentLen_ptNum As Long
		Dim plotBoxNum As Integer
		Dim plotDispNum As Integer
		Dim powerOf2 As Integer
		Dim numPts_dest As Long
		Dim ptNum_dest As Long
		Dim retFlag As Integer
		Dim xPtNum As Long
		' Start and end are inclusive point numbers, so a segment from 0 to 999 has length 1000.
		segmentLen_ptNum = 1 + segmentEnd_ptNum - segmentStart_ptNum
		'----------------------------------------------------------------------
		If segmentLen_ptNum <= 0 Then Exit Sub
		'----------------------------------------------------------------------
		If cNum = 0 Then
			' The FFT runs only on the segment that ends at the last point of the scan, when the
			' whole scan for channel 0 is in its buffer.
			If segmentEnd_ptNum = gPtsPerScan_currentData - 1 Then
				plotBoxNum = 1
				plotDispNum = 0
				' numPts_dest is the last index, not a count. For a 10000-point scan, powerOf2 =
				' 13 and numPts_dest = 8191, so the loop copies 8192 points, the largest power of
				' two that fits.
				powerOf2 = Int(Math.Log(segmentEnd_ptNum + 1) / Math.Log(2))
				numPts_dest = 2 ^ powerOf2 - 1
				If gBox(plotBoxNum).disp(plotDispNum).dataArrayY.data.Length < numPts_dest - 1 Then EndProgram_iNet("disp Buffer too short")
				If gDigiChan(cNum).dataArrayY.data.Length < numPts_dest - 1 Then EndProgram_iNet("digi Buffer too short")
				For ptNum_dest = 0 To numPts_dest
					gBox(plotBoxNum).disp(plotDispNum).dataArrayY.data(ptNum_dest) = gDigiChan(cNum).dataArrayY.data(ptNum_dest)
				Next
				'
				Call FFT_DataArray(gBox(plotBoxNum).disp(plotDispNum).dataArrayY, powerOf2, retFlag, gSampleRate_currentData)
				Call hScale_SetPtsPerHscale_OneDisp(plotBoxNum, plotDispNum, gBox(plotBoxNum).disp(plotDispNum).dataArrayY.ptsPerXunit)
				Call Plot_Clear_OneDisp(plotBoxNum, plotDispNum, gEndUser_GRAPHICS)
				Call Grid_Draw_OneDisp(plotBoxNum, plotDispNum, gBox(plotBoxNum), gBox(plotBoxNum).disp(plotDispNum), gEndUser_GRAPHICS)
				' The spectrum is redrawn whole (clear, grid, plot) because it is computed from
				' the full scan at once.
				Call Plot_Segment_OneDisp(plotBoxNum, plotDispNum, gBox(plotBoxNum), gBox(plotBoxNum).disp(plotDispNum), 0, gDigiChan(cNum).dataArrayY.numValidPts - 1, gEndUser_GRAPHICS)
			End If
		End If
		'----------------------------------------------------------------------
		If cNum = 1 Then
			' Channel 1 drives the XY plot. It reads channel 0's samples for the same point range,
			' so it depends on those points already being in gDigiChan(0).
			plotBoxNum = 2
			plotDispNum = 0
			' The first segment of a scan reallocates both XY arrays to hold
			' gPtsPerScan_currentData points, with two spare slots at the end, so a change in scan
			' length takes effect here.
			If segmentStart_ptNum = 0 Then
				ReDim gBox(plotBoxNum).disp(plotDispNum).dataArrayX.data(gPtsPerScan_currentData + 2)
				ReDim gBox(plotBoxNum).disp(plotDispNum).dataArrayY.data(gPtsPerScan_currentData + 2)
				gBox(plotBoxNum).disp(plotDispNum).dataArrayX.numBufferPts = gPtsPerScan_currentData
				gBox(plotBoxNum).disp(plotDispNum).dataArrayY.numBufferPts = gPtsPerScan_currentData
			End If
			For xPtNum = segmentStart_ptNum To segmentEnd_ptNum
				gBox(plotBoxNum).disp(plotDispNum).dataArrayX.data(xPtNum) = _
				  gDigiChan(0).dataArrayY.data(xPtNum)
				gBox(plotBoxNum).disp(plotDispNum).dataArrayY.data(xPtNum) = _
				  gDigiChan(1).dataArrayY.data(xPtNum)
				gBox(plotBoxNum).disp(plotDispNum).dataArrayX.numValidPts = segmentEnd_ptNum + 1
				gBox(plotBoxNum).disp(plotDispNum).dataArrayY.numValidPts = segmentEnd_ptNum + 1
			Next
			' Only the first segment clears the plot and draws the grid. Later segments draw just
			' their own point range on top, so the XY trace grows as data arrives.
			If segmentStart_ptNum = 0 Then
				Call Plot_Clear_OneDisp(plotBoxNum, plotDispNum, gEndUser_GRAPHICS)
				Call Grid_Draw_OneDisp(plotBoxNum, plotDispNum, gBox(plotBoxNum), gBox(plotBoxNum).disp(plotDispNum), gEndUser_GRAPHICS)
			End If
			Call Plot_Segment_OneDisp(plotBoxNum, plotDispNum, gBox(plotBoxNum), gBox(plotBoxNum).disp(plotDispNum), segmentStart_ptNum, segmentEnd_ptNum, gEndUser_GRAPHICS)
		End If
	End Sub

	'******************************************************************************
	'******************************************************************************
	Public Sub EndUser_PostAcqAnalysis()
		Call EndUser_Calculations()
	End Sub
	'******************************************************************************
	'******************************************************************************
	Private Sub EndUser_Calculations()
		Dim cNum As Integer
		Dim minVal As Double
		Dim maxVal As Double
		Dim minValPtNum As Long
		Dim maxValPtNum As Long
		Dim lastPoint As Long
		Dim ptNum As Long
		Dim dataVal As Double
		Dim reportStr As String
		Dim reportVar As String

		' ReDim gives gNumDigiCh + 1 elements; only indices 0 to gNumDigiCh - 1 are filled.
		ReDim gAnalysis_Min(gNumDigiCh)
		ReDim gAnalysis_Max(gNumDigiCh)
		ReDim gAnalysis_Min_PtNum(gNumDigiCh)
		ReDim gAnalysis_Max_PtNum(gNumDigiCh)
		For cNum = 0 To gNumDigiCh - 1
			lastPoint = gDigiChan(cNum).dataArrayY.numValidPts - 1
			' These starting values are beaten by any real reading. A channel with no valid points
			' skips the loop and reports 1E+18 as its min and -1E+18 as its max, both at point 0.
			minVal = 1.0E+18
			maxVal = -1.0E+18
			minValPtNum = 0
			maxValPtNum = 0
			For ptNum = 0 To lastPoint
				dataVal = gDigiChan(cNum).dataArrayY.data(ptNum)
				If dataVal > maxVal Then
					maxVal = dataVal
					maxValPtNum = ptNum
				End If
				If dataVal < minVal Then
					minVal = dataVal
					minValPtNum = ptNum
				End If
			Next
			gAnalysis_Min(cNum) = minVal
			gAnalysis_Max(cNum) = maxVal
			gAnalysis_Min_PtNum(cNum) = minValPtNum
			gAnalysis_Max_PtNum(cNum) = maxValPtNum
		Next
		Call Print_to_TextBox(VB6.Format(Today, "Long Date") & ", " & VB6.Format(TimeOfDay, "hh:mm:ss AMPM"))
		Call Print_to_TextBox(" Sample Interval = " & Str(gSampleRate_currentData) & " [Hz]")
		Call Print_to_TextBox(" Number of Data Points = " & Str(gPtsPerScan_currentData))
		For cNum = 0 To gNumDigiCh - 1
			' Gets a text field of the channel from the driver and puts it in the report line
			' beside the channel number.
			Call iNet_VB_GetFieldcStr(gDigiChan(cNum), -6, 3, reportStr)
			reportVar = " Channel#" & Str(cNum) & ", " & reportStr
			reportVar = reportVar & ", Max = " & NumToStr(gAnalysis_Max(cNum))
			reportVar = reportVar & ", Min = " & NumToStr(gAnalysis_Min(cNum))
			Call Print_to_TextBox(reportVar)
		Next
		Call Print_to_TextBox("")
	End Sub

	'******************************************************************************
	'******************************************************************************
	Public Sub EndUser_SaveLoadResults(ByRef sPathName As String, ByVal saveOrLoad As Short)
		Dim fileNum As Integer
		Dim result As Integer
		Dim loadNumVar As Integer
		Dim errLine As Integer
		Dim chNum As Integer
		Dim loadStr As String
		Dim loadVar As Double
		Dim nextCh As Integer
		Dim loadSaveMode As Integer
		'----------------------------------------------------------------------
		loadSaveMode = (saveOrLoad = iSave)
		result = 0
		' Any error jumps to BadFile, which shows the message once, sets result to -1 and resumes
		' at the next line. The later "result <> 0" checks then stop the routine.
		On Error GoTo BadFile
		fileNum = FreeFile
		If loadSaveMode Then
			FileOpen(fileNum, sPathName & "\EndUser.dat", OpenMode.Output)
		Else
			FileOpen(fileNum, sPathName & "\EndUser.dat", OpenMode.Input)
		End If
		If result <> 0 Then Exit Sub
		If loadSaveMode Then
			WriteLine(fileNum, 0, "EndUser_Start", gNumDigiCh)
			' If no analysis has run yet, saving writes zeros for each channel instead of indexing
			' Nothing.
			If gAnalysis_Min Is Nothing Then
				ReDim gAnalysis_Min(gNumDigiCh)
				ReDim gAnalysis_Max(gNumDigiCh)
				ReDim gAnalysis_Min_PtNum(gNumDigiCh)
				ReDim gAnalysis_Max_PtNum(gNumDigiCh)
			End If
			For chNum = 0 To gNumDigiCh - 1
				WriteLine(fileNum, chNum, "gAnalysis_Min", gAnalysis_Min(chNum))
				WriteLine(fileNum, chNum, "gAnalysis_Max", gAnalysis_Max(chNum))
				WriteLine(fileNum, chNum, "gAnalysis_Min_PtNum", gAnalysis_Min_PtNum(chNum))
				WriteLine(fileNum, chNum, "gAnalysis_Max_PtNum", gAnalysis_Max_PtNum(chNum))
			Next
			If result <> 0 Then FileClose(fileNum) : Exit Sub
			WriteLine(fileNum, 0, "EndUser_End", 0)
		Else
			Do
				Input(fileNum, nextCh)
				Input(fileNum, loadStr)
				Input(fileNum, loadVar)
				' A line whose channel falls outside 0 to gNumDigiCh - 1 counts as unrecognized,
				' but an EndUser_End tag still ends the read. This lets the closing line be found
				' when no channels are configured.
				If nextCh < 0 Or nextCh >= gNumDigiCh Then
					errLine = errLine + 1
					If StrComp(loadStr, "EndUser_End") = 0 Then Exit Do
				Else
					' EndUser_Start resizes the arrays to the saved channel count, keeping
					' existing values, so later lines for channels within that count have
					' somewhere to go.
					If StrComp(loadStr, "EndUser_Start") = 0 Then
						loadNumVar = loadVar
						ReDim Preserve gAnalysis_Min(loadNumVar)
						ReDim Preserve gAnalysis_Max(loadNumVar)
						ReDim Preserve gAnalysis_Min_PtNum(loadNumVar)
						ReDim Preserve gAnalysis_Max_PtNum(loadNumVar)
					End If
					If StrComp(loadStr, "EndUser_End") = 0 Then
						Exit Do
					ElseIf StrComp(loadStr, "EndUser_Start") = 0 Then
						loadNumVar = loadVar
					ElseIf StrComp(loadStr, "gAnalysis_Min") = 0 Then
						gAnalysis_Min(nextCh) = loadVar
					ElseIf StrComp(loadStr, "gAnalysis_Max") = 0 Then
						gAnalysis_Max(nextCh) = loadVar
					ElseIf StrComp(loadStr, "gAnalysis_Min_PtNum") = 0 Then
						gAnalysis_Min_PtNum(nextCh) = loadVar
					ElseIf StrComp(loadStr, "gAnalysis_Max_PtNum") = 0 Then
						gAnalysis_Max_PtNum(nextCh) = loadVar
					Else
						errLine = errLine + 1
					End If
				End If
			Loop While Not EOF(fileNum)
		End If
		FileClose(fileNum)
		If result <> 0 Then Exit Sub
		' Unrecognized lines do not stop the load; they are counted and reported once at the end.
		If errLine > 0 Then
			MsgBox("We hit " & Str(errLine) & " lines of unrecognized End User data.")
		End If
		Exit Sub
BadFile:
		' The MsgBox appears only for the first error. Every later error just resumes, so a failed
		' open, write or read ends in one message.
		If result = 0 Then MsgBox(Err.Description)
		result = -1
		Resume Next
	End Sub
	'******************************************************************************
	'******************************************************************************
	Public Sub DigitizeProcess_Tick(ByVal myObject As Object, ByVal myEventArgs As System.EventArgs)
		' Timer hook for the digitize process; all timing work happens in the shared routine.
		Call METHOD_DigitizeProcess_Timer(myObject, myEventArgs)
	End Sub
	Private Sub Channels_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Channels_Button.Click
		Call METHOD_Channels_Button_Click()
	End Sub
	Private Sub Help_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Help_button.Click
		'=======================================================================
		'  Open the text file to explain this....
		'=======================================================================
		Call TextWindow.DefInstance.OpenTextWindow("c:\Program files\instruNet\Programming Interfaces\Visual Basic .Net\Working with Visual BASIC .Net.txt", "VB Help", 0)
	End Sub
	Private Sub StartStopButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles StartStopButton.Click
		Call METHOD_StartStopButton_Click()
	End Sub
	Private Sub Load_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles load_button.Click
		Call SaveOrLoad_DataAndState(-1, iLoad, -1, -1, -1, -1, -1, gEndUser_GRAPHICS)
	End Sub
	Private Sub Save_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Save_button.Click
		Call SaveOrLoad_DataAndState(-1, iSave, -1, -1, -1, -1, -1, gEndUser_GRAPHICS)
	End Sub
	Private Sub Setup_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Setup_Button.Click
		' The dialog is modal. Rebuilding afterwards brings the display boxes and digitize list in
		' line with whatever the dialog changed.
		Call instruNet_Setup_Dialog.DefInstance.ShowDialog()
		Call Setup_All_Displays_From_Scratch()
	End Sub
	Private Sub Print_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Print_button.Click
		Call METHOD_Print_All_DisplayBoxes_Button()
	End Sub
	Private Sub EndUser_Window_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		Call Redraw_AllBoxes(gEndUser_GRAPHICS)
	End Sub
	Private Sub EndUser_Window_REDRAW(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		Call Redraw_AllBoxes(gEndUser_GRAPHICS)
	End Sub
	Private Sub EndUser_Window_RESIZE(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Before EndUser_StartProgram creates the Graphics object there is nothing to resize.
		If IsNothing(gEndUser_GRAPHICS) Then Exit Sub

		' The old Graphics belongs to the previous window size, so it is disposed and replaced
		' before the boxes are recalculated for the new size.
		Call gEndUser_GRAPHICS.Dispose()
		gEndUser_GRAPHICS = Me.CreateGraphics
		Call DisplayBox_All_Recalculate(gEndUser_GRAPHICS)
	End Sub
	Private Sub EndUser_Window_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call EndUser_StartProgram()
	End Sub
	Private Sub Exit_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Exit_button.Click
		' Closing raises the Closed event, which shuts down instruNet. The End statement then
		' stops the whole program.
		EndUser_Window.DefInstance.Close()
		End
	End Sub
	Private Sub EndUser_Window_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		Call EndProgram_iNet("")
	End Sub
	Private Sub Form_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
		Call METHOD_Form_MouseDown(eventSender, eventArgs)
	End Sub
	Private Sub hPos_scroll_Change(ByRef Index As Integer, ByVal newScrollValue As Integer)
		Call METHOD_hPos_scroll_Change(Index)
	End Sub
	Private Sub hPos_scroll_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles hPos_scroll.Scroll
		' The scroll bars form a control array, and the index picks which display box the bar
		' belongs to.
		Dim Index As Integer = hPos_scroll.GetIndex(eventSender)
		' Only EndScroll is acted on, so a drag moves the display once when it is released rather
		' than at every intermediate value.
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				Call hPos_scroll_Change(Index, eventArgs.NewValue)
		End Select
	End Sub
	Private Sub hPos_increment_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hPos_increment.Click
		Dim Index As Integer = hPos_increment.GetIndex(eventSender)
		Call METHOD_hPos_increment_Click(Index)
	End Sub
	Private Sub hPos_decrement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hPos_decrement.Click
		Dim Index As Integer = hPos_decrement.GetIndex(eventSender)
		Call METHOD_hPos_decrement_Click(Index)
	End Sub
	Private Sub vPos_decrement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vPos_decrement.Click
		Dim Index As Integer = vPos_decrement.GetIndex(eventSender)
		Call METHOD_vPos_decrement_Click(Index)
	End Sub
	Private Sub vPos_increment_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vPos_increment.Click
		Dim Index As Integer = vPos_increment.GetIndex(eventSender)
		Call METHOD_vPos_increment_Click(Index)
	End Sub
	Private Sub vPos_scroll_Change(ByRef Index As Integer, ByVal newScrollValue As Integer)
		Call METHOD_vPos_scroll_Change(Index)
	End Sub
	' A key on a scroll bar acts like the end of a scroll.
	Private Sub hPos_scroll_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim Index As Integer = hPos_scroll.GetIndex(eventSender)
		' Passes the bar's current value, the same path as a finished scroll.
		hPos_scroll_Change(Index, hPos_scroll(Index).Value)
	End Sub
	
	''' <summary>
	''' Same as the horizontal case, for the vertical position bar of the display box at this index.
	''' </summary>
	Private Sub vPos_scroll_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim Index As Integer = vPos_scroll.GetIndex(eventSender)
		vPos_scroll_Change(Index, vPos_scroll(Index).Value)
	End Sub
	
	Private Sub vPos_scroll_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vPos_scroll.Scroll
		Dim Index As Integer = vPos_scroll.GetIndex(eventSender)
		' As with the horizontal bar, only the final position of a scroll is applied.
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				Call vPos_scroll_Change(Index, eventArgs.NewValue)
		End Select
	End Sub
End Class
