''' <summary>
''' Checks the MDI main window: how the application builds it, USB connect, save and open of
''' settings files, the Settings dialog and the single-panel item. Dialog handlers are registered
''' with OnDialog, ChoosePort or CloseMessageBox before the click that opens the dialog, because
''' ShowDialog does not return until the handler closes it. The returned counters are read
''' afterwards to check how many dialogs or boxes appeared.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub StartsAsMyApplicationStartsIt()
        Dim app As New Pulsar_V00_02.My.MyApplication()
        ' OnCreateMainForm and MainForm are non-public members of the My application class, so
        ' reflection builds the form the same way startup does.
        app.GetType().GetMethod("OnCreateMainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app, Nothing)
        Dim main As Pulsar320AppMain = CType(app.GetType().GetProperty("MainForm", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(app), Pulsar320AppMain)
        main.Show()
        Try
            Assert.True(main.IsMdiContainer)
            ' Three top menus. The device items stay disabled until a Config window connects,
            ' while USB is available from the start.
            Assert.Equal(3, main.Menu.MenuItems.Count)
            Assert.False(main.QueryMenu.Enabled)
            Assert.False(main.SaveMenu.Enabled)
            Assert.True(main.USBMenu.Enabled)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub UsbConnectOpensAConnectedConfigWindow()
        SetDevice(1, 2, 3.5, 2500)
        Dim main = StartMain()
        Try
            Dim dialogs = ChoosePort(1)
            main.USBMenu.PerformClick()
            ' Exactly one port dialog must have been answered, leaving a single Config child.
            Assert.Equal(1, dialogs())
            Dim config = CType(main.MdiChildren.Single(), Config)
            ' The items enable only after the device connects, so the test waits for them and then
            ' pumps. The panels must then show channel 2's 2500 us and 3.5 A and channel 1's 1000
            ' us.
            Assert.True(WaitFor(Function() main.QueryMenu.Enabled AndAlso main.SettingsMenu.Enabled))
            Pump(300)
            Assert.Equal("2500", config.ChannelConfig2.PWValue.Text)
            Assert.Equal(3.5, CSng(config.ChannelConfig2.CurrentValue.Text))
            Assert.Equal("1000", config.ChannelConfig1.PWValue.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SaveThenOpenBringsPanelValuesBack()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 30)
            Dim saved As PulsarAPI.API_CHAN_CONFIG_STRUCT_T = DeviceConfig(30, 1)
            saved.current = 4.25
            saved.width = 700
            saved.Delay = 30
            ' The panel is changed without touching the device. Overwriting it with channel 2's
            ' values and then opening the file must restore the saved struct and the 700 text.
            config.ChannelConfig1.SetSettings(saved)
            Dim file = IO.Path.GetTempFileName()
            main.SaveSettingsFile(config, file)
            config.ChannelConfig1.SetSettings(DeviceConfig(30, 2))
            main.OpenSettingsFile(config, file)
            Dim back As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
            config.ChannelConfig1.GetSettings(back)
            Assert.True(back = saved)
            Assert.Equal("700", config.ChannelConfig1.PWValue.Text)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SettingsReadsAndWritesTheDevice()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 31)
            Dim slew() As Byte = {2, 1}, diff() As Byte = {1, 0}
            ' The device starts with slews 2 and 1, trigger 1 differential, trigger 2 not, and the
            ' 48 V limit on, so the dialog must read "21TrueFalseTrue".
            PulsarAPI.api_set_configuration(31, slew(0), diff(0), 1, 0)
            Dim seen As String = ""
            Dim refusals As Func(Of Integer) = Nothing, boxes As Func(Of Integer) = Nothing
            OnDialog(Function(f) TypeOf f Is Settings,
                     Sub(f)
                         Dim dialog = CType(f, Settings)
                         seen = dialog.SlewChan1.SelectedIndex & dialog.SlewChan2.SelectedIndex & dialog.DiffTrig1Check.Checked & dialog.DiffTrig2Check.Checked & dialog.Limit48VCheck.Checked
                         ' refusals catches the one box from the first OK, which has no valid
                         ' slew. boxes catches the one box from the second OK, after which slew 3
                         ' and both cleared checks are on the device.
                         refusals = CloseMessageBox()
                         ' Text typed in the box that is no item clears the selection.
                         dialog.SlewChan2.SelectedIndex = -1
                         dialog.SlewChan2.Text = "Fast"
                         dialog.OK_Button.PerformClick()
                         boxes = CloseMessageBox()
                         dialog.SlewChan2.SelectedIndex = 3
                         dialog.DiffTrig1Check.Checked = False
                         dialog.Limit48VCheck.Checked = False
                         dialog.OK_Button.PerformClick()
                         dialog.Close()
                     End Sub)
            main.SettingsMenu.PerformClick()
            Assert.Equal("21TrueFalseTrue", seen)
            Assert.Equal(1, refusals())
            Assert.Equal(1, boxes())
            Dim limit48v, disableProt As Byte
            PulsarAPI.api_get_configuration(31, slew(0), diff(0), limit48v, disableProt)
            Assert.Equal(New Byte() {2, 3}, slew)
            Assert.Equal(New Byte() {0, 0}, diff)
            Assert.Equal(0, limit48v)
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SinglePanelItemOpensAConfigurationWindow()
        Dim main = StartMain()
        Try
            Dim panel = OpenPanel(main, 2)
            ' The panel must be the only MDI child and report the port it was opened on.
            Assert.Same(panel, main.MdiChildren.Single())
            Assert.Equal(2, panel.GetPort())
        Finally
            main.Close()
        End Try
    End Sub
End Class
