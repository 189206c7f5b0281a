Option Explicit On 
Imports System.Runtime.InteropServices

Module Digitize_Utilities


    'One array of data: digitized points of a channel, or the points of a display
    Public Structure DataArray
        Dim data() As Single
        Dim numValidPts As Long
        Dim numBufferPts As Long
        Dim ptsPerXunit As Double 'points per x unit, e.g. points per second
        Dim firstPt_Xunits As Double 'x value of the first point
        Dim gcHandle As GCHandle
        Dim pinnedAddress As Long 'address of data() while it is pinned for the driver
        Dim arrayIsPinned As Boolean
    End Structure

    'One channel of the digitize list
    Public Structure chAddr
        Dim netNum As Byte
        Dim deviceNum As Byte
        Dim moduleNum As Byte
        Dim chanNum As Byte
        Dim chAddrDLL As chAddrP
        Dim bNum As Short 'box that shows this channel, -1 = none
        Dim dNum As Short 'display within that box, -1 = none
        Dim massageType As Short
        Dim runEndUser_SegmentProcessor As Short
        Dim dataArrayY As DataArray
    End Structure

    'Module EndUser_Module In endUser.dll will use these variables
#Region "Api Read/Write Variables Used to Digitize Data"
    Public gNumScans As Long
    Public gNumDigiCh As Short
    ''' <summary>
    ''' After DigitizeList_AddOneItem, the upper bound equals gNumDigiCh, one past the last channel.
    ''' </summary>
    Public gDigiChan() As chAddr


    'These two gPtsPerScan____ variables store what setting the "local" instruNet is configured for at the present.
    Public gPtsPerScan_nextDigi As Long '<-These store params from the user iNet interface
    Public gPtsPerScan_currentData As Long 'If they conflict with the current ActiveX settings, they don't take place.

    'Just like the gPtsPerScan_next/current pair that is explained above, we also store the
    'SampleRate_next/current in a pair. The "next" represents the params in the user interface
    'while the "current" represents what parms are in the local ActiveX DLL.
    Public gSampleRate_nextDigi As Double
    Public gSampleRate_currentData As Double

    'Weather the driver keeps doing more digitizations or only stops.
    Public gContinuousScans As Short

    'Only when the driver has filled up the digitize buffer with data does it send an interupt.
    'At this time we recall our data from the ram buffer. The driver doesn't care
    'if you process the data upon big scan boundaries. It knows of digitize buffers that fill up
    'and treats them the same weather they represent a full sweep across
    'the sceen or only a segment.
    Public gProcessSegmentsInsteadOfScans As Boolean  'weather to use plotting code for complete scans or segments

    'There are two end user events concerning post acquisition analysis. "segment processeor", and
    '"post acquistion analysis". If gRun_EndUser_SegmentProcessor is set to TRUE, than EndUser_SegmentProcessor()
    'is called by this software. When the digitization is completed, EndUser_PostAcqAnalysis() is
    'called if gRun_EndUser_PostAcqAnalysis is set to TRUE.
    Public gRun_EndUser_PostAcqAnalysis As Boolean
    Public gRun_EndUser_SegmentProcessor As Boolean

    'When gWaitTillDigitizationCompletes is set to TRUE, calling a digitization command won't return to VB until
    'the digitization has completed.
    Public gWaitTillDigitizationCompletes As Boolean
#End Region

    'Many routines will behave differently if we are actually digitizing data or
    'gSimulatingHardware is TRUE.
    Public gSimulatingHardware As Boolean
    Public gCurrentlyDigitizing As Boolean
    Public gCopyChannelsFromNetworkPage As Boolean


#Region "Timer Variables"
    'To start digitizing, we call DigitizeProcess_Start(). To stop digitizing we will call DigitizeProcess_Stop().
    Public gStartStopButton As Windows.Forms.Button

    Public gDigitizeProcessTimer As System.Windows.Forms.Timer

    'Counts the calls into DigitizeProcess_ServiceIncomingData() while digitizing.
    Public gDigitizeProcessCtr As Double
#End Region

    ''' <summary>
    ''' Flags filled in by the driver on each service call; nonzero means set.
    ''' </summary>
    Public gWeAreDoingOurFirstAccessOfData As Short
    Public gTheNextDataAccessIsTheLast_ofEntireDigitization As Short 'this gets set when the driver detects its on its last run
    'on the buffers, and will pass this code to the user
    Public gTheNextDataAccessWillPullToTheEndOfAScan As Short
    Public gControllerIsFinishedWithDigitization As Short
    Public gLast_scanNum_base1_pulled_inFull As Long
    Public gLast_scanNum_base1_pushed_inFull As Long

    'The gUseDriverRamBuffer flag asks the driver weather you want to use your own buffer to extract
    'data from the Digitizer Ram, or would you rather use the one already in the 32bit driver.
    Public gUseDriverRamBuffer As Short
    Public gBufferStart_64bit_AddrP As Long
    Public gNumPointsToPull As Long 'the number of points that the driver is returning to you as the segement of new data.
    Public gPointToPullindex_base1 As Long 'point that will be pulled from digitize buffer.
    Public gScanNumberToPull_base1 As Long
    Public gProcessDataAsItIsAcquired As Short

    ''' <summary>
    ''' Counts ticks dropped by the re-entrancy guard.
    ''' </summary>
    Public gInsideTimerServiceRoutine As Boolean = False
    Public gOverCallInterruptRoutine_Int64 As Int64 = 0
    ''' <summary>
    ''' Counts ticks that arrived after acquisition ended.
    ''' </summary>
    Public gInterruptRoutineQueueStillHotAfterDigitizing_int64 As Int64 = 0

    ''' <summary>
    ''' DigitizeList_ResetDataArray accepts only these two massage types.
    ''' </summary>
    Public Const jNoMassage As Short = 1 'use this when you will reprocess data in post acquisition analysis
    Public Const jFFTMassage As Short = 2 'use this when you will reprocess data in post acquisition analysis


    ''' <summary>
    ''' 0-based, inclusive bounds of the latest segment, set per channel before the segment
    ''' processor hook runs.
    ''' </summary>
    Public gSegmentStart_ptNum As Int64
    Public gSegmentEnd_ptNum As Int64

    'strings
    Public gMessageThatWeShowWhenUserTrysToDigitizeWithNoChannelsEnabledForDigitizing As String = "We cannot start digitizing since no channels have been enabled for digitizing."


    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' This routine loads each of your selected channel's DataArrays with a sine wave. The more channels
    ' you have selected, the slower the sine wave.
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub VbDataBuffers_LoadWithSineWaves()
        Dim pi As Double
        Dim cNum As Integer
        Dim ct As Long

        pi = Math.PI
        For cNum = 0 To (gNumDigiCh - 1)
            For ct = 0 To (gPtsPerScan_nextDigi - 1)
                ' Channel n repeats every 120/n points; channel 2, for example, repeats every 60
                ' points. For channel 0, 60/0 is positive infinity in Double arithmetic, so that
                ' channel stays at 0. Each array must hold at least gPtsPerScan_nextDigi points.
                gDigiChan(cNum).dataArrayY.data(CInt(ct)) = CSng(Math.Sin(ct * pi / (60 / cNum)))
            Next ct
        Next cNum
    End Sub



    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' JOB:     This routine is fired everytime the gDigitizeProcessTimer creates a tick event
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function DigitizeProcess_ServiceIncomingData() As Short
        Dim cNum As Integer
        Dim bNum As Integer
        Dim dNum As Integer
        Dim lastPt As Long
        Dim i _
            , er _
            As Integer
        Dim channelIsShown As Short
        Dim fftErr As Integer
        Dim ll As Int64

        Dim ThisIsTheLastSegment As Boolean = False

        ' Re-entrancy guard: a tick that arrives while a previous one is still running is counted
        ' and dropped, not queued. This exit does not clear the flag because this call never set
        ' it.
        If gInsideTimerServiceRoutine Then
            gOverCallInterruptRoutine_Int64 = gOverCallInterruptRoutine_Int64 + 1
            Exit Function
        Else
            gInsideTimerServiceRoutine = True
        End If

        ' A tick after acquisition ended shuts the timer down and returns 1.
        If Not gCurrentlyDigitizing Then

            gInterruptRoutineQueueStillHotAfterDigitizing_int64 = gInterruptRoutineQueueStillHotAfterDigitizing_int64 + 1
            If (Not IsNothing(gDigitizeProcessTimer)) Then
                Stop_And_Dispose_Of_Timer()  'the gDigitizeProcessTimer will stop firing digi_ticks which will service the digitizer
            End If
            er = 1
            GoTo ExitHere
        End If

        gDigitizeProcessCtr = gDigitizeProcessCtr + 1

        er = Service_All_iNet_Digitize_Buffers_32or64(1, _
                                 gTheNextDataAccessIsTheLast_ofEntireDigitization, _
                                 gTheNextDataAccessWillPullToTheEndOfAScan, _
                                 gControllerIsFinishedWithDigitization, _
                                 gLast_scanNum_base1_pulled_inFull, _
                                 gLast_scanNum_base1_pushed_inFull)
        ' A driver error also ends acquisition through DigitizeProcess_Stop, which unpins the
        ' buffers and resets the button.
        If (ErrorHere(CType(er, Short), "ServiceDigitizeBuffers()")) Then GoTo StopDigitizing
        gNumPointsToPull = 0

        If gTheNextDataAccessIsTheLast_ofEntireDigitization Then ThisIsTheLastSegment = True
        ' Data is pulled for every block in segment mode. In scan mode it is pulled only when the
        ' block completes a scan.
        If gProcessSegmentsInsteadOfScans Or (gTheNextDataAccessWillPullToTheEndOfAScan <> 0) Then
            For cNum = 0 To (gNumDigiCh - 1) 'get data
                ' Reset before every channel because the value after the call decides whether the
                ' pinned-address check applies.
                gUseDriverRamBuffer = 0
                er = Access_Digitized_Data_In_Ram_Buffer_32or64(gDigiChan(cNum).chAddrDLL, _
                                              gUseDriverRamBuffer, _
                                              gBufferStart_64bit_AddrP, _
                                              gPointToPullindex_base1, _
                                              gNumPointsToPull, _
                                              gScanNumberToPull_base1)
                If (ErrorHere(CType(er, Short), "AccessDigitizeData()")) Then GoTo StopDigitizing 'BREAKOUT

                ' A channel with no new points in this block is skipped; its display and counters
                ' are left as they were.
                If gNumPointsToPull = 0 Then Continue For

                If gUseDriverRamBuffer = 0 Then
                    With gDigiChan(cNum)
                        ' The driver writes straight into the pinned array, so its buffer start
                        ' must equal the address handed over at attach time. A mismatch means the
                        ' array was reallocated after pinning and the new data is not in
                        ' dataArrayY.
                        If (.dataArrayY.pinnedAddress <> gBufferStart_64bit_AddrP) Then
                            MsgBox("Hey, we have an error at Access_Digitized_Data_In_Ram_Buffer(). " + _
                            "Did the VB array move after we gave it's address to the instruNet driver?")
                            GoTo StopDigitizing 'BREAKOUT
                        End If
                    End With
                End If

                ' The driver reports a 1-based first point. Pulling 500 points from point 1 gives
                ' a 0-based segment of 0..499. The end is clamped so the segment never runs past
                ' the last point of a scan.
                gSegmentStart_ptNum = gPointToPullindex_base1 - 1
                gSegmentEnd_ptNum = gSegmentStart_ptNum + gNumPointsToPull - 1
                lastPt = gPtsPerScan_currentData - 1
                If (gSegmentEnd_ptNum > lastPt) Then
                    gSegmentEnd_ptNum = lastPt
                End If

                'Try leaving in the extra padded point. Programs are much easier to write if we
                'leave it in, as long as we keep it out of the display.
                gDigiChan(cNum).dataArrayY.numValidPts = gSegmentEnd_ptNum + 1

                bNum = gDigiChan(cNum).bNum
                dNum = gDigiChan(cNum).dNum
                ' CShort of a Boolean gives -1 for True and 0 for False. So channelIsShown is -1 only
                ' when the channel has both a box and a display; an index of -1 means it is not
                ' attached.
                channelIsShown = CShort(((bNum >= 0) And (dNum >= 0)))

                'process data 
                If (gTheNextDataAccessWillPullToTheEndOfAScan <> 0) And (gDigiChan(cNum).massageType = jFFTMassage) Then
                    ' FFT order is floor(log2(points)). A 1000-point scan gives 9, so the
                    ' transform uses 2^9 = 512 points.
                    i = CInt(Int(Math.Log(CDbl(gSegmentEnd_ptNum + 1)) / Math.Log(2)))
                    FFT_DataArray(gDigiChan(cNum).dataArrayY, CShort(i), fftErr, gSampleRate_currentData)
                End If

                'setup for post acquition segment processing, and doing plotting for segments insteams of scans 
                If (gDigiChan(cNum).runEndUser_SegmentProcessor And gRun_EndUser_SegmentProcessor) Then
                    gEndUser_CLASS.EndUser_SegmentProcessor(CShort(cNum), gSegmentStart_ptNum, gSegmentEnd_ptNum, ll)
                End If

                If (-1 = channelIsShown) Then
                    If (gBox(bNum).disp(dNum).clrBeforePlot <> 0) Then
                        Plot_Clear_OneDisp(CShort(bNum), CShort(dNum), gEndUser_GRAPHICS)
                        Grid_Draw_OneDisp(CShort(bNum), CShort(dNum), gBox(bNum), gBox(bNum).disp(dNum), gEndUser_GRAPHICS)
                    End If
                    ' In single-shot mode the display is cleared before the next scan is drawn,
                    ' but not after the final scan, so the last result stays on screen.
                    If (gTheNextDataAccessWillPullToTheEndOfAScan <> 0) And (gContinuousScans = 0) And (gTheNextDataAccessIsTheLast_ofEntireDigitization = 0) Then
                        gBox(bNum).disp(dNum).clrBeforePlot = True
                    Else
                        gBox(bNum).disp(dNum).clrBeforePlot = 0
                    End If
                End If


                If channelIsShown Then
                    ' FFT output replaces the whole array, so FFT channels are plotted only at
                    ' scan end and never per segment.
                    If gProcessSegmentsInsteadOfScans And (gDigiChan(cNum).massageType <> jFFTMassage) Then
                        Plot_Segment_OneDisp(CShort(bNum), CShort(dNum), gBox(bNum), gBox(bNum).disp(dNum), gSegmentStart_ptNum, gSegmentEnd_ptNum, gEndUser_GRAPHICS)
                    Else    'we turn process the segments into complete scans in order to plot weather gProcessSegmentsInsteadOfScans is true or false
                        'if you are running FFT measurement, there is currently no way to sum more than one scan incase you are expecting all of the 
                        'digitize buffers to finish collecting data before you sum them up and plot the results.
                        If gTheNextDataAccessWillPullToTheEndOfAScan Then
                            Plot_Segment_OneDisp(CShort(bNum), CShort(dNum), gBox(bNum), gBox(bNum).disp(dNum), 0, gDigiChan(cNum).dataArrayY.numValidPts - 1, gEndUser_GRAPHICS)
                        End If
                    End If

                End If
            Next cNum
        End If

        ' Only the last block of the whole digitization falls through to DigitizeProcess_Stop,
        ' which runs post-acquisition analysis.
        If (gTheNextDataAccessIsTheLast_ofEntireDigitization = 0) And (Not ThisIsTheLastSegment) Then
            GoTo ExitHere '!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!!! if we don't have the entire waveform digitized, than exit here !!!!!!!!!!!!!!!!!!!!!!
        End If


        'do post acquisition analysis after the last datum has been read.
StopDigitizing:
        DigitizeProcess_Stop()
        '---------------------------------------------------------------------------------------

ExitHere:
        DigitizeProcess_ServiceIncomingData = CShort(er)
        ' Every path that set the flag ends here, including the jump through StopDigitizing, so
        ' the next tick can run.
        gInsideTimerServiceRoutine = False ' ----------------------------------------------------------------
    End Function

    Public Sub Stop_And_Dispose_Of_Timer()
        If (IsNothing(gDigitizeProcessTimer)) Then Exit Sub

        ' Stop comes before Dispose so no further ticks are raised.
        gDigitizeProcessTimer.Stop()
        gDigitizeProcessTimer.Dispose()
        ' Setting the timer to Nothing lets the IsNothing checks in the service routine and in
        ' DigitizeProcess_Stop skip it.
        gDigitizeProcessTimer = Nothing 'I do this because ValidObject_Auto can then verify weather the timer
        'exists or does not exist
    End Sub


    Public Sub METHOD_Channels_Button_Click()

        ' Refused while digitizing, since this disables channels and overwrites driver buffers.
        If (gCurrentlyDigitizing) Then
            MsgBox("We cannot open this window while digitizing.")
            Exit Sub
        End If
        Dim er As Integer
        Dim boxNum As Integer
        er = DisableAllChannelsForDigitizing()
        If (ErrorHere(CType(er, Short), "mcb1")) Then Exit Sub
        ' Driver buffers get the current VB data before the instruNet window opens.
        VbDataBuffers_CopyToDLLDvrBuffers()
        Open_instruNet_Window_VB(2)
        ' When set, the digitize list is rebuilt from channels enabled in the instruNet window,
        ' and boxes that allow auto-add get those channels.
        If (gCopyChannelsFromNetworkPage) Then 'if false digitized channels on page will be what we saved before
            DigitizeList_CopyFromDriverDLL(jNoMassage, CShort(gRun_EndUser_SegmentProcessor))
            For boxNum = 0 To (gNumBoxes - 1) 'first event is to add channels to BOX and DISP objs w/o channels
                If gBox(boxNum).autoAddPolicy <> 1 Then
                    AutoAddChannelsToThisDisplayBox(CShort(boxNum), gEndUser_GRAPHICS)
                    Redraw_OneBox(CShort(boxNum), gEndUser_GRAPHICS)
                End If
            Next boxNum
        End If
        ' Channels are left disabled for digitizing. VbDataBuffers_AttachToDLLUserBuffers enables
        ' only the listed ones at start.
        er = DisableAllChannelsForDigitizing()
        If (ErrorHere(CType(er, Short), "mcb2")) Then Exit Sub
    End Sub


    '---------------------------------------------------------------------------------------------
    'Job: This routine sets parameters to be used in the next digitization.
    '---------------------------------------------------------------------------------------------
    Public Sub DigitizeProcess_SetTimingParams(ByVal ptsPerScan As Long, _
                         ByVal numScans As Long, _
                         ByVal sampleRate As Double, _
                         ByVal continousScans As Boolean, _
                         ByVal processSegmentsInsteadOfScans As Boolean, _
                         ByVal run_EndUser_PostAcqAnalysis As Boolean, _
                         ByVal run_EndUser_SegmentProcessor As Boolean, _
                         ByVal copyChannelsFromNetworkPage As Boolean, _
                         ByVal waitTillDigitizationCompletes As Boolean)

        gNumScans = numScans 'used by during digitization in endUser_Analysis.dll
        ' A Short copy of a Boolean, so True is stored as -1.
        gContinuousScans = CShort(continousScans)
        If (CShort(processSegmentsInsteadOfScans)) Then processSegmentsInsteadOfScans = True
        gProcessSegmentsInsteadOfScans = processSegmentsInsteadOfScans
        If (CShort(run_EndUser_PostAcqAnalysis)) Then run_EndUser_PostAcqAnalysis = True
        gRun_EndUser_PostAcqAnalysis = run_EndUser_PostAcqAnalysis
        If (CShort(run_EndUser_SegmentProcessor)) Then run_EndUser_SegmentProcessor = True
        gRun_EndUser_SegmentProcessor = run_EndUser_SegmentProcessor
        If (CShort(waitTillDigitizationCompletes)) Then waitTillDigitizationCompletes = True
        gWaitTillDigitizationCompletes = waitTillDigitizationCompletes

        gPtsPerScan_nextDigi = ptsPerScan
        ' Stays 0 until data has been digitized under the new settings.
        gPtsPerScan_currentData = 0 'in VB it is set to some number, but in the ActiveX DLL, not so.
        gSampleRate_nextDigi = sampleRate
        ' The sample rate is copied at once, because data arrays for FFT channels are sized from
        ' the current rate.
        gSampleRate_currentData = gSampleRate_nextDigi
        If (CShort(copyChannelsFromNetworkPage)) Then copyChannelsFromNetworkPage = True
        gCopyChannelsFromNetworkPage = copyChannelsFromNetworkPage
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' Called from METHOD_Load()
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub Digitize_Initialize()
        gNumDigiCh = 0
        gNumScans = 1
        gContinuousScans = CShort(False)
        gProcessSegmentsInsteadOfScans = True
        gPtsPerScan_nextDigi = 1000
        gPtsPerScan_currentData = 0 'it is set to zero because we won't trust that it is initialized.
        gSampleRate_nextDigi = 10000
        gSampleRate_currentData = gSampleRate_nextDigi

        ' The channel maximum must be set before gDigiChan is sized from it. ReDim gives it max+1
        ' elements.
        If (gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll < 10) Then
            EndProgram_iNet("gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll had not been set in Initialize_instruNet_MAIN().")
        End If

        ReDim Preserve gDigiChan(gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll)

        gCurrentlyDigitizing = False
        gDigitizeProcessCtr = 0
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' JOB:     Add a channel to a digitize list. If you are primarily using your ActiveX DLL
    '          to digitize data, presumably you will want to reload your digitize list with channels from
    '          the instruNet config page.
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function DigitizeList_AddOneItem_ChAddrP(ByRef chAddrDLL As chAddrP _
                                                    , ByVal massageType_arg As Short _
                                                    , ByVal runEndUser_SegmentProcessor As Short _
                                                    ) As Short
        Dim netNum As Short, devNum As Short, modNum As Short, chanNum As Short
        'This routine is is not used as much as the routine below this one
        GetChannelAddress(chAddrDLL, netNum, devNum, modNum, chanNum)
        Return DigitizeList_AddOneItem _
            (netNum, devNum, modNum, chanNum _
            , massageType_arg _
            , runEndUser_SegmentProcessor _
            )
    End Function

    Public Function DigitizeList_AddOneItem(ByVal netNum As Short _
                                            , ByVal devNum As Short _
                                            , ByVal modNum As Short _
                                            , ByVal chanNum As Short _
                                            , ByVal massageType_arg As Short _
                                            , ByVal runEndUser_SegmentProcessor As Short _
                                            ) As Short
        Dim errNum As Short
        Dim notifyErr As Short
        Dim newEntry As Short
        notifyErr = 0

        newEntry = gNumDigiCh
        gNumDigiCh = CShort(gNumDigiCh + 1)
        ' The upper bound equals the new count, which always leaves one slot past the last entry.
        ReDim Preserve gDigiChan(gNumDigiCh)
        With gDigiChan(newEntry)
            .netNum = CByte(netNum)
            .deviceNum = CByte(devNum)
            .moduleNum = CByte(modNum)
            .chanNum = CByte(chanNum)
            .bNum = -1 'assume channel does not reside in BOX object memory
            .dNum = -1 'assume this is not attached to a disp yet
            .runEndUser_SegmentProcessor = runEndUser_SegmentProcessor
            .massageType = massageType_arg
        End With
        ' The array is reset only after massageType has been stored, because the reset branches on
        ' it.
        DigitizeList_ResetDataArray(newEntry)

        'Uses dataArrayY in digiLIST
        errNum = LoadChannelAddress_VB(gDigiChan(newEntry), netNum, devNum, modNum, chanNum)
        ' LoadChannelAddress returns 0 when the channel cannot be found. This function then
        ' returns 0; -1, the VB True value, means success.
        If (0 = errNum) Then
            notifyErr = NotifyWeCannotLocateThisChannel(gDigiChan(newEntry).chAddrDLL)
            Return 0 'error
        End If
        Return -1
    End Function

    Public Sub DigitizeList_ResetDataArray(ByVal cNum As Integer)
        Dim i As Integer
        Dim ct As Long
        Dim numP As Long
        Dim ptSize As Long

        With gDigiChan(cNum)
            ' Any massageType other than jNoMassage or jFFTMassage ends the program, so
            ' massageType must be set before this is called.
            If (gDigiChan(cNum).massageType = jNoMassage) Then
                .dataArrayY.ptsPerXunit = gSampleRate_nextDigi
                .dataArrayY.firstPt_Xunits = 0
                .dataArrayY.numValidPts = gPtsPerScan_nextDigi
                ' Two extra points of padding are kept past the scan length.
                .dataArrayY.numBufferPts = gPtsPerScan_nextDigi + 2 'we have to have "SetTimings < getTimings" when digitizing, therefore pad buffer with 2
            ElseIf (gDigiChan(cNum).massageType = jFFTMassage) Then
                ' For 1000 points per scan, i = 9 and ptSize = 512/2 = 256 valid FFT points. At
                ' 10000 Hz, ptsPerXunit = 256/5000 = 0.0512 points per Hz. This uses
                ' gSampleRate_currentData, so the sample rate must be set before channels are
                ' added.
                i = CInt(Int(Math.Log(CDbl(gPtsPerScan_nextDigi)) / Math.Log(2)))
                ptSize = CLng(((2 ^ i) / 2))

                .dataArrayY.ptsPerXunit = ptSize / (gSampleRate_currentData / 2)
                .dataArrayY.firstPt_Xunits = 0
                .dataArrayY.numValidPts = ptSize
                .dataArrayY.numBufferPts = gPtsPerScan_nextDigi + 2
            Else
                EndProgram_iNet("bad massageType")
            End If

            ' ReDim Preserve below allocates a new array, so any existing pin is released first. A
            ' fresh GCHandle marks the array as not pinned, which the re-pin check in
            ' VbDataBuffers_AttachToDLLUserBuffers relies on.
            If (.dataArrayY.arrayIsPinned) Then .dataArrayY.gcHandle.Free()
            .dataArrayY.gcHandle = New GCHandle
            .dataArrayY.pinnedAddress = 0
            .dataArrayY.arrayIsPinned = False

            ' The upper bound is numBufferPts, so the array holds one element more than
            ' numBufferPts. The loop clears indexes 0 to numBufferPts-1.
            ReDim Preserve .dataArrayY.data(CInt(.dataArrayY.numBufferPts))
            numP = .dataArrayY.numBufferPts - 1
            For ct = 0 To numP 'initialize buffer so we can see what happens when we re-process it
                .dataArrayY.data(CInt(ct)) = 0
            Next
        End With
    End Sub


    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' JOB: This routine works with DigitizeList_CopyFromDriverDLL() to read a list of all
    ' of your digitizing channels!
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Sub DigitizeList_ResetList()

        'this is what you used to prepare the list and initialize it before you started adding channels
        ReDim gDigiChan(0)
        gNumDigiCh = 0

    End Sub


    ''' <summary>
    ''' Matches the EventHandler signature for the timer Tick; the status code is discarded.
    ''' </summary>
    Public Sub METHOD_DigitizeProcess_Timer(ByVal myObject As Object, ByVal myEventArgs As System.EventArgs)
        DigitizeProcess_ServiceIncomingData() 'connect to DigitizeProcessServiceRoutine()
    End Sub

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++   
    ' Stores the button that starts and stops digitizing
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++    
    Public Sub DigitizeProcess_SetControlItems(ByRef StartStopButton As System.Windows.Forms.Button)
        gStartStopButton = StartStopButton
    End Sub

    Public Function LoadChannelAddress_VB(ByRef digiChAddr As chAddr, ByRef netNum As Short, ByRef devNum As Short, ByRef modNum As Short, ByRef chanNum As Short) As Short
        ' The address fields are copied even when LoadChannelAddress fails.
        LoadChannelAddress_VB = CShort(LoadChannelAddress(digiChAddr.chAddrDLL, CByte(netNum), CByte(devNum), CByte(modNum), CByte(chanNum)))
        With digiChAddr
            .netNum = CByte(netNum)
            .moduleNum = CByte(modNum)
            .deviceNum = CByte(devNum)
            .chanNum = CByte(chanNum)
        End With
    End Function

    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++    
    ' Based on the state of the gStartStopButton, we either Start or Stop.
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++  
    Public Sub METHOD_StartStopButton_Click()
        If (gCurrentlyDigitizing) Then
            DigitizeProcess_Stop()
        Else
            DigitizeProcess_Start()
        End If
    End Sub


    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' JOB: Read iNet digitize buffer
    ' PARAMETERS:
    '   processOneScanAtATime: Causes digitizeCommand to return only after a scan has been completed.
    '   numDigiCh: Number of digitize channels
    '   digiChAddr: Array of addresses for the Digitizing Channels
    '   stripChartRecorder: enable digitize Circular bufferring
    '   numScans: Number of digitize Scans
    '   ptsPerScan: Number of points in scan
    '   ptsPerSecPerChan: points per second in a single digitize Channel
    '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function Digitize_iNet_Data(ByVal processOneScanAtATime As Short _
                    , ByVal ptsPerScan As Long _
                    , ByVal ptsPerSecPerChan As Long _
                    , ByVal numScans As Long _
                    , ByRef numDigiCh As Short _
                    , ByVal stripChartRecorder As Short _
                    , ByRef digiChAddr() As chAddr _
                    ) As Short

        Dim c As Long
        Dim cNum As Short
        Dim netNum As Short
        Dim devNum As Short
        Dim modNum As Short
        Dim chanNum As Short
        Dim channelExists As Short
        Dim allData As Double
        'error handling and digitze variables
        Dim trigChanFound As Short
        Dim masterOn As Short
        Dim enableTrigger As Short
        Dim netNum2 As Short
        Dim devNum2 As Short
        Dim modNum2 As Short
        Dim chanNum2 As Short
        Dim tChan As chAddr
        Dim mV_trigger As Double
        Dim bShowExceptionInfo As Short
        'Description of instruNet digitize params
        Dim first_pt As Long
        Dim last_pt As Long
        Dim ptsTransferred As Long
        Dim bufferStart_64bit_address As Long
        Dim pointToPullindex_base1 As Long
        Dim firstScanNumToPull_base1 As Long
        Dim pullsToTheEndOfAScan As Short
        Dim controllerIsFinished As Short
        Dim scanNumberInProcessBffr_base1 As Long
        Dim scanNumberInAcquistionBffr_base1 As Long
        Dim firstScanPulled_base1 As Short
        Dim workWithTheDriverRamBuffer As Short
        Dim theNextDataAccIsTheLast As Short 'set by the driver when the last block has been posted
        Dim i16 As Short

        Digitize_iNet_Data = 0
        i16 = 0 'insure i16 is initialized
        ' With no channels nothing is pinned, and CleanUp returns the detach result.
        If (numDigiCh = 0) Then
            MsgBox("No channels have been selected to digitize.")
            GoTo CleanUp
        End If

        ' Any nonzero Short becomes -1.
        If (stripChartRecorder) Then stripChartRecorder = True
        If (processOneScanAtATime) Then processOneScanAtATime = True

        For cNum = 0 To (numDigiCh - 1)
            'verify that all of the channels that we want to digitize still exist. We could use the Try/Catch() method.
            'determine if channel exists
            GetChannelAddress(digiChAddr(cNum).chAddrDLL, netNum, devNum, modNum, chanNum)
            channelExists = THIS_CHANNEL_EXISTS(CByte(netNum), CByte(devNum), CByte(modNum), CByte(chanNum))
            If (channelExists = 0) Then
                i16 = NotifyWeCannotLocateThisChannel(digiChAddr(cNum).chAddrDLL)
                ' Returns 0 without CleanUp; no buffer has been pinned yet at this point.
                Exit Function
            End If
        Next
        For cNum = 0 To (numDigiCh - 1)
            ReDim Preserve gDigiChan(cNum).dataArrayY.data(CInt((ptsPerScan + 2)))
        Next

        ' Buffers must be attached before the timing parameters are set.
        i16 = VbDataBuffers_AttachToDLLUserBuffers(numDigiCh, digiChAddr, CInt(ptsPerScan))
        If (ErrorHere(i16, "Digitize_iNet_Data()")) Then GoTo CleanUp

        i16 = Set_iNet_TIMING_Parameters_32or64(ptsPerSecPerChan, ptsPerScan, numScans, stripChartRecorder, _
                                     2, 1, 1)

        If (ErrorHere(i16, "Set_iNet_TIMING_Parameters_32or64()")) Then GoTo CleanUp
        enableTrigger = 0
        If (enableTrigger) Then
            'This little block sets a trigger in place. In this case we are checking for a rising edge trigger
            netNum2 = 1
            devNum2 = 1
            modNum2 = 1
            chanNum2 = 1
            trigChanFound = LoadChannelAddress_VB(tChan, netNum2, devNum2, modNum2, chanNum2) 'set tChan to be trigger channel
            mV_trigger = 0 'setup trigger to initiate digitizing when this channel crosses zero volts on a rising edge
            i16 = Set_iNet_TRIGGER_Parameters(1, CSng(mV_trigger) _
                                  , 1, 0, tChan.chAddrDLL)
            If (ErrorHere(i16, "Set_iNet_TRIGGER_Parameters()")) Then GoTo CleanUp
        End If


        bShowExceptionInfo = SHOW_MESSAGE_DIALOG_UPON_ERROR() 'global to display erro messages
        i16 = PRESS_iNet_BUTTON(1)
        If (ErrorHere(i16, "StartDigitizeCommand")) Then GoTo CleanUp

        firstScanPulled_base1 = 1

        theNextDataAccIsTheLast = 0
        ' The loop runs until the driver reports the last block through theNextDataAccIsTheLast. A
        ' driver error leaves the loop and still reaches CleanUp.
        Do
            'keep calling service routine until the last block is posted.
            i16 = Service_All_iNet_Digitize_Buffers_32or64(1 _
                                     , theNextDataAccIsTheLast _
                                     , pullsToTheEndOfAScan _
                                     , controllerIsFinished _
                                     , scanNumberInProcessBffr_base1 _
                                     , scanNumberInAcquistionBffr_base1)
            If (ErrorHere(i16, "ServiceDigitizeBuffers()")) Then Exit Do 'break out of Do/While Statement
            ptsTransferred = 0
            ' In one-scan-at-a-time mode, data is pulled only when the driver flags a completed
            ' scan.
            If (processOneScanAtATime = 0) Or (pullsToTheEndOfAScan <> 0) Then
                'Get next digitize ScanArray and store scan data in "data" array
                For cNum = 0 To (numDigiCh - 1)
                    workWithTheDriverRamBuffer = 0
                    i16 = Access_Digitized_Data_In_Ram_Buffer_32or64(digiChAddr(cNum).chAddrDLL _
                                         , workWithTheDriverRamBuffer _
                                         , bufferStart_64bit_address _
                                         , pointToPullindex_base1 _
                                         , ptsTransferred _
                                         , firstScanNumToPull_base1 _
                                         )
                    If (ErrorHere(i16, "AccessDigitizeData()")) Then Exit Do 'break out of loop
                    masterOn = CShort(False)
                    If (masterOn) Then
                        first_pt = pointToPullindex_base1 - 1
                        last_pt = first_pt + ptsTransferred - 1
                        For c = first_pt To last_pt
                            allData = gDigiChan(cNum).dataArrayY.data(CInt(c))
                        Next c
                        '---------------------------------------------------------------------
                    End If
                Next cNum
            End If
        Loop While theNextDataAccIsTheLast = 0

