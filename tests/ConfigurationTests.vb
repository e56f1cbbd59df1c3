''' <summary>
''' Drives the single-panel Configuration window that OpenPanel opens on a port. The tests cover
''' status labels after connect, staged edits sent by Button_PROGRAM with either protection, mode
''' buttons that write at once, stored choices restored on the next connect, and the test trigger.
''' Text edits are committed by raising OnLeave after setting Text, as when focus leaves a box.
''' Device values are read with DeviceConfig to show what was actually sent.
''' </summary>
Public Class ConfigurationTests
    <Fact>
    Public Sub ConnectsAndShowsTheDeviceStatus()
        Dim main = StartMain()
        Try
            Dim panel = OpenPanel(main, 0)
            Assert.Equal("OK", panel.Label_USB_CONNECTION.Text)
            Assert.Equal("On", panel.Label_MAIN_POWER.Text)
            Assert.Equal("OK", panel.Label_LH_CONNECTED.Text)
            Assert.True(panel.LHConnectedGreen.Visible)
            Assert.Contains("FW: FW 2.05", panel.Label_STATUS.Text)
            Assert.Contains("HW: HW C", panel.Label_STATUS.Text)
            Assert.Contains("DLL Version  1. 2", panel.Label_STATUS.Text)
            Assert.True(main.QueryMenu.Enabled)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ProgramSendsStagedEditsWithProtectionOrShowsTheError()
        SetDevice(3, 1, 1.0, 1000)
        SetDevice(3, 2, 1.0, 1000)
        Dim main = StartMain()
        Try
            Dim panel = OpenPanel(main, 3)
            panel.CheckBox_SYNCHRONIZE.Checked = False
            panel.TextBox_PW_0.Text = "2500"
            Raise(panel.TextBox_PW_0, "OnLeave", EventArgs.Empty)
            panel.TextBox_CURRENT_0.Text = "400"
            Raise(panel.TextBox_CURRENT_0, "OnLeave", EventArgs.Empty)
            ' The label turns red while the device still has 1000 us: edits stay staged until
            ' Button_PROGRAM.
            Assert.Equal(Drawing.Color.Red.ToArgb(), panel.Label_PROGRAM_BG.BackColor.ToArgb())
            Assert.Equal(1000, DeviceConfig(3, 1).width)

            ' ADJUST_CURRENT keeps 2500 us and lowers 400 A to between 12.6 and 12.65 A. With
            ' Synchronize off, channel 2 keeps 1.0 A.
            panel.RadioButton_ADJUST_CURRENT.Checked = True
            panel.Button_PROGRAM.PerformClick()
            Assert.Contains("Settings Transferred.", panel.Label_ERROR_STATUS.Text)
            Assert.Contains("Protection Applied", panel.Label_ERROR_STATUS.Text)
            Assert.NotEqual(Drawing.Color.Red.ToArgb(), panel.Label_PROGRAM_BG.BackColor.ToArgb())
            Dim device = DeviceConfig(3, 1)
            Assert.Equal(2500, device.width)
            Assert.InRange(device.current, 12.6F, 12.65F)
            Assert.Equal(1.0F, DeviceConfig(3, 2).current)

            panel.TextBox_CURRENT_0.Text = "10"
            Raise(panel.TextBox_CURRENT_0, "OnLeave", EventArgs.Empty)
            panel.TextBox_PW_0.Text = "50000"
            Raise(panel.TextBox_PW_0, "OnLeave", EventArgs.Empty)
            ' ADJUST_TIMING shortens 50000 us at 10 A to 4000 us instead.
            panel.RadioButton_ADJUST_TIMING.Checked = True
            panel.Button_PROGRAM.PerformClick()
            Assert.Contains("Protection Applied", panel.Label_ERROR_STATUS.Text)
            Assert.Equal(4000, DeviceConfig(3, 1).width)

            panel.RadioButton_ADJUST_CURRENT.Checked = True
            panel.TextBox_PW_0.Text = "200000"
            Raise(panel.TextBox_PW_0, "OnLeave", EventArgs.Empty)
            ' 200000 us is refused outright. E_PARAM and its text appear, and the device keeps
            ' 4000 us.
            panel.Button_PROGRAM.PerformClick()
            Assert.Contains("E_PARAM", panel.Label_ERROR_STATUS.Text)
            Assert.Contains("A value is out of range.", panel.Label_ERROR_STATUS.Text)
            Assert.Equal(4000, DeviceConfig(3, 1).width)

            panel.TextBox_PW_0.Text = "-5"
            Raise(panel.TextBox_PW_0, "OnLeave", EventArgs.Empty)
            ' Negative entries stay as typed, while a delay of 40000 is clamped to 32767, the
            ' largest Short.
            Assert.Equal("-5", panel.TextBox_PW_0.Text)
            panel.TextBox_DELAY_0.Text = "-5"
            Raise(panel.TextBox_DELAY_0, "OnLeave", EventArgs.Empty)
            Assert.Equal("-5", panel.TextBox_DELAY_0.Text)
            panel.TextBox_DELAY_0.Text = "40000"
            Raise(panel.TextBox_DELAY_0, "OnLeave", EventArgs.Empty)
            Assert.Equal("32767", panel.TextBox_DELAY_0.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ModeButtonsSetTheModeAtOnce()
        Dim main = StartMain()
        Try
            Dim panel = OpenPanel(main, 0)
            ' Each mode button writes both channels at once, without Program: test mode gives mode
            ' 3 and pulsed gives 0.
            panel.RadioButton_MODE_TEST.PerformClick()
            Assert.Contains("Mode set.", panel.Label_ERROR_STATUS.Text)
            Assert.Equal(3, DeviceConfig(0, 1).mode)
            Assert.Equal(3, DeviceConfig(0, 2).mode)
            panel.RadioButton_MODE_PULSED.PerformClick()
            Assert.Equal(0, DeviceConfig(0, 1).mode)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ChannelAndScaleChoicesComeBackOnTheNextConnect()
        SetDevice(1, 2, 4.5, 2000)
        Dim main = StartMain()
        Try
            Dim panel = OpenPanel(main, 1)
            ' OnClick toggles, so Synchronize goes off and Equalize on. Each WaitFor re-reads the
            ' 16 stored bytes until they show the new choices.
            Raise(panel.CheckBox_SYNCHRONIZE, "OnClick", EventArgs.Empty)
            Raise(panel.CheckBox_EQUALIZE, "OnClick", EventArgs.Empty)
            Dim stored(15) As Byte
            Assert.True(WaitFor(Function() PulsarAPI.api_get_stored_data(1, stored(0), 16) = 0 AndAlso (stored(1) And 12) = 8))
            panel.RadioButton_SELECT_CHANNEL_1.PerformClick()
            panel.DomainUpDown_PW_SCALE_0.SelectedIndex = 3
            panel.DomainUpDown_CURRENT_SCALE_0.SelectedIndex = 2
            Assert.True(WaitFor(Function() PulsarAPI.api_get_stored_data(1, stored(0), 16) = 0 AndAlso stored(0) = 3 AndAlso stored(4) = &H33))
            panel.Close()

            ' A new panel on the same port must restore the channel, flags and scales from stored
            ' data, along with the device's 4.50 A and 2000 us.
            panel = OpenPanel(main, 1)
            Assert.True(panel.RadioButton_SELECT_CHANNEL_1.Checked)
            Assert.False(panel.CheckBox_SYNCHRONIZE.Checked)
            Assert.True(panel.CheckBox_EQUALIZE.Checked)
            Assert.Equal("4.50", panel.TextBox_CURRENT_0.Text)
            Assert.Equal("2000", panel.TextBox_PW_0.Text)
            Assert.Equal(3, panel.DomainUpDown_PW_SCALE_0.SelectedIndex)
            Assert.Equal(2, panel.DomainUpDown_CURRENT_SCALE_0.SelectedIndex)
            Assert.Equal(" 10000", panel.Label_PW_LIMIT_0.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TestTriggerFiresTheSelectedChannel()
        Dim main = StartMain()
        Try
            Dim panel = OpenPanel(main, 2)
            panel.RadioButton_SELECT_CHANNEL_0.PerformClick()
            ' With channel 0 selected, the test button fires API_TRIG_IN1.
            panel.Button_TRIGGER_TEST.PerformClick()
            Assert.Equal(PulsarAPI.API_TRIG_IN1, DeviceTriggers(2))
        Finally
            main.Close()
        End Try
    End Sub
End Class
