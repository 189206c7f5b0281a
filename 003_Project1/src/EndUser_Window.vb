Option Strict Off
Option Explicit On
Partial Friend Class EndUser_Window
	Inherits System.Windows.Forms.Form
	
	Public Sub New()
		MyBase.New()
		' For the start-up form, the first instance becomes the default instance. The same happens
		' for an instance the DefInstance getter creates, which it flags by setting
		' m_InitializingDefInstance first.
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' Any failure here, such as an assembly with no entry point, is swallowed and
				' leaves the default instance unset.
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' These must come after InitializeComponent, because the control arrays are created there
		' and are Nothing before it.
		AddHandler vPos_scroll.KeyDown, AddressOf vPos_scroll_KeyDown
		AddHandler hPos_scroll.KeyDown, AddressOf hPos_scroll_KeyDown
	End Sub
	
#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As EndUser_Window
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As EndUser_Window
		Get
			' A closed window is disposed, so the next read of DefInstance builds a fresh form
			' rather than returning the dead one.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The flag tells the constructor to register itself as the default instance
				' without the entry-point check.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New EndUser_Window
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As EndUser_Window)
			' Replacing the default instance does not close or dispose the one it held.
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region 
	
	'################################################################################################################
	'################################################################################################################
	'################################################################################################################
	'################################################################################################################
	'### **** THE FOLLOWING SECTION MUST BE PRESENT, BUT YOU MUST NOT EDIT IT (OR EDITING WON'T DO ANY GOOD.     ### *******
	'### The 5 methods that are called here must appear as "Public Sub" methods ANYWHERE in the project.        ###
	'################################################################################################################
	'################################################################################################################
	'################################################################################################################
	'################################################################################################################
	Public Sub EndUser_StartProgram()
		
		'####################################################################################
		'### **** THIS SECTION MUST BE PRESENT, AND IT MUST APPEAR EXACTLY AS WRITTEN. **** ###
		'### It will be the same for every instruNet program you write and ANY instruNet ###
		'### project you work on. Just copy it to new projects and NEVER ALTER it.        ###
		'####################################################################################
		Interface_Utilities.Initialize_instruNet_MAIN(Me, EndUser_Window.DefInstance, Interface_Utilities.wJumpIntoDemoModeIfNoDeviceExists)
		'####################################################################################
		'####################################################################################
		'####################################################################################
		
		'##########################################################################################
		'### **** THIS SECTION COMMON TO MANY PROGRAMS. YOU CAN EDIT THEM TO	SUIT YOUR NEEDS. **** ###
		'### THESE ARE EXAMPLE SETTINGS.													   ###
		'##########################################################################################
		Digitize_Utilities.gNumScans = 1
		' 10000 points at a rate of 1000 per second is 10 seconds of data per scan.
		Digitize_Utilities.gPtsPerScan_nextDigi = 10000
		Digitize_Utilities.gSampleRate_nextDigi = 1000
		Digitize_Utilities.gContinuousScans = 0 'if == 1 then we never stop taking scans.
		Digitize_Utilities.gProcessSegmentsInsteadOfScans = True
		Digitize_Utilities.gRun_EndUser_PostAcqAnalysis = True
		Digitize_Utilities.gRun_EndUser_SegmentProcessor = False
		Digitize_Utilities.gCopyChannelsFromNetworkPage = True
		Digitize_Utilities.gWaitTillDigitizationCompletes = False 'if True, we do a blocking call to the DLL function that digitizes data,
		'... meaning acquisition of data does nothing else. Only set to true if absolutely necessary.
		
		'message we show user if they try to digitize with no channels enabled if gCopyChannelsFromNetworkPage = False
		Digitize_Utilities.gMessageThatWeShowWhenUserTrysToDigitizeWithNoChannelsEnabledForDigitizing = "We cannot start digitizing since you have not yet selected channels for digitizing. To do that, click the 'Channels' button and then enable channels for digitizing by clicking rectangle to left of channel value. It will turn red when enabled."
		'##########################################################################################
		'##########################################################################################
		
		
		'###############################################################################################################
		'### **** THIS SECTION MUST BE PRESENT, BUT YOU CAN EDIT IT TO SUIT YOUR NEEDS. (BUT DON'T DELETE.) **** ###
		'###############################################################################################################
		Digitize_Utilities.DigitizeProcess_SetTimingParams(Digitize_Utilities.gPtsPerScan_nextDigi, Digitize_Utilities.gNumScans, Digitize_Utilities.gSampleRate_nextDigi, Digitize_Utilities.gContinuousScans <> 0, Digitize_Utilities.gProcessSegmentsInsteadOfScans, Digitize_Utilities.gRun_EndUser_PostAcqAnalysis, Digitize_Utilities.gRun_EndUser_SegmentProcessor, Digitize_Utilities.gCopyChannelsFromNetworkPage, Digitize_Utilities.gWaitTillDigitizationCompletes)
		Digitize_Utilities.DigitizeProcess_SetControlItems(StartStopButton)
		'###############################################################################################################
		'###############################################################################################################
		'###############################################################################################################
		Display_Utilities.Add_One_DisplayBox_To_Window(_Box_0, hPos_scroll(0), vPos_scroll(0), EndUser_Window.DefInstance, "Time Waveforms", 2, Display_Utilities.gEndUser_GRAPHICS)
		' Index 0 is the box added just above, so this must follow Add_One_DisplayBox_To_Window.
		Display_Utilities.Add_One_Marker_To_OneBox(0)
		' Draws once after the box and marker exist, so the window is not blank before the first
		' paint.
		Display_Utilities.Redraw_AllBoxes(Display_Utilities.gEndUser_GRAPHICS)
	End Sub
	
	Public Sub EndUser_SegmentProcessor(ByVal cNum As Short, ByVal segmentStart_ptNum As Long, ByVal segmentEnd_ptNum As Long, ByVal scanNumberToPull_base1 As Long)
		
		'### THIS FUNCTION IS CALLED ONCE PER ACTIVE ACQUISITION CHANNEL ANY TIME YOU ARE DOING THE FOLLOWING:
		'### 1) digitizing in segmentation mode, and
		'### 2) where Digitize_Utilities.gRun_EndUser_SegmentProcessor = True
		'### The only effect of having Digitize_Utilities.gRun_EndUser_SegmentProcessor = True is that this
		'### function will be called.
		
		Dim segmentLen As Long
		' Both end points count: a segment from point 100 to point 199 is 100 points long.
		segmentLen = 1 + segmentEnd_ptNum - segmentStart_ptNum
		
		' An end point before the start point gives a length of zero or less, and such a segment
		' is ignored.
		If (segmentLen <= 0) Then Exit Sub
		
	End Sub
	
	Public Sub EndUser_PostAcqAnalysis()
		
		'### Right now, we are not using this callback.
		
	End Sub
	
	''' <summary>
	''' Called for both saving and loading. The path is passed ByRef, so a change made here reaches
	''' the caller.
	''' </summary>
	Public Sub EndUser_SaveLoadResults(ByRef sPathName As String, ByVal saveOrLoad As Short)
		
		'#####################################################################################################
		'### THIS FUNCTION IS CALLED ANY TIME YOU'VE INITIATED A SAVE/LOAD OF ACQUIRED DATA AND STATE    ### *******
		'### INFO.                                                                                         ###
		'#####################################################################################################
		
	End Sub
	
	''' <summary>
	''' Each timer tick is handed to the digitize utilities, which carry the acquisition forward.
	''' </summary>
	Public Sub DigitizeProcess_Tick(ByVal myObject As Object, ByVal myEventArgs As System.EventArgs)
		Digitize_Utilities.METHOD_DigitizeProcess_Timer(myObject, myEventArgs)
	End Sub
	
	Private Sub Channels_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Channels_Button.Click
		Digitize_Utilities.METHOD_Channels_Button_Click()
	End Sub
	
	Private Sub Help_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Help_button.Click
		TextWindow.DefInstance.OpenTextWindow("c:\Program files\instruNet\Programming Interfaces\Visual Basic .Net\Working with Visual BASIC .Net.txt", "VB Help", 0)
	End Sub
	
	Private Sub StartStopButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles StartStopButton.Click
		Digitize_Utilities.METHOD_StartStopButton_Click()
	End Sub
	
	Private Sub Load_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles load_button.Click
		' The second argument selects the operation: iLoad here and iSave in
		' Save_button_Click. The -1 values are passed the same way by both buttons.
		Interface_Utilities.SaveOrLoad_DataAndState(-1, Interface_Utilities.iLoad, -1, -1, -1, -1, -1, Display_Utilities.gEndUser_GRAPHICS)
	End Sub
	
	Private Sub Save_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Save_button.Click
		Interface_Utilities.SaveOrLoad_DataAndState(-1, Interface_Utilities.iSave, -1, -1, -1, -1, -1, Display_Utilities.gEndUser_GRAPHICS)
	End Sub
	
	Private Sub Setup_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Setup_Button.Click
		instruNet_Setup_Dialog.DefInstance.ShowDialog()
	End Sub
	
	Private Sub Print_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Print_button.Click
		Display_Utilities.METHOD_Print_All_DisplayBoxes_Button()
	End Sub
	
	''' <summary>
	''' The boxes are drawn through a shared Graphics object and are not kept by the controls, so
	''' they are redrawn whenever the window comes back to the front.
	''' </summary>
	Private Sub EndUser_Window_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		Display_Utilities.Redraw_AllBoxes(Display_Utilities.gEndUser_GRAPHICS)
	End Sub
	
	Private Sub EndUser_Window_REDRAW(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
		Display_Utilities.Redraw_AllBoxes(Display_Utilities.gEndUser_GRAPHICS)
	End Sub
	
	Private Sub EndUser_Window_RESIZE(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		' Resize can fire before any graphics object has been created. In that case there is
		' nothing to rebuild.
		If IsNothing(Display_Utilities.gEndUser_GRAPHICS) Then Exit Sub
		' A Graphics object from CreateGraphics keeps the window size it was created with. The old
		' one is released before a new one is made for the new size.
		Display_Utilities.gEndUser_GRAPHICS.Dispose()
		Display_Utilities.gEndUser_GRAPHICS = CreateGraphics
		Display_Utilities.DisplayBox_All_Recalculate(Display_Utilities.gEndUser_GRAPHICS)
	End Sub
	
	Private Sub EndUser_Window_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Runs once per form instance, so a new default instance repeats the whole instruNet
		' setup.
		EndUser_StartProgram()
	End Sub
	
	Private Sub Exit_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Exit_button.Click
		' Close comes first so that the Closed handler shuts down instruNet before End stops the
		' process.
		DefInstance.Close()
		End
	End Sub
	
	Private Sub EndUser_Window_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		' Runs however the window is closed, not only from the Exit button.
		Interface_Utilities.EndProgram_iNet("")
	End Sub
	
	Private Sub Form_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
		Display_Utilities.METHOD_Form_MouseDown(eventSender, eventArgs)
	End Sub
	
	Private Sub hPos_scroll_Change(ByRef Index As Short, ByVal newScrollValue As Integer)
		Display_Utilities.METHOD_hPos_scroll_Change(Index)
	End Sub
	
	''' <summary>
	''' Only the end of a scroll is acted on. Dragging the thumb therefore moves the view once, on
	''' release, instead of on every step.
	''' </summary>
	Private Sub hPos_scroll_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles hPos_scroll.Scroll
		Dim Index As Short = hPos_scroll.GetIndex(eventSender)
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				hPos_scroll_Change(Index, eventArgs.NewValue)
		End Select
	End Sub
	
	Private Sub hPos_increment_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hPos_increment.Click
		Dim Index As Integer = hPos_increment.GetIndex(eventSender)
		Display_Utilities.METHOD_hPos_increment_Click(Index)
	End Sub
	
	Private Sub hPos_decrement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hPos_decrement.Click
		Dim Index As Integer = hPos_decrement.GetIndex(eventSender)
		Display_Utilities.METHOD_hPos_decrement_Click(Index)
	End Sub
	
	Private Sub vPos_decrement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vPos_decrement.Click
		Dim Index As Integer = vPos_decrement.GetIndex(eventSender)
		Display_Utilities.METHOD_vPos_decrement_Click(Index)
	End Sub
	
	Private Sub vPos_increment_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles vPos_increment.Click
		Dim Index As Integer = vPos_increment.GetIndex(eventSender)
		Display_Utilities.METHOD_vPos_increment_Click(Index)
	End Sub
	
	Private Sub vPos_scroll_Change(ByRef Index As Short, ByVal newScrollValue As Integer)
		Display_Utilities.METHOD_vPos_scroll_Change(Index)
	End Sub
	
	' A key on a scroll bar acts like the end of a scroll.
	Private Sub hPos_scroll_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim Index As Short = hPos_scroll.GetIndex(eventSender)
		hPos_scroll_Change(Index, hPos_scroll(Index).Value)
	End Sub
	
	Private Sub vPos_scroll_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		Dim Index As Short = vPos_scroll.GetIndex(eventSender)
		vPos_scroll_Change(Index, vPos_scroll(Index).Value)
	End Sub
	
	Private Sub vPos_scroll_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vPos_scroll.Scroll
		Dim Index As Integer = vPos_scroll.GetIndex(eventSender)
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				vPos_scroll_Change(Index, eventArgs.NewValue)
		End Select
	End Sub
End Class
