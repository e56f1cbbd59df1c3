Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.Runtime.InteropServices

''' <summary>
''' Control form for one pulser port. It owns a CPulsar instance and a background poll thread. Edits
''' are staged until Program is pressed. Per-channel scale choices are kept in the device's 16-byte
''' stored data.
''' </summary>
Public Class Configuration

    Private parentWindow As Pulsar320AppMain

    ''' <summary>
    ''' Port and name are set on Pulsar here, before Form1_Load calls Pulsar.Initialize. parentApp
    ''' receives the ChildConnected notices.
    ''' </summary>
    Public Sub New(ByVal port As Byte, ByVal name As String, ByRef parentApp As Pulsar320AppMain)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Pulsar.Port = port
        Pulsar.Name = name
        parentWindow = parentApp
    End Sub

#Region "Handlers per Control Channel"
    'These tables and data structures define the number of <n> control channels there are
    'and what controls of the form are mapped to each channel.
    Private Const N_SETS_PULSE_CONTROLS As Integer = 1 'This is the <n> in above statement
    Private Const N_SETS_TRIGGER_CONTROLS As Integer = 4 'This is the <n> in above statement
    Private Const ApplyParam As Boolean = False

    Private WithEvents Pulsar As New CPulsar
    ''' <summary>
    ''' Bound 16 gives 17 elements. Only the first STORED_DATA_LENGTH (16) are read or written.
    ''' </summary>
    Private StoredData(16) As Byte
    Private NewSettings As Boolean = False
    '---------------------- Pulse Control Channels (1 of them) ---------------------

    Private CurrentSliders(N_SETS_PULSE_CONTROLS) As TrackBar
    Private PWSliders(N_SETS_PULSE_CONTROLS) As TrackBar
    Private DelaySliders(N_SETS_PULSE_CONTROLS) As TrackBar

    Private CurrentTextBoxes(N_SETS_PULSE_CONTROLS) As TextBox
    Private PWTextBoxes(N_SETS_PULSE_CONTROLS) As TextBox
    Private DelayTextBoxes(N_SETS_PULSE_CONTROLS) As TextBox

    Private CurrentLimits(N_SETS_PULSE_CONTROLS) As Label
    Private PWLimits(N_SETS_PULSE_CONTROLS) As Label
    Private DelayLimits(N_SETS_PULSE_CONTROLS) As Label

    Private CurrentScaleUD(N_SETS_PULSE_CONTROLS) As DomainUpDown
    Private PWScaleUD(N_SETS_PULSE_CONTROLS) As DomainUpDown
    Private DelayScaleUD(N_SETS_PULSE_CONTROLS) As DomainUpDown

    '--- Other pulse Controls-------------

    '--------------------- Trigger Source Controls -------------------
    '
    Structure TriggerSourceControl
        Dim RadioRising As RadioButton
        Dim RadioFalling As RadioButton
        Dim RadioSource1 As RadioButton
        Dim RadioSource2 As RadioButton
        Dim RadioSource3 As RadioButton
        Dim RadioSource4 As RadioButton
        Dim RadioSourceNone As RadioButton
    End Structure
    Private TriggerSources(N_SETS_PULSE_CONTROLS) As TriggerSourceControl
    Structure ModeControlStruct
        Dim RadioPulsed As RadioButton
        Dim RadioTimingBypass As RadioButton
        Dim RadioDC As RadioButton
        Dim RadioGatedDC As RadioButton
        Dim RadioTest As RadioButton
    End Structure
    Private ModeControls(N_SETS_PULSE_CONTROLS) As ModeControlStruct
    '

    Private NormalColor As System.Drawing.Color
#End Region

    '====== Polling Thread control
    Dim EvMainReq As ManualResetEvent
    Dim EvThreadRel As ManualResetEvent
    Dim PollThread As Thread
    Dim PollStatus As Byte
    Dim PollCount As Integer = 0
    Dim Connecting As Boolean
    Dim PulsarBusy As Boolean
    Dim PulsarConnected As Boolean
    Dim FormLoading As Boolean = True

    Const POLL_INTERVAL As Integer = 500 '  milliseconds between polls
    Const NO_CHANNELS As Integer = 255
    Const ALL_CHANNELS As Integer = 254
    Const STORED_DATA_LENGTH As Integer = 16
    Const STORED_DATA_VERSION As Integer = 3

    Private Declare Sub Sleep Lib "kernel32.dll" (ByVal dwMilliseconds As Long)

#Region "Channel Controls"

    Public Function GetPort() As Byte
        GetPort = Pulsar.Port
    End Function

    ''' <summary>
    ''' Handshake with PulsarPollThread. The request is raised first so no new poll pass calls
    ''' Connect. Then this waits until the poll thread clears EvThreadRel at the end of its current
    ''' pass. The request stays raised until PulsarReleaseAccess, so polling is suspended for the
    ''' whole operation.
    ''' </summary>
    Private Sub PulsarGetAccess()
        EvMainReq.Set()
        Do While EvThreadRel.WaitOne(1, False)
        Loop

    End Sub

    ''' <summary>
    ''' Lets the next poll pass call Connect again. SetBusy pairs this with PulsarGetAccess.
    ''' </summary>
    Private Sub PulsarReleaseAccess()
        EvMainReq.Reset()
    End Sub


    ''' <summary>
    ''' Returns 0 to 3. If no channel button is checked it falls back to channel 0.
    ''' </summary>
    Private Function GetSelectedChannel() As Byte
        ' Channel numbering is zero based in the pulser hardware
        ' This dll abstracts this with a one based numbering
        If (RadioButton_SELECT_CHANNEL_0.Checked) Then
            Return 0
        ElseIf (RadioButton_SELECT_CHANNEL_1.Checked) Then
            Return 1
        ElseIf (RadioButton_SELECT_CHANNEL_2.Checked) Then
            Return 2
        ElseIf (RadioButton_SELECT_CHANNEL_3.Checked) Then
            Return 3
        Else
            Return 0
        End If
    End Function

    ' Functions for retrieving state of protection and synchronization controls
    Private Function IsProtectionAdjustTiming() As Boolean
        If (Me.RadioButton_ADJUST_TIMING.Checked) Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function IsSynchedOrEqualized() As Boolean
        Dim apply_to_all As Boolean

        'If either synchronized or equalized we apply setting to all channels
        If (Me.CheckBox_SYNCHRONIZE.Checked) Then
            apply_to_all = True
        ElseIf (Me.CheckBox_EQUALIZE.Checked) Then
            apply_to_all = True
        Else
            apply_to_all = False
        End If
        Return apply_to_all
    End Function

    ' Mode values: 0 = Pulsed, 1 = DC Constant, 2 = Timing Bypass, 3 = Test, 4 = Gated DC
    Private Function GetModeToSend() As Byte
        Dim mode As Byte
        If ModeControls(0).RadioPulsed.Checked Then
            mode = 0 'PULSED
        ElseIf ModeControls(0).RadioTimingBypass.Checked Then
            mode = 2 'TIMING_BYPASS
        ElseIf ModeControls(0).RadioDC.Checked Then
            mode = 4 'Gated_DC
        ElseIf ModeControls(0).RadioGatedDC.Checked Then
            mode = 4 'Gated_DC
        ElseIf ModeControls(0).RadioTest.Checked Then
            mode = 3 'TEST
        Else
        End If
        GetModeToSend = mode
    End Function

    ''' <summary>
    ''' Same as GetModeToSend except Constant gives 1. This is the value SetModeFromControls sends.
    ''' </summary>
    Private Function GetModeSelection() As Byte
        Dim mode As Byte
        If ModeControls(0).RadioPulsed.Checked Then
            mode = 0 'PULSED
        ElseIf ModeControls(0).RadioTimingBypass.Checked Then
            mode = 2 'TIMING_BYPASS
        ElseIf ModeControls(0).RadioDC.Checked Then
            mode = 1 'DC_Constant
        ElseIf ModeControls(0).RadioGatedDC.Checked Then
            mode = 4 'Gated_DC
        ElseIf ModeControls(0).RadioTest.Checked Then
            mode = 3 'TEST
        Else
        End If
        Return mode
    End Function

    Private Function GetTriggerSourceSelection(ByVal control_index As Byte) As Byte
        Dim source As Byte
        If TriggerSources(control_index).RadioSourceNone.Checked Then
            source = 0
        ElseIf TriggerSources(control_index).RadioSource1.Checked Then
            source = 1
        ElseIf TriggerSources(control_index).RadioSource2.Checked Then
            source = 2
        ElseIf TriggerSources(control_index).RadioSource3.Checked Then
            source = 3
        ElseIf TriggerSources(control_index).RadioSource4.Checked Then
            source = 4
        Else
        End If
        Return source
    End Function

    Private Function GetTriggerSourceRising(ByVal selected_channel As Byte) As Byte
        If TriggerSources(selected_channel).RadioRising.Checked Then
            Return 1
        Else
            Return 0
        End If
    End Function


    Private Sub SafeSetTrackbar(ByRef t As TrackBar, ByVal value As Integer)

        ' Caps both ends, so a negative value typed in a text box parks the slider at Minimum (0).
        If (value > t.Maximum) Then value = t.Maximum
        If (value < t.Minimum) Then value = t.Minimum
        t.Value = value

    End Sub

    ''' <summary>
    ''' Lighting it turns it full red and replaces the status text with the reminder.
    ''' </summary>
    Private Sub LightUpProgramButton(ByVal lit_up As Boolean)

        If lit_up Then
            Label_PROGRAM_BG.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 0, 0))
            Me.Label_ERROR_STATUS.Text = "Press Program for new settings to take effect."
        Else
            Label_PROGRAM_BG.BackColor = NormalColor
        End If
    End Sub