CleanUp:

        ' Always unpins, whether the loop ended normally or on an error.
        i16 = VbDataBuffers_DetachFromDLLUserBuffers(numDigiCh, digiChAddr)
        Digitize_iNet_Data = i16


    End Function

    '------------------------------------------------------------------------------------------------
    'Job: This routine starts digitizing the channels of the digitize list. The gDigitizeProcessTimer
    '     then services the incoming data, and DigitizeProcess_Stop() ends it.
    '------------------------------------------------------------------------------------------------
    Public Function DigitizeProcess_Start() As Short
        Dim eq As Short 'eq = Error Type Query
        Dim cNum As Integer
        Dim boxNum, dispNum As Integer

        DigitizeProcess_Start = 0 'no error
        If (gNumDigiCh = 0) Then
            MsgBox(gMessageThatWeShowWhenUserTrysToDigitizeWithNoChannelsEnabledForDigitizing)
            Exit Function
        End If
        gPtsPerScan_currentData = gPtsPerScan_nextDigi
        For cNum = 0 To (gNumDigiCh - 1)
            DigitizeList_ResetDataArray(cNum)
        Next
        eq = VbDataBuffers_AttachToDLLUserBuffers(gNumDigiCh, gDigiChan, CInt(gPtsPerScan_currentData))
        If (ErrorHere(eq, "VbDataBuffers_AttachToDLLUserBuffers()")) Then GoTo CleanUp
        eq = Set_iNet_TIMING_Parameters_32or64(gSampleRate_nextDigi, gPtsPerScan_currentData, gNumScans, gContinuousScans, 2, 1, 1)
        If (ErrorHere(eq, "Set_iNet_TIMING_Parameters_32or64()")) Then GoTo CleanUp
        For boxNum = 0 To (gNumBoxes - 1)
            For dispNum = 0 To (gBox(boxNum).numDisp - 1)
                gBox(boxNum).disp(dispNum).clrBeforePlot = True
            Next
        Next
        eq = PRESS_iNet_BUTTON(1)
        If (ErrorHere(eq, "StartDigitizeCommand")) Then GoTo CleanUp
        gSampleRate_currentData = GET_SAMPLE_RATE_IN_HZ(1)
        gDigitizeProcessCtr = 0
        gCurrentlyDigitizing = True
        If (ValidObject(gStartStopButton)) Then gStartStopButton.Text = "Stop"

        gDigitizeProcessTimer = New System.Windows.Forms.Timer
        gDigitizeProcessTimer.Interval = 50
        AddHandler gDigitizeProcessTimer.Tick, AddressOf gEndUser_CLASS.DigitizeProcess_Tick
        gDigitizeProcessTimer.Start()
        If (gWaitTillDigitizationCompletes) Then DigitizeProcess_WaitTillDone()
        Exit Function
