' Declares the entry points of iNet32.dll and wraps the ones that need raw memory addresses, so
' that managed arrays and strings can be handed to the driver. Each wrapper pins an array with a
' GCHandle, passes its address as an integer, and frees the handle once the call returns. At
' startup, Initialize_instruNet_MAIN calls Initialize_instruNet_Software, which loads the driver
' once through Initialize_instruNet_interface, checks the driver version, reads the system limits
' into module fields, applies the demo policy and calls Digitize_Initialize; the displays are set
' up after that. The module also saves and restores timing, channel and display settings in a text
' file, turns driver error codes into message boxes, and ends the program in a fixed shutdown
' order. Option Strict Off lets Short flags stand in for Booleans throughout, so a True stored in
' a Short reads back as -1.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Module Interface_Utilities
    '-------------------------------------------------------------------------------
    'Name               : Interface_Utilities.vb
    'Description        : Most of the code in this module interfaces to the iNet32.dll
    '                     driver through its main API calls.
    '-------------------------------------------------------------------------------
    Public Const iSave As Short = 1 ' = 1
    ''' <summary>
    ''' SaveOrLoad_DataAndState compares its saveOrLoad argument against these two values.
    ''' iNet_VB_cString compares its intention against iLoad: with iLoad the string goes into the
    ''' driver before the call, and with any other value the string is copied back out after it.
    ''' </summary>
    Public Const iLoad As Short = 2 ' = 2
    ''' <summary>
    ''' Load_instruNet_Driver_VB sets this to True once the driver has loaded. As a Short that
    ''' stores -1, so test it as nonzero rather than against 1.
    ''' </summary>
    Public giNetDLLIsLoaded As Short
    '* Demo policy macros for iNet32.dll macros
    Public Const wJumpIntoDemoModeIfNoDeviceExists As Short = 1 ' = 1
    ''' <summary>
    ''' Initialize_instruNet_Software compares its demoPolicy argument against these three values.
    ''' Any other value skips the demo check and carries on as if hardware had been found.
    ''' </summary>
    Public Const wDoNotJumpIntoDemoModeIfNoDeviceExists As Short = 0 ' = 0
    Public Const wJumpIntoRightNow As Short = 2 ' = 2
    ''' <summary>
    ''' Load_instruNet_Driver_VB fills this with the network count the driver reports, and demo mode
    ''' forces it to 1. The demo check asks about devices only when this is at least 1.
    ''' </summary>
    Public gNumNetworks As Short = 0
    ''' <summary>
    ''' Written at the end of Initialize_instruNet_Software from Get_iWp_LicenseState_Safe. It holds
    ''' 1 only when the license call returned a positive state, and 0 otherwise, including when the
    ''' call failed.
    ''' </summary>
    Public g_iWp_licenseIsInstalledOk As Short = 0
    ''' <summary>
    ''' Built as A.B.C.D from the four parts below, after the version query has either filled them
    ''' or failed and left the fallback values.
    ''' </summary>
    Public g_iNet32DLL_Version_string As String = ""
    ''' <summary>
    ''' Major version part. Initialize_instruNet_Software ends the program unless it is at least 3.
    ''' When the version query raises an error this part is set to 2, so a failed query also ends
    ''' the program.
    ''' </summary>
    Public g_iNet32DLL_Version_A As Short = 0
    Public g_iNet32DLL_Version_B As Short = 0
    Public g_iNet32DLL_Version_C As Short = 0
    Public g_iNet32DLL_Version_D As Short = 0
    ''' <summary>
    ''' True only when the major version part is 3 or more; the minor parts are never consulted. It
    ''' is computed right after the version query.
    ''' </summary>
    Public g_weAreRunningOn_target_iNet32DLL_version_OrLater As Boolean = False
    ''' <summary>
    ''' Initialize_instruNet_Interface fills this through LoadChannelAddress with network, device,
    ''' module and channel all set to 0.
    ''' </summary>
    Public gZeroStart_ChAddr As chAddrP
    ''' <summary>
    ''' Both flags come from IntPtr.Size, which reflects the pointer size of the running process. A
    ''' 32-bit process on 64-bit Windows therefore sets the 32-bit flag.
    ''' </summary>
    Public gWeAreRunningOn_32_bitWindows As Boolean 'Set in Load_instruNet_Driver_VB()
    Public gWeAreRunningOn_64_bitWindows As Boolean 'Set in Load_instruNet_Driver_VB()
    'Name of the external DLL file that we are linking to
    Public Const iNet_DLL_file As String = "iNet32.dll"
    'The driver's limits, filled by Get_iNet32_System_Limitations() in Initialize_instruNet_Software()
    Public gMAX_NUM_settinggroup_PER_CHANNEL_iNet32dll As Short
    ''' <summary>
    ''' Each limit is written only by the single Get_iNet32_System_Limitations call at startup, so
    ''' every field reads zero until Initialize_instruNet_Software has run.
    ''' </summary>
    Public gMAX_NUM_CHANNELS_PER_MODULE_iNet32dll As Short
    Public gMAX_NUM_MODULES_PER_DEVICE_iNet32dll As Short
    Public gMAX_NUM_DEVICES_PER_NETWORK_iNet32dll As Short
    Public gMAX_NUM_NETWORKS_iNet32dll As Short
    Public gMAX_NUM_OF_MODULES_PER_SYSTEM_iNet32dll As Short
    Public gMAX_NUM_OF_DEVICES_PER_SYSTEM_iNet32dll As Short
    Public gMAX_NUM_i4xx_CARD_CAGES_PER_NETWORK_iNet32dll As Short
    Public gMAX_NUM_OF_CHANNELS_PER_SYSTEM_iNet32dll As Integer
    Public gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll As Integer
    ''' <summary>
    ''' The buffer limits are Int64 so that they can exceed the 32-bit range. Startup ends the
    ''' program if the byte limit comes back below 1,000,000.
    ''' </summary>
    Public gMAX_FLT32_PTS_IN_BUFFER_int64_iNet32dll As Int64
    Public gMAX_BYTES_IN_BUFFER_int64_iNet32dll As Int64
    'Ends each line that Print_to_TextBox() prints
    Public gReturnStr As String = vbCrLf
    'The driver's channel address, as the Declares pass it: 4 bytes, network first
    <StructLayout(LayoutKind.Sequential)> Public Structure chAddrP
        ''' <summary>
        ''' Each part is a Byte, so only 0 to 255 fits here. Sequential layout keeps the four bytes
        ''' in declared order, matching what LoadChannelAddress fills and what the ByRef chAddrP
        ''' arguments hand to the driver.
        ''' </summary>
        Dim netNum As Byte
        Dim deviceNum As Byte
        Dim moduleNum As Byte
        Dim chanNum As Byte
    End Structure
