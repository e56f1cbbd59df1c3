<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the windows the way a user does: the test thread pumps their messages.
''' </summary>
Module Ui
    ''' <summary>Processes window messages until done() holds; False after timeoutMs.</summary>
    Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal timeoutMs As Integer = 10000) As Boolean
        Dim watch = Diagnostics.Stopwatch.StartNew()
        While Not done()
            If watch.ElapsedMilliseconds > timeoutMs Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return True
    End Function

    ''' <summary>Lets the windows run for ms milliseconds.</summary>
    Sub Pump(ByVal ms As Integer)
        WaitFor(Function() False, ms)
    End Sub

    ''' <summary>
    ''' Runs act on the next modal window that match accepts, once it is open; returns a counter of
    ''' the windows acted on.
    ''' </summary>
    Function OnDialog(ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form)) As Func(Of Integer)
        Dim count As Integer
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal AndAlso f.Visible AndAlso match(f) Then
                                           timer.Stop()
                                           count += 1
                                           act(f)
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Return Function() count
    End Function

    ''' <summary>Closes the next message box; the counter tells whether one showed.</summary>
    Function CloseMessageBox() As Func(Of Integer)
        Return OnDialog(Function(f) f.GetType().Name.Contains("MessageBox"), Sub(f) f.Close())
    End Function

    ''' <summary>Types text into box as a user does: the keys, then leaving the box.</summary>
    Sub TypeInto(ByVal box As TextBox, ByVal text As String)
        box.Text = text
        Raise(box, "OnKeyUp", New KeyEventArgs(Keys.Enter))
        Raise(box, "OnLostFocus", EventArgs.Empty)
    End Sub

    Sub Raise(ByVal target As Control, ByVal method As String, ByVal args As EventArgs)
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, {args})
    End Sub

    ''' <summary>The main window as My.Application starts it.</summary>
    Function StartMain() As Pulsar320AppMain
        Dim main As Pulsar320AppMain = New Pulsar320AppMain()
        main.Show()
        Return main
    End Function

    ''' <summary>Sets a channel on the stand-in's device at port, opening it as the program would.</summary>
    Sub SetDevice(ByVal port As Byte, ByVal chan As Byte, ByVal current As Single, ByVal width As Integer, Optional ByVal mode As Byte = 0)
        If port < 4 Then PulsarAPI.api_init(port, "", "") Else PulsarAPI.api_connect(port, "", "127.0.0." & port)
        Dim c As PulsarAPI.API_CHAN_CONFIG_STRUCT_T = DeviceConfig(port, chan)
        c.current = current
        c.width = width
        c.mode = mode
        Assert.Equal(0S, PulsarAPI.api_set_channel_config(port, chan, 3, c))
    End Sub

    Function DeviceConfig(ByVal port As Byte, ByVal chan As Byte, Optional ByVal type As Byte = 2) As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
        Dim c As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
        Assert.Equal(0S, PulsarAPI.api_get_channel_config(port, chan, type, c))
        Return c
    End Function

    ''' <summary>The device's IP address, subnet and gateway, as the driver reports them.</summary>
    Function DeviceAddress(ByVal port As Byte) As String
        Dim ip = LSet("", 20), subnet = LSet("", 20), gateway = LSet("", 20), mac = LSet("", 20)
        Assert.Equal(0S, PulsarAPI.api_get_pulsar_ipaddr(port, ip, subnet, gateway, mac))
        Return String.Join("|", AIPulsarUtil.CTrim(ip), AIPulsarUtil.CTrim(subnet), AIPulsarUtil.CTrim(gateway))
    End Function

    ''' <summary>The trigger bits of the device's user data: the channels fired so far.</summary>
    Function DeviceTriggers(ByVal port As Byte) As Byte
        Dim rotary As Short, dip, trigger, connect, supply, expansion As Byte
        Assert.Equal(0S, PulsarAPI.api_get_user_data(port, rotary, dip, trigger, connect, supply, expansion))
        Return trigger
    End Function

    ''' <summary>Opens a Config window on port through launchConfig and waits until it is connected.</summary>
    Function OpenConfig(ByVal main As Pulsar320AppMain, ByVal port As Byte) As Config
        main.launchConfig(port, If(port < 4, "USB " & port, "127.0.0." & port))
        Dim config As Config = CType(main.MdiChildren(main.MdiChildren.Length - 1), Config)
        Assert.True(WaitFor(Function() config.GetPulsar().PulsarConnected AndAlso config.ChannelConfig1.Enabled))
        Pump(500)
        Return config
    End Function

    ''' <summary>Answers the next port dialog as a user does: picks port and clicks Connect.</summary>
    Function ChoosePort(ByVal port As Integer) As Func(Of Integer)
        Return OnDialog(Function(f) TypeOf f Is USBConnect,
                        Sub(f)
                            CType(f, USBConnect).PortSelectList.SelectedIndex = port
                            CType(f, USBConnect).ConnectButton.PerformClick()
                        End Sub)
    End Function

    ''' <summary>Opens the single-panel window on a USB port from the main window's menu.</summary>
    Function OpenPanel(ByVal main As Pulsar320AppMain, ByVal port As Integer) As Configuration
        ChoosePort(port)
        main.SinglePanelMenu.PerformClick()
        Dim panel = CType(main.MdiChildren.Last(), Configuration)
        Assert.True(WaitFor(Function() panel.GroupBox_PULSE_PARAMETERS.Enabled))
        Pump(1200)
        Return panel
    End Function
End Module