#End Region

#Region "Current Controls"


    ' Scale Related Functions
    Const N_CURRENT_SCALES As Byte = 6
    ''' <summary>
    ''' Lowest current scale index allowed in DC modes; index 3 is 5 A.
    ''' </summary>
    Const MIN_DC_CURRENT_SCALE_INDEX As Integer = 3
    ''' <summary>
    ''' Scale indices per channel, indexed 0 to 3. These are what SettingsToStoredData packs into
    ''' bytes 2-7.
    ''' </summary>
    Private CurrentScaleIndex(N_SETS_TRIGGER_CONTROLS) As Byte
    Private MinCurrentScaleIndex As Byte
    ''' <summary>
    ''' Scale limits in amps, largest first. The slider counts hundredths of an amp, so the range is
    ''' limit*100; for example, 25 A gives 0-2500.
    ''' </summary>
    Private CurrentScales() As Int16 = {50, 25, 10, 5, 2, 1}

    Private Sub SafeSetDelayUD(ByRef ud As DomainUpDown, ByVal index As Byte)

        ud.SelectedIndex = index

    End Sub

    Private Sub SetCurrentScale(ByVal control_index As Int16, ByVal limit As Int16)

        CurrentSliders(control_index).SetRange(0, limit)
        CurrentSliders(control_index).SmallChange = 1
        ' With Option Strict Off the quotient is rounded to Integer. Example: 5000 (50 A) gives
        ' steps of 200, and 100 (1 A) gives 4.
        CurrentSliders(control_index).LargeChange = (limit / 25)
        CurrentSliders(control_index).TickFrequency = (limit / 25)
        ' The label shows amps, not slider units: a range of 2500 shows as 25.
        CurrentLimits(control_index).Text = Str(limit / 100)

    End Sub

    Private Sub SetCurrentControls(ByVal control_index As Int16, ByVal value As Int16)
        'the value is the current in cA, we don't change the scaling from per channel
        ' Whether synchronized or equalized doesn't have an impact on how scaling of CurrentSlider 
        SafeSetTrackbar(CurrentSliders(control_index), value)
        ' value is hundredths of an amp, so 1234 shows as "12.34".
        CurrentTextBoxes(control_index).Text = Format((value / 100), "#0.00")
    End Sub


    Private Sub UpdateCurrent(ByVal current As Single, ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)
        ' Static, so shared by every call on this form. A call arriving while another is still
        ' running shows "Reentry" and returns without staging the current.
        Static in_process As Byte = 0
        Dim result As Int16
        Dim protection_applied As Byte

        If in_process = 1 Then
            MsgBox("Reentry")
            Exit Sub
        End If
        in_process = 1

        ' Only an applied change takes the hardware from the poll thread and disables the
        ' controls. A staged change runs without the handshake.
        SetBusy(True, apply)

        ' SetCurrent sets the value we want to send to the hardware
        Pulsar.SetCurrent(channel_index, current, CheckBox_SYNCHRONIZE.Checked, CheckBox_EQUALIZE.Checked)

        If (apply = True) Then

            ' Updates channel, applying current values for that channels and also for other channels if the synchronized/equalized
            'flags are set
            result = Pulsar.UpdateChannel(channel_index, IsProtectionAdjustTiming(), protection_applied, IsSynchedOrEqualized())
            'refresh forces the full set of data to be sent to the hardware
            Pulsar.RefreshChannel(8)
        Else
        End If

        ' There are a few state variables we don't allow user to set directly.
        ' They are PRR, IOUT and others updated during reading of status.
        ' We have the hardware keep track of these for us since back to back pulsing of changes that
        ' may produce a ras can be problematic.  It may be that the initial value doesn't go out because
        ' PRR or IOUT haven't been updated on board for example.
        ' Here we retrieve the actual values set by hardware and put into control state machine.


        SetBusy(False, apply)
        ' Controls are reloaded from Pulsar after the update so they show what Pulsar holds. This
        ' can differ from what was requested, for example when the value was capped.
        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()


        If apply = True Then
            'Update the GUI to reflect applied settings and error status
            If (result = 0) Then
                Me.Label_ERROR_STATUS.Text = "New values set." & Chr(10) & Chr(13)
                If (protection_applied <> 0) Then
                    Me.Label_ERROR_STATUS.Text &= "Protection Applied"
                End If
            Else
                ' A failed update re-checks the link. PulsarConnection(False) still reads
                ' Pulsar.PulsarConnected, so the panel shows offline only if the driver also
                ' reports it.
                PulsarConnection(False)
                Pulsar.ShowError(result, Label_ERROR_STATUS.Text)

            End If
        End If
        in_process = 0
    End Sub 'UpdateCurrent

    Private Sub SetCurrentFromSlider(ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)
        Dim Current As Single
        Dim N As Short

        ' Read slider setting (in cA) and convert to Amps
        N = CurrentSliders(control_index).Value
        ' Example: slider 250 stages 2.5 A.
        Current = N / 100
        UpdateCurrent(Current, control_index, channel_index, apply)
    End Sub

    Private Sub SetCurrentFromTextBox(ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)
        Dim Current As Single
        Dim N As Integer

        ' Val reads the leading number and ignores the rest, always with "." as the decimal point.
        ' Text with no leading number gives 0.
        Current = Val(CurrentTextBoxes(control_index).Text)

        ' Converting to Integer rounds to the nearest hundredth.
        N = Current * 100 'convert to hundredth of Amps
        ' Values above the slider's range are cut to its maximum; for example, 30 on the 25 A
        ' scale becomes 25.00. Negative values pass through.
        If (N > CurrentSliders(control_index).Maximum) Then
            N = CurrentSliders(control_index).Maximum
            Current = N / 100.0
        End If
        UpdateCurrent(Current, control_index, channel_index, apply)
    End Sub
#End Region

#Region "PW Controls"

    ' Scale Related Functions for PW controls
    Const N_PW_SCALES As Byte = 11
    Private PWScaleIndex(N_SETS_TRIGGER_CONTROLS) As Byte
    Private PWScales() As Int32 = {100000, 50000, 25000, 10000, 5000, 2500, 1000, 500, 250, 100, 50}

    Private Sub UpdatePW(ByVal pw As Int32, ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)
        Dim result As Int16
        Dim protection_applied As Byte

        SetBusy(True, apply)

        ' SetPW sets the value we want to send to the hardware
        Pulsar.SetPW(channel_index, pw, CheckBox_SYNCHRONIZE.Checked, CheckBox_EQUALIZE.Checked)

        If (apply = True) Then

            ' Updates channel, applying current values for that channels and also for other channels if the synchronized/equalized
            'flags are set
            result = Pulsar.UpdateChannel(channel_index, IsProtectionAdjustTiming(), protection_applied, IsSynchedOrEqualized())
            'refresh forces the full set of data to be sent to the hardware
            Pulsar.RefreshChannel(8)
        Else
        End If

        ' There are a few state variables we don't allow user to set directly.
        ' They are PRR, IOUT and others updated during reading of status.
        ' We have the hardware keep track of these for us since back to back pulsing of changes that
        ' may produce a ras can be problematic.  It may be that the initial value doesn't go out because
        ' PRR or IOUT haven't been updated on board for example.
        ' Here we retrieve the actual values set by hardware and put into control state machine.

        SetBusy(False, apply)
        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()

        If apply = True Then

            'Update the GUI to reflect applied settings and error status
            If (result = 0) Then
                Me.Label_ERROR_STATUS.Text = "New values set." & Chr(10) & Chr(13)
                If (protection_applied <> 0) Then
                    Me.Label_ERROR_STATUS.Text &= "Protection Applied"
                End If
            Else
                PulsarConnection(False)
                Pulsar.ShowError(result, Label_ERROR_STATUS.Text)
            End If
        End If

    End Sub

    Private Sub SetPWFromTextBox(ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)
        Dim PW As Double
        Dim N As Int32

        PW = Val(PWTextBoxes(control_index).Text)

        ' Conversion to Int32 rounds, with halves going to the even integer, so 12.5 gives 12.
        N = PW
        ' Only the slider position is capped at its Maximum; UpdatePW receives the uncapped value.
        SafeSetTrackbar(PWSliders(control_index), N)
        UpdatePW(N, control_index, channel_index, apply)
    End Sub

    Private Sub SetPWFromSlider(ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)
        Dim PW As Int32

        PW = PWSliders(control_index).Value
        UpdatePW(PW, control_index, channel_index, apply)

    End Sub


    ''' <summary>
    ''' The PW slider runs from 0 to limit in the units shown on the label. Example: limit 250 gives
    ''' a LargeChange of 10 and a tick every 25. The floor of 25 keeps LargeChange at 1 or more.
    ''' </summary>
    Private Sub SetPWScale(ByVal control_index As Int16, ByVal limit As Integer)

        If limit < 25 Then limit = 25 'very special case (smallest default PWScale)
        PWSliders(control_index).SetRange(0, limit)
        PWSliders(control_index).SmallChange = 1
        PWSliders(control_index).LargeChange = limit / 25
        PWSliders(control_index).TickFrequency = limit / 10
        PWLimits(control_index).Text = Str(limit)

    End Sub
    '
    Private Sub SetPWControls(ByVal control_index As Int16, ByVal value As Integer)

        Dim TempValue As Integer

        TempValue = value

        ' Out-of-range values park the slider at its Maximum while the text box still shows the
        ' real value, so the two can disagree.
        If value > PWSliders(control_index).Maximum Or value < 0 Then
            TempValue = PWSliders(control_index).Maximum
        End If

        PWSliders(control_index).Value = TempValue

        PWTextBoxes(control_index).Text = Format(value, "###0")
    End Sub
#End Region

#Region "Delay Controls"


    ' Scale Related Functions for Delay controls
    Const N_DELAY_SCALES As Byte = 5

    Private DelayScaleIndex(N_SETS_TRIGGER_CONTROLS) As Byte
    Private DelayScales() As Int16 = {1000, 500, 250, 100, 50}
    Private Sub UpdateDelay(ByVal delay As Int16, ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)
        Dim error_status As Int16
        Dim protection_applied As Byte

        SetBusy(True, apply)

        ' Set Delay sets the value we want to send to the hardware
        Pulsar.SetDelay(channel_index, delay, IsSynchedOrEqualized())

        If apply = True Then
            ' Updates channel, applying current values for that channels and also for other channels if the synchronized/equalized
            'flags are set
            error_status = Pulsar.UpdateChannel(channel_index, IsProtectionAdjustTiming(), protection_applied, IsSynchedOrEqualized())
            'refresh forces the full set of data to be sent to the hardware
            Pulsar.RefreshChannel(8)
        End If

        ' There are a few state variables we don't allow user to set directly.
        ' They are PRR, IOUT and others updated during reading of status.
        ' We have the hardware keep track of these for us since back to back pulsing of changes that
        ' may produce a ras can be problematic.  It may be that the initial value doesn't go out because
        ' PRR or IOUT haven't been updated on board for example.
        ' Here we retrieve the actual values set by hardware and put into control state machine.

        SetBusy(False, apply)
        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()

        If apply = True Then
            'Update the GUI to reflect applied settings and error status
            If (error_status = 0) Then
                Me.Label_ERROR_STATUS.Text = "New values set." & Chr(10) & Chr(13)
                If (protection_applied <> 0) Then
                    Me.Label_ERROR_STATUS.Text &= "Protection Applied"
                End If
            Else
                PulsarConnection(False)
                Pulsar.ShowError(error_status, Label_ERROR_STATUS.Text)
            End If
        End If

    End Sub

    Private Sub SetDelayFromTextBox(ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)
        'Updates delay from Delay text box in us.   Normally call checks
        'if apply changes directly to hardware or just on-screen.
        Dim Del As Int16

        ' Int16 holds -32768 to 32767, so text beyond that range is cut to it.
        Del = Math.Max(Math.Min(Val(DelayTextBoxes(control_index).Text), Int16.MaxValue), Int16.MinValue)

        SafeSetTrackbar(DelaySliders(control_index), Del)
        UpdateDelay(Del, control_index, channel_index, apply)
    End Sub

    ' SetDelayFromSlider
    ' Updates delay based on current slider setting.  
    Private Sub SetDelayFromSlider(ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)

        Dim del As Int16

        del = DelaySliders(control_index).Value
        UpdateDelay(del, control_index, channel_index, apply)

    End Sub

    ' SetDelayScale
    ' Configures slider controls to appropriate range and assign to font labels
    Private Sub SetDelayScale(ByVal control_index As Int16, ByVal limit As Int16)

        ' The smallest entry in DelayScales is 50, so this floor only affects callers that pass
        ' other limits.
        If limit < 25 Then limit = 25 'very special case (smallest default PWScale)
        DelaySliders(control_index).SetRange(0, limit)
        DelaySliders(control_index).SmallChange = 1
        DelaySliders(control_index).LargeChange = (limit / 25)
        DelaySliders(control_index).TickFrequency = (limit / 10)
        DelayLimits(control_index).Text = Str(limit)

    End Sub

    ' SetDelayControls
    ' Sets delay slider and text box based on current value of delay.
    ' Sliders must be programmed beforehand / coordinated with the value being used.
    Private Sub SetDelayControls(ByVal control_index As Int16, ByVal value As Int16)

        SafeSetTrackbar(DelaySliders(control_index), value)
        DelayTextBoxes(control_index).Text = Format(value, "###0")
    End Sub

    '
#End Region

#Region "Trigger Source Controls"
    '
    'Configuration.vb
    'Handlers and support for user selection of triggering parameters.

    '------------------------------------

    ' This function just reads the trigger source information directly from the GUI
    Private Sub UpdateTrigger(ByVal control_index As Int16, ByVal channel_index As Byte, ByVal apply As Boolean)
        ' The trigger buttons are read from control set 0 whatever control_index is. The result is
        ' staged for channel_index and sent only when apply is True.
        Dim result As Int16
        Dim protection_applied As Byte

        SetBusy(True, apply)

        ' SetTrigger sets the value we want to send to the hardware
        Pulsar.SetTrigger(channel_index, GetTriggerSourceSelection(0), _
                          GetTriggerSourceRising(0), _
                          IsSynchedOrEqualized)

        If (apply = True) Then

            ' Updates channel, applying current values for that channels and also for other channels if the synchronized/equalized
            'flags are set
            result = Pulsar.UpdateChannel(channel_index, IsProtectionAdjustTiming(), protection_applied, IsSynchedOrEqualized())
            'refresh forces the full set of data to be sent to the hardware
            Pulsar.RefreshChannel(8)

        Else
        End If

        ' There are a few state variables we don't allow user to set directly.
        ' They are PRR, IOUT and others updated during reading of status.
        ' We have the hardware keep track of these for us since back to back pulsing of changes that
        ' may produce a ras can be problematic.  It may be that the initial value doesn't go out because
        ' PRR or IOUT haven't been updated on board for example.
        ' Here we retrieve the actual values set by hardware and put into control state machine.

        SetBusy(False, apply)
        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()

        If apply = True Then
            If (result = 0) Then
                Me.Label_ERROR_STATUS.Text = "Triggers updated." & Chr(10) & Chr(13)
                If (protection_applied <> 0) Then
                    Me.Label_ERROR_STATUS.Text &= "Protection Applied"
                End If
            Else
                PulsarConnection(False)
                Pulsar.ShowError(result, Label_ERROR_STATUS.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A source outside 0-4 leaves the source buttons as they were. Any nonzero edge value means
    ''' rising.
    ''' </summary>
    Private Sub SetTriggerSourceControls(ByVal control_index As Int16, ByVal source As Byte, ByVal Rising As Byte)

        'Trigger sources are numbered 0 to 4, with 0 meaning no source (software triggering only).
        Select Case source '0-4 numbering for sources
            Case 0 : TriggerSources(control_index).RadioSourceNone.Checked = True
            Case 1 : TriggerSources(control_index).RadioSource1.Checked = True
            Case 2 : TriggerSources(control_index).RadioSource2.Checked = True
            Case 3 : TriggerSources(control_index).RadioSource3.Checked = True
            Case 4 : TriggerSources(control_index).RadioSource4.Checked = True
            Case Else 'leave unset...
        End Select
        If Rising <> 0 Then 'A rising trigger selected
            TriggerSources(control_index).RadioRising.Checked = True
        Else
            TriggerSources(control_index).RadioFalling.Checked = True
        End If
    End Sub

#End Region ' trigger srouce handlers

#Region "Mode Status Controls"

    ''' <summary>
    ''' Sends everything already staged by the handlers' Set* calls. The Program highlight is
    ''' cleared only on success, so it stays red after a failure.
    ''' </summary>
    Private Sub UpdatePulsar()
        Dim result As Int16
        Dim protection_applied As Byte

        SetBusy(True, True)
        ' Don't need to "set" any values since controls are setup and their 
        ' events will update the control values at this point

        ' Updates channel, applying current values for that channels and also for other channels if the synchronized/equalized
        ' flags are set
        result = Pulsar.UpdateChannel(8, IsProtectionAdjustTiming(), protection_applied, IsSynchedOrEqualized())
        'refresh forces the full set of data to be sent to the hardware
        Pulsar.RefreshChannel(8)

        ' There are a few state variables we don't allow user to set directly.
        ' They are PRR, IOUT and others updated during reading of status.
        ' We have the hardware keep track of these for us since back to back pulsing of changes that
        ' may produce a ras can be problematic.  It may be that the initial value doesn't go out because
        ' PRR or IOUT haven't been updated on board for example.
        ' Here we retrieve the actual values set by hardware and put into control state machine.

        SetBusy(False, True)
        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()

        'Update the GUI to reflect applied settings and error status
        If (result = 0) Then
            Me.Label_ERROR_STATUS.Text = "Settings Transferred." & Chr(10) & Chr(13)
            If (protection_applied <> 0) Then
                Me.Label_ERROR_STATUS.Text &= "Protection Applied"
            End If
            LightUpProgramButton(False)
        Else
            PulsarConnection(False)
            Pulsar.ShowError(result, Label_ERROR_STATUS.Text)

        End If

    End Sub

    Private Sub SetPulseControlsFromPulsar()
        Dim ch As Short

        ch = GetSelectedChannel()
        SetCurrentControls(0, Pulsar.GetCurrent(ch) * 100)
        SetPWControls(0, Pulsar.GetPulseWidth(ch))
        SetDelayControls(0, Pulsar.GetDelay(ch))
        SetTriggerSourceControls(0, Pulsar.GetTriggerSource(ch), Pulsar.GetTriggerSourceRising(ch))
    End Sub

    ''' <summary>
    ''' Whatever enabled is, the third and fourth channel buttons, trigger sources 3 and 4, and
    ''' Constant mode are disabled and hidden on every call.
    ''' </summary>
    Private Sub EnablePulseControls(ByVal enabled As Boolean)

        GroupBox_PULSE_PARAMETERS.Enabled = enabled
        ' Disable Buttons And Groups not implemented
        RadioButton_SELECT_CHANNEL_2.Enabled = False
        RadioButton_SELECT_CHANNEL_3.Enabled = False
        RadioButton_SELECT_CHANNEL_2.Visible = False
        RadioButton_SELECT_CHANNEL_3.Visible = False
        RadioButton_TRIGGER_SOURCE_3.Enabled = False
        RadioButton_TRIGGER_SOURCE_4.Enabled = False
        RadioButton_TRIGGER_SOURCE_3.Visible = False
        RadioButton_TRIGGER_SOURCE_4.Visible = False
        RadioButton_MODE_DC.Enabled = False
        RadioButton_MODE_DC.Visible = False

    End Sub

    ''' <summary>
    ''' DC modes limit the current scale to index 3 or higher, that is 5 A or less (CurrentScales(3)
    ''' = 5). MinCurrentScaleIndex also makes the current scale handler refuse the larger scales
    ''' while in these modes.
    ''' </summary>
    Private Sub SetControlsDCMode()
        Dim ix As Int16
        Dim i As Int16

        MinCurrentScaleIndex = MIN_DC_CURRENT_SCALE_INDEX
        For ix = 0 To N_SETS_PULSE_CONTROLS - 1

            i = CurrentScaleUD(ix).SelectedIndex
            If (i < MIN_DC_CURRENT_SCALE_INDEX) Then
                i = MIN_DC_CURRENT_SCALE_INDEX
                SetCurrentScale(ix, CurrentScales(i) * 100)
                ' Once loading is over, this assignment raises SelectedItemChanged. That handler
                ' stores the new index for the channel, or for all channels, and marks the
                ' settings to be saved.
                CurrentScaleUD(ix).SelectedIndex = i
            End If
            'This code controls what a user sees in DC Mode configuration
            '
            'Disable Timing Controls
            GroupBox_TIMING.Enabled = False
        Next
    End Sub


    Private Sub SetControlsPulsedMode()
        'This code controls what a user sees in Pulsed Mode configuration
        '
        'Enable Timing Controls
        Dim ix As Int16

        ' Pulsed, Test and Timing Bypass allow every current scale again; the scale in use is left
        ' as it is.
        MinCurrentScaleIndex = 0
        For ix = 0 To N_SETS_PULSE_CONTROLS - 1
            GroupBox_TIMING.Enabled = True
        Next

    End Sub

    Private Sub SetModeControlsFromPulsar()
        Dim current_mode, current_trigger_source As Byte

        current_mode = Pulsar.GetMode(GetSelectedChannel())
        current_trigger_source = Pulsar.GetTriggerSource(GetSelectedChannel())

        ' Mode 4 is shown as Constant when there is no trigger source and as Gated DC otherwise. A
        ' mode with no branch here leaves the mode buttons and the timing group as they were.
        If (current_mode = 0) Then 'PULSED
            ModeControls(0).RadioPulsed.Checked = True
            SetControlsPulsedMode()
        ElseIf (current_mode = 4) Then 'Gated_DC
            If current_trigger_source = 0 Then
                ModeControls(0).RadioDC.Checked = True
            Else
                ModeControls(0).RadioGatedDC.Checked = True
            End If
            SetControlsDCMode()
        ElseIf (current_mode = 3) Then 'TEST
            ModeControls(0).RadioTest.Checked = True
            SetControlsPulsedMode()
        ElseIf (current_mode = 2) Then 'TIMING_BYPASS
            ModeControls(0).RadioTimingBypass.Checked = True
            SetControlsPulsedMode()
        End If

    End Sub

    ''' <summary>
    ''' Mode buttons act at once: the mode is sent here instead of waiting for Program. It goes to
    ''' all channels when Synchronize or Equalize is on.
    ''' </summary>
    Private Sub SetModeFromControls()
        Dim result As Int16

        SetBusy(True, True)

        'Set Mode Directly on the Pulser
        ' use SetModeDirect to just send the mode directly
        ' set on Pulsar.
        result = Pulsar.SetModeDirect(GetSelectedChannel(), GetModeSelection(), IsSynchedOrEqualized())
        'refresh forces the full set of data to be sent to the hardware
        Pulsar.RefreshChannel(8)

        SetBusy(False, True)

        If (result = 0) Then
            Me.Label_ERROR_STATUS.Text = "Mode set." & Chr(10) & Chr(13)
        Else
            PulsarConnection(False)
            Pulsar.ShowError(result, Label_ERROR_STATUS.Text)
        End If

        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()

    End Sub


