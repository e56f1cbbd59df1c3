' Config is an MDI child form that mirrors the two output channels of a device, held in a CPulsar2
' object, on two ChannelConfig panels. The constructor wires the two public delegates and hands
' the form to the device object. HandleConnect copies device settings into the panels.
' CheckSettings greys panels whose light head is absent and turns ProgramLabel red when a live
' panel differs from the device. Panel edits can be copied to the other channel, ProgramButton
' writes both panels to the device, and its bRefreshSettings flag makes the next CheckSettings
' reload the panels from the device.
Partial Public Class Config
    ''' <summary>
    ''' Bounds the loop in CheckSettings; the arrays and GetChanConfig there only cover two panels.
    ''' </summary>
    Private Const NUM_CHANNELS As Byte = 2

    Delegate Sub CheckDelegate()
    Delegate Sub ConnectDelegate()

    Declare Function GetSysColor Lib "user32" (ByVal nIndex As Long) As Long

    ''' <summary>
    ''' Declared WithEvents so that handleError can handle its evError event.
    ''' </summary>
    Dim WithEvents myPulsar As CPulsar2
    Event evConnect()

    ''' <summary>
    ''' Set by ProgramButton_Click and cleared by CheckSettings, so the reload after programming
    ''' happens once.
    ''' </summary>
    Dim bRefreshSettings As Boolean
    ''' <summary>
    ''' Both delegates are bound in New before InitializeComponent, so they are ready as soon as the
    ''' form exists.
    ''' </summary>
    Public HandleConnectDelegate As ConnectDelegate
    Public CheckSettingsDelegate As CheckDelegate

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stopping the device and disabling the groups also reports the child as disconnected to
        ' the parent through EnableControls.
        myPulsar.StopPulsar()
        EnableControls(False)
    End Sub

    Private Sub Config_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        EnableControls(myPulsar.PulsarConnected)
    End Sub

    Private Sub Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnableControls(False)
    End Sub

    ''' <summary>
    ''' Besides the groups, this reports the state to the MDI parent, so MdiParent must already be a
    ''' Pulsar320AppMain; New sets it before Load runs.
    ''' </summary>
    Private Sub EnableControls(ByVal EnabledFlag As Boolean)
        Output1Group.Enabled = EnabledFlag
        Output2Group.Enabled = EnabledFlag
        SynchronizeGroup.Enabled = EnabledFlag
        ProtectionGroup.Enabled = EnabledFlag
        ProgramButton.Enabled = EnabledFlag
        RefreshControls.Enabled = EnabledFlag
        CType(Me.MdiParent, Pulsar320AppMain).ChildConnected(EnabledFlag)
    End Sub

    Public Sub New(ByVal port As Byte, ByVal name As String, ByRef parentApp As Pulsar320AppMain)
        MyBase.New()
        CheckSettingsDelegate = AddressOf CheckSettings
        HandleConnectDelegate = AddressOf HandleConnect

        InitializeComponent()
        ' The parent is set before the device object gets the form, since EnableControls depends
        ' on it.
        Me.MdiParent = parentApp
        myPulsar = New CPulsar2
        myPulsar.Initialize(Me, port, name)
    End Sub

    Sub CheckSettings()
        Dim bMatchFlag As Boolean

        ' Runs once after programming, so the panels show what the device actually accepted.
        If bRefreshSettings = True Then
            bRefreshSettings = False
            Me.Refresh_Click(Me, Nothing)
        End If

        ' Each array holds two elements, indexed by channel number minus one.
        Dim dialogSettings(1) As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
        Dim pulsarSettings(1) As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
        Dim LightheadMask As Short

        bMatchFlag = True
        ChannelConfig1.GetSettings(dialogSettings(0))
        ChannelConfig2.GetSettings(dialogSettings(1))
        myPulsar.GetSettings(pulsarSettings(0), 1)
        myPulsar.GetSettings(pulsarSettings(1), 2)

        LightheadMask = myPulsar.GetLightheadStatus()

        For chan As Byte = 1 To NUM_CHANNELS
            ' Bit chan-1 of the mask marks a head as present. For example, a mask of 2 greys panel
            ' 1, because bit 0 is clear, and keeps panel 2, because bit 1 is set.
            If (LightheadMask And (1 << (chan - 1))) = 0 Then
                GetChanConfig(chan).Enabled = False
                GetChanConfig(chan).BackColor = Drawing.Color.DarkGray
            Else
                ' The device settings are reloaded only when a panel greyed above gets its head
                ' back. This keeps later edits from being overwritten on every check.
                If GetChanConfig(chan).BackColor = Drawing.Color.DarkGray Then
                    GetChanConfig(chan).Enabled = True
                    GetChanConfig(chan).BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
                    RefreshSettings(chan)
                    GetChanConfig(chan).GetSettings(dialogSettings(chan - 1))
                End If
                ' Only channels with a head present are compared, so a greyed panel never turns
                ' the label red.
                If dialogSettings(chan - 1) <> pulsarSettings(chan - 1) Then
                    bMatchFlag = False
                End If
            End If
        Next

        If bMatchFlag = False Then
            ProgramLabel.BackColor = Drawing.Color.Red
        Else
            ProgramLabel.BackColor = Drawing.Color.FromKnownColor(Drawing.KnownColor.Control)
        End If
    End Sub

    ''' <summary>
    ''' One structure is reused for both channels. Each panel gets its settings before AdjustScales
    ''' runs.
    ''' </summary>
    Sub HandleConnect()
        Dim pulsarSettings As PulsarAPI.API_CHAN_CONFIG_STRUCT_T

        EnableControls(myPulsar.PulsarConnected)
        myPulsar.GetSettings(pulsarSettings, 1)
        ChannelConfig1.SetSettings(pulsarSettings)
        ChannelConfig1.AdjustScales()
        myPulsar.GetSettings(pulsarSettings, 2)
        ChannelConfig2.SetSettings(pulsarSettings)
        ChannelConfig2.AdjustScales()
    End Sub

    Sub ChannelParamsChanged(ByVal channel As ChannelConfig) Handles ChannelConfig1.evSettingsChanged, ChannelConfig2.evSettingsChanged
        Dim sourceIndex As Integer
        Dim dstIndex As Integer
        ' Only elements 0 and 1 are used: sourceIndex is the panel that raised the event and
        ' dstIndex is the other one.
        Dim dialogSettings(2) As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
        Dim dialogScale(2) As ChannelConfig.SCALE_VALUES
        Dim maxFreq As Short

        If (channel.Name = ChannelConfig1.Name) Then
            sourceIndex = 0
            dstIndex = 1
        Else
            sourceIndex = 1
            dstIndex = 0
        End If
        ' In setup mode the source channel is programmed directly and nothing is copied across.
        If GetChanConfig(sourceIndex + 1).ModeSetup.Checked = True Then
            myPulsar.ProgramSetupMode(sourceIndex + 1)
        Else
            ChannelConfig1.GetSettings(dialogSettings(0))
            ChannelConfig1.GetScales(dialogScale(0))
            ChannelConfig2.GetSettings(dialogSettings(1))
            ChannelConfig2.GetScales(dialogScale(1))

            ' The maximum frequency comes from the source panel's width and current and is shown
            ' only on that panel.
            myPulsar.GetMaxFreq(sourceIndex + 1, dialogSettings(sourceIndex).width, dialogSettings(sourceIndex).current, maxFreq)
            If channel.Name = ChannelConfig1.Name Then
                ChannelConfig1.MaxFreqBox.Text = maxFreq.ToString()
            Else
                ChannelConfig2.MaxFreqBox.Text = maxFreq.ToString()
            End If
            ' Synchronize copies the timing fields and the pw and delay scales, and Equalize
            ' copies current and its scale. Either option also copies mode, trigger and edge. With
            ' only Equalize checked, width stays unchanged on the destination.
            If Synchronize.Checked = True Then
                dialogSettings(dstIndex).width = dialogSettings(sourceIndex).width
                dialogSettings(dstIndex).Delay = dialogSettings(sourceIndex).Delay
                dialogSettings(dstIndex).offtime = dialogSettings(sourceIndex).offtime
                dialogSettings(dstIndex).repeat_cnt = dialogSettings(sourceIndex).repeat_cnt
                dialogScale(dstIndex).pw = dialogScale(sourceIndex).pw
                dialogScale(dstIndex).delay = dialogScale(sourceIndex).delay
            End If
            If Equalize.Checked() = True Then
                dialogSettings(dstIndex).current = dialogSettings(sourceIndex).current
                dialogScale(dstIndex).current = dialogScale(sourceIndex).current
            End If
            If (Equalize.Checked = True) Or (Synchronize.Checked = True) Then
                dialogSettings(dstIndex).mode = dialogSettings(sourceIndex).mode
                dialogSettings(dstIndex).trigger = dialogSettings(sourceIndex).trigger
                dialogSettings(dstIndex).rising = dialogSettings(sourceIndex).rising
            End If
            ' The destination panel is rewritten even when neither box is checked, with its own
            ' values read above.
            GetChanConfig(dstIndex + 1).SetSettings(dialogSettings(dstIndex))
            GetChanConfig(dstIndex + 1).SetScales(dialogScale(dstIndex))
        End If
    End Sub

    ''' <summary>
    ''' Takes a one-based channel number: 2 gives panel 2, and any other value, including 0, gives
    ''' panel 1.
    ''' </summary>
    Private Function GetChanConfig(ByVal index As Integer) As ChannelConfig
        If index = 2 Then
            Return (Me.ChannelConfig2)
        Else
            Return (Me.ChannelConfig1)
        End If
    End Function

    Private Sub ProgramButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgramButton.Click
        Dim myChanSettings As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
        ' Controls are disabled while both channels are programmed in order, 1 then 2. The light
        ' head text is cleared first so that errors reported during programming stand alone.
        EnableControls(False)
        ChannelConfig1.LightheadData.Text = ""
        ChannelConfig2.LightheadData.Text = ""
        ChannelConfig1.GetSettings(myChanSettings)
        myPulsar.ProgramDevice(myChanSettings, 1, AdjustCurrent.Checked)

        ChannelConfig2.GetSettings(myChanSettings)
        myPulsar.ProgramDevice(myChanSettings, 2, AdjustCurrent.Checked)
        EnableControls(True)

        Me.Activate()
        bRefreshSettings = True
    End Sub

    Private Sub Config_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        EnableControls(myPulsar.PulsarConnected)
    End Sub

    Public Function GetPulsar() As CPulsar2
        Return (myPulsar)
    End Function

    ''' <summary>
    ''' Loads the device values into the panel, then recomputes the maximum frequency from the
    ''' device's width and current rather than the panel's.
    ''' </summary>
    Private Sub RefreshSettings(ByVal p_Chan As Short)
        Dim deviceSettings As New PulsarAPI.API_CHAN_CONFIG_STRUCT_T
        Dim maxFreq As Short

        myPulsar.GetSettings(deviceSettings, p_Chan)
        GetChanConfig(p_Chan).SetSettings(deviceSettings)

        myPulsar.GetMaxFreq(p_Chan, deviceSettings.width, deviceSettings.current, maxFreq)
        If p_Chan = 1 Then
            ChannelConfig1.MaxFreqBox.Text = maxFreq.ToString()
        Else
            ChannelConfig2.MaxFreqBox.Text = maxFreq.ToString()
        End If
    End Sub

    ''' <summary>
    ''' The device trigger call takes a zero-based channel, 0 or 1, unlike GetSettings and
    ''' ProgramDevice, which take 1 or 2.
    ''' </summary>
    Private Sub trigger(ByRef p_chan As ChannelConfig, ByVal trigger As Byte) Handles ChannelConfig1.evTrigger, ChannelConfig2.evTrigger
        If p_chan.Name = ChannelConfig1.Name Then
            myPulsar.Trigger(0, trigger)
        Else
            myPulsar.Trigger(1, trigger)
        End If
    End Sub

    Private Sub Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshControls.Click
        RefreshSettings(1)
        RefreshSettings(2)
    End Sub

    Private Sub handleError(ByVal p_chan As Byte, ByVal p_ecode As Short, ByVal p_errName As String, ByVal p_errDesc As String) Handles myPulsar.evError
        ' The error replaces the panel's light head text; channel 2 goes to panel 2 and any other
        ' value goes to panel 1.
        GetChanConfig(p_chan).LightheadData.Text = "Error" & Environment.NewLine & p_ecode & "-" & p_errName & Environment.NewLine & p_errDesc
    End Sub

#Region "Data set/Get"

    ''' <summary>
    ''' Settings(0) and Settings(1) hold channels 1 and 2. Only the panels are read, not the device.
    ''' </summary>
    Friend Function GetDialogSettings() As PulsarData
        Dim dialogSettings As PulsarData

        dialogSettings = New PulsarData()

        ChannelConfig1.GetSettings(dialogSettings.Settings(0))
        ChannelConfig2.GetSettings(dialogSettings.Settings(1))

        Return (dialogSettings)

    End Function

    ''' <summary>
    ''' Writes into the panels only, with no device call and no scale adjustment, unlike
    ''' HandleConnect.
    ''' </summary>
    Friend Sub SetDialogSettings(ByVal dialogSettings As PulsarData)
        ChannelConfig1.SetSettings(dialogSettings.Settings(0))
        ChannelConfig2.SetSettings(dialogSettings.Settings(1))
    End Sub
#End Region

End Class