CleanUp:
        VbDataBuffers_DetachFromDLLUserBuffers(gNumDigiCh, gDigiChan)
        DigitizeProcess_Start = eq
    End Function

    Public Sub DigitizeProcess_WaitTillDone()
        Dim dt As Double
        'this time creates a max wait_till_done time equal to 3 seconds
        dt = (DateAndTime.Timer + 3)
        ' This returns only when gCurrentlyDigitizing goes False. After 3 seconds the program ends
        ' only if the timer never ticked; once it has ticked, the wait has no time limit.
        Do
            System.Windows.Forms.Application.DoEvents()
            If (dt < DateAndTime.Timer) Then
                If (gDigitizeProcessCtr = 0) Then
                    EndProgram_iNet("The gDigitizeProcessTimer does not appear to be moving.")
                End If
            End If
        Loop While gCurrentlyDigitizing

    End Sub

    '------------------------------------------------------------------------------------------------
    'Job: This routine does nothing to the dataArray() values. Once this routine is called, it stops
    '     the digitizer, stops the timer, unmaps the user buffers from the driver and removes the
    '     marker lines.
    '------------------------------------------------------------------------------------------------
    Public Function DigitizeProcess_Stop() As Short
        Dim boxNum As Short
        Dim i As Integer

        DigitizeProcess_Stop = 0 'no error
        If (Not gCurrentlyDigitizing) Then
            MsgBox("You cannot stop digitizing if you are not digitizing.")
            Exit Function
        End If
        'Stop the digitizer. If the digitizer is not digitizing, calling this line
        'of code has no effect.
        PRESS_iNet_BUTTON(2)

        'give a second to allow software to stop
        i = 0
        ' Polls the controller up to 100000 times. If it still reports digitizing, the program
        ' ends instead of unpinning buffers the driver may still write.
        Do
            i += 1
            If (i > 100000) Then
                EndProgram_iNet("stop timed out")
            End If
        Loop While 0 <> CONTROLLER_IS_DIGITIZING(1)

        ' The flag is cleared before the timer is disposed. Any tick still queued then takes the
        ' not-digitizing branch at the top of the service routine and only bumps a counter.
        gCurrentlyDigitizing = False
        If (Not IsNothing(gDigitizeProcessTimer)) Then
            Stop_And_Dispose_Of_Timer()
        End If
        If (ValidObject(gStartStopButton)) Then gStartStopButton.Text = "Start" 'This line of code will set the states of your button

        'tell driver you are not going to process any more data
        Dim eq As Short 'eq = Error Type Query
        ' Detaching happens only after the controller has stopped, so no write lands in an
        ' unpinned array.
        eq = VbDataBuffers_DetachFromDLLUserBuffers(gNumDigiCh, gDigiChan)


        'removes marker lines
        For boxNum = 0 To (gNumBoxes - 1)
            Marker_Draw_Line_OneBox(CShort(boxNum), -1, gBox(boxNum), gEndUser_GRAPHICS)
            Marker_Draw_Text_OneBox(boxNum, gBox(boxNum), gEndUser_GRAPHICS)
        Next

        ' Post-acquisition analysis runs last, after the driver has stopped and the buffers are
        ' unpinned, so the hook may resize or re-pin arrays.
        If (gRun_EndUser_PostAcqAnalysis) Then gEndUser_CLASS.EndUser_PostAcqAnalysis()
        DigitizeProcess_Stop = eq
    End Function

    '------------------------------------------------------------------------------------------------
    'Job: This routine is used in conjunction with VBDataBuffers_DetachFromDLLUserBuffers().
    ' Take each channels DataArrayY.Data() variable and pin the arrays to memory so that the numbers
    ' can be written by the driver, then hand the pinned address and size to the driver.
    '------------------------------------------------------------------------------------------------
    Public Function VbDataBuffers_AttachToDLLUserBuffers(ByRef numDigiCh As Short _
                                        , ByRef digiChAddr() As chAddr _
                                        , ByVal ptsPerScan As Integer _
                                        ) As Short
        Dim eq As Short 'eq = Error Type Query
        Dim cNum As Short
        Dim size As Long

        eq = DisableAllChannelsForDigitizing()
        If (ErrorHere(eq, "DisableAllChannelsForDigitizing")) Then Return eq
        For cNum = 0 To (numDigiCh - 1)
            ' Each array may be pinned once per attach/detach pair. Pinning twice would leak the
            ' first GCHandle.
            If (digiChAddr(cNum).dataArrayY.arrayIsPinned) Then
                Throw New Exception("Need to call VBDataBuffers_DetachFromDLLUserBuffers() before re-pinning.")
            Else
                ' The array is sized before pinning because a later ReDim would move it away from
                ' the address given to the driver.
                ReDim Preserve digiChAddr(cNum).dataArrayY.data(CInt(digiChAddr(cNum).dataArrayY.numBufferPts))
                digiChAddr(cNum).dataArrayY.pinnedAddress = VbFlt32Array_to_Address(digiChAddr(cNum).dataArrayY.data, digiChAddr(cNum).dataArrayY.gcHandle)
                digiChAddr(cNum).dataArrayY.arrayIsPinned = True
            End If
            'Both of these Set_iNet_Field() commands must come before the Set_iNet_TIMING_Parameters() commands in the Digitize_iNet_Data() command.
            'Enable user buffers for digitizing
            ' 2 Uses userAddress that is set in conjunction with the second calling argument
            eq = SetField_int64(digiChAddr(cNum).chAddrDLL, -16, 2, digiChAddr(cNum).dataArrayY.pinnedAddress)
            If (ErrorHere(eq, "SetField_int32(userAddr)")) Then Exit For
            ' 3 Uses userBuffSize of length size to pass size to instruNet device driver
            size = 4 * ptsPerScan
            'This one must come AFTER setting the pinned address of the array
            eq = SetField_int64(digiChAddr(cNum).chAddrDLL, -16, 3, size)
            If (ErrorHere(eq, "SetField_int32(userBuffSize)")) Then Exit For
            'This gets set once for each buffer
            eq = SetField_int32(digiChAddr(cNum).chAddrDLL, -16, 1, 1)
            If (ErrorHere(eq, "SetField_int32(digitizeOnOff)")) Then Exit For
        Next

        VbDataBuffers_AttachToDLLUserBuffers = eq

    End Function

    '------------------------------------------------------------------------------------------------
    'Job:  This routine copies the data of your VB arrays with a memcpy() into the ram buffer of the
    'instruNet driver.
    '-----------------------------------------------------------------------------------------------
    Public Sub VbDataBuffers_CopyToDLLDvrBuffers()
        Dim dvrSize As Long
        Dim dvrAdd As Long

        'insure that number of points in Driver and defined in VB is the same -----------------
        Dim i As Integer
        Dim eq As Short
        Dim add_lastDatum As Double
        Dim numBytes As Long

        eq = Set_iNet_TIMING_Parameters_32or64(gSampleRate_nextDigi, gPtsPerScan_nextDigi + 6, gNumScans, gContinuousScans, 2, 1, 1)
        If (ErrorHere(eq, "ctd1")) Then Exit Sub
        eq = DisableAllChannelsForDigitizing()
        If (ErrorHere(eq, "ctd2")) Then Exit Sub

        For i = 0 To (gNumDigiCh - 1)
            eq = SetField_int32(gDigiChan(i).chAddrDLL, -7, 1, 1)
            If (ErrorHere(eq, "ctd3")) Then Exit Sub
        Next
        SET_UP_DIGITIZATION()

        For i = 0 To (gNumDigiCh - 1)
            dvrSize = GetField_int64(gDigiChan(i).chAddrDLL, -15, 3, eq)
            If (ErrorHere(eq, "ctd6")) Then Exit For

            ' Both sizes are in bytes: 1000 valid points need 4000 bytes. Data larger than the
            ' driver buffer is not copied.
            numBytes = gDigiChan(i).dataArrayY.numValidPts * 4
            If (numBytes > dvrSize) Then
                ErrorHere(1, "BufferTooSmall")
                Exit For
            End If
            dvrAdd = GetField_int64(gDigiChan(i).chAddrDLL, -15, 2, eq)
            If (ErrorHere(eq, "ctd7")) Then Exit For
            If (numBytes > 0) Then add_lastDatum = gDigiChan(i).dataArrayY.data(CInt(((numBytes / 4) - 1)))
            iNet_memcopy_flt32_addr(gDigiChan(i).dataArrayY.data, dvrAdd, CLng((numBytes / 4)))

            'intializes numPoints transfered by memcpy the size of the VB array, the mem_copy is not
            'memcopy_andswap, so this should be acknoleged as number of array points.
            eq = SetField_int64(gDigiChan(i).chAddrDLL, -15, 5, CLng((numBytes / 4)))
            If (ErrorHere(eq, "ctd8")) Then Exit For
        Next
    End Sub

    '------------------------------------------------------------------------------------------------
    'Job:  This routine copies the data from the ram buffer of the instruNet driver with a memcpy()
    'into your VB arrays.
    '-----------------------------------------------------------------------------------------------
    Public Sub VbDataBuffers_CopyFromDLLDvrBuffers()
        Dim dvrSize As Long
        Dim dvrAdd As Long
        Dim vb_numPointsCanAccept As Long
        Dim vb_numPointsToTake As Long
        Dim i As Integer
        Dim eq As Short

        For i = 0 To (gNumDigiCh - 1) 'for each channel of the digitize list
            dvrAdd = GetField_int64(gDigiChan(i).chAddrDLL, -15, 2, eq)
            If (ErrorHere(eq, "cfd1")) Then Exit For
            dvrSize = GetField_int64(gDigiChan(i).chAddrDLL, -15, 3, eq)
            If (ErrorHere(eq, "cfd2")) Then Exit For
            With gDigiChan(i)
                ' Driver size is in bytes, so it is divided by 4. The count is capped at
                ' numBufferPts so the copy fits the VB array.
                vb_numPointsToTake = CLng((dvrSize / 4))
                vb_numPointsCanAccept = .dataArrayY.numBufferPts
                'The driver controls the number of points the digitizer puts in the buffer of the 32or64bit dll. This means that the user should only
                'really deal with how many points he can accept from the driver DLL buffers in his random access memory.
                If (vb_numPointsToTake > vb_numPointsCanAccept) Then vb_numPointsToTake = vb_numPointsCanAccept
                ' The array is resized to its full buffer length before the copy, so the memcpy
                ' target is at least numBufferPts elements.
                ReDim Preserve .dataArrayY.data(CInt(.dataArrayY.numBufferPts))
                If (vb_numPointsToTake > 0) Then iNet_memcopy_addr_flt32(dvrAdd, .dataArrayY.data, vb_numPointsToTake)
                eq = SetField_int32(gDigiChan(i).chAddrDLL, -7, 1, 2)
                If (ErrorHere(eq, "cfd3")) Then Exit For
            End With
        Next
    End Sub

    '------------------------------------------------------------------------------------------------
    'Job: This routine disables the channels for digitizing, hands no user buffer to the driver any
    '     more and unpins the VB arrays that VbDataBuffers_AttachToDLLUserBuffers() pinned.
    '------------------------------------------------------------------------------------------------
    Public Function VbDataBuffers_DetachFromDLLUserBuffers(ByRef numDigiCh As Short, _
                                        ByRef digiChAddr() As chAddr) As Short

        Dim eq As Short 'eq=error query
        Dim i As Integer
        Dim dvrAdd As Long
        Dim bufferState As Double
        Dim checkDriverBuffer As Short

        For i = 0 To (numDigiCh - 1)
            checkDriverBuffer = 0
            If (checkDriverBuffer) Then
                'Turn off digitizing if it has not done so already
                bufferState = GetField_int32(digiChAddr(i).chAddrDLL, -15, 1, eq)
                If (ErrorHere(eq, "SetField_int32(userAddr)")) Then Exit For
                'Validity Test
                If (bufferState = 1) Then
                    MsgBox("aaa")
                End If
                dvrAdd = GetField_int64(digiChAddr(i).chAddrDLL, -15, 2, eq)
                If (ErrorHere(eq, "SetField_int64(userAddr)")) Then Exit For
                If (dvrAdd <> 0) Then MsgBox("bbb")
            End If


            '     DISABLE CHANNELS STATE
            eq = SetField_int32(digiChAddr(i).chAddrDLL, -7, 1, 2)
            If (ErrorHere(eq, "SetField_int32(dispOnOff)")) Then Exit For
            eq = SetField_int64(digiChAddr(i).chAddrDLL, -16, 2, 0) 'eq=OK
            If (ErrorHere(eq, "SetField_int64(userAddr)")) Then Exit For
            eq = SetField_int64(digiChAddr(i).chAddrDLL, -16, 3, 0)
            If (ErrorHere(eq, "SetField_int64(userBuffSize)")) Then Exit For
            eq = SetField_int32(digiChAddr(i).chAddrDLL, -16, 1, 2)
            If (ErrorHere(eq, "SetField_int32(userBuffSize)")) Then Exit For

            If (gDigiChan(i).dataArrayY.arrayIsPinned) Then
                gDigiChan(i).dataArrayY.gcHandle.Free()
                gDigiChan(i).dataArrayY.gcHandle = New GCHandle
                gDigiChan(i).dataArrayY.pinnedAddress = 0
                gDigiChan(i).dataArrayY.arrayIsPinned = False
            End If
        Next
        VbDataBuffers_DetachFromDLLUserBuffers = eq

    End Function

    Public Function DigitizeList_CopyFromDriverDLL(ByVal massageType As Short, _
                                                   ByVal runEndUser_SegmentProcessor As Short) As Short
        ' The list is emptied first, so only channels enabled in the driver remain. An error
        ' partway leaves a partial list.
        DigitizeList_ResetList()

        Dim netNum As Byte
        Dim devNum As Byte
        Dim modNum As Byte
        Dim chanNum As Byte
        Dim digitizeState As Short
        Dim numNets As Short
        Dim numDevices As Short
        Dim numModules As Short
        Dim numChan As Short
        Dim fieldExists As Short

        DigitizeList_CopyFromDriverDLL = 0
        numNets = GET_NUMBER_OF_NETWORKS()
        If (GotErrorOnLastRoutine("GET_NUMBER_OF_NETWORKS()")) Then Exit Function
        ' Networks, devices, modules and channels are numbered from 1. CByte raises an
        ' OverflowException for counts above 255.
        For netNum = 1 To CByte(numNets)
            numDevices = GET_NUMBER_OF_DEVICES(netNum)
            If (GotErrorOnLastRoutine("GET_NUMBER_OF_DEVICES()")) Then Exit Function
            For devNum = 1 To CByte(numDevices)
                numModules = GET_NUMBER_OF_MODULES(netNum, devNum)
                If (GotErrorOnLastRoutine("GET_NUMBER_OF_MODULES()")) Then Exit Function
                For modNum = 1 To CByte(numModules)
                    numChan = GET_NUMBER_OF_CHANNELS(netNum, devNum, modNum)
                    If (GotErrorOnLastRoutine("GET_NUMBER_OF_CHANNELS()")) Then Exit Function
                    For chanNum = 1 To CByte(numChan)
                        fieldExists = THIS_FIELD_EXISTS(netNum, devNum, modNum, chanNum, -7, 1)
                        If (fieldExists) Then
                            digitizeState = CShort(iNet_int32(netNum, devNum, modNum, chanNum _
                                     , -7, 1, 1 _
                                     , 0))

                            ' Only channels whose field reads 1 are added, all with the same
                            ' massage type and segment-processor setting.
                            If (digitizeState = 1) Then
                                'massage type has to do with preprocesing of digitized data right after acquistion.
                                'The first time the variable gDigiChan.massageType gets set after adding a channel to the digitizeList, the dataArray gets reset based
                                'on what massage type you will use on the data.
                                DigitizeList_AddOneItem(netNum, devNum, modNum, chanNum, massageType, runEndUser_SegmentProcessor)
                            End If
                        End If
                    Next 'Channel
                Next 'Module
            Next 'Device
        Next 'Network
    End Function


    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    ' This routine will use the digitize list together with the
    ' presently set values to see how many points are acquired in a second.
    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
    Public Function DigitizeProcess_MeasureActualSampleRate() As Single
        Dim i As Integer
        Dim er As Short
        er = DisableAllChannelsForDigitizing()
        If (ErrorHere(er, "dpmasr0")) Then GoTo errorHandler06
        For i = 0 To (gNumDigiCh - 1)
            er = SetField_int32(gDigiChan(i).chAddrDLL, -7, 1, 1)
            If (ErrorHere(er, "dpmasr1")) Then GoTo errorHandler06
        Next
        '---------- Actually do the first digitizing function that gets the sample rate of the data--------
        'we turn on digitizing just so we can run the SET_UP_DIGITIZATION() macro in ways that do not create new digitize buffers.
        er = Set_iNet_TIMING_Parameters_32or64(gSampleRate_nextDigi, gPtsPerScan_nextDigi, gNumScans, gContinuousScans, 2, 1, 1)
        If (ErrorHere(er, "dpmasr2")) Then GoTo errorHandler06
        ' Timing is applied to the listed channels only long enough to read back the achieved
        ' rate. Channels are disabled again afterwards.
        SET_UP_DIGITIZATION()

        DigitizeProcess_MeasureActualSampleRate = CSng(GET_SAMPLE_RATE_IN_HZ(1))
        er = DisableAllChannelsForDigitizing()
        If (ErrorHere(er, "dpmasr3")) Then GoTo errorHandler06

        Exit Function 'no errors
errorHandler06:
        ' The result is 1 Hz on any error, and the message box is shown.
        DigitizeProcess_MeasureActualSampleRate = 1.0! 'this will make the sample rate an unrealistic number. That will tell the user that we havn't got a box
        'to get any samples from, and that simulation is being turned on.
        MsgBox("Digitize_iNet_Data() Error. Simulation is being turned on")

    End Function


End Module
