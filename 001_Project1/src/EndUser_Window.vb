Option Strict Off
Option Explicit On

Partial Public Class EndUser_Window
	Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As EndUser_Window
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As EndUser_Window
        Get
            ' A disposed form cannot be shown again, so once the window is closed the next access
            ' builds a fresh one.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag tells the constructor to store itself as the default instance. Without
                ' it, the constructor only does so for the entry-point form type.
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
#End Region

    Function EndUser_Start_ExampleOne() As Short
        ' This function demonstrates how to program instruNet using Visual Basic.  Please
        ' read this function in detail, and try stepping (one step at a time) through the code.
        '
        ' Note that this function calls several sub functions (which are further down in this file).
        '
        Static FirstTimeInHere As Boolean = False
        Dim iErrorCode As Short
        Dim localStr As String
        Dim cNum As Short
        Dim lenVar As Long
        Dim iii As Long
        Dim localSum, localAvg As Double
        Dim numHighSpeedVin As Short
        Dim InputVoltage As Single
        Dim VoutAddr As Short
        Dim OutputVoltage As Double
        Dim StartInHere As Short

        ' FirstTimeInHere is Static, so the driver setup and opening messages run on the first
        ' Start press for this form only. Later presses go straight to the channel lists.
        If Not FirstTimeInHere Then
            FirstTimeInHere = True

            MsgBox("We are now executing the Start function (in file 'EndUser Example1.vb').  This will read several instruNet voltages and digitize several channels.  We recommend that you step through this function, one line at a time.")
            MsgBox("To learn more about programming instruNet in Visual Basic, please press the Help button in the Example1 window.  Please wait a moment after pressing OK.")

            ' You MUST call Initialize_instruNet_MAIN() ONLY ONCE in your program.  You should call it FIRST,
            ' before any other instruNet call.
            Initialize_instruNet_MAIN(Me, DefInstance, wJumpIntoDemoModeIfNoDeviceExists)

            localStr = "We just loaded the instruNet driver successfully (good!)."
            ' Notes is handed to Setup_ListBox before the first Print_to_ListBox call, which
            ' writes into that list box.
            Setup_ListBox(DefInstance.Notes)
            Print_to_ListBox(localStr)
            Print_to_ListBox("")
            MsgBox(localStr)
        End If

        ' Get the list of voltage input channels.
        Dim VIn(gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll) As chAddrP
        ' VB arrays include the upper bound, so VIn has gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll + 1
        ' slots. numHighSpeedVin is read back as a count below.
        Get_List_of_Voltage_Input_Channels__VB(VIn, gZeroStart_ChAddr, 0, gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll, -1, 0, -1, 0, 0, 0, numHighSpeedVin)
        ' The digitize list below adds VIn(0), VIn(1) and VIn(2), so three channels are required.
        If numHighSpeedVin < 3 Then
            EndProgram_iNet("we could not locate at least THREE high speed Vin+ channels")
        End If

        ' Get the list of voltage output channels.
        Dim VOut(gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll) As chAddrP
        ' VoutAddr is tested > 0 before VOut(0) is written, so a system without output channels
        ' skips setting a voltage.
        Get_List_of_Voltage_Output_Channels__VB(VOut, gZeroStart_ChAddr, 0, gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll, -1, VoutAddr)

        InputVoltage = GetField_flt32(VIn(0), -6, 1, iErrorCode)
        If AlertOnError(iErrorCode) Then EndProgram_iNet("GetField_flt32() returned an error.")
        Print_to_ListBox("First Vin+ Input Voltage is = " & Str(InputVoltage))

        ' Print_to_ListBox() prints one line of text to the ListBox in this window.
        ' If you intend to show the user what you are printing, always add a short remark to the string.
        ' For example, don't just print a number.  Instead, do this:
        '   Print_to_ListBox ("The result is: " + Str (4))

        If VoutAddr > 0 Then
            OutputVoltage = 2
            iErrorCode = SetField_flt32(VOut(0), -6, 1, OutputVoltage)
            If AlertOnError(iErrorCode) Then EndProgram_iNet("SetField_flt32() returned an error.")
            Print_to_ListBox("We just set the first Vout channel Voltage to " & Str(OutputVoltage))
        End If

        MsgBox("We are now going to tell the instruNet driver to open the Network page window.")
        ' Open_instruNet_Window_VB() opens an instruNet window; here it opens the Network page.
        Open_instruNet_Window_VB(2)

        iErrorCode = Print_iNet_Channels(5)
        If AlertOnError(iErrorCode) Then EndProgram_iNet("Print_iNet_Channels() returned an error.")

        iErrorCode = Print_iNet_Fields(3)
        If AlertOnError(iErrorCode) Then EndProgram_iNet("Print_iNet_Fields() returned an error.")

        ' Read and write fields
        iErrorCode = ReadWriteFields_iNet()

        If AlertOnError(iErrorCode) Then EndProgram_iNet("ReadWriteFields_iNet() returned an error.")

        MsgBox("We are now going to digitize from 3 channels.")
        ' To digitize (that is, to collect data), set the timing parameters with
        ' DigitizeProcess_SetTimingParams(), add the channels to the digitize list
        ' and then call DigitizeProcess_Start().
        gNumScans = 1
        gPtsPerScan_nextDigi = 1000
        gSampleRate_nextDigi = 1000
        gContinuousScans = 0
        gProcessSegmentsInsteadOfScans = True
        gRun_EndUser_PostAcqAnalysis = False
        gRun_EndUser_SegmentProcessor = False
        gCopyChannelsFromNetworkPage = False
        ' The results loop reads gDigiChan directly after DigitizeProcess_Start returns, so this
        ' must stay True for the data to be complete there.
        gWaitTillDigitizationCompletes = True
        ' The Boolean arguments come from the globals just set. gContinuousScans is numeric, so it
        ' is passed as gContinuousScans <> 0. For example, 1000 points at 1000 samples per second
        ' spans 1 second of data.
        DigitizeProcess_SetTimingParams(gPtsPerScan_nextDigi, gNumScans, gSampleRate_nextDigi, gContinuousScans <> 0, gProcessSegmentsInsteadOfScans, gRun_EndUser_PostAcqAnalysis, gRun_EndUser_SegmentProcessor, gCopyChannelsFromNetworkPage, gWaitTillDigitizationCompletes)

        ' This sub takes the control that the digitization process
        ' should disable and enable while digitizing.  Pass Nothing here to skip this (usual).
        DigitizeProcess_SetControlItems(Nothing)

        DigitizeList_ResetList()
        ' A return of 0 means the channel was not added. The short messages tell the three calls
        ' apart.
        If DigitizeList_AddOneItem_ChAddrP(VIn(0), jNoMassage, 0) = 0 Then EndProgram_iNet("a")
        If DigitizeList_AddOneItem_ChAddrP(VIn(1), jNoMassage, 0) = 0 Then EndProgram_iNet("b")
        If DigitizeList_AddOneItem_ChAddrP(VIn(2), jNoMassage, 0) = 0 Then EndProgram_iNet("c")

        ' Call DigitizeProcess_Start().  This starts the digitization
        ' process; since gWaitTillDigitizationCompletes is True, it returns when the
        ' digitization is complete.
        DigitizeProcess_Start()

        Print_to_ListBox("")
        Print_to_ListBox("Digitize Results:")
        ' cNum indexes the digitized channels, 0 to gNumDigiCh - 1, not scans; gNumScans
        ' is 1.
        For cNum = 0 To gNumDigiCh - 1

            With gDigiChan(cNum)

                ' The "lenVar" variable is now equal to the index of the last point that contains real data.
                lenVar = .dataArrayY.numValidPts - 1

                ' Now perform a normal average.  Make localSum equal to 0 before the
                ' average is about to take place.
                localSum = 0
                ' lenVar is numValidPts - 1, so the loop covers indices 0 through numValidPts - 1
                ' and ignores any points past the valid count.
                For iii = 0 To lenVar
                    localSum = localSum + .dataArrayY.data(iii)
                Next iii
                ' If numValidPts is 0, the summing loop runs no times and this is 0/0. Because /
                ' is floating-point division, localAvg becomes NaN instead of raising an error.
                ' With 1000 points summing to 2500, the average is 2.5.
                localAvg = localSum / .dataArrayY.numValidPts

                ' Str adds a leading space to non-negative numbers, so no extra space is needed
                ' after "#" or before each value.
                localStr = "Digitize Channel #" + Str(cNum) + ": " + Str(.dataArrayY.numValidPts) + " points, " + Str(.dataArrayY.ptsPerXunit) + " sample rate, " + Str(localAvg) + " average value "
                Print_to_ListBox(localStr)

            End With
        Next cNum

        MsgBox("We digitized beautifully, and are now done!")

        ' -1 is True when tested as a Boolean. Set StartInHere to 0 to skip the macro exercise.
        StartInHere = -1
        If StartInHere Then

            Print_to_ListBox("We will now exercise the Macros")
            iErrorCode = Exercise_The_iNet_Macros()
            If AlertOnError(iErrorCode) Then EndProgram_iNet("Exercise_The_iNet_Macros() returned an error.")

        End If

        MsgBox("We finished processing the tasks in the START function (very good!!!).")
        ' This returns the last checked code, which is the macro exercise's code when StartInHere
        ' is nonzero.
        Return iErrorCode
    End Function

    Public Function Exercise_The_iNet_Macros() As Short
        Dim myStrings(6) As String
        Dim myAddresses(1) As chAddrP
        Dim myChannels(gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll) As chAddrP
        Dim CHANNEL_Address As chAddrP
        Dim applicationFlags As Integer
        Dim channelCategory As Short
        Dim directionFlags As Integer
        Dim myMessage As String
        Dim typeOfChannel As Short
        Dim grabMeModChNum As Short = 1
        Dim grabMeModuleDevNum As Short
        Dim disabledOk, enabledOk As Boolean
        Dim temp_d As Double
        Dim Result As Short
        Dim pressTheButtons As Boolean
        Dim whichField As Short
        Dim temp_f As Single
        Dim hardwareStatus As Short
        Dim checkField, networkBps As Integer
        Dim pointsOrScans As Long
        Dim grabMeModModNum, moduleModelNum As Short
        Dim moduleTempC As Single
        Dim grabMeModuleNetNum As Short
        Dim TestValues() As Short
        Dim numVinFound, totalChannels As Short
        Dim temp_i As Integer
        Dim bStatusOk, channelsFound As Boolean
        Dim startCursor As Cursor
        Dim whichSettingGroupNumOrType As Short = 1
        whichField = 1
        Dim showErrMsgBox, showErrCode As Short
        Dim channelExists, channelIsUseable, channelIsSimulated As Short
        Dim moduleExists, moduleIsUseable, moduleIsSimulated As Short
        Dim errorCode As Short
        Dim getValue As Boolean
        Dim channelValueStr As String = ""

        'NOTE: This VB module has a very simple procedure to look up an instruNet address on a module/channel.  Please feel free to cut and paste these code lines into your application and change it accordingly depending on your modules and application.

        bStatusOk = Get_List_of_Voltage_Input_Channels__VB(myAddresses, gZeroStart_ChAddr, 0, 1, -1, 0, -1, 0, 0, 0, numVinFound)
        Dim wiringBoxModelNum As Short
        Dim wiringBoxTempC As Single

        ' myAddresses(0) is only read after this check, so a failed lookup exits before using it.
        If bStatusOk = False Then Exit Function

        'Get Channel Information
        GetChannelAddress(myAddresses(0), grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)
        errorCode = Get_Channel_Information(myAddresses(0), grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum, channelExists, channelIsUseable, channelIsSimulated, typeOfChannel, channelCategory, directionFlags, applicationFlags, moduleModelNum)
        errorCode = LoadChannelAddress(CHANNEL_Address, grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)

        ' grabMeModChNum, moduleModelNum and, at the next call, grabMeModModNum are set to -1
        ' before these queries. Every later GET_ call passes these variables on, so those calls
        ' see -1 unless the driver writes a value back.
        grabMeModChNum = -1
        moduleModelNum = -1
        errorCode = Get_Channel_Information(myAddresses(0), grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum, channelExists, channelIsUseable, channelIsSimulated, typeOfChannel, channelCategory, directionFlags, applicationFlags, moduleModelNum)
        grabMeModModNum = -1
        moduleModelNum = -1
        errorCode = Get_Module_Information(myAddresses(0), 0, grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, moduleExists, moduleIsUseable, moduleIsSimulated, applicationFlags, moduleModelNum, wiringBoxModelNum, moduleTempC, wiringBoxTempC)
        channelsFound = Get_M_Channels_starting_At_The_Nth_Channel_WithinTheEntireSystem__VB(myChannels, gZeroStart_ChAddr, 2, 3, totalChannels)

        checkField = GET_CHANNEL_IN_OR_OUT_DIRECTION(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)
        typeOfChannel = GET_CHANNEL_TYPE(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)
        channelCategory = GET_CHANNEL_CATEGORY(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)
        directionFlags = GET_CHANNEL_DIRECTION_FLAGS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)
        applicationFlags = GET_CHANNEL_APPLICATION_FLAGS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)
        checkField = GET_CHANNEL_DIGITIZEABLE(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)
        myMessage = GET_CHANNEL_NAME(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)

        checkField = GET_MODULE_MODEL_NUMBER(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)
        checkField = GET_MODULE_TYPE(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)

        temp_f = GET_MODULE_PCB_TEMPERATURE_C(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)
        temp_f = GET_MODULE_REFERENCE_VOLTAGE_READBACK(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)
        hardwareStatus = GET_MODULE_HARDWARE_STATUS_FLAGS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)
        checkField = GET_MODULE_ON_OFF_SIMULATION_STATE(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)
        checkField = GET_MODULE_FULL_ACCURACY_STATUS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)
        checkField = GET_WIRING_BOX_MODEL_NUMBER(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)
        temp_f = GET_WIRING_BOX_TEMPERATURE_C(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)

        ' PRESS_iNet_BUTTON() simulates pressing a button in the instruNet window.
        pressTheButtons = False
        ' pressTheButtons is set to False just above, so this block runs only if that line is
        ' changed.
        If pressTheButtons Then
            Result = PRESS_iNet_BUTTON(1)
            Result = PRESS_iNet_BUTTON(2)
            Result = PRESS_iNet_BUTTON(4)
            Result = PRESS_iNet_BUTTON(3)
            Result = PRESS_iNet_BUTTON(5)
            Result = PRESS_iNet_BUTTON(6)
            Result = PRESS_iNet_BUTTON(7)
            Result = PRESS_iNet_BUTTON(8)
            Result = PRESS_iNet_BUTTON(10)
            Result = PRESS_iNet_BUTTON(9)
            Result = PRESS_iNet_BUTTON(12)
            Result = PRESS_iNet_BUTTON(11)
            Result = PRESS_iNet_BUTTON(13)
            Result = PRESS_iNet_BUTTON(14)
            Result = PRESS_iNet_BUTTON(15)
            Result = PRESS_iNet_BUTTON(16)
            Result = PRESS_iNet_BUTTON(17)
            Result = PRESS_iNet_BUTTON(19)
            Result = PRESS_iNet_BUTTON(18)
            Result = PRESS_iNet_BUTTON(20)
        End If
        '****************************'
        'BEGIN ERROR REPORTING MACROS
        '****************************'
        showErrCode = DONT_SHOW_MESSAGE_DIALOG_UPON_ERROR()
        ' Error dialogs are switched off and then back on, so the calls that follow run with
        ' dialogs shown. The status is then read back.
        showErrCode = SHOW_MESSAGE_DIALOG_UPON_ERROR()
        showErrMsgBox = GET_SHOW_MESSAGE_UPON_ERROR_STATUS()

        '**************************'
        'BEGIN MODULE INFO MACROS
        '*************************'

        'Get the current # of networks.
        checkField = GET_NUMBER_OF_NETWORKS()

        'Get the current # of devices in the Network.
        checkField = GET_NUMBER_OF_DEVICES(grabMeModuleNetNum)

        'Get the current # of modules in the Net/Dev.
        checkField = GET_NUMBER_OF_MODULES(grabMeModuleNetNum, grabMeModuleDevNum)

        'Get the current # of chs in the Net/Dev/Mod.
        checkField = GET_NUMBER_OF_CHANNELS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum)

        'Get the current # of Setting Groups in the Net/Dev/Mod/Ch.
        checkField = GET_NUMBER_OF_SETTINGS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)

        'Get the current # of fields in the Setting Group.
        checkField = GET_NUMBER_OF_FIELDS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum, whichSettingGroupNumOrType)

        'Make sure that the Network exists.
        getValue = THIS_NETWORK_EXISTS(grabMeModuleNetNum) <> 0

        'Make sure that the Network Device exists.
        getValue = THIS_DEVICE_EXISTS(grabMeModuleNetNum, grabMeModuleDevNum) <> 0

        'Make sure that the Network Device Module Exists.
        getValue = THIS_MODULE_EXISTS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum) <> 0

        'Make sure that the Network Device Module Ch Exists.
        getValue = THIS_CHANNEL_EXISTS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum) <> 0

        'Make sure that the Network Device Module Ch Setting Group Exists.
        getValue = THIS_SETTING_EXISTS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum, whichSettingGroupNumOrType) <> 0

        'Make sure that the Network Device Module Ch Setting Group Field Exists.
        getValue = THIS_FIELD_EXISTS(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum, whichSettingGroupNumOrType, whichField) <> 0

        'Set the Channel on; note this ONLY sets it to be digitized.
        enabledOk = ENABLE_CHANNEL_DIGITIZATION(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum) <> 0

        'Set the Channel off; note this turns off digitization.
        disabledOk = DISABLE_CHANNEL_DIGITIZATION(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum) <> 0

        'Get the current Sample Rate
        temp_d = GET_SAMPLE_RATE_IN_HZ(grabMeModuleNetNum)
        ' The rate just read is discarded, and 100 Hz is what gets set.
        temp_d = 100.0#

        'Set the new Sample Rate.
        Result = SET_SAMPLE_RATE_IN_HZ(grabMeModuleNetNum, temp_d)

        'Get the current points per scan
        pointsOrScans = GET_POINTS_PER_SCAN(grabMeModuleNetNum)
        ' A Long divided with / gives a Double, which Option Strict Off rounds back into the Long
        ' using banker's rounding. So 1000 becomes 500, 5 becomes 2, 7 becomes 4 and 1 becomes 0.
        ' Unlike the scan count below, a 0 here is passed on unchanged.
        pointsOrScans = pointsOrScans / 2

        ' Set the current points per scan
        Result = SET_POINTS_PER_SCAN(grabMeModuleNetNum, pointsOrScans)

        ' Get the current Number of Scans.
        pointsOrScans = GET_NUMBER_OF_SCANS(grabMeModuleNetNum)
        ' The scan count is halved the same way and reuses pointsOrScans, which holds a point count
        ' above and a scan count here. For example, 3 scans become 2.
        pointsOrScans = pointsOrScans / 2

        ' A single scan halves to 0.5, which rounds to 0, so the count is forced back to at least
        ' 1.
        If pointsOrScans <= 0 Then pointsOrScans = 1

        'Set the current Number of Scans.
        Result = SET_NUMBER_OF_SCANS(grabMeModuleNetNum, pointsOrScans)

        'Get the current Scan Mode.
        checkField = GET_SCAN_MODE(grabMeModuleNetNum)

        'Set the current Scan Mode.
        Result = SET_SCAN_MODE(grabMeModuleNetNum, checkField)

        'Get the current Network Bits per Second.
        networkBps = GET_NETWORK_BPS(grabMeModuleNetNum)

        ' Find out whether the controller is digitizing.
        checkField = CONTROLLER_IS_DIGITIZING(grabMeModuleNetNum)

        Result = SET_SAVE_DATA(2)

        Result = SET_OVERFLOW_ALERT(2)

        'Set the current digitize Trigger Mode.
        Result = SET_TRIGGER_MODE(grabMeModuleNetNum, 1)

        'Set the current Trigger Threshold Level.
        Result = SET_TRIGGER_THRESHOLD(grabMeModuleNetNum, 1.0!)

        'Set the current Trigger Slope.
        Result = SET_TRIGGER_SLOPE(grabMeModuleNetNum, 1)

        'Set the current Trigger Source Network number.
        Result = SET_TRIGGER_SOURCE(grabMeModuleNetNum, 5, grabMeModuleNetNum)

        'Set the current Trigger Source Device number.
        Result = SET_TRIGGER_SOURCE(grabMeModuleNetNum, 7, grabMeModuleDevNum)

        'Set the current Trigger Source Module number.
        Result = SET_TRIGGER_SOURCE(grabMeModuleNetNum, 6, grabMeModModNum)

        'Set the current Trigger Source Channel number.
        Result = SET_TRIGGER_SOURCE(grabMeModuleNetNum, 8, grabMeModChNum)
        'Get the current UserInterface type of the field.
        checkField = GET_USER_INTERFACE_TYPE(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum, whichSettingGroupNumOrType, whichField)

        'Get the current UserInterface category of the field.
        checkField = GET_USER_INTERFACE_CATAGORY(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum, whichSettingGroupNumOrType, whichField)

        'Get the current storage data type.
        checkField = GET_NATIVE_STORAGE_TYPE(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum, whichSettingGroupNumOrType, whichField)

        checkField = GET_NUMBER_OF_POPUP_ITEMS(grabMeModuleNetNum, 0, 1, 12, -12, 4)
        GET_ARRAY_OF_ADDRESS_NAMES_VB(grabMeModuleNetNum, 0, 1, 12, -12, 4, myStrings)
        '************************'
        'END MODULE INFO MACROS
        '************************'


        '**************************************'
        'Begin Data In and Out MACROS
        '**************************************'

        'Read the channel value as a floating point number.
        temp_f = GET_CHANNEL_VALUE_FLT32(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)

        'Read the channel value as an integer.
        checkField = GET_CHANNEL_VALUE_INT32(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum)

        'Read the channel value as a string.
        Result = GET_CHANNEL_VALUE_VbString(grabMeModuleNetNum, grabMeModuleDevNum, grabMeModModNum, grabMeModChNum, channelValueStr)

        'Set the floating point value of a channel.
        Result = SET_CHANNEL_VALUE_FLT32(0, 0, 1, 3, temp_f)

        'Set the integer value of a channel.
        Result = SET_CHANNEL_VALUE_INT32(0, 0, 1, 3, checkField)

        'Get and then restore the instruNet network state.
        ReDim TestValues(50000)
        ' TestValues has 50001 slots, and 50000 is passed as the limit. temp_i from this call is
        ' what the restore call below passes.
        Result = Get_instruNet_Network_State_VB(TestValues, 50000, temp_i)

        ' The wait cursor shows during the restore, and the saved cursor is put back afterwards.
        startCursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        Result = Set_instruNet_Network_State_VB(TestValues, temp_i)
        Me.Cursor = startCursor

        '****************************************'
        'END DATA IN AND OUT MACROS
        '****************************************'

        ' Find out whether the instruNet driver is installed.
        checkField = DRIVER_IS_INSTALLED()

        'Get the seconds since the Driver's Timer was Reset.
        temp_d = SECONDS_SINCE_RESET(grabMeModuleNetNum)
        Return Result
    End Function

    Function Print_iNet_Channels(ByVal maxNumberOffChannelsToPrint As Short) As Short
        '
        ' Usually this function is copied and changed depending on how you
        ' want instruNet data to be displayed.
        '
        ' maxNumberOffChannelsToPrint is a maximum number of channels to print.
        '
        ' This function serves as an example of how to walk through all networks, devices, modules
        ' and channels to handle instruNet data.
        '
        Dim whichChNum, whichDevNum, whichMod, whichNet As Short
        Dim localStr As String = ""
        '
        Print_to_ListBox("")
        Print_to_ListBox("Channel Values:")
        Print_iNet_Channels = 0
        ' Each For bound is evaluated once, when its loop starts, so each count is read once per
        ' loop and not on every pass. Numbering starts at 1 at every level.
        For whichNet = 1 To GET_NUMBER_OF_NETWORKS()
            For whichDevNum = 1 To GET_NUMBER_OF_DEVICES(whichNet)
                For whichMod = 1 To GET_NUMBER_OF_MODULES(whichNet, whichDevNum)
                    For whichChNum = 1 To GET_NUMBER_OF_CHANNELS(whichNet, whichDevNum, whichMod)
                        ' The return value is the code from the most recent channel only. An error
                        ' on one channel is overwritten by the next and does not stop the walk.
                        Print_iNet_Channels = PrintOneField_iNet(whichNet, whichDevNum, whichMod, whichChNum, -6, 1, localStr)
                        maxNumberOffChannelsToPrint = maxNumberOffChannelsToPrint - 1

                        ' Stop once we have printed the maximum number of channels.
                        If maxNumberOffChannelsToPrint <= 0 Then
                            Exit Function
                        End If
                    Next whichChNum
                Next whichMod
            Next whichDevNum
        Next whichNet
    End Function

    Function Print_iNet_Fields(ByVal maxNumberOffFieldsToPrint As Integer) As Short
        '
        ' Usually this function is copied and changed depending on how you
        ' want instruNet data to be displayed.
        '
        ' maxNumberOffFieldsToPrint is a maximum number of fields to print.
        '
        ' This function serves as an example of how to walk through all networks, devices, modules, settings
        ' and fields to handle instruNet data.
        '
        Dim whichField, whichChNum, whichDevNum, whichMod, whichNet, whichSettingGroupNumOrType As Short
        Dim numNetworks, numDevices, numModules, numChannels, numSettings, numFields As Short
        Dim localStr As String = ""
        '
        Print_iNet_Fields = 0
        Print_to_ListBox("")
        Print_to_ListBox("Field Values:")
        '
        numNetworks = GET_NUMBER_OF_NETWORKS()
        ' Each count is checked right after it is read. On an error the function exits, returning
        ' the code from the last printed field, or 0 if none was printed.
        If GotErrorOnLastRoutine("GET_NUMBER_OF_NETWORKS()") Then Exit Function

        For whichNet = 1 To numNetworks
            numDevices = GET_NUMBER_OF_DEVICES(whichNet)
            If GotErrorOnLastRoutine("GET_NUMBER_OF_DEVICES()") Then Exit Function

            For whichDevNum = 1 To numDevices
                numModules = GET_NUMBER_OF_MODULES(whichNet, whichDevNum)
                If GotErrorOnLastRoutine("GET_NUMBER_OF_MODULES()") Then Exit Function

                For whichMod = 1 To numModules
                    numChannels = GET_NUMBER_OF_CHANNELS(whichNet, whichDevNum, whichMod)
                    If GotErrorOnLastRoutine("GET_NUMBER_OF_CHANNELS()") Then Exit Function

                    For whichChNum = 1 To numChannels
                        numSettings = GET_NUMBER_OF_SETTINGS(whichNet, whichDevNum, whichMod, whichChNum)
                        If GotErrorOnLastRoutine("GET_NUMBER_OF_SETTINGS()") Then Exit Function

                        For whichSettingGroupNumOrType = 1 To numSettings
                            numFields = GET_NUMBER_OF_FIELDS(whichNet, whichDevNum, whichMod, whichChNum, whichSettingGroupNumOrType)
                            If GotErrorOnLastRoutine("GET_NUMBER_OF_FIELDS()") Then Exit Function

                            For whichField = 1 To numFields
                                Print_iNet_Fields = PrintOneField_iNet(whichNet, whichDevNum, whichMod, whichChNum, whichSettingGroupNumOrType, whichField, localStr)
                                maxNumberOffFieldsToPrint -= 1

                                ' Stop once we have printed the maximum number of fields.
                                If maxNumberOffFieldsToPrint <= 0 Then
                                    Exit Function
                                End If
                            Next whichField
                        Next whichSettingGroupNumOrType
                    Next whichChNum
                Next whichMod
            Next whichDevNum
        Next whichNet
    End Function

    ''' <summary>
    ''' Net, device, module and channel numbers arrive as Byte, so a Short argument outside 0 to 255
    ''' raises OverflowException at the call. ReadWriteFields_iNet only passes entries within 0 to
    ''' 20.
    ''' </summary>
    Function PrintOneField_iNet(ByVal netNum As Byte, ByVal devNum As Byte, ByVal modNum As Byte, ByVal chNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByRef message As String) As Short
        ' This is a useful demo function that shows how to read both
        ' field name and field value info from the instruNet driver.
        '
        ' The text that is printed is also returned in message.
        '
        Dim fieldName, fieldValue As String
        Dim return_errcode As Short

        fieldName = ""
        fieldValue = ""

        ' Get the field's name
        return_errcode = iNet_VB_cString(netNum, devNum, modNum, chNum, settingGroupNumOrType, fieldNum, 3, fieldName)
        If ErrorHere(return_errcode, "iNet_VB_cString(fieldName)") Then Return return_errcode

        ' Get the field's value as a string
        return_errcode = iNet_VB_cString(netNum, devNum, modNum, chNum, settingGroupNumOrType, fieldNum, 1, fieldValue)
        If ErrorHere(return_errcode, "iNet_VB_cString(fieldName)") Then Return return_errcode
        '
        message = "(" + Str(netNum) + "," + Str(devNum) + "," + Str(modNum) + "," + Str(chNum) + ") = " + fieldName + " = " + fieldValue
        Print_to_ListBox(message)

        Return (return_errcode)
    End Function

    Function ReadWriteFields_iNet() As Short
        '
        ' Usually this function is copied and changed depending on how you
        ' want instruNet data to be read/displayed or updated by a user.
        '
        ' The user enters the address of a field, which is then printed; the user can
        ' then modify its value, look at another field, or exit.
        '
        Dim i, commaPos As Short
        Dim newValue, addressStr, userVal As String
        Dim iNetAddress(6) As Short
        Dim minValue As Short
        Dim errorCode As Short
        Dim message As String = ""

        Print_to_ListBox("")
        Print_to_ListBox("Read and write fields:")
        'Enter the address of the field you want to read (or set).
        errorCode = 0
        Do
            addressStr = InputBox("Input netNum, devNum, modNum, chNum, setNum, fieldNum (e.g. 1,1,1,1,1,1) ? ")
            ' Cancel also returns an empty string, so it ends the exercise the same way.
            If addressStr = "" Then
                Exit Do

            Else
                ' Each pass reads one number with Val, which stops at the first comma, and then
                ' drops the text up to and including that comma. When no comma is left, InStr
                ' returns 0 and Mid keeps the whole remainder, so missing numbers repeat the last
                ' one: "2,3" gives 2,3,3,3,3,3.
                For i = 0 To 5
                    iNetAddress(i) = Val(addressStr)
                    If i >= 2 Then
                        minValue = 1
                    Else
                        minValue = 0
                    End If
                    'the if statement below checks to see if the user exceeded the bounds, and quits the loop if he or she has
                    If iNetAddress(i) < minValue Or iNetAddress(i) > 20 Then
                        MsgBox("Since you did not enter a valid address, we're going to proceed with the next exercise.")

                        Exit Do

                    End If 'they are within bounds

                    'we then parse for the next number
                    commaPos = InStr(1, addressStr, ",", CompareMethod.Text)
                    addressStr = Mid(addressStr, commaPos + 1)

                Next i

                ' M writes a value and loops back to reprint the field. E, an empty answer or
                ' anything else reaches Exit While.
                While True

                    errorCode = PrintOneField_iNet(iNetAddress(0), iNetAddress(1), iNetAddress(2), iNetAddress(3), iNetAddress(4), iNetAddress(5), message)
                    userVal = InputBox("Do you want to Modify this field's value, Look at another field, or Exit (M, L, E)?  ")
                    'figure out the option they wish to go with
                    Select Case userVal
                        Case "M", "m"

                            newValue = InputBox("What is the new value ?")
                            ' Selector 2 passes the entered text as the field's new value.
                            errorCode = iNet_VB_cString(iNetAddress(0), iNetAddress(1), iNetAddress(2), iNetAddress(3), iNetAddress(4), iNetAddress(5), 2, newValue)
                            ' A failed write leaves the While loop, and the failing code is
                            ' returned.
                            If ErrorHere(errorCode, "ReadWriteFields_iNet()") Then Exit While
                            Continue While

                        Case "L", "l"
                            ' Continue Do skips the assignment below, so the return value stays as
                            ' set by an earlier pass, or 0.
                            Continue Do

                        Case "E", "e"
                            '--- get outta there
                    End Select
                    Exit While
                End While

                ' errorCode holds the code from the last print or write.
                ReadWriteFields_iNet = errorCode

            End If

            ' Only the L answer returns to the address prompt, via Continue Do. Every other path
            ' leaves the loop here.
            Exit Do

        Loop

    End Function

    Public Sub EndUser_PostAcqAnalysis()
        ' Place post acquisition analysis here.
    End Sub

    Public Sub EndUser_SaveLoadResults(ByRef sPathName As String, ByVal saveOrLoad As Short)
        ' Place code here to save or load results.
    End Sub

    Public Sub EndUser_SegmentProcessor(ByVal cNum As Short, ByVal segmentStart_ptNum As Long, ByVal segmentEnd_ptNum As Long, ByVal scanNumberToPull_base1 As Long)
        ' This function processes one segment of digitized data.
        '
        ' cNum - the number of the channel that we are currently working with
        ' segmentStart_ptNum - starting point of the segment
        ' segmentEnd_ptNum - ending point of the segment
        ' scanNumberToPull_base1 - current scan that this data is for
        Dim numPts As Long

        numPts = 1 + segmentEnd_ptNum - segmentStart_ptNum
        ' Both end points are inclusive: start 0 and end 999 give 1000 points. An end before the
        ' start gives 0 or less and returns at once.
        If numPts <= 0 Then Exit Sub

    End Sub

    ''' <summary>
    ''' This forwards the digitizing timer's tick to METHOD_DigitizeProcess_Timer. Its signature
    ''' matches System.EventHandler.
    ''' </summary>
    Public Sub DigitizeProcess_Tick(ByVal myObject As Object, ByVal myEventArgs As System.EventArgs)
        METHOD_DigitizeProcess_Timer(myObject, myEventArgs)
    End Sub

    Private Sub Help_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Help_button.Click

        iNet_OpenTextWindow_instrunet_vb_help()

    End Sub

    Public Sub Start_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Start.Click


        ' Note that this calls the instruNet Start function.
        EndUser_Start_ExampleOne()

    End Sub

    Private Sub Stop_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Stop_Renamed.Click

        ' Call this sub to stop a digitizing process.
        DigitizeProcess_Stop()

    End Sub

    Private Sub EndUser_Window_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        MsgBox("Press the start button to exercise instruNet.")


    End Sub

    Private Sub Exit_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Exit_button.Click
        ' Close raises Closed, whose handler shuts down the driver, and only then does End stop
        ' the process. End runs no further cleanup, so this order matters.
        DefInstance.Close()
        End

    End Sub

    Private Sub EndUser_Window_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        ' Shut down instruNet before the program ends.
        EndProgram_iNet("")


    End Sub

    Sub PlayWithDifferentRoutines()

        ' Make sure that you call Initialize_instruNet_MAIN() before
        ' calling other instruNet functions from this window.
        Initialize_instruNet_MAIN(Me, DefInstance, wJumpIntoDemoModeIfNoDeviceExists)


    End Sub

End Class