#End Region

#Region "Initialization"
    Private Sub InitializePulseControls()
        Dim ix, iy As Int16

        'Set Controls to use based on number slider pairs N_SETS_PULSE_CONTROLS
        'This is the first step needed for ALL application software.

        'Temporary static assignment.
        'These should be bound to the custom control generated
        CurrentSliders(0) = TrackBar_CURRENT_0
        PWSliders(0) = TrackBar_PW_0
        DelaySliders(0) = TrackBar_DELAY_0

        CurrentTextBoxes(0) = TextBox_CURRENT_0
        PWTextBoxes(0) = TextBox_PW_0
        DelayTextBoxes(0) = TextBox_DELAY_0

        CurrentLimits(0) = Label_CURRENT_LIMIT_0
        PWLimits(0) = Label_PW_LIMIT_0
        DelayLimits(0) = Label_DELAY_LIMIT_0

        CurrentScaleUD(0) = DomainUpDown_CURRENT_SCALE_0
        PWScaleUD(0) = DomainUpDown_PW_SCALE_0
        DelayScaleUD(0) = DomainUpDown_DELAY_SCALE_0

        '
        'Trigger Source Radio Buttons------------------
        '
        ' Add Trigger Source Rising/Falling Settings
        ' Add Trigger source selection
        TriggerSources(0).RadioFalling = RadioButton_TRIGGER_SOURCE_FALLING
        TriggerSources(0).RadioRising = RadioButton_TRIGGER_SOURCE_RISING
        TriggerSources(0).RadioSource1 = RadioButton_TRIGGER_SOURCE_1
        TriggerSources(0).RadioSource2 = RadioButton_TRIGGER_SOURCE_2
        TriggerSources(0).RadioSource3 = RadioButton_TRIGGER_SOURCE_3
        TriggerSources(0).RadioSource4 = RadioButton_TRIGGER_SOURCE_4
        TriggerSources(0).RadioSourceNone = RadioButton_TRIGGER_SOURCE_NONE
        '
        ' End Trigger Source Radio Buttons------------------
        '
        ' Add Pulse Mode Settings
        ' hook up the one control we use..
        ModeControls(0).RadioPulsed = RadioButton_MODE_PULSED
        ModeControls(0).RadioTimingBypass = RadioButton_MODE_TIMING_BYPASS
        ModeControls(0).RadioDC = RadioButton_MODE_DC
        ModeControls(0).RadioGatedDC = RadioButton_MODE_GATED_DC
        ModeControls(0).RadioTest = RadioButton_MODE_TEST

        'Current controls initialization

        For ix = 0 To N_SETS_PULSE_CONTROLS - 1

            SetCurrentControls(ix, 0)
            ' Current Scale Settings--------------------
            For iy = 0 To N_CURRENT_SCALES - 1
                CurrentScaleUD(ix).Items.Add("Scale:" & Str(CurrentScales(iy)))
            Next
            CurrentScaleUD(ix).SelectedIndex = 0

            ' PW scale settings -----------------------
            For iy = 0 To N_PW_SCALES - 1
                PWScaleUD(ix).Items.Add("Scale:" & Str(PWScales(iy)))
            Next
            PWScaleUD(ix).SelectedIndex = 0

            ' Delay scale settings --------------------
            For iy = 0 To N_DELAY_SCALES - 1
                DelayScaleUD(ix).Items.Add("Scale:" & Str(DelayScales(iy)))
            Next

            SafeSetDelayUD(DelayScaleUD(ix), 0)

            ' The fixed 1000 ranges set here are replaced when InitializeControls runs
            ' SetDefaultSettings.
            SetCurrentScale(ix, CurrentScales(CurrentScaleUD(ix).SelectedIndex) * 100)
            SetPWScale(ix, 1000)
            SetPWControls(ix, 0)
            SetDelayScale(ix, 1000)
            SetDelayControls(ix, 0)

        Next

    End Sub


    ''' <summary>
    ''' Power and light-head state are queried only when connected; otherwise both show "---".
    ''' </summary>
    Private Sub ShowStatus(ByVal connected As Boolean)
        If (connected) Then
            USBConnectionGreen.Visible = True
            USBConnectionRed.Visible = False
            Label_USB_CONNECTION.Text = "OK"
            If (Pulsar.IsMainPowerOn()) Then
                PowerOnRed.Visible = False
                PowerOnGreen.Visible = True
                Label_MAIN_POWER.Text = "On"
            Else
                PowerOnRed.Visible = True
                PowerOnGreen.Visible = False
                Label_MAIN_POWER.Text = "Off"
            End If
            If (Pulsar.IsLHConnected()) Then
                LHConnectedRed.Visible = False
                LHConnectedGreen.Visible = True
                Label_LH_CONNECTED.Text = "OK"
            Else
                LHConnectedRed.Visible = True
                LHConnectedGreen.Visible = False
                Label_LH_CONNECTED.Text = "None"
            End If
        Else
            USBConnectionGreen.Visible = False
            USBConnectionRed.Visible = True
            Label_USB_CONNECTION.Text = "None"
            PowerOnRed.Visible = True
            PowerOnGreen.Visible = False
            Label_MAIN_POWER.Text = "---"
            LHConnectedRed.Visible = True
            LHConnectedGreen.Visible = False
            Label_LH_CONNECTED.Text = "---"
        End If
    End Sub

    Private Sub EnableControls(ByVal enabled As Boolean)
        EnablePulseControls(enabled)
    End Sub

    ''' <summary>
    ''' Defaults are the first channel button, Adjust Current, Synchronize on, and scale index 0
    ''' (the largest scale) for every channel.
    ''' </summary>
    Private Sub SetDefaultSettings()

        RadioButton_SELECT_CHANNEL_0.Checked = True
        RadioButton_SELECT_CHANNEL_1.Checked = False
        RadioButton_SELECT_CHANNEL_2.Checked = False
        RadioButton_SELECT_CHANNEL_3.Checked = False

        RadioButton_ADJUST_CURRENT.Checked = True
        RadioButton_ADJUST_TIMING.Checked = False

        CheckBox_SYNCHRONIZE.Checked = True
        CheckBox_EQUALIZE.Checked = False

        CurrentScaleIndex(0) = 0
        CurrentScaleIndex(1) = 0
        CurrentScaleIndex(2) = 0
        CurrentScaleIndex(3) = 0
        PWScaleIndex(0) = 0
        PWScaleIndex(1) = 0
        PWScaleIndex(2) = 0
        PWScaleIndex(3) = 0
        DelayScaleIndex(0) = 0
        DelayScaleIndex(1) = 0
        DelayScaleIndex(2) = 0
        DelayScaleIndex(3) = 0

        SetScalesForSelectedChannel(0)
    End Sub


    ''' <summary>
    ''' Decodes the 16-byte block kept in device memory. Byte 0 must equal STORED_DATA_VERSION (3);
    ''' any other value gives the defaults. In byte 1, bits 0-1 are the selected channel, bit 2
    ''' Synchronize, bit 3 Equalize and bit 4 Adjust Timing (clear means Adjust Current). Bytes 2-7
    ''' hold 4-bit scale indices, two channels per byte, with the lower channel in the low nibble:
    ''' bytes 2-3 current, 4-5 PW, 6-7 delay.
    ''' </summary>
    Private Sub SettingsFromStoredData(ByRef stored_data() As Byte)
        Dim temp As Byte

        'Check version number, indiciates compatability...
        If stored_data(0) <> STORED_DATA_VERSION Then
            SetDefaultSettings()
            Exit Sub
        End If
        '
        Select Case (stored_data(1) And 3)
            Case 0 : RadioButton_SELECT_CHANNEL_0.Checked = True
            Case 1 : RadioButton_SELECT_CHANNEL_1.Checked = True
            Case 2 : RadioButton_SELECT_CHANNEL_2.Checked = True
            Case 3 : RadioButton_SELECT_CHANNEL_3.Checked = True
        End Select

        temp = stored_data(1) And 4
        If (temp = 0) Then
            CheckBox_SYNCHRONIZE.Checked = False
        Else
            CheckBox_SYNCHRONIZE.Checked = True
        End If

        temp = stored_data(1) And 8
        If (temp = 0) Then
            CheckBox_EQUALIZE.Checked = False
        Else
            CheckBox_EQUALIZE.Checked = True
        End If

        temp = stored_data(1) And 16
        If (temp = 0) Then
            RadioButton_ADJUST_CURRENT.Checked = True
        Else
            RadioButton_ADJUST_TIMING.Checked = True
        End If

        ' Example: byte 2 = &H31 gives CurrentScaleIndex(0) = 1 (25 A) and CurrentScaleIndex(1) =
        ' 3 (5 A). Nibbles are taken as read, 0 to 15, and later used as indices into lists of 6,
        ' 11 and 5 scales.
        temp = stored_data(2) And 15
        CurrentScaleIndex(0) = temp
        temp = (stored_data(2) And 240) >> 4
        CurrentScaleIndex(1) = temp
        temp = stored_data(3) And 15
        CurrentScaleIndex(2) = temp
        temp = (stored_data(3) And 240) >> 4
        CurrentScaleIndex(3) = temp
        temp = stored_data(4) And 15
        PWScaleIndex(0) = temp
        temp = (stored_data(4) And 240) >> 4
        PWScaleIndex(1) = temp
        temp = stored_data(5) And 15
        PWScaleIndex(2) = temp
        temp = (stored_data(5) And 240) >> 4
        PWScaleIndex(3) = temp
        temp = stored_data(6) And 15
        DelayScaleIndex(0) = temp
        temp = (stored_data(6) And 240) >> 4
        DelayScaleIndex(1) = temp
        temp = stored_data(7) And 15
        DelayScaleIndex(2) = temp
        temp = (stored_data(7) And 240) >> 4
        DelayScaleIndex(3) = temp

        ' The decoded indices reach the controls only through this call, which loads the scales of
        ' the channel that byte 1 selected.
        SetScalesForSelectedChannel(0)

    End Sub

    ''' <summary>
    ''' Encodes the layout read by SettingsFromStoredData, so stored_data must have at least 16
    ''' elements. Each index is masked to 4 bits; the largest index in use is 10 (PW scales), so
    ''' none is cut.
    ''' </summary>
    Private Sub SettingsToStoredData(ByRef stored_data() As Byte)

        stored_data(0) = STORED_DATA_VERSION
        stored_data(1) = 0
        ' Channel 0 adds no bits. The channel buttons are exclusive, so at most one of these ORs
        ' sets bits 0-1.
        If (RadioButton_SELECT_CHANNEL_0.Checked) Then
            stored_data(1) = stored_data(1) Or 0
        End If
        If (RadioButton_SELECT_CHANNEL_1.Checked) Then
            stored_data(1) = stored_data(1) Or 1
        End If
        If (RadioButton_SELECT_CHANNEL_2.Checked) Then
            stored_data(1) = stored_data(1) Or 2
        End If
        If (RadioButton_SELECT_CHANNEL_3.Checked) Then
            stored_data(1) = stored_data(1) Or 3
        End If
        If (CheckBox_SYNCHRONIZE.Checked) Then
            stored_data(1) = stored_data(1) Or 4
        End If
        If (CheckBox_EQUALIZE.Checked) Then
            stored_data(1) = stored_data(1) Or 8
        End If
        If (RadioButton_ADJUST_TIMING.Checked) Then
            stored_data(1) = stored_data(1) Or 16
        End If
        stored_data(2) = 0
        stored_data(3) = 0
        stored_data(2) = stored_data(2) Or (CurrentScaleIndex(0) And 15)
        stored_data(2) = stored_data(2) Or ((CurrentScaleIndex(1) << 4) And 240)
        stored_data(3) = stored_data(3) Or (CurrentScaleIndex(2) And 15)
        stored_data(3) = stored_data(3) Or ((CurrentScaleIndex(3) << 4) And 240)

        stored_data(4) = 0
        stored_data(5) = 0
        stored_data(4) = stored_data(4) Or (PWScaleIndex(0) And 15)
        stored_data(4) = stored_data(4) Or ((PWScaleIndex(1) << 4) And 240)
        stored_data(5) = stored_data(5) Or (PWScaleIndex(2) And 15)
        stored_data(5) = stored_data(5) Or ((PWScaleIndex(3) << 4) And 240)

        stored_data(6) = 0
        stored_data(7) = 0
        stored_data(6) = stored_data(6) Or (DelayScaleIndex(0) And 15)
        stored_data(6) = stored_data(6) Or ((DelayScaleIndex(1) << 4) And 240)
        stored_data(7) = stored_data(7) Or (DelayScaleIndex(2) And 15)
        stored_data(7) = stored_data(7) Or ((DelayScaleIndex(3) << 4) And 240)
        Dim j As Byte
        ' Bytes 8-15 are not part of the layout and are written as zero so the whole block has
        ' defined contents.
        For j = 8 To 15
            stored_data(j) = 0
        Next

    End Sub

    Private Sub RetrieveSettings()
        Dim result As Int16

        ' Any nonzero result falls back to the defaults, so a partly read block is never decoded.
        result = Pulsar.GetStoredData(StoredData(0), STORED_DATA_LENGTH)
        If (result = 0) Then
            SettingsFromStoredData(StoredData)
        Else
            SetDefaultSettings()
        End If
    End Sub
    Private Sub SaveSettings()
        SettingsToStoredData(StoredData)
        Pulsar.SaveStoredData(StoredData(0), STORED_DATA_LENGTH)
    End Sub

    ''' <summary>
    ''' With dont_ignore False only on-screen state changes: there is no hardware handshake and no
    ''' disabling, and controls are re-enabled on the False call. With dont_ignore True, a busy True
    ''' call must be matched by a busy False call, or the poll thread stays suspended.
    ''' </summary>
    Private Sub SetBusy(ByVal busy As Boolean, ByVal dont_ignore As Boolean)
        PulsarBusy = True
        If (dont_ignore) Then
            If (busy) Then
                PulsarGetAccess()
                Label_ERROR_STATUS.Text = "Working..."
                EnableControls(False)
            Else
                EnableControls(True)
                PulsarReleaseAccess()
            End If
        ElseIf (Not (busy)) Then
            EnableControls(True)
        End If

        PulsarBusy = False
    End Sub

    Private Sub PulsarConnection(ByVal connected As Boolean)
        ' Remembers the state from the previous call. The reconnect work below runs once per
        ' false-to-true transition, and controls are enabled or disabled only on a change.
        Static was_connected As Boolean = False

        ' A False argument is replaced by the driver's own flag, so a caller reporting a failed
        ' operation does not force the offline state by itself.
        If (connected = False) Then connected = Pulsar.PulsarConnected

        ' Update to reflect current open/connect status
        PulsarConnected = connected
        Pulsar.GetConnectStatusText(Label_STATUS.Text)

        If (connected = False) Then
            'Sets to display offline status
        Else
            ' First call after a connection: the parent is told, the device gets time to settle,
            ' the channel and scale settings are read back from device memory, and controls are
            ' reloaded from the hardware for that channel. The Program highlight is cleared because
            ' the controls now match the device.
            If (was_connected = False) Then
                parentWindow.ChildConnected(True)
                ' Give it three seconds to settle down if due to plug in of device and insertion into hub
                Thread.Sleep(3000)

                Pulsar.RefreshChannel(8)

                ' We retrieve the stored settings for the channel
                RetrieveSettings()

                'Retrieve the values set by hardware into the state machine, for the stored channel.
                SetPulseControlsFromPulsar()
                SetModeControlsFromPulsar()
                LightUpProgramButton(False)
            End If

            ' Check on whether we need to update the EEPROM
            If (NewSettings = True) Then
                SaveSettings()
                NewSettings = False
            End If
        End If

        If (was_connected <> connected) Then
            ' Update to reflect current open/connect status
            Pulsar.GetConnectStatusText(Label_STATUS.Text)
            EnableControls(connected)
        End If

        ShowStatus(connected)

        was_connected = connected

    End Sub

    Private Sub SetScalesForSelectedChannel(ByVal control_index As Byte)
        Dim channel As Byte

        channel = GetSelectedChannel()
        ' The range is set before the slider is placed because SafeSetTrackbar caps against the
        ' current Maximum. Example: 12.34 A read back as 1234 on the 10 A scale (range 0-1000)
        ' leaves the slider at 1000.
        CurrentScaleUD(control_index).SelectedIndex = CurrentScaleIndex(channel)
        SetCurrentScale(control_index, CurrentScales(CurrentScaleUD(control_index).SelectedIndex) * 100)
        SafeSetTrackbar(CurrentSliders(control_index), Pulsar.GetCurrent(channel) * 100)

        PWScaleUD(control_index).SelectedIndex = PWScaleIndex(channel)
        SetPWScale(control_index, PWScales(PWScaleUD(control_index).SelectedIndex))
        SafeSetTrackbar(PWSliders(control_index), Pulsar.GetPulseWidth(channel))

        SafeSetDelayUD(DelayScaleUD(control_index), DelayScaleIndex(channel))
        SetDelayScale(control_index, DelayScales(DelayScaleUD(control_index).SelectedIndex))
        SafeSetTrackbar(DelaySliders(control_index), Pulsar.GetDelay(channel))

    End Sub

    ' Initializes all of the controls from sliders, to radio buttons, to combo boxes
    ' in a general way to reduce the large amount of coding...
    Private Sub InitializeControls()

        InitializePulseControls()

        SetDefaultSettings()

    End Sub
