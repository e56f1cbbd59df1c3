''' <summary>
''' Drives a Config window opened on its own port through its controls. Panel reads the values a
''' ChannelConfig holds, while DeviceConfig and DeviceTriggers read what the device received, so
''' each test can tell staged edits from programmed ones. Every test closes the main window in
''' Finally, even when an assertion fails.
''' </summary>
Public Class ConfigTests
    ''' <summary>
    ''' Reads from the panel, not the device, so these asserts check the window's own state.
    ''' </summary>
    Private Shared Function Panel(ByVal config As Config, ByVal chan As Byte) As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
        Dim settings As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
        If chan = 1 Then config.ChannelConfig1.GetSettings(settings) Else config.ChannelConfig2.GetSettings(settings)
        Return settings
    End Function

    <Fact>
    Public Sub EditCopiesWithSynchronizeAndEqualizeAndShowsMaxFreq()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 50)
            ' With Synchronize on and Equalize off, channel 1's width and trigger are copied to
            ' channel 2, but channel 2's current stays at 1.0.
            config.Synchronize.Checked = True
            config.Equalize.Checked = False
            TypeInto(config.ChannelConfig1.PWValue, "2000")
            TypeInto(config.ChannelConfig1.CurrentValue, "12.5")
            config.ChannelConfig1.Trigger2.Checked = True
            Assert.Equal(2000, Panel(config, 2).width)
            Assert.Equal(2, Panel(config, 2).trigger)
            Assert.Equal(1.0F, Panel(config, 2).current)
            Dim maxFreq As Short
            ' The expected limit comes from the same API call (port 50, channel 1, 2000, 12.5), so
            ' no number is hard-coded.
            PulsarAPI.api_calc_max_freq(50, 1, 2000, 12.5, maxFreq)
            Assert.Equal(maxFreq.ToString(), config.ChannelConfig1.MaxFreqBox.Text)

            config.Synchronize.Checked = False
            ' With the flags reversed, Equalize copies 7 A to channel 1, and channel 1 keeps 2000
            ' us instead of taking 300.
            config.Equalize.Checked = True
            TypeInto(config.ChannelConfig2.PWValue, "300")
            TypeInto(config.ChannelConfig2.CurrentValue, "7")
            Assert.Equal(7.0F, Panel(config, 1).current)
            Assert.Equal(2000, Panel(config, 1).width)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ProgramLimitsWithTheChosenProtection()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 51)
            config.ChannelConfig1.ModeRepeat.Checked = True
            config.ChannelConfig2.ModeRepeat.Checked = True
            TypeInto(config.ChannelConfig1.CurrentValue, "40")
            TypeInto(config.ChannelConfig1.PWValue, "1000")
            TypeInto(config.ChannelConfig2.CurrentValue, "2.35")
            TypeInto(config.ChannelConfig2.PWValue, "1001")
            ' 40 A at 1000 us is out of limits, so the program label turns red. It must leave red
            ' once programming succeeds.
            Assert.True(WaitFor(Function() config.ProgramLabel.BackColor = Drawing.Color.Red))

            ' AdjustCurrent keeps the width and lowers the current: channel 1 is sent as 20 A at
            ' 1000 us. Channel 2's 2.35 A at 1001 us is within limits and goes through unchanged.
            config.AdjustCurrent.Checked = True
            config.ProgramButton.PerformClick()
            Dim device = DeviceConfig(51, 1)
            Assert.Equal(1000, device.width)
            Assert.Equal(20.0F, device.current)
            Assert.Equal(1001, DeviceConfig(51, 2).width)
            Assert.Equal(2.35F, DeviceConfig(51, 2).current)
            Assert.True(WaitFor(Function() config.ProgramLabel.BackColor <> Drawing.Color.Red))
            ' After programming, the panel must hold exactly the struct the device received.
            Assert.True(Panel(config, 1) = device)

            TypeInto(config.ChannelConfig2.CurrentValue, "10")
            TypeInto(config.ChannelConfig2.PWValue, "10000")
            ' AdjustTiming keeps the current and shortens the width instead: 10 A at 10000 us
            ' becomes 4000 us.
            config.AdjustTiming.Checked = True
            config.ProgramButton.PerformClick()
            device = DeviceConfig(51, 2)
            Assert.Equal(10.0F, device.current)
            Assert.Equal(4000, device.width)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ProgramInPulsedModeShortensOnlyAPulseTooLongForTheCurrent()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 57)
            config.ChannelConfig1.ModePulsed.Checked = True
            TypeInto(config.ChannelConfig1.CurrentValue, "12")
            TypeInto(config.ChannelConfig1.PWValue, "1000")
            ' In pulsed mode only the over-long width is cut, here 1000 us at 12 A down to 28 us.
            ' Channel 2 keeps 1000 us, and neither panel shows E_PARAM.
            config.AdjustTiming.Checked = True
            config.ProgramButton.PerformClick()
            Assert.True(config.ProgramButton.Enabled)
            ' At 12 A the stand-in's head allows a duty cycle of (2/12)^2: 28 us fits the 1000 us off time.
            Dim device = DeviceConfig(57, 1)
            Assert.Equal(12.0F, device.current)
            Assert.Equal(28, device.width)
            Assert.DoesNotContain("E_PARAM", config.ChannelConfig1.LightheadData.Text)
            Assert.DoesNotContain("E_PARAM", config.ChannelConfig2.LightheadData.Text)
            Assert.Equal(1000, DeviceConfig(57, 2).width)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub EditsOutliveAModalDialog()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 58)
            ' While Query's modal dialog is open, Pump keeps messages running for a second. The
            ' typed delay must still read 7 afterwards.
            TypeInto(config.ChannelConfig1.DelayValue, "7")
            OnDialog(Function(f) TypeOf f Is Query, Sub(f)
                                                        Pump(1000)
                                                        f.Close()
                                                    End Sub)
            main.QueryMenu.PerformClick()
            Assert.Equal("7", config.ChannelConfig1.DelayValue.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RefreshReloadsThePanelsFromTheDevice()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 52)
            ' The device is changed behind the window. RefreshControls must copy it into channel
            ' 2, both the text box and the held settings.
            SetDevice(52, 2, 6.5, 1234)
            Pump(500)
            config.RefreshControls.PerformClick()
            Assert.Equal("1234", config.ChannelConfig2.PWValue.Text)
            Assert.Equal(6.5F, Panel(config, 2).current)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SetupModeProgramsHalfTheMaximumCurrent()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 53)
            ' Checking ModeSetup alone writes to the device: continuous mode, with half the API's
            ' maximum current for width 100000, rounded to two decimals. Channel 1 stays in mode
            ' 0.
            config.ChannelConfig2.ModeSetup.Checked = True
            Dim maxCurrent As Single
            PulsarAPI.api_calc_max_current(53, 2, 100000, maxCurrent)
            Dim device = DeviceConfig(53, 2)
            Assert.Equal(CByte(PulsarAPI.API_MODE_E.API_MODE_CONTINUOUS), device.mode)
            Assert.Equal(CSng(Math.Round(maxCurrent / 2, 2)), device.current)
            Assert.Equal(device.mode, Panel(config, 2).mode)
            Assert.Equal(0, DeviceConfig(53, 1).mode)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub TestTriggerFiresTheOutputsTrigger()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 54)
            config.ChannelConfig2.TestTrigger.PerformClick()
            ' Output 2's test button must fire API_TRIG_IN2, not channel 1's input.
            Assert.Equal(PulsarAPI.API_TRIG_IN2, DeviceTriggers(54))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MissingLightHeadGreysTheOutputAndItsErrorsShowThere()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 55)
            ' Once PULSAR_STUB_HEADS is set, triggering output 2 must show E_NO_HEAD, and its
            ' message before the first Chr(0), in that panel only.
            Environment.SetEnvironmentVariable("PULSAR_STUB_HEADS", "1")
            config.ChannelConfig2.TestTrigger.PerformClick()
            Assert.Contains("E_NO_HEAD", config.ChannelConfig2.LightheadData.Text)
            Assert.Contains("No light head is connected.", config.ChannelConfig2.LightheadData.Text.Split(Chr(0))(0))
            Assert.DoesNotContain("E_NO_HEAD", config.ChannelConfig1.LightheadData.Text)

            ' Channel 2 is then disabled and greyed. Programming while it is disabled must not
            ' raise E_PARAM for it, and clearing the variable must re-enable it.
            Assert.True(WaitFor(Function() Not config.ChannelConfig2.Enabled))
            Assert.Equal(Drawing.Color.DarkGray, config.ChannelConfig2.BackColor)
            Assert.True(config.ChannelConfig1.Enabled)
            config.AdjustCurrent.Checked = True
            config.ProgramButton.PerformClick()
            Assert.DoesNotContain("E_PARAM", config.ChannelConfig2.LightheadData.Text)
            Environment.SetEnvironmentVariable("PULSAR_STUB_HEADS", Nothing)
            Assert.True(WaitFor(Function() config.ChannelConfig2.Enabled))
        Finally
            ' Cleared again here so a failed assert does not leave the variable set for later
            ' tests.
            Environment.SetEnvironmentVariable("PULSAR_STUB_HEADS", Nothing)
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingStopsPollingAndDisablesTheDeviceItems()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 56)
            Dim pulsar = config.GetPulsar()
            Assert.True(main.QueryMenu.Enabled)
            ' A focus-loss event raised as the form closes must not turn the device items back on.
            AddHandler config.FormClosed, Sub() Raise(config, "OnLostFocus", EventArgs.Empty)
            config.Close()
            Assert.False(main.QueryMenu.Enabled)
            Assert.False(main.SaveMenu.Enabled)
            SetDevice(56, 1, 9.0, 900)
            Pump(700)
            Dim held As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
            pulsar.GetSettings(held, 1)
            ' The width stays at the old 1000 after the device changes to 900 and 700 ms pass, so
            ' the closed window's Pulsar no longer picks up device changes.
            Assert.Equal(1000, held.width)
        Finally
            main.Close()
        End Try
    End Sub
End Class
