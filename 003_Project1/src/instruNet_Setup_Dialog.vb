' Lets the user edit the points per scan, number of scans, continuous-scan mode, segment-or-scan
' processing and sample rate, all held in shared globals. The Load handler copies those globals
' into the controls. OK_button_Click reads them back, replaces the typed sample rate with a
' measured one, resets each digitizing channel's data array, re-adds channels to display boxes and
' redraws every box. DefInstance creates a shared default instance on demand, and both buttons
' close that instance.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class instruNet_Setup_Dialog
    Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As instruNet_Setup_Dialog
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As instruNet_Setup_Dialog
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' While this flag is set, the constructor registers the new form as the default
                ' instance itself.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New instruNet_Setup_Dialog()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As instruNet_Setup_Dialog)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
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
        AddHandler MyBase.Load, AddressOf instruNet_Setup_Dialog_Load
    End Sub

    '*******************************************************************
    'Form:		instruNet_Setup_Dialog
    '
    'Purpose:	Allow user to set scan rate, points per scan, num of
    '			scans, and continuous scans.
    'Modified:	1/7/92
    '*******************************************************************
    Private Sub Cancel_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel_button.Click
        DefInstance.Close()
    End Sub

    Private Sub ChannelSetup_Button_Click()
        Call METHOD_Channels_Button_Click()
    End Sub

    Private Sub OK_button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OK_button.Click
        Dim i As Short
        Dim boxNum As Short

        ' Val returns 0 for text with no leading number, so an empty field sets the count to 0.
        gPtsPerScan_nextDigi = Val(ptsPerScan_field.Text)
        gPtsPerScan_currentData = gPtsPerScan_nextDigi

        gNumScans = Val(NumOfScans_Field.Text)

        ' Pop-up index 0 means continuous scanning; the Load handler uses the same mapping.
        gContinuousScans = IIf(ContScans_Popup.SelectedIndex = 0, True, False)

        gProcessSegmentsInsteadOfScans = IIf(ProcessSegOrScan.SelectedIndex = 0, False, True)

        gSampleRate_nextDigi = Val(SampleRate_field.Text)
        gSampleRate_currentData = gSampleRate_nextDigi
        ' The measured rate returned here overwrites both sample-rate globals, so the typed value
        ' serves only as a request.
        gSampleRate_nextDigi = DigitizeProcess_MeasureActualSampleRate()
        gSampleRate_currentData = gSampleRate_nextDigi

        ' Each channel's data array is reset here, after the new scan settings are stored.
        For i = 0 To gNumDigiCh - 1
            Call DigitizeList_ResetDataArray(i)
        Next i

        For boxNum = 0 To gNumBoxes - 1
            ' Boxes whose autoAddPolicy is 1 keep their current channels.
            If gBox(boxNum).autoAddPolicy <> 1 Then
                Call AutoAddChannelsToThisDisplayBox(boxNum, gEndUser_GRAPHICS)
            End If
        Next boxNum

        Call Reset_Controls_AllBoxes(11, gEndUser_GRAPHICS)
        Call Redraw_AllBoxes(gEndUser_GRAPHICS)

        DefInstance.Close()
    End Sub
    ' Fills the fields and pop-ups from the settings that OK_button_Click writes back.
    Private Sub instruNet_Setup_Dialog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ptsPerScan_field.Text = CStr(gPtsPerScan_nextDigi)
        NumOfScans_Field.Text = CStr(gNumScans)
        SampleRate_field.Text = CStr(gSampleRate_nextDigi)
        ' Any nonzero gContinuousScans selects index 0, which matches how OK_button_Click reads
        ' the pop-up.
        ContScans_Popup.SelectedIndex = IIf(gContinuousScans <> 0, 0, 1)
        ProcessSegOrScan.SelectedIndex = IIf(gProcessSegmentsInsteadOfScans, 1, 0)
    End Sub
    Private Sub TriggerSetup_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TriggerSetup_Button.Click
        Call Open_instruNet_Window_VB(10)
    End Sub
End Class