#Region "instruNet API (alphabetically)"
    '-------------------------------------------------------------------
    'instruNet API
    Public Declare Function GetChannelValue_iNet Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByRef errP As Short) As Single
    ''' <summary>
    ''' Declares here use ByRef for values the driver writes back (error codes, counts, flags) and
    ''' ByVal for inputs. A _chAddrP or chAddrDLL form takes the packed address instead of four
    ''' separate bytes, and this one returns a Double where the byte form returns a Single.
    ''' </summary>
    Public Declare Function GetChannelValue_iNet_chAddrP Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByRef errP As Short) As Double
    Public Declare Function SetChannelValue_iNet Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal flt32_newValue As Single) As Short
    Public Declare Function SetChannelValue_iNet_chAddrP Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal double_newValue As Double) As Short
    Public Declare Function GetFieldValue_iNet Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByRef errP As Short) As Single
    Public Declare Function SetFieldValue_iNet Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal flt32_newValue As Single) As Short
    ''' <summary>
    ''' The typed field accessors take the packed chAddrP. The Set forms return the driver error
    ''' code directly. The Get forms return the value and report any error through their ByRef last
    ''' argument, so check that argument before trusting the value.
    ''' </summary>
    Public Declare Function SetField_int32 Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal int32Value As Integer) As Short
    Public Declare Function SetField_uint32 Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal uint32Value As Integer) As Short
    Public Declare Function SetField_int64 Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal int64Value As Int64) As Short
    Public Declare Function SetField_flt32 Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal flt32Value As Single) As Short
    Public Declare Function GetField_int32 Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByRef iNetError As Short) As Integer
    Public Declare Function GetField_uint32 Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByRef iNetError As Short) As Integer
    Public Declare Function GetField_int64 Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByRef iNetError As Short) As Int64
    Public Declare Function GetField_flt32 Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByRef iNetError As Short) As Single
    ''' <summary>
    ''' These two take a 32-bit Integer string address. iNet_cString takes an Int64 address, and
    ''' that is the one iNet_VB_cString uses for pinned buffers.
    ''' </summary>
    Public Declare Function GetField_cStr Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal cString_ByValWinOsPtr As Integer) As Short
    Public Declare Function SetField_cStr Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal cString_ByValWinOsPtr As Integer) As Short
    Public Declare Function LoadChannelAddress Lib "iNet32.DLL" (ByRef chAddressP As chAddrP, ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte) As Short
    Public Declare Sub GetChannelAddress Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByRef netNumP As Short, ByRef deviceNumP As Short, ByRef moduleNumP As Short, ByRef chanNumP As Short)
    ''' <summary>
    ''' The state buffer is passed as an Int64 address. Set_instruNet_Network_State_VB and
    ''' Get_instruNet_Network_State_VB pin a Short array to supply it, then unpin it as soon as the
    ''' call returns.
    ''' </summary>
    Public Declare Function Set_instruNet_Network_State Lib "iNet32.DLL" (ByVal dataAddressP_ByValWinOsPtr As Int64, ByVal numValidBytes As Integer) As Short
    Public Declare Function Get_instruNet_Network_State Lib "iNet32.DLL" (ByVal dataAddressP_ByValWinOsPtr As Int64, ByVal arraySizeBytes As Integer, ByRef numValidBytesReturned_int32ByRef As Integer) As Short
    Public Declare Function EnableChannelForDigitizing Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP) As Short
    Public Declare Function DisableAllChannelsForDigitizing Lib "iNet32.DLL" () As Short
    ''' <summary>
    ''' The _32or64 timing setter takes a Double rate and Int64 point and scan counts. The plain one
    ''' takes a Single rate and 32-bit counts. The remaining flags are Shorts in both.
    ''' </summary>
    Public Declare Function Set_iNet_TIMING_Parameters_32or64 Lib "iNet32.DLL" (ByVal samplesPerSecond As Double, ByVal pointsPerScan As Int64, ByVal numberOfScans As Int64, ByVal stripChartRecorder As Short, ByVal saveDataOption As Short, ByVal showAlertOnOverflow As Short, ByVal switchAccurately As Short) As Short
    Public Declare Function Set_iNet_TIMING_Parameters Lib "iNet32.DLL" (ByVal samplesPerSecond As Single, ByVal pointsPerScan As Integer, ByVal numberOfScans As Integer, ByVal stripChartRecorder As Short, ByVal saveDataOption As Short, ByVal showAlertOnOverflow As Short, ByVal switchAccurately As Short) As Short
    Public Declare Function Set_iNet_TRIGGER_Parameters Lib "iNet32.DLL" (ByVal triggerMode As Short, ByVal triggerThreshold As Single, ByVal triggerSlope As Short, ByVal preTriggerSeconds As Single, ByRef trigSrc_chAddrDLL As chAddrP) As Short
    ''' <summary>
    ''' The _32or64 forms in this group carry buffer addresses and scan or point counters as Int64.
    ''' Their plain twins use 32-bit Integer for the same arguments, so a counter beyond the 32-bit
    ''' range is only reachable through the _32or64 form.
    ''' </summary>
    Public Declare Function Service_All_iNet_Digitize_Buffers_32or64 Lib "iNet32.DLL" (ByVal netNum As Byte, ByRef theNextDataAccIsTheLast As Short, ByRef theNextDataAccessWillPullToTheEndOfASc As Short, ByRef controllerIsFinishedWithDigitization As Short, ByRef lastscanNumBase1PulledInFull As Int64, ByRef lastscanNumBase1PushedInFull As Int64) As Short
    Public Declare Function Service_All_iNet_Digitize_Buffers Lib "iNet32.DLL" (ByVal netNum As Byte, ByRef theNextDataAccIsTheLast As Short, ByRef theNextDataAccessWillPullToTheEndOfASc As Short, ByRef controllerIsFinishedWithDigitization As Short, ByRef lastscanNumBase1PulledInFull As Integer, ByRef lastscanNumBase1PushedInFull As Integer) As Short
    Public Declare Function Access_Digitized_Data_In_Ram_Buffer_32or64 Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal workWithTheDriverRamBuffer As Short, ByRef bufferStart_64bit_address_GetValueOUT As Int64, ByRef pointToPullindex_base1 As Int64, ByRef numPointsToPull As Int64, ByRef scanNumberToPull As Int64) As Short
    Public Declare Function Access_Digitized_Data_In_Ram_Buffer Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal workWithTheDriverRamBuffer As Byte, ByRef bufferStartAddr_ByRefWinOsPtr As Integer, ByRef pointToPullindex_base1 As Integer, ByRef numPointsToPull As Integer, ByRef scanNumberToPull As Integer) As Short
    Public Declare Function ResetChannelList Lib "iNet32.DLL" () As Short
    ''' <summary>
    ''' The channel-list adders describe a buffer by a start address and a size in bytes. The
    ''' _32or64 forms take an Int64 address, and the plain forms take a 32-bit Integer address.
    ''' </summary>
    Public Declare Function AddToChannelList_32or64 Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal devNum As Byte, ByVal modNum As Byte, ByVal chNum As Byte, ByVal bufferStart_64bit_address_PassParamIN As Int64, ByVal bufferSizeBytes As Int64) As Short
    Public Declare Function AddToChannelList Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal devNum As Byte, ByVal modNum As Byte, ByVal chNum As Byte, ByVal bufferStartAddr_ByValWinOsPtr As Integer, ByVal bufferSizeBytes As Integer) As Short
    Public Declare Function AddToChannelList_chAddr_32or64 Lib "iNet32.DLL" (ByRef chAddr_ptr As chAddrP, ByVal bufferStart_64bit_address_PassParamIN As Int64, ByVal bufferSizeBytes As Integer) As Short
    Public Declare Function AddToChannelList_chAddr Lib "iNet32.DLL" (ByRef chAddr_ptr As chAddrP, ByVal bufferStartAddr_ByValWinOsPtr As Integer, ByVal bufferSizeBytes As Integer) As Short
    ''' <summary>
    ''' Each of the three outputs is a ByRef slot the driver fills: the sample rate and points per
    ''' scan of the first controller, and the channel count across all controllers.
    ''' </summary>
    Public Declare Function PutEnabledChInDigitizeList_32or64 Lib "iNet32.DLL" (ByRef sampleRate_1st_controller_ptr As Double, ByRef pointsPerScan_1st_controller_ptr As Int64, ByRef numChToDigitize_all_controllers_ptr As Integer) As Short
    Public Declare Function PutEnabledChInDigitizeList Lib "iNet32.DLL" (ByRef sampleRate_1st_controller_ptr As Single, ByRef pointsPerScan_1st_controller_ptr As Integer, ByRef numChToDigitize_all_controllers_ptr As Integer) As Short
    ''' <summary>
    ''' Besides the Short result, most outputs come back through ByRef slots. Every argument named
    ''' _ptr must be a variable that the call is allowed to overwrite.
    ''' </summary>
    Public Declare Function DigitizeListOfChannels_32or64 Lib "iNet32.DLL" (ByVal allowMouseDownToStopDigitize As Short, ByVal processOneScanAtATime As Short, ByVal check_for_controllerNotRespondingTimeout As Short, ByRef last_scanNum_base1_tsfred_inFull_oneCtlr As Int64, ByRef we_stopped_digitizing_machine_or_it_finished_on_its_own_ptr As Short, ByRef we_started_digitizing_machine_since_it_was_not_on_ptr As Short, ByRef totalNumOfDigitizePtsAccessed_ThisRoutine_int64_ptr As Int64, ByRef sampleRate_PointsPerSecondPerChannel_actual_ptr As Double, ByRef total_time_for_entire_digitization_Secs_actual_ptr As Double, ByRef total_time_for_each_scan_Secs_actual_ptr As Double, ByRef user_pressed_mouse_button_to_stop_early_ptr As Short) As Short
    Public Declare Function DigitizeListOfChannels Lib "iNet32.DLL" (ByVal allowMouseDownToStopDigitize As Short, ByVal processOneScanAtATime As Short, ByRef last_scanNum_base1_pulled_inFull_oneCtlr As Integer) As Short
    Public Declare Function DigitizeOneScanOfData_32or64 Lib "iNet32.DLL" (ByVal allowMouseDownToStopDigitize As Short, ByVal sampleRate As Double, ByVal numOfPointsDigitizePerChannel As Int64, ByVal showAlertOnOverflow As Short, ByVal switchAccurately As Short, ByRef weCompletedDigitizationOk_ptr As Short, ByRef numDigiChans_actual_ptr As Short, ByRef pointsPerScan_actual_ptr As Int64, ByRef sampleRate_PointsPerSecondPerChannel_actual_ptr As Double, ByRef total_time_for_entire_digitization_Secs_actual_ptr As Double, ByRef total_time_for_each_scan_Secs_actual_ptr As Double) As Short
    Public Declare Function GetDigitizedSegment_32or64 Lib "iNet32.DLL" (ByVal digChNum As Short, ByRef bufferStart_64bit_address_GetValueOUT As Int64, ByRef pointToPullindex_base1 As Int64, ByRef numPointsToPull As Int64, ByRef scanNumberToPull_base1 As Int64) As Short
    Public Declare Function GetDigitizedSegment Lib "iNet32.DLL" (ByVal digChNum As Short, ByRef bufferStartAddr_ByRefWinOsPtr As Integer, ByRef pointToPullindex_base1 As Integer, ByRef numPointsToPull As Integer, ByRef scanNumberToPull_base1 As Integer) As Short
    Public Declare Function ThisIsAlreadyInChannelList Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal devNum As Byte, ByVal modNum As Byte, ByVal chNum As Byte) As Short
    Public Declare Function CalcDigiIntegrationTimes Lib "iNet32.DLL" (ByVal netNum As Byte, ByRef numIntegrationChannels As Short, ByRef totalIntegrationTime As Single) As Short
    Public Declare Function GetOutputSegmentBuffer_32or64 Lib "iNet32.DLL" (ByVal digChNum As Short, ByRef bufferStart_64bit_address_GetValueOUT As Int64, ByRef pointToPushindex_base1 As Int64, ByRef numPointsToPush As Int64, ByRef scanNumberToPush_base1 As Int64) As Short
    Public Declare Function GetOutputSegmentBuffer Lib "iNet32.DLL" (ByVal digChNum As Short, ByRef bufferStartAddr_ByRefWinOsPtr As Integer, ByRef pointToPushindex_base1 As Integer, ByRef numPointsToPush As Integer, ByRef scanNumberToPush_base1 As Integer) As Short
    Public Declare Function SubmitOutputSegment_32or64 Lib "iNet32.DLL" (ByVal digChNum As Short, ByVal numPointsToPush As Int64) As Short
    Public Declare Function SubmitOutputSegment Lib "iNet32.DLL" (ByVal digChNum As Short, ByVal numPointsToPush As Integer) As Short
    Public Declare Function Get_Ctlr_Ram_Buff_Info Lib "iNet32.DLL" (ByVal netNum_forBuffInfo As Byte, ByRef ctlrRamBufferSize_GetInt32Value As Integer, ByRef numPtsNotYetPulled_GetInt32Value As Integer) As Short
    Public Declare Function iNet_Int32_ReturnRdValue Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal int32Value As Integer) As Integer
    Public Declare Function iNet_WrInt32_ReturnErrCode Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal int32Value As Integer) As Short
    Public Declare Function iNet_Int32_ReturnBooleanValue Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal int32Value As Integer) As Short
    Public Declare Function iNet_Int64_ReturnRdValue Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal int64Value As Int64) As Int64
    Public Declare Function iNet_WrInt64_ReturnErrCode Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal int64Value As Int64) As Short
    Public Declare Function iNet_Flt32_ReturnRdValue Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal flt32Value As Single) As Single
    Public Declare Function iNet_WrFlt32_ReturnErrCode Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal flt32Value As Single) As Short
    Public Declare Function iNet_Double_ReturnRdValue Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal doubleValue As Double) As Double
    Public Declare Function iNet_WrDouble_ReturnErrCode Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal doubleValue As Double) As Short
    Public Declare Function iNet_int32 Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal int32Value As Integer) As Integer
    Public Declare Function iNet_uint32 Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal int32Value As Integer) As Integer
    Public Declare Function iNet_flt32 Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal flt32Value As Single) As Single
    Public Declare Function iNet_cString Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal cString_ByValWinOsPtr As Int64) As Short
    Public Declare Function iNet_DLL Lib "iNet32.DLL" (ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByVal argType As Short, ByRef ptrToArg_ByRefWinOsPtr As Integer) As Short
    Public Declare Function Load_instruNet_Driver Lib "iNet32.dll" (ByVal reset_instruNet_ As Short, ByRef driverIsInstalledOK_ As Short, ByRef numNetworks_ As Short) As Short
    Public Declare Function Load_instruNet_Driver_Extended Lib "iNet32.dll" (ByVal reset_instruNet_ As Short, ByRef driverIsInstalledOK_ptr As Short, ByRef numNetworks_ptr As Short, ByVal target_iNet32DLL_version_number_cStringPtr_ByValWinOsPtr As Integer, ByVal showAlertIfNotOnTargetVersionOrLater As Short, ByRef weAreRunningOn_target_iNet32DLL_version_OrLater_PTR As Short, ByVal actual_iNet32DLL_version_number_cStringPtr_ByValWinOsPtr As Integer, ByVal turn_off_all_alert_dialogs As Short, ByVal flags As Integer) As Short
    Public Declare Function Get_iNet32_DLL_File_Version_And_Holler_If_Version_Is_Not_Good Lib "iNet32.DLL" (ByVal target_iNet32DLL_version_number_cStr_ByValWinOsPtr As Integer, ByVal showAlertIfNotOnTargetVersionOrLater As Short, ByVal iNet32DLL_Version_cStr_ByValWinOsPtr As Integer, ByRef iNet32DLL_Version_A As Short, ByRef iNet32DLL_Version_B As Short, ByRef iNet32DLL_Version_C As Short, ByRef iNet32DLL_Version_D As Short, ByRef weAreRunningOn_target_iNet32DLL_version_OrLater_PTR As Short) As Short
    ''' <summary>
    ''' Initialize_instruNet_Software passes the module's gMAX_ fields here in exactly the declared
    ''' order. Each argument is a ByRef slot the driver fills, so reordering either list would put
    ''' limits into the wrong fields.
    ''' </summary>
    Public Declare Function Get_iNet32_System_Limitations Lib "iNet32.DLL" (ByRef MAX_NUM_settinggroup_PER_CHANNEL_iNetDll_ptr As Short, ByRef MAX_NUM_CHANNELS_PER_MODULE_iNetDll_ptr As Short, ByRef MAX_NUM_MODULES_PER_DEVICE_iNetDll_ptr As Short, ByRef MAX_NUM_DEVICES_PER_NETWORK_iNetDll_ptr As Short, ByRef MAX_NUM_NETWORKS_iNetDll_ptr As Short, ByRef MAX_NUM_OF_MODULES_PER_SYSTEM_iNetDll_ptr As Short, ByRef MAX_NUM_OF_DEVICES_PER_SYSTEM_iNetDll_ptr As Short, ByRef MAX_NUM_i4xx_CARD_CAGES_PER_NETWORK_iNetDll_ptr As Short, ByRef MAX_NUM_OF_CHANNELS_PER_SYSTEM_iNetDll_ptr As Integer, ByRef MAX_NUM_DIGI_CH_IN_SYSTEM_iNetDll_ptr As Integer, ByRef MAX_FLT32_PTS_IN_BUFFER_int64_iNetDll_ptr As Int64, ByRef MAX_BYTES_IN_BUFFER_int64_iNetDll_ptr As Int64) As Short
    Public Declare Sub CloseDriverAndReleaseDriverRam Lib "iNet32.DLL" ()
    ''' <summary>
    ''' AlertOnError and ErrorHere route driver error codes through this call.
    ''' </summary>
    Public Declare Function Show_ALERT_if_hit_iNet_Error Lib "iNet32.DLL" (ByVal iNetError_ As Short) As Short
    ''' <summary>
    ''' GotErrorOnLastRoutine reads the driver's last error code from here.
    ''' </summary>
    Public Declare Function Get_iNet_Error Lib "iNet32.DLL" () As Short
    Public Declare Function Get_Channel_Information Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByRef netNum_ptr As Short, ByRef devNum_ptr As Short, ByRef modNum_ptr As Short, ByRef chNum_ptr As Short, ByRef this_channel_exists_ptr As Short, ByRef this_channel_exists_and_is_useable_ptr As Short, ByRef this_channel_is_simulated_ptr As Short, ByRef chanType_ptr As Short, ByRef chanCategory_ptr As Short, ByRef chanDirectionFlags_ptr As Integer, ByRef chanApplicationFlag_ptr As Integer, ByRef Module_ModelNumber_ptr As Short) As Short
    ''' <summary>
    ''' The list and search calls fill a caller-supplied chAddrP array and are told its size in
    ''' bytes. The __VB wrappers further down compute that size as the element count times 4.
    ''' </summary>
    Public Declare Function Get_M_Channels_starting_At_The_Nth_Channel_WithinTheEntireSystem Lib "iNet32.DLL" (ByRef chAddr_Array As chAddrP, ByVal chAddr_Array_sizeBytes As Integer, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0 As Short, ByVal numOfChannels_requested As Short, ByRef numOfChannelsFound_ptr As Short) As Short
    Public Declare Function Get_List_of_Voltage_Input_Channels Lib "iNet32.DLL" (ByRef chAddr_Array As chAddrP, ByVal chAddr_Array_sizeBytes As Integer, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0_ThatMeetsSearchCriteria As Short, ByVal numOfChannels_requested As Short, ByVal includeChannels_VoltageMeasurementPlus As Short, ByVal includeChannels_VoltageMeasurementMinus As Short, ByVal only_include_channels_that_SUPPORT_high_speed_digitize As Short, ByVal only_include_channels_that_are_currently_ENABLED_FOR_high_speed_digitize As Short, ByVal return_all_channels_and_ignore_search_criteria As Short, ByVal return_a_maxium_of_one_channel_per_module As Short, ByRef numOfChannelsFound_ptr As Short) As Short
    Public Declare Function Get_List_of_Voltage_Output_Channels Lib "iNet32.DLL" (ByRef chAddr_Array As chAddrP, ByVal chAddr_Array_sizeBytes As Integer, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0_ThatMeetsSearchCriteria As Short, ByVal numOfChannels_requested As Short, ByVal only_include_channels_that_support_high_speed_digitize As Short, ByRef numOfChannelsFound_ptr As Short) As Short
    Public Declare Function Get_List_Of_Channels_Of_Specfic_Type Lib "iNet32.DLL" (ByRef chAddr_Array As chAddrP, ByVal chAddr_Array_sizeBytes As Integer, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0_ThatMeetsSearchCriteria As Short, ByVal numOfChannels_requested As Short, ByVal chanDirection_Flags As Integer, ByVal chanApplication_Flags As Integer, ByVal channel_search_Flags As Integer, ByRef numOfChannelsFound_ptr As Short) As Short
    Public Declare Function Get_A_List_Of_Channels_Of_A_Specfic_Type_LOW_LEVEL Lib "iNet32.DLL" (ByRef chAddr_Array As chAddrP, ByVal chAddr_Array_sizeBytes As Integer, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0_ThatMeetsSearchCriteria As Short, ByVal numOfChannels_requested As Short, ByVal filter_netNum As Short, ByVal filter_devNum As Short, ByVal filter_modNum As Short, ByVal filter_chanType As Short, ByVal filter_chanCategory As Short, ByVal filter_chanDirection_Flags As Integer, ByVal filter_chanApplication_Flags As Integer, ByVal channel_search_Flags As Integer, ByVal filter_module_modelNum As Short, ByRef numOfItems_foundP As Short) As Short
    Public Declare Function Get_Module_Information Lib "iNet32.DLL" (ByRef chAddrDLL As chAddrP, ByVal forceTempMeasurement As Short, ByRef netNum_ptr As Short, ByRef devNum_ptr As Short, ByRef modNum_ptr As Short, ByRef this_module_exists_ptr As Short, ByRef this_module_exists_and_is_useable_ptr As Short, ByRef this_module_is_simulated_ptr As Short, ByRef chanApplicationFlag_ptr As Integer, ByRef Module_ModelNumber_ptr As Short, ByRef wiring_box_ModelNum_ptr As Short, ByRef module_TempC_ptr As Single, ByRef wiringBox_ScrewTempC_ptr As Single) As Short
    Public Declare Function Get_M_Modules_starting_At_The_Nth_Module_WithinTheEntireSystem Lib "iNet32.DLL" (ByRef chAddr_Array As chAddrP, ByVal chAddr_Array_sizeBytes As Integer, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Module_base0 As Short, ByVal numOfModules_requested As Short, ByRef numOfModulesFound_ptr As Short) As Short
    Public Declare Function Get_A_List_Of_Modules_Of_A_Specfic_Type Lib "iNet32.DLL" (ByRef chAddr_Array As chAddrP, ByVal chAddr_Array_sizeBytes As Integer, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Module_base0 As Short, ByVal numOfModules_requested As Short, ByVal filter_chanDirection_Flags As Integer, ByVal filter_chanApplication_Flags As Integer, ByVal channel_search_Flags As Integer, ByRef numOfModulesFound_ptr As Short) As Short
    Public Declare Function Setup_Channels_For_VOLTAGE_MEASUREMENT Lib "iNet32.DLL" (ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0 As Short, ByVal numOfChannels_requested As Short, ByVal filter_chanDirection_Flags As Integer, ByVal filter_chanApplication_Flags As Integer, ByVal channel_search_Flags As Integer, ByRef numOfChannelsFoundAndSetUpOk_ptr As Short, ByVal wiringOptions As Short, ByVal enable_for_high_speed_digitize As Short, ByVal engineeringUnitsType As Short, ByVal endUserSpecified_Max_ExternalEu_flt64 As Double, ByVal endUserSpecified_Min_ExternalEu_flt64 As Double, ByVal integSecs_flt64 As Double, ByVal analog_LowPass_Hz_flt64 As Double, ByVal flags As Integer, ByVal userName_cStr31_ByValWinOsPtr As Integer) As Short
    Public Declare Function Setup_Channels_For_STRAIN_GAGE Lib "iNet32.DLL" (ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0 As Short, ByVal numOfChannels_requested As Short, ByVal filter_chanDirection_Flags As Integer, ByVal filter_chanApplication_Flags As Integer, ByVal channel_search_Flags As Integer, ByRef numOfChannelsFoundAndSetUpOk_ptr As Short, ByVal wiringOptions As Short, ByVal enable_for_high_speed_digitize As Short, ByVal engineeringUnitsType As Short, ByVal endUserSpecified_Max_ExternalEu_flt64 As Double, ByVal endUserSpecified_Min_ExternalEu_flt64 As Double, ByVal integSecs_flt64 As Double, ByVal analog_LowPass_Hz_flt64 As Double, ByVal flags As Integer, ByVal userName_cStr31_ByValWinOsPtr As Integer, ByVal Ro As Double, ByVal GF As Double, ByVal v_Poisson As Double, ByVal Vexcitation As Double) As Short
    Public Declare Function Setup_Channels_For_THERMOCOUPLE Lib "iNet32.DLL" (ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0 As Short, ByVal numOfChannels_requested As Short, ByVal filter_chanDirection_Flags As Integer, ByVal filter_chanApplication_Flags As Integer, ByVal channel_search_Flags As Integer, ByRef numOfChannelsFoundAndSetUpOk_ptr As Short, ByVal sensorType As Short, ByVal wiringOptions As Short, ByVal enable_for_high_speed_digitize As Short, ByVal engineeringUnitsType As Short, ByVal endUserSpecified_Max_ExternalEu_flt64 As Double, ByVal endUserSpecified_Min_ExternalEu_flt64 As Double, ByVal integSecs_flt64 As Double, ByVal analog_LowPass_Hz_flt64 As Double, ByVal flags As Integer, ByVal userName_cStr31_ByValWinOsPtr As Integer) As Short
    ''' <summary>
    ''' Initialize_instruNet_Software calls this with 1 when it enters demo mode.
    ''' </summary>
    Public Declare Function Set_iNet_Demo_Mode Lib "iNet32.DLL" (ByVal demoMode As Short) As Short
    Public Declare Function Get_iWp_LicenseState Lib "iNet32.DLL" () As Short
    Public Declare Function GetiNetTime_Double Lib "iNet32.DLL" () As Double
    Public Declare Function iNet_Peek_int16 Lib "iNet32.DLL" (ByRef address_fixed_at_32bits As Integer) As Short
    Public Declare Function iNet_Peek_int32 Lib "iNet32.DLL" (ByRef address_fixed_at_32bits As Integer) As Integer
    Public Declare Function iNet_Peek_flt32 Lib "iNet32.DLL" (ByRef address_fixed_at_32bits As Integer) As Single
    Public Declare Sub iNet_Poke_int16 Lib "iNet32.DLL" (ByRef address_fixed_at_32bits As Integer, ByVal int16value As Short)
    Public Declare Sub iNet_Poke_int32 Lib "iNet32.DLL" (ByRef address_fixed_at_32bits As Integer, ByVal int32Value As Integer)
    Public Declare Sub iNet_Poke_flt32 Lib "iNet32.DLL" (ByRef address_fixed_at_32bits As Integer, ByVal flt32Value As Single)
    ''' <summary>
    ''' All four managed copy helpers in this module use this Int64 form, so full addresses are
    ''' carried in both 32-bit and 64-bit processes.
    ''' </summary>
    Public Declare Sub iNet_memcopy_32or64 Lib "iNet32.DLL" (ByVal srcAddr_ByValWinOsPtr As Int64, ByVal destAddr_ByValWinOsPtr As Int64, ByVal numBytes As Int64)
    Public Declare Sub iNet_memcopy Lib "iNet32.DLL" (ByVal srcAddr_ByValWinOsPtr As Integer, ByVal destAddr_ByValWinOsPtr As Integer, ByVal numBytes As Integer)
    ''' <summary>
    ''' fft_DLL, MultiplyArrayByHammWindow_DLL and ComplexToMagnitudes_DLL take one array address,
    ''' so they read and write the same array. The _VB wrappers below pin a Single array to supply
    ''' it.
    ''' </summary>
    Public Declare Sub fft_DLL Lib "iNet32.DLL" (ByVal dataAddressP_ByValWinOsPtr As Int64, ByVal power As Short)
    Public Declare Function MultiplyArrayByHammWindow_DLL Lib "iNet32.DLL" (ByVal dataAddressP_ByValWinOsPtr As Int64, ByVal power As Short) As Short
    Public Declare Function CalculateWindow_DLL Lib "iNet32.DLL" (ByVal numpts As Integer, ByVal wType As Short, ByVal windowAddressP_ByValWinOsPtr As Integer) As Short
    ''' <summary>
    ''' The managed Sub MultiplyTwoFlt32Arrays_DLL further down shares this name. Calls with two
    ''' Single arrays select that Sub, and calls with three Integer arguments select this Declare.
    ''' </summary>
    Public Declare Sub MultiplyTwoFlt32Arrays_DLL Lib "iNet32.DLL" (ByVal srcAddressP_ByValWinOsPtr As Integer, ByVal destAddressP_ByValWinOsPtr As Integer, ByVal numpts As Integer)
    Public Declare Sub ComplexToMagnitudes_DLL Lib "iNet32.DLL" (ByVal dataAddressP_ByValWinOsPtr As Int64, ByVal numComplexPairs As Integer)
    Public Declare Sub MultConstantByArray_DLL Lib "iNet32.DLL" (ByVal srcAddressP_ByValWinOsPtr As Integer, ByVal destAddressP_ByValWinOsPtr As Integer, ByVal constant As Single, ByVal numpts As Integer)
    ''' <summary>
    ''' All seven ByRef outputs are written by the driver. Open_instruNet_Window_VB receives them
    ''' into locals that it drops.
    ''' </summary>
    Public Declare Function Open_instruNet_Window Lib "iNet32.DLL" (ByVal iNetWindowType As Short, ByRef netNumP As Short, ByRef deviceNumP As Short, ByRef moduleNumP As Short, ByRef chanNumP As Short, ByRef settingGpP As Short, ByRef fieldNumP As Short, ByRef userPressedOkP As Short) As Short
#End Region
#Region "instruNet macros"
    '-------------------------------------------------------------------
    'Short-hand driver calls on one network, device, module, channel, setting group or field
    Public Declare Function GET_NUMBER_OF_NETWORKS Lib "iNet32.DLL" () As Short
    ''' <summary>
    ''' The macros take their address parts as Short, while the API region takes Bytes. Option
    ''' Strict Off lets either kind be passed, converting implicitly.
    ''' </summary>
    Public Declare Function GET_NUMBER_OF_DEVICES Lib "iNet32.DLL" (ByVal netNum As Short) As Short
    Public Declare Function GET_NUMBER_OF_MODULES Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short) As Short
    Public Declare Function GET_NUMBER_OF_CHANNELS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Short
    Public Declare Function GET_NUMBER_OF_SETTINGS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Short
    Public Declare Function GET_NUMBER_OF_FIELDS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal settingGroupNumOrType As Short) As Short
    Public Declare Function THIS_NETWORK_EXISTS Lib "iNet32.DLL" (ByVal netNum As Short) As Short
    Public Declare Function THIS_DEVICE_EXISTS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short) As Short
    Public Declare Function THIS_MODULE_EXISTS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Short
    Public Declare Function THIS_CHANNEL_EXISTS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Short
    Public Declare Function THIS_SETTING_EXISTS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal settingGroupNumOrType As Short) As Short
    Public Declare Function THIS_FIELD_EXISTS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short) As Short
    Public Declare Function ENABLE_CHANNEL_DIGITIZATION Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Short
    Public Declare Function DISABLE_CHANNEL_DIGITIZATION Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Short
    Public Declare Function GET_SAMPLE_RATE_IN_HZ Lib "iNet32.DLL" (ByVal netNum As Short) As Double
    Public Declare Function SET_SAMPLE_RATE_IN_HZ Lib "iNet32.DLL" (ByVal netNum As Short, ByVal sampleRate As Double) As Short
    ''' <summary>
    ''' Points per scan and the number of scans are Int64 here, matching the _32or64 API forms
    ''' rather than the 32-bit ones.
    ''' </summary>
    Public Declare Function GET_POINTS_PER_SCAN Lib "iNet32.DLL" (ByVal netNum As Short) As Int64
    Public Declare Function SET_POINTS_PER_SCAN Lib "iNet32.DLL" (ByVal netNum As Short, ByVal pointsPerScan As Int64) As Short
    Public Declare Function GET_NUMBER_OF_SCANS Lib "iNet32.DLL" (ByVal netNum As Short) As Int64
    Public Declare Function SET_NUMBER_OF_SCANS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal numberOfScans As Int64) As Short
    Public Declare Function GET_SCAN_MODE Lib "iNet32.DLL" (ByVal netNum As Short) As Short
    Public Declare Function SET_SCAN_MODE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal scanMode As Short) As Short
    Public Declare Function GET_NETWORK_BPS Lib "iNet32.DLL" (ByVal netNum As Short) As Integer
    Public Declare Function CONTROLLER_IS_DIGITIZING Lib "iNet32.DLL" (ByVal netNum As Short) As Short
    Public Declare Function SECONDS_SINCE_RESET Lib "iNet32.DLL" (ByVal netNum As Short) As Double
    Public Declare Function SET_SAVE_DATA Lib "iNet32.DLL" (ByVal saveDataOption As Short) As Short
    Public Declare Function SET_OVERFLOW_ALERT Lib "iNet32.DLL" (ByVal showAlertOnOverflow As Short) As Short
    Public Declare Function SET_TRIGGER_MODE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal triggerMode As Short) As Short
    Public Declare Function SET_TRIGGER_THRESHOLD Lib "iNet32.DLL" (ByVal netNum As Short, ByVal triggerThreshold As Single) As Short
    Public Declare Function SET_TRIGGER_SLOPE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal triggerSlope As Short) As Short
    Public Declare Function SET_TRIGGER_SOURCE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal fieldNum As Short, ByVal newValue As Short) As Short
    Public Declare Function GET_USER_INTERFACE_TYPE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short) As Short
    Public Declare Function GET_USER_INTERFACE_CATAGORY Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short) As Short
    Public Declare Function GET_NATIVE_STORAGE_TYPE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short) As Short
    Public Declare Function GET_NUMBER_OF_POPUP_ITEMS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short) As Short
    ''' <summary>
    ''' The value readers and writers come in Single and Integer forms. Pick the one that matches
    ''' the channel's value, because the declared type is what gets marshalled.
    ''' </summary>
    Public Declare Function GET_CHANNEL_VALUE_FLT32 Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Single
    Public Declare Function GET_CHANNEL_VALUE_INT32 Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Integer
    Public Declare Function SET_CHANNEL_VALUE_FLT32 Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal flt32Value As Single) As Short
    Public Declare Function SET_CHANNEL_VALUE_INT32 Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal int32Value As Integer) As Short
    Public Declare Function GET_CHANNEL_IN_OR_OUT_DIRECTION Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Short
    Public Declare Function GET_CHANNEL_TYPE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Short
    Public Declare Function GET_CHANNEL_CATEGORY Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Short
    Public Declare Function GET_CHANNEL_DIRECTION_FLAGS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Integer
    Public Declare Function GET_CHANNEL_APPLICATION_FLAGS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Integer
    Public Declare Function GET_CHANNEL_DIGITIZEABLE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As Short
    Public Declare Function GET_MODULE_MODEL_NUMBER Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Short
    Public Declare Function GET_MODULE_TYPE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Short
    Public Declare Function GET_MODULE_PCB_TEMPERATURE_C Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Single
    Public Declare Function GET_MODULE_REFERENCE_VOLTAGE_READBACK Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Single
    Public Declare Function GET_MODULE_HARDWARE_STATUS_FLAGS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Short
    Public Declare Function GET_MODULE_ON_OFF_SIMULATION_STATE Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Short
    Public Declare Function GET_MODULE_FULL_ACCURACY_STATUS Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Short
    Public Declare Function GET_WIRING_BOX_MODEL_NUMBER Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Short
    Public Declare Function GET_WIRING_BOX_TEMPERATURE_C Lib "iNet32.DLL" (ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short) As Single
    Public Declare Function DONT_SHOW_MESSAGE_DIALOG_UPON_ERROR Lib "iNet32.DLL" () As Short
    Public Declare Function SHOW_MESSAGE_DIALOG_UPON_ERROR Lib "iNet32.DLL" () As Short
    Public Declare Function GET_SHOW_MESSAGE_UPON_ERROR_STATUS Lib "iNet32.DLL" () As Short
    ''' <summary>
    ''' SaveOrLoad_DataAndState presses button 4 before saving and button 3 before loading, and
    ''' stops if either press returns an error.
    ''' </summary>
    Public Declare Function PRESS_iNet_BUTTON Lib "iNet32.DLL" (ByVal buttonNum As Short) As Short
    Public Declare Function SET_UP_DIGITIZATION Lib "iNet32.DLL" () As Short
    Public Declare Function DRIVER_IS_INSTALLED Lib "iNet32.DLL" () As Short
#End Region
    ''' <summary>
    ''' Reads through iNet_VB_cString with setting group -6, field 3 and intention 1. Because 1 is
    ''' not iLoad, the driver's text is copied back into channelName. The driver's error code is
    ''' dropped, and a name the driver leaves unwritten comes back empty, since the wrapper's buffer
    ''' starts zero-filled.
    ''' </summary>
    Public Function GET_CHANNEL_NAME(ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short) As String
        Dim channelName As String = ""
        iNet_VB_cString(netNum, deviceNum, moduleNum, chanNum, -6, 3, 1, channelName)
        GET_CHANNEL_NAME = channelName
    End Function
    ''' <summary>
    ''' Uses the same setting group as GET_CHANNEL_NAME but field 1. The text is copied back into
    ''' VB_string, replacing what the caller passed, and the driver error code is returned.
    ''' </summary>
    Public Function GET_CHANNEL_VALUE_VbString(ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByRef VB_string As String) As Short
        GET_CHANNEL_VALUE_VbString = iNet_VB_cString(netNum, deviceNum, moduleNum, chanNum, -6, 1, 1, VB_string)
    End Function
    'Returns the names of the network, device, module, channel, setting group and field of one address, in that order
    Public Sub GET_ARRAY_OF_ADDRESS_NAMES_VB(ByVal netNum As Short, ByVal deviceNum As Short, ByVal moduleNum As Short, ByVal chanNum As Short, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByRef names() As String)
        ' For each level from 0 to 5, keeps the address parts up to that level and zeroes the
        ' rest, then asks for that truncated address's name with intention 3. Example: address
        ' (1,2,3,4,5,6) sends (1,2,3,0,0,0) at level 2. names must already have room for indexes 0
        ' to 5, because it is written without being resized.
        Dim address() As Short = {netNum, deviceNum, moduleNum, chanNum, settingGroupNumOrType, fieldNum}
        Dim level, i As Short
        Dim cut(5) As Short
        For level = 0 To 5
            For i = 0 To 5
                ' IIf returns an Object, and Option Strict Off converts it back to Short on
                ' assignment.
                cut(i) = IIf(i <= level, address(i), 0)
            Next i
            ' The cleared value is never sent to the driver, because intention 3 is not iLoad. The
            ' slot is overwritten with the copied-back name, or left empty if the driver writes
            ' nothing.
            names(level) = ""
            iNet_VB_cString(cut(0), cut(1), cut(2), cut(3), cut(4), cut(5), 3, names(level))
        Next level
    End Sub
    Public Function Get_List_of_Voltage_Input_Channels__VB(ByRef chAddr_Array() As chAddrP, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0 As Short, ByVal numOfChannels_requested As Short, ByVal includeChannels_VoltageMeasurementPlus As Short, ByVal includeChannels_VoltageMeasurementMinus As Short, ByVal only_include_channels_that_SUPPORT_high_speed_digitize As Short, ByVal only_include_channels_that_are_currently_ENABLED_FOR_high_speed_digitize As Short, ByVal return_all_channels_and_ignore_search_criteria As Short, ByVal return_a_maxium_of_one_channel_per_module As Short, ByRef numOfChannelsFound As Short) As Boolean
        ' Returns True only when the driver returns 0. The driver gets the first element of
        ' chAddr_Array plus the whole array's size in bytes, at 4 bytes per chAddrP. Example: an
        ' array declared (9) holds 10 elements, so 40 bytes are reported. An empty array fails on
        ' chAddr_Array(0) before any call.
        Get_List_of_Voltage_Input_Channels__VB = (0 = Get_List_of_Voltage_Input_Channels(chAddr_Array(0), (chAddr_Array.GetUpperBound(0) + 1) * 4, start_chAddrP, start_Nth_Channel_base0, numOfChannels_requested, includeChannels_VoltageMeasurementPlus, includeChannels_VoltageMeasurementMinus, only_include_channels_that_SUPPORT_high_speed_digitize, only_include_channels_that_are_currently_ENABLED_FOR_high_speed_digitize, return_all_channels_and_ignore_search_criteria, return_a_maxium_of_one_channel_per_module, numOfChannelsFound))
    End Function
    Public Function Get_List_of_Voltage_Output_Channels__VB(ByRef chAddr_Array() As chAddrP, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0 As Short, ByVal numOfChannels_requested As Short, ByVal only_include_channels_that_support_high_speed_digitize As Short, ByRef numOfChannelsFound As Short) As Boolean
        ' Same pattern as the input-channel wrapper: True on a 0 result, with the byte size
        ' computed as the element count times 4.
        Get_List_of_Voltage_Output_Channels__VB = (0 = Get_List_of_Voltage_Output_Channels(chAddr_Array(0), (chAddr_Array.GetUpperBound(0) + 1) * 4, start_chAddrP, start_Nth_Channel_base0, numOfChannels_requested, only_include_channels_that_support_high_speed_digitize, numOfChannelsFound))
    End Function
    Public Function Get_M_Channels_starting_At_The_Nth_Channel_WithinTheEntireSystem__VB(ByRef chAddr_Array() As chAddrP, ByRef start_chAddrP As chAddrP, ByVal start_Nth_Channel_base0 As Short, ByVal numOfChannels_requested As Short, ByRef numOfChannelsFound As Short) As Boolean
        ' Same pattern again: numOfChannelsFound receives the number of addresses the driver wrote
        ' into the array.
        Get_M_Channels_starting_At_The_Nth_Channel_WithinTheEntireSystem__VB = (0 = Get_M_Channels_starting_At_The_Nth_Channel_WithinTheEntireSystem(chAddr_Array(0), (chAddr_Array.GetUpperBound(0) + 1) * 4, start_chAddrP, start_Nth_Channel_base0, numOfChannels_requested, numOfChannelsFound))
    End Function
    Sub iNet_OpenTextWindow_instrunet_vb_help()
        ' The help path is fixed, so the text opens only where the files were installed under that
        ' folder.
        TextWindow.DefInstance.OpenTextWindow("c:\Program files\instruNet\Programming Interfaces\Visual Basic .Net\Working with Visual BASIC .Net.txt", "VB Help", 0)
    End Sub
    'True when the object exists
    Function ValidObject(ByVal obj As Object) As Boolean
        ValidObject = Not IsNothing(obj)
    End Function
    'A readable number for reports, e.g. 3.99951
    Function NumToStr(ByVal value As Double) As String
        ' "0.#####" keeps up to five decimals and drops trailing zeros. Example: 3.999514 gives
        ' 3.99951, and 0.000001 gives 0.
        NumToStr = Format(value, "0.#####")
    End Function

    ''' <summary>
    ''' Takes a chAddr rather than the packed chAddrP and reads with intention 1. The field text
    ''' comes back in arg_VB_string and the driver error code as the result.
    ''' </summary>
    Public Function iNet_VB_GetFieldcStr(ByRef chAddr As chAddr, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByRef arg_VB_string As String) As Short
        iNet_VB_GetFieldcStr = iNet_VB_cString(chAddr.netNum, chAddr.deviceNum, chAddr.moduleNum, chAddr.chanNum, settingGroupNumOrType, fieldNum, 1, arg_VB_string)
    End Function
    ''' <summary>
    ''' Intention 2 equals iLoad, so arg_VB_string is copied into the buffer before the call and is
    ''' not overwritten afterwards.
    ''' </summary>
    Public Function iNet_VB_SetFieldcStr(ByRef chAddr As chAddr, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByRef arg_VB_string As String) As Short
        iNet_VB_SetFieldcStr = iNet_VB_cString(chAddr.netNum, chAddr.deviceNum, chAddr.moduleNum, chAddr.chanNum, settingGroupNumOrType, fieldNum, 2, arg_VB_string) 'We always want to write in this macro
    End Function

    ''' <summary>
    ''' Pins src_int16 only for the duration of the call. The handle is freed right after, so the
    ''' driver cannot rely on the address later. The caller must keep numValidBytes within twice the
    ''' element count, since nothing here compares the two.
    ''' </summary>
    Function Set_instruNet_Network_State_VB(ByRef src_int16() As Short, ByVal numValidBytes As Integer) As Short
        Dim int16_address As Int64
        Dim int16_address_Handle As GCHandle
        int16_address = VbInt16Array_to_Address(src_int16, int16_address_Handle)
        Set_instruNet_Network_State_VB = Set_instruNet_Network_State(int16_address, numValidBytes)
        int16_address_Handle.Free()
        Exit Function
    End Function

    ''' <summary>
    ''' Both size checks throw before anything is pinned, so neither exception leaves a handle
    ''' allocated. On success, the driver's error code replaces the initial result and
    ''' numValidBytesReturnedP receives the byte count written.
    ''' </summary>
    Function Get_instruNet_Network_State_VB(ByRef dest_int16() As Short, ByVal arraySizeBytes As Integer, ByRef numValidBytesReturnedP As Integer) As Short
        Dim int16_address As Int64
        Dim int16_address_Handle As GCHandle
        Get_instruNet_Network_State_VB = 1 'no error, initialize to no error
        ' arraySizeBytes / 2 is floating division. Example: 20001 bytes needs 10001 elements,
        ' because 10000 is still less than 10000.5.
        If ((dest_int16.GetUpperBound(0) + 1 < arraySizeBytes / 2)) Then
            Throw New ArgumentException("Get_instruNet_Network_State_VB needs to be passed a larger array.")
        End If
        ' An upper bound below 9000 means fewer than 9001 elements. Such an array is refused even
        ' when arraySizeBytes itself is small.
        If (dest_int16.GetUpperBound(0) < 9000) Then
            Throw New ArgumentException("I recommend you pass an array to Get_instruNet_Network_State_VB() that is at least 10K pts long.")
        End If
        int16_address = VbInt16Array_to_Address(dest_int16, int16_address_Handle)
        Get_instruNet_Network_State_VB = Get_instruNet_Network_State(int16_address, arraySizeBytes, numValidBytesReturnedP)
        int16_address_Handle.Free()
        Exit Function
    End Function

    'Here we take a VB string as input and hand the string back as a VB string
    Function iNet_VB_cString(ByVal netNum As Byte, ByVal deviceNum As Byte, ByVal moduleNum As Byte, ByVal chanNum As Byte, ByVal settingGroupNumOrType As Short, ByVal fieldNum As Short, ByVal intention As Short, ByRef VB_string As String) As Short
        ' The Char array, with indexes 0 to 260, is the string buffer handed to the driver. Both
        ' copy routines treat its memory as single-byte ANSI text, and a newly created array is
        ' zero-filled, so a read the driver leaves unwritten comes back as an empty string.
        Dim max_str_length As Integer = 260
        Dim iNet_VB_byte_array(max_str_length) As Char
        Dim iNet_VB_byte_array_Pinned As Int64
        Dim byteArray_Handle As GCHandle
        ' The string is copied in only for iLoad, and before pinning. Copy_VbStr_TO_cStr throws
        ' for strings of 261 characters or more, because the terminating zero must also fit.
        If (intention = iLoad) Then Copy_VbStr_TO_cStr(VB_string, iNet_VB_byte_array)
        ' The buffer stays pinned only across the driver call; the handle is freed before any copy
        ' back.
        byteArray_Handle = GCHandle.Alloc(iNet_VB_byte_array, GCHandleType.Pinned)
        iNet_VB_byte_array_Pinned = byteArray_Handle.AddrOfPinnedObject().ToInt64
        iNet_VB_cString = iNet_cString(netNum, deviceNum, moduleNum, chanNum, settingGroupNumOrType, fieldNum, intention, iNet_VB_byte_array_Pinned)
        byteArray_Handle.Free()
        ' Any intention other than iLoad copies the buffer back, up to its first zero byte, into
        ' VB_string. This includes 1 and 3, both used in this module, and it replaces whatever the
        ' caller passed.
        If (intention <> iLoad) Then Copy_cStr_TO_VbStr(iNet_VB_byte_array, VB_string)
        Exit Function
    End Function
    ''' <summary>
    ''' Converts the string to ANSI in unmanaged memory with StringToHGlobalAnsi, then copies Length
    ''' + 1 bytes, the text plus its terminating zero, into the pinned array. Example: "abc" copies
    ''' 4 bytes. The unmanaged copy is released with FreeHGlobal on every path.
    ''' </summary>
    Sub Copy_VbStr_TO_cStr(ByRef VB_string As String, ByRef cString() As Char)
        Dim VBstring_Ptr As IntPtr
        Dim VBstring_Pinned As Int64
        Dim cString_GCHandle As GCHandle
        Dim cString_Pinned As Int64
        Dim max_str_length As Integer
        Dim VBstring_strLen As Int64
        cString_GCHandle = GCHandle.Alloc(cString, GCHandleType.Pinned)
        cString_Pinned = cString_GCHandle.AddrOfPinnedObject().ToInt64
        max_str_length = cString.Length
        VBstring_Ptr = Marshal.StringToHGlobalAnsi(VB_string)
        VBstring_Pinned = VBstring_Ptr.ToInt64
        VBstring_strLen = VB_string.Length
        'Make sure the cString has room for a terminating null
        If (VBstring_strLen > max_str_length - 1) Then
            ' Both the pin and the unmanaged copy are released before throwing, so the exception
            ' path leaks neither.
            cString_GCHandle.Free()
            Marshal.FreeHGlobal(VBstring_Ptr)
            Throw New ArgumentException("cStr in Copy_VbStr_TO_cStr() needs to be longer")
        End If
        iNet_memcopy_32or64(VBstring_Pinned, cString_Pinned, VBstring_strLen + 1)
        cString_GCHandle.Free()
        Marshal.FreeHGlobal(VBstring_Ptr)
        Exit Sub
    End Sub
    ''' <summary>
    ''' PtrToStringAnsi reads bytes from the pinned array until the first zero byte. The array must
    ''' therefore contain a zero inside its own memory, which the zero-filled buffer of
    ''' iNet_VB_cString supplies when the driver's text is shorter than the buffer.
    ''' </summary>
    Sub Copy_cStr_TO_VbStr(ByRef cString() As Char, ByRef VB_string As String)
        Dim cString_GCHandle As GCHandle
        Dim cString_Pinned As Int64
        cString_GCHandle = GCHandle.Alloc(cString, GCHandleType.Pinned)
        cString_Pinned = cString_GCHandle.AddrOfPinnedObject().ToInt64

        VB_string = Marshal.PtrToStringAnsi(New IntPtr(cString_Pinned))
        cString_GCHandle.Free()
        Exit Sub
    End Sub
    'Get_iWp_LicenseState() may not exist if an obsolete version of iNet32.dll is around
    Function Get_iWp_LicenseState_Safe() As Short
        ' Any error raised by the driver call jumps to the label with licenState still 0. The
        ' result is therefore 1 for a positive license state and 0 for a zero or negative state or
        ' a failed call.
        Dim licenState As Short : licenState = 0
        On Error GoTo Get_iWp_LicenseState_Safe_err
        If (Get_iWp_LicenseState() > 0) Then
            licenState = 1
        End If
Get_iWp_LicenseState_Safe_err:
        Get_iWp_LicenseState_Safe = licenState
        ' Clears the error handler so that errors raised by later code are not sent to this
        ' routine's label.
        On Error GoTo 0
        Exit Function
    End Function

    ''' <summary>
    ''' Copies numFlt32Pts * 4 bytes between two pinned Single arrays. Example: 1000 points copy
    ''' 4000 bytes. Bounds are not checked, so both arrays must hold at least numFlt32Pts elements.
    ''' Long is Int64 here, so the byte count cannot overflow for any array size.
    ''' </summary>
    Sub iNet_memcopy_flt32_flt32(ByRef src_flt32() As Single, ByRef dest_flt32() As Single, ByVal numFlt32Pts As Long)
        Dim src_Ptr As Int64
        Dim src_handle As GCHandle
        Dim dest_Ptr As Int64
        Dim dest_handle As GCHandle
        src_Ptr = VbFlt32Array_to_Address(src_flt32, src_handle)
        dest_Ptr = VbFlt32Array_to_Address(dest_flt32, dest_handle)
        iNet_memcopy_32or64(src_Ptr, dest_Ptr, numFlt32Pts * 4)
        src_handle.Free()
        dest_handle.Free()
    End Sub
    ''' <summary>
    ''' The destination is a raw address the caller owns. It must have room for numFlt32Pts * 4
    ''' bytes, and only the source array is pinned here.
    ''' </summary>
    Sub iNet_memcopy_flt32_addr(ByRef src_flt32() As Single, ByVal destAddr As Int64, ByVal numFlt32Pts As Long)
        'Copy numFlt32Pts Flt32s
        Dim src_Ptr As Int64
        Dim src_handle As GCHandle
        src_Ptr = VbFlt32Array_to_Address(src_flt32, src_handle)
        iNet_memcopy_32or64(src_Ptr, destAddr, numFlt32Pts * 4)
        src_handle.Free()
    End Sub
    ''' <summary>
    ''' The source is a raw address that must hold numFlt32Pts * 4 readable bytes. The destination
    ''' array is pinned only for the copy.
    ''' </summary>
    Sub iNet_memcopy_addr_flt32(ByVal srcAddr As Int64, ByRef dest_flt32() As Single, ByVal numFlt32Pts As Long)
        'Copy numFlt32Pts Flt32s
        Dim dest_Ptr As Int64
        Dim dest_handle As GCHandle
        dest_Ptr = VbFlt32Array_to_Address(dest_flt32, dest_handle)
        iNet_memcopy_32or64(srcAddr, dest_Ptr, numFlt32Pts * 4)
        dest_handle.Free()
    End Sub
    ''' <summary>
    ''' Pins the array and returns the address of its first element. The handle is passed back
    ''' ByRef, and the caller must Free it; until then the array stays pinned and the collector
    ''' cannot move it.
    ''' </summary>
    Function VbFlt32Array_to_Address(ByRef flt32array() As Single, ByRef gcHandle As GCHandle) As Int64
        gcHandle = GCHandle.Alloc(flt32array, GCHandleType.Pinned)
        VbFlt32Array_to_Address = gcHandle.AddrOfPinnedObject().ToInt64
    End Function
    ''' <summary>
    ''' Same contract as VbFlt32Array_to_Address, for Short arrays: the caller frees the returned
    ''' handle.
    ''' </summary>
    Function VbInt16Array_to_Address(ByRef int16array() As Short, ByRef gcHandle As GCHandle) As Int64
        gcHandle = GCHandle.Alloc(int16array, GCHandleType.Pinned)
        VbInt16Array_to_Address = gcHandle.AddrOfPinnedObject().ToInt64
    End Function

    ''' <summary>
    ''' Pins dest_flt32, lets the driver transform it in place, then unpins it. power is passed
    ''' through unchanged.
    ''' </summary>
    Sub fft_VB(ByRef dest_flt32() As Single, ByVal power As Short)
        Dim dest_Ptr As Int64
        Dim dest_handle As GCHandle
        dest_Ptr = VbFlt32Array_to_Address(dest_flt32, dest_handle)
        fft_DLL(dest_Ptr, power)
        dest_handle.Free()
    End Sub
    ''' <summary>
    ''' The driver multiplies the pinned array in place and its return code is passed straight back.
    ''' </summary>
    Function MultiplyArrayByHammWindow_VB(ByRef dest_flt32() As Single, ByVal power As Short) As Short
        Dim dest_Ptr As Int64
        Dim dest_handle As GCHandle
        dest_Ptr = VbFlt32Array_to_Address(dest_flt32, dest_handle)
        MultiplyArrayByHammWindow_VB = MultiplyArrayByHammWindow_DLL(dest_Ptr, power)
        dest_handle.Free()
    End Function
    ''' <summary>
    ''' CalculateWindow_DLL takes a 32-bit address, so the pinned Int64 address is narrowed with
    ''' CInt. CInt raises an overflow error for an address above Int32.MaxValue.
    ''' </summary>
    Function CalculateWindow_VB(ByVal numpts As Integer, ByVal wType As Short, ByRef dest_flt32() As Single) As Short
        Dim dest_Ptr As Int64
        Dim dest_handle As GCHandle
        Dim ptrInt32 As Integer
        dest_Ptr = VbFlt32Array_to_Address(dest_flt32, dest_handle)
        ptrInt32 = CInt(dest_Ptr)
        CalculateWindow_VB = CalculateWindow_DLL(numpts, wType, ptrInt32)
        dest_handle.Free()
    End Function
    ''' <summary>
    ''' Overloads the Declare of the same name: Single array arguments select this Sub. The inner
    ''' call passes three Integers and so reaches the driver entry point. Each CInt raises an
    ''' overflow error if its value does not fit in 32 bits.
    ''' </summary>
    Sub MultiplyTwoFlt32Arrays_DLL(ByRef src_flt32() As Single, ByRef dest_flt32() As Single, ByVal numFlt32Pts As Long)
        Dim src_Ptr As Int64
        Dim src_handle As GCHandle
        Dim dest_Ptr As Int64
        Dim dest_handle As GCHandle
        src_Ptr = VbFlt32Array_to_Address(src_flt32, src_handle)
        dest_Ptr = VbFlt32Array_to_Address(dest_flt32, dest_handle)
        MultiplyTwoFlt32Arrays_DLL(CInt(src_Ptr), CInt(dest_Ptr), CInt(numFlt32Pts))
        src_handle.Free()
        dest_handle.Free()
    End Sub
    ''' <summary>
    ''' The Short pair count widens to the Declare's Integer without loss. The array is changed in
    ''' place under a single pin.
    ''' </summary>
    Sub ComplexToMagnitudes_VB(ByRef dest_flt32() As Single, ByVal numComplexPairs As Short)
        Dim dest_Ptr As Int64
        Dim dest_handle As GCHandle
        dest_Ptr = VbFlt32Array_to_Address(dest_flt32, dest_handle)
        ComplexToMagnitudes_DLL(dest_Ptr, numComplexPairs)
        dest_handle.Free()
    End Sub
    ''' <summary>
    ''' Pins both arrays and narrows the addresses and the point count with CInt for the 32-bit
    ''' Declare. The result is written into dest_flt32, which may be the same array as src_flt32.
    ''' </summary>
    Sub MultConstantByArray_VB(ByRef src_flt32() As Single, ByRef dest_flt32() As Single, ByVal constant As Single, ByVal numFlt32Pts As Long)
        Dim src_Ptr As Int64
        Dim src_handle As GCHandle
        Dim dst_Ptr As Int64
        Dim dst_handle As GCHandle
        src_Ptr = VbFlt32Array_to_Address(src_flt32, src_handle)
        dst_Ptr = VbFlt32Array_to_Address(dest_flt32, dst_handle)
        MultConstantByArray_DLL(CInt(src_Ptr), CInt(dst_Ptr), constant, CInt(numFlt32Pts))
        src_handle.Free()
        dst_handle.Free()
    End Sub
    'Simple macro to handle long function names that are hard to remember
    Function AlertOnError(ByVal e As Short) As Short
        AlertOnError = Show_ALERT_if_hit_iNet_Error(e)
    End Function

    ''' <summary>
    ''' Writes or reads up to four sections of Internal.iNt in the fixed order timing, digitize
    ''' channels, display boxes, displays, each framed by _Start and _End records. Loading reads the
    ''' file straight through, so it must use the same section flags as the save that wrote the
    ''' file; a section saved but skipped on load would be read by the next section's loop instead.
    ''' The flags are Shorts read as nonzero-means-yes. Records that are not recognised are counted
    ''' and reported at the end.
    ''' </summary>
    Sub SaveOrLoad_DataAndState(ByVal saveLoadEndUserData As Short, ByVal saveOrLoad As Short, ByVal doTimingInfo As Short, ByVal doDisplayBoxInfo As Short, ByVal doDisplayInfo As Short, ByVal doDigitizeData As Short, ByVal reportOnUnrecognizedLines As Short, ByRef g_form As Graphics)
        'Intention:          Save information in between runs and restore it quickly
        'The information is saved as simple ASCII text in the file Internal.iNt in the application directory.
        'Syntax:             saveOrLoad is iSave or iLoad
        Dim closeFileAtTheEnd As Boolean : closeFileAtTheEnd = False
        ' Returns before touching the file or the driver while a digitization is in progress, so
        ' nothing is saved or restored mid-run.
        If gCurrentlyDigitizing Then Exit Sub
        ' saveOrLoad = iSave gives True, which CShort turns into -1 with all bits set. The later
        ' tests such as saveFlags And doTimingInfo are bitwise. Example: -1 And 1 is 1, so the
        ' section is saved, while 0 And 1 is 0, which sends a load down the Else branch.
        Dim saveFlags As Short : saveFlags = CShort(saveOrLoad = iSave)
        Dim errNum, fileIOError, bS, dS As Short
        Dim fileNum, numBoxesInFile, numDispInFile As Integer
        Dim theCountLines As Long
        Dim variableName, folderPath, valueStr As String
        Dim variableContent_asDouble As Double
        fileIOError = 0
        ' Any runtime error from here on jumps to the trap, including a missing file on load or a
        ' value that fails conversion. The trap shows the error text and closes the file if it was
        ' opened.
        On Error GoTo SaveOrLoad_DataAndState_err
        errNum = 0
        theCountLines = 0
        If (saveFlags) Then
            Digitize_Utilities.VbDataBuffers_CopyToDLLDvrBuffers() 'Always turn VB arrays into DLL arrays before saving
            SetFieldValue_iNet(0, 0, 1, 3, -19, 5, 4)
            'Turn off the screen drawing as we change stuff.
            errNum = PRESS_iNet_BUTTON(4)
            ' ErrorHere shows the driver alert and this tag, and the routine returns before any
            ' file is opened.
            If ErrorHere(errNum, "ss21") Then Exit Sub
            errNum = DisableAllChannelsForDigitizing() 'disable AI channels, AO channels, counter channels
            If ErrorHere(errNum, "ss22") Then Exit Sub
        Else
            errNum = PRESS_iNet_BUTTON(3)
            If ErrorHere(errNum, "ss23") Then Exit Sub
        End If
        '
        iNet_VB_cString(0, 0, 1, 3, -19, 1, 1, folderPath)
        ' The folder comes from the driver string read just above, with intention 1, and
        ' Internal.iNt is appended to it for both directions. FreeFile supplies an unused file
        ' number.
        fileNum = FreeFile()
        If (saveFlags) Then
            ' Output mode starts the file empty, so a save replaces every section, including any
            ' not selected this time.
            FileOpen(fileNum, folderPath & "\Internal.iNt", OpenMode.Output)
        Else
            FileOpen(fileNum, folderPath & "\Internal.iNt", OpenMode.Input)
        End If
        If (fileIOError) Then
            GoTo SaveOrLoad_DataAndState_err
        End If
        ' From here on the trap and the normal exit both know that a file is open and close it.
        closeFileAtTheEnd = True
        '*************************************************************************************************
        If saveFlags And doTimingInfo Then
            WriteLine(fileNum, "TimingParams_Start", 0)
            WriteLine(fileNum, "gNumScans", gNumScans)
            WriteLine(fileNum, "gPtsPerScan_nextDigi", gPtsPerScan_nextDigi)
            WriteLine(fileNum, "gSampleRate_nextDigi", gSampleRate_nextDigi)
            WriteLine(fileNum, "gContinuousScans", gContinuousScans)
            WriteLine(fileNum, "gProcessSegmentsInsteadOfScans", gProcessSegmentsInsteadOfScans)
            WriteLine(fileNum, "gRun_EndUser_PostAcqAnalysis", gRun_EndUser_PostAcqAnalysis)
            WriteLine(fileNum, "gRun_EndUser_SegmentProcessor", gRun_EndUser_SegmentProcessor)
            WriteLine(fileNum, "gCopyChannelsFromNetworkPage", gCopyChannelsFromNetworkPage)
            WriteLine(fileNum, "TimingParams_End", 0) 'ignore zero string value
        Else
            If doTimingInfo Then
                ' Reads name and value pairs until TimingParams_End or the end of the file. EOF is
                ' tested only after a record has been read, so an empty file raises a read error
                ' that goes to the trap.
                Do
                    Input(fileNum, variableName)
                    Input(fileNum, valueStr)
                    ' #TRUE# becomes CDbl(True), which is -1, and #FALSE# becomes 0. Anything else
                    ' goes through Val, which reads the leading number and yields 0 for text with
                    ' none. Example: "250.5" gives 250.5.
                    If (StrComp(valueStr, "#TRUE#", CompareMethod.Binary) = 0) Then
                        variableContent_asDouble = CDbl(True)
                    Else
                        If (StrComp(valueStr, "#FALSE#", CompareMethod.Binary) = 0) Then
                            variableContent_asDouble = CDbl(False)
                        Else
                            variableContent_asDouble = Val(valueStr)
                        End If
                    End If
                    If (StrComp(variableName, "TimingParams_Start", CompareMethod.Binary) = 0) Then
                        'The start record carries no setting.
                    ElseIf (StrComp(variableName, "TimingParams_End", CompareMethod.Binary) = 0) Then
                        Exit Do
                    ElseIf (StrComp(variableName, "gNumScans", CompareMethod.Binary) = 0) Then
                        gNumScans = CLng(variableContent_asDouble)
                    ElseIf (StrComp(variableName, "gPtsPerScan_nextDigi", CompareMethod.Binary) = 0) Then
                        gPtsPerScan_nextDigi = CLng(variableContent_asDouble)
                    ElseIf (StrComp(variableName, "gSampleRate_nextDigi", CompareMethod.Binary) = 0) Then
                        gSampleRate_nextDigi = variableContent_asDouble
                    ElseIf (StrComp(variableName, "gContinuousScans", CompareMethod.Binary) = 0) Then
                        gContinuousScans = CShort(variableContent_asDouble)
                    ElseIf (StrComp(variableName, "gProcessSegmentsInsteadOfScans", CompareMethod.Binary) = 0) Then
                        ' Any nonzero value, including -1 from #TRUE#, restores True.
                        gProcessSegmentsInsteadOfScans = Not (variableContent_asDouble = False)
                    ElseIf (StrComp(variableName, "gRun_EndUser_PostAcqAnalysis", CompareMethod.Binary) = 0) Then
                        gRun_EndUser_PostAcqAnalysis = Not (variableContent_asDouble = False)
                    ElseIf (StrComp(variableName, "gRun_EndUser_SegmentProcessor", CompareMethod.Binary) = 0) Then
                        gRun_EndUser_SegmentProcessor = Not (variableContent_asDouble = False)
                    ElseIf (StrComp(variableName, "gCopyChannelsFromNetworkPage", CompareMethod.Binary) = 0) Then
                        gCopyChannelsFromNetworkPage = Not (variableContent_asDouble = False)
                    Else 'lost a line
                        ' A name outside the list is counted and the loop moves on to the next
                        ' pair.
                        theCountLines = theCountLines + 1
                    End If
                Loop While EOF(fileNum) = 0
                ' The restored values are applied in one call after the whole section is read, so
                ' a record missing from the file leaves its global as it was.
                ' gWaitTillDigitizationCompletes is passed as it stands, because the file does not
                ' store it.
                DigitizeProcess_SetTimingParams(gPtsPerScan_nextDigi, gNumScans, gSampleRate_nextDigi, gContinuousScans <> 0, gProcessSegmentsInsteadOfScans, gRun_EndUser_PostAcqAnalysis, gRun_EndUser_SegmentProcessor, gCopyChannelsFromNetworkPage, gWaitTillDigitizationCompletes)
            End If
        End If
        ' Channel records are index, name and value. The Start record carries the channel count
        ' and the End record a zero, both under index 0.
        If saveFlags And doDigitizeData Then
            WriteLine(fileNum, 0, "DigitizeData_Start", gNumDigiCh)
            For dS = 0 To gNumDigiCh - 1
                WriteLine(fileNum, dS, "netNum", gDigiChan(dS).netNum)
                WriteLine(fileNum, dS, "deviceNum", gDigiChan(dS).deviceNum)
                WriteLine(fileNum, dS, "moduleNum", gDigiChan(dS).moduleNum)
                WriteLine(fileNum, dS, "chanNum", gDigiChan(dS).chanNum)
                WriteLine(fileNum, dS, "bNum", gDigiChan(dS).bNum)
                WriteLine(fileNum, dS, "dNum", gDigiChan(dS).dNum)
                WriteLine(fileNum, dS, "numValidPts", gDigiChan(dS).dataArrayY.numValidPts)
                WriteLine(fileNum, dS, "numBufferPts", gDigiChan(dS).dataArrayY.numBufferPts)
                WriteLine(fileNum, dS, "ptsPerXunit", gDigiChan(dS).dataArrayY.ptsPerXunit)
                WriteLine(fileNum, dS, "firstPt_Xunits", gDigiChan(dS).dataArrayY.firstPt_Xunits)
                WriteLine(fileNum, dS, "massageType", gDigiChan(dS).massageType)
                WriteLine(fileNum, dS, "runD", gDigiChan(dS).runEndUser_SegmentProcessor)
            Next dS
            If (fileIOError) Then
                GoTo SaveOrLoad_DataAndState_err
            End If
            WriteLine(fileNum, 0, "DigitizeData_End", 0)
        Else
            If doDigitizeData Then
                Do
                    Input(fileNum, dS)
                    Input(fileNum, variableName)
                    Input(fileNum, variableContent_asDouble)
                    ' The Start record sets gNumDigiCh and resizes gDigiChan to an upper bound of
                    ' gNumDigiCh, keeping existing entries. Channel records are then accepted only
                    ' for indexes 0 to gNumDigiCh - 1. Example: a count of 3 gives gDigiChan(0 to
                    ' 3) and accepts dS 0, 1 and 2.
                    If StrComp(variableName, "DigitizeData_Start", CompareMethod.Binary) = 0 Then
                        gNumDigiCh = CShort(variableContent_asDouble)
                        ReDim Preserve gDigiChan(gNumDigiCh)
                    End If
                    ' A record whose index is out of range is counted as unrecognised, unless it
                    ' is the End record, which ends the loop in either branch.
                    If ((dS < 0) Or (dS >= gNumDigiCh)) Then
                        If StrComp(variableName, "DigitizeData_End", CompareMethod.Binary) = 0 Then Exit Do
                        theCountLines = theCountLines + 1
                    Else
                        If StrComp(variableName, "DigitizeData_End", CompareMethod.Binary) = 0 Then Exit Do
                        If StrComp(variableName, "DigitizeData_Start", CompareMethod.Binary) = 0 Then
                            'Got the number of system channels.
                        ElseIf StrComp(variableName, "netNum", CompareMethod.Binary) = 0 Then
                            ' CByte raises an overflow error for a value outside 0 to 255, which
                            ' sends the load to the error trap.
                            gDigiChan(dS).netNum = CByte(variableContent_asDouble)
                        ElseIf StrComp(variableName, "deviceNum", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).deviceNum = CByte(variableContent_asDouble)
                        ElseIf StrComp(variableName, "moduleNum", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).moduleNum = CByte(variableContent_asDouble)
                        ElseIf StrComp(variableName, "chanNum", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).chanNum = CByte(variableContent_asDouble)
                        ElseIf StrComp(variableName, "bNum", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).bNum = CShort(variableContent_asDouble)
                        ElseIf StrComp(variableName, "dNum", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).dNum = CShort(variableContent_asDouble)
                        ElseIf StrComp(variableName, "numValidPts", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).dataArrayY.numValidPts = CLng(variableContent_asDouble)
                        ElseIf StrComp(variableName, "numBufferPts", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).dataArrayY.numBufferPts = CLng(variableContent_asDouble)
                        ElseIf StrComp(variableName, "ptsPerXunit", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).dataArrayY.ptsPerXunit = variableContent_asDouble
                        ElseIf StrComp(variableName, "firstPt_Xunits", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).dataArrayY.firstPt_Xunits = variableContent_asDouble
                        ElseIf StrComp(variableName, "massageType", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).massageType = CShort(variableContent_asDouble)
                        ElseIf StrComp(variableName, "runD", CompareMethod.Binary) = 0 Then
                            gDigiChan(dS).runEndUser_SegmentProcessor = CShort(variableContent_asDouble)
                        Else
                            theCountLines = theCountLines + 1
                        End If
                    End If
                Loop While EOF(fileNum) = 0
                ' Only the four address numbers are saved, so the packed chAddrDLL of each channel
                ' is rebuilt from them with LoadChannelAddress.
                For dS = 0 To gNumDigiCh - 1
                    LoadChannelAddress(gDigiChan(dS).chAddrDLL, gDigiChan(dS).netNum, gDigiChan(dS).deviceNum, gDigiChan(dS).moduleNum, gDigiChan(dS).chanNum)
                Next dS
                ' Copies the driver buffers back into the VB arrays, the reverse of the copy made
                ' before saving, and then disables every channel for digitizing.
                VbDataBuffers_CopyFromDLLDvrBuffers()
                errNum = DisableAllChannelsForDigitizing()
                ' Exit Sub here bypasses the close at the end, so the file is closed on this line
                ' first.
                If ErrorHere(errNum, "ctd2") Then FileClose(fileNum) : Exit Sub
            End If
        End If
        ' Box records are index, name and value. Only numDisp, the two scroll positions and
        ' autoAddPolicy are stored for each box.
        If (saveFlags And doDisplayBoxInfo) Then
            WriteLine(fileNum, 0, "DisplayBox_Start", gNumBoxes)
            For bS = 0 To gNumBoxes - 1
                WriteLine(fileNum, bS, "numDisp", gBox(bS).numDisp)
                WriteLine(fileNum, bS, "hPos_scroll_lastValue", gBox(bS).hPos_scroll_lastValue)
                WriteLine(fileNum, bS, "vPos_scroll_lastValue", gBox(bS).vPos_scroll_lastValue)
                WriteLine(fileNum, bS, "autoAddPolicy", gBox(bS).autoAddPolicy)
                If (fileIOError) Then
                    GoTo SaveOrLoad_DataAndState_err
                End If
            Next bS
            WriteLine(fileNum, 0, "DisplayBox_End", 0)
        Else
            If doDisplayBoxInfo Then
                Do
                    Input(fileNum, bS)
                    Input(fileNum, variableName)
                    Input(fileNum, variableContent_asDouble)
                    ' Boxes are not created while loading. A record for a negative index, or for
                    ' one at or beyond gNumBoxes, is counted as unrecognised, except that the
                    ' Start record is not counted and the End record ends the loop.
                    If ((bS < 0) Or (bS >= gNumBoxes)) Then
                        If StrComp(variableName, "DisplayBox_End", CompareMethod.Binary) = 0 Then Exit Do
                        If (StrComp(variableName, "DisplayBox_Start", CompareMethod.Binary)) Then theCountLines = theCountLines + 1
                    Else
                        If StrComp(variableName, "DisplayBox_Start", CompareMethod.Binary) = 0 Then
                            'Got the number of boxes.
                            numBoxesInFile = CInt(variableContent_asDouble)
                        ElseIf StrComp(variableName, "DisplayBox_End", CompareMethod.Binary) = 0 Then
                            Exit Do
                        ElseIf StrComp(variableName, "numDisp", CompareMethod.Binary) = 0 Then
                            numDispInFile = CInt(variableContent_asDouble)
                        ElseIf StrComp(variableName, "hPos_scroll_lastValue", CompareMethod.Binary) = 0 Then
                            ' CShort raises an overflow error for a value outside the Short range,
                            ' which goes to the trap like any other load error.
                            gBox(bS).hPos_scroll_lastValue = CShort(variableContent_asDouble)
                        ElseIf StrComp(variableName, "vPos_scroll_lastValue", CompareMethod.Binary) = 0 Then
                            gBox(bS).vPos_scroll_lastValue = CShort(variableContent_asDouble)
                        ElseIf StrComp(variableName, "autoAddPolicy", CompareMethod.Binary) = 0 Then
                            gBox(bS).autoAddPolicy = CShort(variableContent_asDouble)
                        Else
                            theCountLines = theCountLines + 1
                        End If
                    End If
                Loop While EOF(fileNum) = 0
            End If
        End If
        ' Display records carry the box index, the display index, a name and a value. The Start
        ' and End records use indexes 0 and 0.
        If saveFlags And doDisplayInfo Then
            WriteLine(fileNum, 0, 0, "DisplayInfo_Start", 0)
            For bS = 0 To gNumBoxes - 1
                For dS = 0 To gBox(bS).numDisp - 1
                    WriteLine(fileNum, bS, dS, "left", gBox(bS).disp(dS).dispLeft_xEU)
                    WriteLine(fileNum, bS, dS, "right", gBox(bS).disp(dS).dispRight_xEU)
                    WriteLine(fileNum, bS, dS, "top", gBox(bS).disp(dS).dispTop_yEu)
                    WriteLine(fileNum, bS, dS, "bot", gBox(bS).disp(dS).dispBot_yEu)
                    WriteLine(fileNum, bS, dS, "showGrid", gBox(bS).disp(dS).showGrid)
                    WriteLine(fileNum, bS, dS, "cNum", gBox(bS).disp(dS).cNum)
                    WriteLine(fileNum, bS, dS, "displayType", gBox(bS).disp(dS).displayType)
                Next dS
                If (fileIOError) Then
                    GoTo SaveOrLoad_DataAndState_err
                End If
            Next bS
            WriteLine(fileNum, 0, 0, "DisplayInfo_End", 0)
        Else
            If doDisplayInfo Then
                Do
                    Input(fileNum, bS)
                    Input(fileNum, dS)
                    Input(fileNum, variableName)
                    Input(fileNum, variableContent_asDouble)
                    ' A negative index, or a box index at or beyond gNumBoxes, skips the record;
                    ' it is counted unless it is the Start record.
                    If ((bS < 0) Or (bS >= gNumBoxes) Or (dS < 0)) Then
                        If StrComp(variableName, "DisplayInfo_End", CompareMethod.Binary) = 0 Then Exit Do
                        If (StrComp(variableName, "DisplayInfo_Start", CompareMethod.Binary)) Then theCountLines = theCountLines + 1
                    Else
                        ' A display index at or beyond the box's current count makes the loader
                        ' call Add_DigitizeChannels_To_OneBox for that box first. If numDisp still
                        ' does not exceed dS afterwards, the program ends, so gBox(bS).disp(dS) is
                        ' in range whenever a field is assigned below.
                        If (dS >= gBox(bS).numDisp) Then
                            Add_DigitizeChannels_To_OneBox(bS, dS, dS, 1, g_form)
                            If (dS >= gBox(bS).numDisp) Then EndProgram_iNet("AddDisp Err")
                        End If
                        If StrComp(variableName, "DisplayInfo_Start", CompareMethod.Binary) = 0 Then
                            'The start record carries no setting.
                        ElseIf StrComp(variableName, "DisplayInfo_End", CompareMethod.Binary) = 0 Then
                            Exit Do
                        ElseIf StrComp(variableName, "left", CompareMethod.Binary) = 0 Then
                            gBox(bS).disp(dS).dispLeft_xEU = variableContent_asDouble
                        ElseIf StrComp(variableName, "right", CompareMethod.Binary) = 0 Then
                            gBox(bS).disp(dS).dispRight_xEU = variableContent_asDouble
                        ElseIf StrComp(variableName, "top", CompareMethod.Binary) = 0 Then
                            gBox(bS).disp(dS).dispTop_yEu = variableContent_asDouble
                        ElseIf StrComp(variableName, "bot", CompareMethod.Binary) = 0 Then
                            gBox(bS).disp(dS).dispBot_yEu = variableContent_asDouble
                        ElseIf StrComp(variableName, "showGrid", CompareMethod.Binary) = 0 Then
                            gBox(bS).disp(dS).showGrid = CShort(variableContent_asDouble)
                        ElseIf StrComp(variableName, "cNum", CompareMethod.Binary) = 0 Then
                            gBox(bS).disp(dS).cNum = CShort(variableContent_asDouble)
                        ElseIf StrComp(variableName, "displayType", CompareMethod.Binary) = 0 Then
                            gBox(bS).disp(dS).displayType = CShort(variableContent_asDouble)
                        Else
                            theCountLines = theCountLines + 1
                        End If
                    End If
                Loop While EOF(fileNum) = 0
            End If
        End If
        If (closeFileAtTheEnd) Then FileClose(fileNum) 'close the (possibly open) File
        closeFileAtTheEnd = False 'don't re-close the file in the error trap
        If (fileIOError) Then
            GoTo SaveOrLoad_DataAndState_err
        End If
        ' End-user results are saved or loaded only after the file has been closed, using the same
        ' folder and direction.
        If saveLoadEndUserData Then gEndUser_CLASS.EndUser_SaveLoadResults(folderPath, saveOrLoad)
        'Reset all of the buttons
        If (Not saveFlags) And doDisplayInfo Then
            Reset_Controls_AllBoxes(44, g_form)
            Redraw_AllBoxes(g_form)
        End If
        ' Str puts a leading space before a positive count, so the message reads naturally after
        ' "We hit".
        If (theCountLines > 0) And reportOnUnrecognizedLines Then
            MsgBox("We hit " & Str(theCountLines) & " lines of unrecognized data.")
        End If
        Exit Sub
        'Error Trap and shutdown
SaveOrLoad_DataAndState_err:
        ' A runtime error shows its own description. The other message covers the case where
        ' fileIOError is nonzero. In both cases the file is closed only if it was opened and not
        ' already closed.
        If (fileIOError = 0) Then
            MsgBox(Err.Description)
        Else
            MsgBox("We hit an error during file I/O.")
        End If
        If closeFileAtTheEnd Then FileClose(fileNum) 'close the (possibly open) File
        closeFileAtTheEnd = False
        Exit Sub
    End Sub
    ''' <summary>
    ''' Set by Setup_ListBox. While this is Nothing, Print_to_ListBox shows a message and prints
    ''' nothing.
    ''' </summary>
    Public gPrint_to_ListBox_ListBox As System.Windows.Forms.ListBox = Nothing
    ''' <summary>
    ''' Set by Setup_TextBox. While this is Nothing, Print_to_TextBox shows a message and prints
    ''' nothing.
    ''' </summary>
    Public gPrint_to_TextBox_TextBox As System.Windows.Forms.TextBox = Nothing
    Sub Setup_ListBox(ByRef Print_to_ListBox_ListBox As System.Windows.Forms.ListBox)
        'Sets up the ListBox() object for Print_to_ListBox() so that we can replace Print and Debug.Print with Print_to_ListBox()
        gPrint_to_ListBox_ListBox = Print_to_ListBox_ListBox
        Exit Sub
    End Sub
    ''' <summary>
    ''' Adds the row, then scrolls so that the newest row stays visible.
    ''' </summary>
    Sub Print_to_ListBox(ByVal newRowStr As String)
        If IsNothing(gPrint_to_ListBox_ListBox) Then
            MsgBox("You need to call Setup_ListBox() before calling Print_to_ListBox()")
            Exit Sub
        End If
        Dim numRowsInListbox, numVisibleRowsInListbox As Integer
        gPrint_to_ListBox_ListBox.Items.Add(newRowStr)
        numRowsInListbox = gPrint_to_ListBox_ListBox.Items.Count
        ' The number of visible rows is the box height divided by the row height, minus 0.5, then
        ' rounded by CInt. Example: height 100 and row height 13 give 7.19, so 7 rows. With 20
        ' rows and TopIndex 0, the test 0 + 7 < 20 sets TopIndex to 13.
        numVisibleRowsInListbox = CInt(gPrint_to_ListBox_ListBox.Height / gPrint_to_ListBox_ListBox.ItemHeight - 0.5)
        If ((gPrint_to_ListBox_ListBox.TopIndex + numVisibleRowsInListbox) < numRowsInListbox) Then
            gPrint_to_ListBox_ListBox.TopIndex = CInt(numRowsInListbox - numVisibleRowsInListbox)
        End If
        Exit Sub
    End Sub

    Sub Setup_TextBox(ByRef Print_to_TextBox_TextBox As System.Windows.Forms.TextBox)
        'Sets up the TextBox() object for Print_to_TextBox() so that we can replace Print and Debug.Print with Print_to_TextBox()
        gPrint_to_TextBox_TextBox = Print_to_TextBox_TextBox
        Exit Sub
    End Sub
    Sub Print_to_TextBox(ByVal newRowStr As String)
        If IsNothing(gPrint_to_TextBox_TextBox) Then
            MsgBox("You need to call Setup_TextBox() before calling Print_to_TextBox()")
            Exit Sub
        End If
        ' Appends the row and gReturnStr as one string, so each call ends its own line.
        gPrint_to_TextBox_TextBox.AppendText(newRowStr & gReturnStr)
    End Sub


    ''' <summary>
    ''' The seven ByRef outputs land in locals that are dropped, so this wrapper returns nothing of
    ''' what the window reports.
    ''' </summary>
    Sub Open_instruNet_Window_VB(ByVal iNetWindowType As Short)
        Dim unusednetNumP As Short
        Dim unuseddeviceNumP As Short
        Dim unusedmoduleNumP As Short
        Dim unusedchanNumP As Short
        Dim unusedsettingGpP As Short
        Dim unusedfieldNumP As Short
        Dim unuseduserPressedOkP As Short
        Open_instruNet_Window(iNetWindowType, unusednetNumP, unuseddeviceNumP, unusedmoduleNumP, unusedchanNumP, unusedsettingGpP, unusedfieldNumP, unuseduserPressedOkP)
    End Sub
    ''' <summary>
    ''' Any nonzero code counts as an error. The driver alert is shown first, then a second box
    ''' naming the tag if one was given; an empty tag shows only the driver alert. The True result
    ''' lets callers write If ErrorHere(...) Then Exit Sub.
    ''' </summary>
    Function ErrorHere(ByVal errorCode As Short, ByRef error_message As String) As Boolean
        If (errorCode) Then
            AlertOnError(errorCode)
            If (Len(error_message)) Then
                Dim final_error_msg As String
                final_error_msg = "We hit an error at " & error_message
                MsgBox(final_error_msg)
            End If
            ErrorHere = True
            Exit Function
        End If
        ErrorHere = False
        Exit Function
    End Function
    ''' <summary>
    ''' Asks the driver for its last error code and passes it through ErrorHere. A zero code returns
    ''' False without any message.
    ''' </summary>
    Function GotErrorOnLastRoutine(ByRef error_message As String) As Boolean
        Dim errorCode As Short : errorCode = Get_iNet_Error()
        If errorCode Then
            GotErrorOnLastRoutine = ErrorHere(errorCode, error_message)
        Else
            GotErrorOnLastRoutine = False
        End If
        Exit Function
    End Function

    Sub Initialize_instruNet_interface()
        ' The Static flag makes every call after the first return at once. It is set before the
        ' driver loads, so a call that arrives while loading is under way also returns without
        ' loading again.
        Static justDidAllInitsOnce As Boolean = False
        If (justDidAllInitsOnce) Then Exit Sub
        justDidAllInitsOnce = True
        Load_instruNet_Driver_VB()
        LoadChannelAddress(gZeroStart_ChAddr, 0, 0, 0, 0)
    End Sub
    'Initialize the driver, then the displays
    Sub Initialize_instruNet_MAIN(ByRef endUser_Class As EndUser_Window, ByRef endUser_form As System.Windows.Forms.Form, ByVal demoPolicy As Short)
        ' Shows the wait cursor only while the software is initialised, and restores the previous
        ' cursor before the displays are set up.
        Dim originalCursor As Object
        originalCursor = endUser_form.Cursor
        endUser_form.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Initialize_instruNet_Software(demoPolicy)
        endUser_form.Cursor = originalCursor
        Initialize_instruNet_Displays(endUser_Class, endUser_form)
    End Sub

    Sub Initialize_instruNet_Software(ByVal demoPolicy As Short)
        '-------------------------------------------------------------------------------
        'Description     : initialization of the instruNet system.
        '-------------------------------------------------------------------------------
        Dim onTargetVersion_unused As Short
        Initialize_instruNet_interface() 'We want to initialize the iNET library even if the end-user never calls it
        On Error GoTo Initialize_instruNet_Software_err
        ' Zeros are passed for both string addresses and for the alert flag, so only the four
        ' ByRef parts receive the version. If the call raises an error, control lands on the
        ' fallback values below.
        Get_iNet32_DLL_File_Version_And_Holler_If_Version_Is_Not_Good(0, 0, 0, g_iNet32DLL_Version_A, g_iNet32DLL_Version_B, g_iNet32DLL_Version_C, g_iNet32DLL_Version_D, onTargetVersion_unused)
        GoTo Initialize_instruNet_Software_err_exit
Initialize_instruNet_Software_err:
        ' Fallback parts used when the version query raises an error. Their major part is 2, which
        ' fails the test below, so the program ends.
        g_iNet32DLL_Version_A = 2
        g_iNet32DLL_Version_B = 0
        g_iNet32DLL_Version_C = 6
        g_iNet32DLL_Version_D = 66
Initialize_instruNet_Software_err_exit:
        g_iNet32DLL_Version_string = g_iNet32DLL_Version_A & "." & g_iNet32DLL_Version_B & "." & g_iNet32DLL_Version_C & "." & g_iNet32DLL_Version_D
        ' Only the major part decides. Any major part of 3 or more passes, whatever the other
        ' three parts hold.
        g_weAreRunningOn_target_iNet32DLL_version_OrLater = (g_iNet32DLL_Version_A >= 3)
        On Error GoTo 0
        If (g_weAreRunningOn_target_iNet32DLL_version_OrLater = False) Then
            EndProgram_iNet("it requires iNet32.dll version >= 3.0 and that is not what you have. For a free upgrade, see 'http://www.daq-vendor.example/download/latestDLL.html'")
        End If
        ' Each gMAX_ field is filled here through its ByRef slot. The order must match the Declare
        ' one for one.
        Get_iNet32_System_Limitations(gMAX_NUM_settinggroup_PER_CHANNEL_iNet32dll, gMAX_NUM_CHANNELS_PER_MODULE_iNet32dll, gMAX_NUM_MODULES_PER_DEVICE_iNet32dll, gMAX_NUM_DEVICES_PER_NETWORK_iNet32dll, gMAX_NUM_NETWORKS_iNet32dll, gMAX_NUM_OF_MODULES_PER_SYSTEM_iNet32dll, gMAX_NUM_OF_DEVICES_PER_SYSTEM_iNet32dll, gMAX_NUM_i4xx_CARD_CAGES_PER_NETWORK_iNet32dll, gMAX_NUM_OF_CHANNELS_PER_SYSTEM_iNet32dll, gMAX_NUM_DIGI_CH_IN_SYSTEM_iNet32dll, gMAX_FLT32_PTS_IN_BUFFER_int64_iNet32dll, gMAX_BYTES_IN_BUFFER_int64_iNet32dll)
        ' A byte limit below one million is taken as a failed limits call, and the program ends.
        If (gMAX_BYTES_IN_BUFFER_int64_iNet32dll < 1000000.0) Then
            EndProgram_iNet("ERROR: Get_iNet32_System_Limitations()")
        End If
        '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
        gSimulatingHardware = False
        ' wJumpIntoRightNow always enters demo mode. wDoNotJumpIntoDemoModeIfNoDeviceExists never
        ' does, even with no hardware. wJumpIntoDemoModeIfNoDeviceExists enters it only when no
        ' device is found. Any other value goes straight on without demo mode.
        If (demoPolicy = wJumpIntoRightNow) Then
            GoTo wJumpIntoDemoModeNOW
        ElseIf (demoPolicy = wDoNotJumpIntoDemoModeIfNoDeviceExists) Then
            'We do not set a demo flag
            GoTo No_ADC_boards_detected_sys_fault
        ElseIf (demoPolicy = wJumpIntoDemoModeIfNoDeviceExists) Then
            Dim deviceExists As Short : deviceExists = 0
            ' Only network 1 is checked, and only when at least one network was reported.
            ' deviceExists is a Short, so True stores -1 and Not -1 is 0. A system with no device
            ' leaves it at 0, and Not 0 is -1, which enters demo mode.
            If (gNumNetworks >= 1) Then If (GET_NUMBER_OF_DEVICES(1) >= 1) Then deviceExists = True
            If Not (deviceExists) Then GoTo wJumpIntoDemoModeNOW
            GoTo ADC_board_was_found 'we found a physical board
        Else
            GoTo ADC_board_was_found
        End If
wJumpIntoDemoModeNOW:
        ' Puts the driver in demo mode, marks gSimulatingHardware and forces gNumNetworks to 1, so
        ' later code sees one network.
        Set_iNet_Demo_Mode(1)
        gSimulatingHardware = True
        gNumNetworks = 1
        GoTo ADC_board_was_found
No_ADC_boards_detected_sys_fault:
' Every policy reaches this point, including the one that refuses demo mode. The license state is
' read and Digitize_Initialize runs on every path.
ADC_board_was_found:
        g_iWp_licenseIsInstalledOk = Get_iWp_LicenseState_Safe()
        Digitize_Initialize()
    End Sub
    '===============================================================
    'Utility Routines
    'Show a message when a channel cannot be located
    Function NotifyWeCannotLocateThisChannel(ByRef chAddrDLL As chAddrP) As Short
        ' Unpacks chAddrDLL with GetChannelAddress and names the four parts in a message box. Str
        ' puts a leading space before each non-negative number, so address 1,2,3,4 shows as { 1,
        ' 2,  3,  4}. The result is always 0.
        Dim returnErrorCode As Short : returnErrorCode = 0
        Dim messageStr As String
        Dim netNum, devNum, modNum, chanNum As Short
        GetChannelAddress(chAddrDLL, netNum, devNum, modNum, chanNum)
        messageStr = "We cannot locate channel {"
        messageStr = messageStr & Str(netNum) & ", "
        messageStr = messageStr & Str(devNum) & ", "
        messageStr = messageStr & Str(modNum) & ", "
        messageStr = messageStr & Str(chanNum) & "}.  "
        messageStr = messageStr & "Do you think the device is connected?"
        MsgBox(messageStr)
        NotifyWeCannotLocateThisChannel = returnErrorCode
    End Function
    'only handles one MsgBox() popup call
    Sub EndProgram_iNet(ByVal message As String)
        ' The message box comes first. The digitize timer is then disposed so that it cannot fire
        ' against a closed driver. After that the driver is closed and its memory released, the
        ' displays are closed, and End stops the program at once.
        If (Len(message)) Then
            message = "We are ending the program because " & message
            MsgBox(message)
        End If
        If Not IsNothing(gDigitizeProcessTimer) Then
            gDigitizeProcessTimer.Dispose()
            gDigitizeProcessTimer = Nothing
        End If
        CloseDriverAndReleaseDriverRam()
        Close_instruNet_Displays()
        End
    End Sub

    'call this in main VB program before windows open
    Sub Load_instruNet_Driver_VB()
        ' driverIsInstalledOK starts at 1 and is overwritten by the driver, and reset_instruNet is
        ' passed as 1. A nonzero error or a zero installed flag ends the program. Otherwise
        ' giNetDLLIsLoaded becomes True, which is -1 as a Short.
        Dim driverIsInstalledOK As Short : driverIsInstalledOK = 1
        Dim errNum As Short
        Dim reset_instruNet As Short : reset_instruNet = 1
        ' IntPtr.Size is 4 in a 32-bit process and 8 in a 64-bit one, so the flags describe the
        ' process rather than the installed Windows.
        If (IntPtr.Size = 4) Then
            gWeAreRunningOn_32_bitWindows = True
            gWeAreRunningOn_64_bitWindows = False
        Else
            gWeAreRunningOn_32_bitWindows = False
            gWeAreRunningOn_64_bitWindows = True
        End If
        errNum = Load_instruNet_Driver(reset_instruNet, driverIsInstalledOK, gNumNetworks)
        If errNum <> 0 Or (driverIsInstalledOK = 0) Then
            EndProgram_iNet("Cannot Load instruNet Driver. Perhaps you need to install instruNet software on your computer (e.g. via http://www.daq-vendor.example/download/).")
        End If
        giNetDLLIsLoaded = True
        Exit Sub
    End Sub
    ''' <summary>
    ''' Shifts the code by 16000. Example: -16005 becomes -5, and 0 becomes 16000. Only an input
    ''' above Int32.MaxValue - 16000 overflows; that jumps to the message and returns 0.
    ''' </summary>
    Function iNetError_TO_OSErr(ByVal iNetErr As Int32) As Int32
        On Error GoTo err_iNetErr_TO_OSErr
        iNetError_TO_OSErr = iNetErr - (-16000)
        GoTo err_exit_iNetErr_TO_OSErr
err_iNetErr_TO_OSErr:
        MsgBox("Problems in iNetErr function")
err_exit_iNetErr_TO_OSErr:
        On Error GoTo 0
        Exit Function
    End Function
    ''' <summary>
    ''' While Err.Number is 0, maps 0 to 0 and any other code to 1. If an earlier error is still
    ''' recorded in Err, it shows a message and returns 1 whatever osErr is.
    ''' </summary>
    Function OSErr_TO_iNetError(ByVal osErr As Int32) As Int32
        If Not CBool(Err.Number) Then
            OSErr_TO_iNetError = IIf(osErr = 0, CShort(0), CShort(1))
            Exit Function
        End If
        MsgBox("Error in OSErr_TO_iNetError function")
        OSErr_TO_iNetError = 1
    End Function
    Function ion_Wiring_DEF(ByVal sensorType As Short) As Short
        On Error GoTo D_1_err
        MsgBox("ion_Wiring_DEF() needs to be coded")
        GoTo D_exit
D_1_err:
        MsgBox("Error in function sensorType")
D_exit:
        On Error GoTo 0
        Exit Function
    End Function

  '===============================================================
End Module