#End Region

#Region "Event Procedures"
    Private Sub Configuration_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        If (Pulsar.PulsarConnected) Then
            parentWindow.ChildConnected(True)
        Else
            parentWindow.ChildConnected(False)
        End If
    End Sub
    ''' <summary>
    ''' If Initialize fails, the application exits without building the controls. The events are
    ''' created before the poll thread starts because its first pass uses them. FormLoading is
    ''' cleared last so the scale handlers stay inert during setup.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Enter in to the form do all the actual work.
        If (Pulsar.Initialize() <> 0) Then
            Application.Exit()
        Else
            Label_DEBUG.Visible = False
            ShowStatus(False)
            InitializeControls()

            EnableControls(False)
            Pulsar.GetConnectStatusText(Label_STATUS.Text)
            NormalColor = Label_PROGRAM_BG.BackColor
            EvMainReq = New ManualResetEvent(False)
            EvThreadRel = New ManualResetEvent(False)

            PollThread = New Thread(AddressOf PulsarPollThread)
            ' Background, so the thread does not keep the process alive after the forms close.
            PollThread.IsBackground = True
            PollThread.Start()
            Connecting = False
            PulsarBusy = False
            FormLoading = False
        End If

    End Sub
    ''' <summary>
    ''' Background poll loop, one pass every POLL_INTERVAL (500 ms). EvThreadRel stays set for the
    ''' whole pass so PulsarGetAccess on the UI thread can tell when the pass is over. While
    ''' EvMainReq is set, the pass skips Pulsar.Connect and leaves the hardware to the UI thread.
    ''' </summary>
    Private Sub PulsarPollThread()
        Do While True
            EvThreadRel.Set()
            If EvMainReq.WaitOne(0, False) Then
                'The primary thread expected "immediate" exclusive access to the hardware
                'so this functions should relinquish it's role trying to communicate 
                'and return...
            Else
                'Proceed with connecting as normal
                Pulsar.Connect(Me)
            End If
            ' PulsarGetAccess spins in 1 ms waits until this event is clear. Clearing it after the
            ' sleep would keep the UI thread blocked for up to a full 500 ms interval on every
            ' access.
            EvThreadRel.Reset()
            'Note that the above reset MUST be done before sleeping!!!
            Thread.Sleep(POLL_INTERVAL)
        Loop
    End Sub
    Public Delegate Function ConnectDelegate() As Boolean
    Public HandleConnectDelegate As ConnectDelegate = New ConnectDelegate(AddressOf HandleConnect)
    Public Function HandleConnect() As Boolean
        Static connect_count As Integer = 0

        connect_count = connect_count + 1
        PulsarConnection(Pulsar.PulsarConnected)
    End Function

    Private Sub Form1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DoubleClick
        MsgBox("Count:" & Str(PollCount) & "  Stat:" & Str(PollStatus))

    End Sub

    '
    Private Sub RadioButton_TRIGGER_SOURCE_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_TRIGGER_SOURCE_1.Click
        UpdateTrigger(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)
    End Sub

    Private Sub RadioButton_TRIGGER_SOURCE_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_TRIGGER_SOURCE_2.Click
        UpdateTrigger(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)
    End Sub
    Private Sub RadioButton_TRIGGER_SOURCE_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_TRIGGER_SOURCE_3.Click
        UpdateTrigger(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)
    End Sub

    Private Sub RadioButton_TRIGGER_SOURCE_4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_TRIGGER_SOURCE_4.Click
        UpdateTrigger(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)
    End Sub

    Private Sub RadioButton_TRIGGER_SOURCE_NONE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_TRIGGER_SOURCE_NONE.Click
        UpdateTrigger(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)
    End Sub

    Private Sub RadioButton_TRIGGER_SOURCE_FALLING_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_TRIGGER_SOURCE_FALLING.Click
        UpdateTrigger(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)
    End Sub

    Private Sub RadioButton_TRIGGER_SOURCE_RISING_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_TRIGGER_SOURCE_RISING.Click
        UpdateTrigger(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)
    End Sub


    Private Sub TrackBar_CURRENT_0_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar_CURRENT_0.Scroll
        Label_ERROR_STATUS.Text = ""
        SetCurrentFromSlider(0, GetSelectedChannel(), False)

    End Sub

    Private Sub TrackBar_CURRENT_0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar_CURRENT_0.MouseUp
        SetCurrentFromSlider(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)

    End Sub

    Private Sub TrackBar_CURRENT_0_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TrackBar_CURRENT_0.KeyUp
        SetCurrentFromSlider(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)

    End Sub

    Private Sub TextBox_CURRENT_0_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_CURRENT_0.Leave
        SetCurrentFromTextBox(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)

    End Sub

    Private Sub TrackBar_PW_0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar_PW_0.MouseUp
        SetPWFromSlider(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)

    End Sub

    Private Sub TrackBar_PW_0_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TrackBar_PW_0.KeyUp
        SetPWFromSlider(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)

    End Sub

    Private Sub TrackBar_PW_0_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar_PW_0.Scroll
        Label_ERROR_STATUS.Text = ""
        SetPWFromSlider(0, GetSelectedChannel(), False)

    End Sub

    Private Sub TextBox_PW_0_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_PW_0.Leave
        SetPWFromTextBox(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)

    End Sub

    Private Sub TrackBar_DELAY_0_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar_DELAY_0.MouseUp
        SetDelayFromSlider(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)

    End Sub

    Private Sub TrackBar_DELAY_0_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TrackBar_DELAY_0.KeyUp
        SetDelayFromSlider(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)

    End Sub

    Private Sub TrackBar_DELAY_0_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar_DELAY_0.Scroll
        Label_ERROR_STATUS.Text = ""
        SetDelayFromSlider(0, GetSelectedChannel(), False)

    End Sub

    Private Sub TextBox_DELAY_0_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_DELAY_0.Leave
        SetDelayFromTextBox(0, GetSelectedChannel(), False)
        LightUpProgramButton(True)

    End Sub


    ''' <summary>
    ''' The protection choice is saved in bit 4 of byte 1.
    ''' </summary>
    Private Sub RadioButton_ADJUST_CURRENT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_ADJUST_CURRENT.Click
        NewSettings = True
    End Sub

    Private Sub RadioButton_ADJUST_TIMING_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_ADJUST_TIMING.Click
        NewSettings = True
    End Sub

    ''' <summary>
    ''' Synchronize and Equalize are saved in bits 2 and 3 of byte 1.
    ''' </summary>
    Private Sub CheckBox_SYNCHRONIZE_EQUALIZE_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_SYNCHRONIZE.Click, CheckBox_EQUALIZE.Click
        NewSettings = True
    End Sub

    ''' <summary>
    ''' Selecting a channel reloads its values, mode and stored scales. The selection itself is
    ''' saved in byte 1 of device memory, hence NewSettings.
    ''' </summary>
    Private Sub RadioButton_SELECT_CHANNEL_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_SELECT_CHANNEL_0.Click
        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()
        SetScalesForSelectedChannel(0)
        NewSettings = True

    End Sub

    Private Sub RadioButton_SELECT_CHANNEL_1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_SELECT_CHANNEL_1.Click
        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()
        SetScalesForSelectedChannel(0)
        NewSettings = True

    End Sub

    Private Sub RadioButton_SELECT_CHANNEL_2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_SELECT_CHANNEL_2.Click
        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()
        SetScalesForSelectedChannel(0)
        NewSettings = True

    End Sub

    Private Sub RadioButton_SELECT_CHANNEL_3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_SELECT_CHANNEL_3.Click

        SetPulseControlsFromPulsar()
        SetModeControlsFromPulsar()
        SetScalesForSelectedChannel(0)
        NewSettings = True

    End Sub
    ''' <summary>
    ''' Each mode button sends immediately through SetModeFromControls.
    ''' </summary>
    Private Sub RadioButton_MODE_DC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_MODE_DC.Click
        SetModeFromControls()
    End Sub

    Private Sub RadioButton_MODE_PULSED_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_MODE_PULSED.Click
        SetModeFromControls()
    End Sub

    Private Sub RadioButton_MODE_GATED_DC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_MODE_GATED_DC.Click
        SetModeFromControls()
    End Sub

    Private Sub RadioButton_MODE_TEST_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_MODE_TEST.Click
        SetModeFromControls()
    End Sub

    Private Sub RadioButton_MODE_TIMING_BYPASS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_MODE_TIMING_BYPASS.Click
        SetModeFromControls()
    End Sub

    Private Sub DomainUpDown_CURRENT_SCALE_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown_CURRENT_SCALE_0.Click

    End Sub

    Private Sub DomainUpDown_CURRENT_SCALE_0_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown_CURRENT_SCALE_0.SelectedItemChanged
        Dim selection_index As Byte
        Dim _control_index As Int16

        ' FormLoading stays True until the end of Form1_Load. The SelectedIndex changes made while
        ' the lists are filled and defaults applied therefore don't run this handler.
        If FormLoading Then Exit Sub

        _control_index = 0

        selection_index = DomainUpDown_CURRENT_SCALE_0.SelectedIndex

        'DC Mode requires minimum values
        If ((selection_index < MinCurrentScaleIndex)) Then

            selection_index = MinCurrentScaleIndex

            DomainUpDown_CURRENT_SCALE_0.SelectedIndex = selection_index

        End If

        SetCurrentScale(_control_index, CurrentScales(selection_index) * 100)
        ' With Synchronize or Equalize on, the scale is stored for all four channels, so switching
        ' channels keeps the same range.
        If Not IsSynchedOrEqualized() Then
            CurrentScaleIndex(GetSelectedChannel()) = selection_index
        Else
            CurrentScaleIndex(0) = selection_index
            CurrentScaleIndex(1) = selection_index
            CurrentScaleIndex(2) = selection_index
            CurrentScaleIndex(3) = selection_index
        End If
        ' The slider counts hundredths of an amp. It is re-placed after the range change and
        ' capped at the new maximum.
        SafeSetTrackbar(CurrentSliders(_control_index), Pulsar.GetCurrent(GetSelectedChannel()) * 100)
        NewSettings = True
    End Sub

    Private Sub DomainUpDown_DELAY_SCALE_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown_DELAY_SCALE_0.Click

    End Sub


    Private Sub DomainUpDown_DELAY_SCALE_0_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DomainUpDown_DELAY_SCALE_0.MouseDown

    End Sub

    Private Sub DomainUpDown_DELAY_SCALE_0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown_DELAY_SCALE_0.TextChanged

    End Sub

    Private Sub DomainUpDown_DELAY_SCALE_0_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown_DELAY_SCALE_0.SelectedItemChanged
        Dim selection_index As Byte
        Dim _control_index As Int16

        If FormLoading Then Exit Sub
        _control_index = 0

        selection_index = DomainUpDown_DELAY_SCALE_0.SelectedIndex
        SetDelayScale(_control_index, DelayScales(selection_index))
        If Not IsSynchedOrEqualized() Then
            DelayScaleIndex(GetSelectedChannel()) = selection_index
        Else
            DelayScaleIndex(0) = selection_index
            DelayScaleIndex(1) = selection_index
            DelayScaleIndex(2) = selection_index
            DelayScaleIndex(3) = selection_index
        End If
        SafeSetTrackbar(DelaySliders(_control_index), Pulsar.GetDelay(GetSelectedChannel()))
        NewSettings = True
    End Sub
    Private Sub DomainUpDown_PW_SCALE_0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown_PW_SCALE_0.Click

    End Sub

    Private Sub DomainUpDown_PW_SCALE_0_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DomainUpDown_PW_SCALE_0.SelectedItemChanged
        Dim selection_index As Byte
        Dim _control_index As Int16

        If FormLoading Then Exit Sub
        _control_index = 0

        selection_index = DomainUpDown_PW_SCALE_0.SelectedIndex
        SetPWScale(_control_index, PWScales(selection_index))
        If Not IsSynchedOrEqualized() Then
            PWScaleIndex(GetSelectedChannel()) = selection_index
        Else
            PWScaleIndex(0) = selection_index
            PWScaleIndex(1) = selection_index
            PWScaleIndex(2) = selection_index
            PWScaleIndex(3) = selection_index
        End If
        SafeSetTrackbar(PWSliders(_control_index), Pulsar.GetPulseWidth(GetSelectedChannel()))
        NewSettings = True
    End Sub


    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.FormClosing
        ' Thread.Abort ends the poll loop with a ThreadAbortException in that thread before the
        ' parent is told the device is gone.
        PollThread.Abort()
        parentWindow.ChildConnected(False)
    End Sub

#End Region

#Region "Main Menu"

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Passes 1 to 4 for selected channels 0 to 3.
    ''' </summary>
    Private Sub Button_TRIGGER_TEST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_TRIGGER_TEST.Click
        Pulsar.TriggerTest(GetSelectedChannel() + 1)
    End Sub


    Private Sub Label_PROGRAM_BG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label_PROGRAM_BG.Click

    End Sub

    Private Sub Button_PROGRAM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_PROGRAM.Click
        UpdatePulsar()
    End Sub

    Private Sub TextBox_CURRENT_0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_CURRENT_0.TextChanged

    End Sub

    Private Sub TextBox_PW_0_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_PW_0.TextChanged

    End Sub

End Class
