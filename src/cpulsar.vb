''' <summary>
''' Drives a pulse controller through PulsarAPI while keeping a local copy of each channel's
''' configuration. Initialize runs first: it records the DLL version and clears channels 0 and 1.
''' Connect is called repeatedly; it opens the port, then alternates between reading the version
''' strings and reading the user data, and reports back to the parent through its
''' HandleConnectDelegate. The setters change only the local copy, and UpdateChannel clamps current
''' and width to limits computed by the device before writing them. The getters return the cached
''' values, and RefreshChannel reloads them from the device.
''' </summary>
Public Class CPulsar
    Private Const TKCMDSET_H8_PRODUCT_NAME As String = "Ai Pulsar 320 Controller"
    Private Const TKPULSE_NUM_CHAN As Short = 1
    Const E_SUCCESS As Short = 0

    Public Port As Byte                                          '  Port Number
    Public Name As String                                        '  Name

    Private DllVersionNumber As Short

    Private PulsarFWVersion As String = ""
    Private PulsarHWVersion As String = ""
    Private PulsarSerialNumber As String = ""

    Private UserData As UserDataStruct
    Public PulsarConnected As Boolean

    ''' <summary>
    ''' Five elements exist, but every loop here touches only indices 0 and 1. Indices are
    ''' zero-based here and become one-based (channel + 1) when passed to the API.
    ''' </summary>
    Private ChannelConfig(4) As PulsarAPI.API_CHAN_CONFIG_STRUCT_T

    ''' <summary>
    ''' Save-type arguments for api_set_channel_config and api_get_channel_config. Connect stage 1
    ''' sets them to 3 and 2 when the main supply bit is on, otherwise to 1 and 1.
    ''' </summary>
    Private ChannelConfigWriteSaveType As Byte = 1
    Private ChannelConfigReadSaveType As Byte = 1

    Private HVJumpers(4) As Boolean
    Private LVJumpers(4) As Boolean

    Public Event ConnectDone(ByVal connected As Boolean)


    Private Declare Sub Sleep Lib "kernel32.dll" (ByVal dwMilliseconds As Long)


    ''' <summary>
    ''' Returns 1 after showing a message if the API DLL cannot be found, otherwise 0. It must run
    ''' before GetConnectStatusText so that DllVersionNumber is filled in.
    ''' </summary>
    Public Function Initialize() As Short

        Try
            DllVersionNumber = PulsarAPI.api_get_dll_version()
        Catch dllException As DllNotFoundException
            MsgBox("A supporting file is missing. Application will exit. " + Chr(13) + Chr(10) + dllException.ToString, MsgBoxStyle.OkOnly Or MsgBoxStyle.Critical)
            Return 1
        End Try

        PulsarConnected = False
        'have to zero these out since garbage is in them

        For i As Short = 0 To 1
            ChannelConfig(i).current = 0.0
            ChannelConfig(i).width = 0
            ChannelConfig(i).Delay = 0
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Parent is late-bound and must expose Invoke, BeginInvoke and HandleConnectDelegate. The
    ''' Static locals keep their values between calls, so each call advances one step of the connect
    ''' sequence.
    ''' </summary>
    Public Function Connect(ByVal Parent As Object) As Boolean
        ' connect_state 0 reads the version strings and 1 reads the user data; after 1 succeeds it
        ' returns to 0, so steady polling alternates the two reads. counter counts consecutive
        ' failed reads.
        Static connect_state As Byte = 0
        Static counter As Integer = 0
        Dim errors As Short
        Dim error_text As String = ""
        Dim fw As String = ""
        Dim hw As String = ""
        Dim sn As String = ""


        ' While disconnected, every call retries api_init. Only on success is the parent notified,
        ' synchronously through Invoke.
        If (PulsarConnected = False) Then
            errors = PulsarAPI.api_init(Port, TKCMDSET_H8_PRODUCT_NAME, "")

            If errors <> E_SUCCESS Then
                ' LSet pads the empty string to 256 characters, giving the API a buffer of the
                ' size passed to it.
                error_text = LSet(error_text, 256)
                PulsarAPI.api_get_error_text(errors, error_text, 256)
                PulsarConnected = False 'not connected
            Else
                PulsarConnected = True
                Parent.Invoke(Parent.HandleConnectDelegate)
            End If
        End If

        If PulsarConnected = True Then

            Select Case connect_state
                Case 0

                    fw = LSet(fw, 256)
                    hw = LSet(hw, 256)
                    sn = LSet(sn, 256)
                    errors = PulsarAPI.api_get_pulsar_version(Port, fw, hw, sn)
                    ' errors is tested as a Boolean, so any nonzero status counts as a failed read
                    ' and leaves connect_state unchanged for a retry.
                    If errors Then
                        counter = counter + 1
                    Else
                        counter = 0
                        connect_state = connect_state + 1
                        PulsarFWVersion = AIPulsarUtil.CTrim(fw)
                        PulsarHWVersion = AIPulsarUtil.CTrim(hw)
                        PulsarSerialNumber = AIPulsarUtil.CTrim(sn)

                    End If
                Case 1
                    errors = PulsarAPI.api_get_user_data(Port, UserData.Rotary, UserData.Dip, UserData.Trigger, UserData.Connect, UserData.Supply, UserData.Expansion)
                    If errors Then
                        counter = counter + 1
                    Else
                        counter = 0
                        connect_state = 0
                        ' Example: if Supply has the API_SUPPLY_VIN_ON bit set, later writes use
                        ' save type 3 and reads use save type 2; if the bit is clear, both use 1.
                        If (UserData.Supply And PulsarAPI.API_SUPPLY_VIN_ON) <> 0 Then
                            ChannelConfigWriteSaveType = 3
                            ChannelConfigReadSaveType = 2
                        Else
                            ChannelConfigWriteSaveType = 1
                            ChannelConfigReadSaveType = 1
                        End If
                        ' The parent shows the fresh status and saves its stored data.
                        Parent.BeginInvoke(Parent.HandleConnectDelegate)
                    End If
            End Select
            ' Only a successful read resets counter. After the fourth consecutive failure, every
            ' further failing call notifies the parent synchronously.
            If counter > 3 Then
                Parent.Invoke(Parent.HandleConnectDelegate)
            End If
        End If
        ' The result reflects only whether api_init succeeded, not whether the version or
        ' user-data reads did.
        Connect = PulsarConnected
    End Function


    ''' <summary>
    ''' Asks the device for the largest width allowed at this channel's current. If that limit is
    ''' positive and below the configured width, the width is lowered and bit (1 &lt;&lt; channel)
    ''' is set in flags. Example: channel 1, width 500, limit 300 gives width 300 and flags 2. A
    ''' limit of 0, or an API error, leaves the width alone with flags 0.
    ''' </summary>
    Public Function ProtectChannelTiming(ByVal channel As Byte, ByRef flags As Byte) As Short

        flags = 0
        Dim mask As Byte = 1 << channel
        Dim error_code As Short
        Dim timing As Integer

        error_code = PulsarAPI.api_calc_max_width(Port, channel + 1, ChannelConfig(channel).current, timing) 'PW in us, I in amps

        If (error_code = E_SUCCESS) Then
            If ((timing < ChannelConfig(channel).width) And (timing > 0)) Then
                ChannelConfig(channel).width = timing
                flags = mask
            End If
        End If

        ProtectChannelTiming = error_code
    End Function
    ''' <summary>
    ''' Whole numbers pass through unchanged; anything else is lowered by 0.01. For example, 2.456
    ''' becomes 2.446, so a clamped current sits just under the reported maximum.
    ''' </summary>
    Public Function FudgeFloat(ByVal f As Single) As Single
        If (Fix(f) = f) Then
            FudgeFloat = f
        Else
            FudgeFloat = f - 0.01
        End If
    End Function

    ''' <summary>
    ''' Asks for the largest current allowed at this channel's width, lowers it with FudgeFloat, and
    ''' clamps the configured current only if that value is smaller. Example: current 3.0 and
    ''' reported maximum 2.5 give current 2.49 and flags = 1 &lt;&lt; Channel.
    ''' </summary>
    Public Function ProtectChannelCurrent(ByVal Channel As Byte, ByRef flags As Byte) As Short

        flags = 0
        Dim mask As Byte = 1 << Channel
        Dim error_code As Short
        Dim max_current As Single

        error_code = PulsarAPI.api_calc_max_current(Port, Channel + 1, ChannelConfig(Channel).width, max_current)
        If error_code = E_SUCCESS Then
            max_current = FudgeFloat(max_current)
            If max_current < ChannelConfig(Channel).current Then
                ChannelConfig(Channel).current = max_current
                flags = mask
            End If
        End If

        ProtectChannelCurrent = error_code

    End Function

    ''' <summary>
    ''' With AdjustTiming and a mode other than 4, the current is first capped with the width set to
    ''' 1 temporarily. The width is then restored and clamped to what that current allows, so
    ''' current takes priority and width yields. ProtectChannelTiming clears flags on entry, so on
    ''' this path flags shows only the width change.
    ''' </summary>
    Public Function ProtectChannel(ByVal Channel As Byte, ByVal AdjustTiming As Boolean, ByRef flags As Byte) As Short
        If (AdjustTiming And ChannelConfig(Channel).mode <> 4) Then
            Dim tmp_pw As Integer
            tmp_pw = ChannelConfig(Channel).width
            ChannelConfig(Channel).width = 1
            ProtectChannel = ProtectChannelCurrent(Channel, flags)
            ChannelConfig(Channel).width = tmp_pw
            ProtectChannel = ProtectChannelTiming(Channel, flags)
        Else
            ProtectChannel = ProtectChannelCurrent(Channel, flags)
        End If

    End Function


    ''' <summary>
    ''' Modes 1 and 4 clear the source channel's trigger, and mode 4 also sets reserved_byte to 1.
    ''' Entering mode 4 from another mode zeroes the current and forces equalize. Both channels then
    ''' get the mode and are written to the device, and the first nonzero API status is returned at
    ''' once.
    ''' </summary>
    Public Function SetModeDirect(ByVal channel As Byte, ByVal mode As Byte, ByVal equalize As Boolean) As Short

        Dim short_mode As Byte
        Dim i As Byte
        If mode = 1 Or mode = 4 Then
            ChannelConfig(channel).trigger = 0
        End If

        If mode = 4 Then
            short_mode = 4
            ChannelConfig(channel).reserved_byte = 1
        Else
            short_mode = mode
        End If

        If short_mode = 4 And ChannelConfig(channel).mode <> 4 Then
            ChannelConfig(channel).current = 0.0
            equalize = True
        End If

        For i = 0 To 1

            If equalize Then
                ' Assigning the structure copies every field of the source channel, so both
                ' channels end up identical apart from the mode set next.
                ChannelConfig(i) = ChannelConfig(channel) 'copy to all channels
            End If
            ChannelConfig(i).mode = short_mode
            SetModeDirect = PulsarAPI.api_set_channel_config(Port, i + 1, ChannelConfigWriteSaveType, ChannelConfig(i))

            If SetModeDirect <> 0 Then
                Return (SetModeDirect)
            End If

        Next
        Return (SetModeDirect)
    End Function

    ''' <summary>
    ''' Local only; UpdateChannel sends the change. equalize sets both channels to the value, synch
    ''' shifts both by the same delta, and otherwise only one channel changes. Example with synch:
    ''' currents 1.0 and 1.5, with channel 0 set to 2.0, give delta 1.0, then 2.0 and 2.5.
    ''' </summary>
    Public Sub SetCurrent(ByVal channel As Byte, ByVal new_current As Single, ByVal synch As Boolean, ByVal equalize As Boolean)
        Dim delta As Single
        Dim i As Byte
        If equalize Then
            For i = 0 To 1
                ChannelConfig(i).current = new_current
            Next
        ElseIf synch Then
            delta = new_current - ChannelConfig(channel).current

            For i = 0 To 1
                ChannelConfig(i).current = ChannelConfig(i).current + delta
            Next
        Else
            ChannelConfig(channel).current = new_current
        End If
    End Sub

    ''' <summary>
    ''' Same three cases as SetCurrent, applied to the width. Example with synch: widths 100 and
    ''' 250, with channel 1 set to 200, give delta -50, then 50 and 200. The Single delta is added
    ''' and the sum is converted back to Integer.
    ''' </summary>
    Public Sub SetPW(ByVal channel As Byte, ByVal new_pw As Integer, ByVal synch As Boolean, ByVal equalize As Boolean)
        Dim delta As Single
        Dim i As Byte
        If equalize Then
            For i = 0 To 1
                ChannelConfig(i).width = new_pw
            Next
        ElseIf synch Then
            delta = new_pw - ChannelConfig(channel).width

            For i = 0 To 1
                ChannelConfig(i).width = ChannelConfig(i).width + delta
            Next
        Else
            ChannelConfig(channel).width = new_pw
        End If
    End Sub


    ''' <summary>
    ''' There is no synch case here: either both channels get the same delay or only the given
    ''' channel changes.
    ''' </summary>
    Public Sub SetDelay(ByVal channel As Byte, ByVal new_delay As Short, ByVal equalize As Boolean)

        If equalize Then
            For i As Byte = 0 To 1
                ChannelConfig(i).Delay = new_delay
            Next
        Else
            ChannelConfig(channel).Delay = new_delay
        End If
    End Sub

    ''' <summary>
    ''' equalize copies both the trigger source and the edge value to channels 0 and 1.
    ''' </summary>
    Public Sub SetTrigger(ByVal channel As Byte, ByVal new_trig_src As Byte, ByVal new_trig_rising As Byte, ByVal equalize As Boolean)

        If equalize Then
            For i As Byte = 0 To 1
                ChannelConfig(i).trigger = new_trig_src
                ChannelConfig(i).rising = new_trig_rising
            Next
        Else
            ChannelConfig(channel).trigger = new_trig_src
            ChannelConfig(channel).rising = new_trig_rising
        End If
    End Sub

    Public Function SafeSetMode(ByVal channel As Byte, ByVal new_mode As Byte, ByVal equalize As Boolean) As Short


    End Function


    ''' <summary>
    ''' A channel of 8 or more, or force_all, protects and writes both channels; otherwise only the
    ''' given channel. Protection of every selected channel runs before any write, so a protection
    ''' error sends nothing.
    ''' </summary>
    Public Function UpdateChannel(ByVal channel As Byte, ByVal adjust_timing As Boolean, ByRef prot_flags As Byte, ByVal force_all As Boolean) As Short
        Dim i As Byte
        Dim error_code As Short
        Dim pf As Byte

        error_code = 0
        If ((channel >= 8) Or force_all) Then
            pf = 0
            For i = 0 To 1
                error_code = ProtectChannel(i, adjust_timing, prot_flags)
                If (error_code <> E_SUCCESS) Then
                    Return (error_code)
                End If
                ' ProtectChannel resets prot_flags on each call, so pf collects the bits. Example:
                ' if only channel 0 is clamped, the result is 1; if both are clamped, it is 3.
                pf = pf Or prot_flags
            Next
            prot_flags = pf
        Else
            error_code = ProtectChannel(channel, adjust_timing, prot_flags)
            If (error_code <> E_SUCCESS) Then
                Return (error_code)
            End If
        End If

        If ((channel >= 8) Or force_all) Then
            For i = 0 To 1
                error_code = PulsarAPI.api_set_channel_config(Port, i + 1, ChannelConfigWriteSaveType, ChannelConfig(i))
                If (error_code <> E_SUCCESS) Then
                    Return (error_code)
                End If

            Next
        Else
            error_code = PulsarAPI.api_set_channel_config(Port, channel + 1, ChannelConfigWriteSaveType, ChannelConfig(channel))
            If (error_code <> E_SUCCESS) Then
                Return (error_code)
            End If
        End If

        Return (error_code)
    End Function

    ''' <summary>
    ''' A channel below 4 reloads that one channel, otherwise channels 0 and 1. This replaces any
    ''' local edits not yet written by UpdateChannel.
    ''' </summary>
    Public Sub RefreshChannel(ByVal channel As Byte)
        Dim i As Byte
        Dim errors As Short
        If channel < 4 Then
            errors = PulsarAPI.api_get_channel_config(Port, channel + 1, ChannelConfigReadSaveType, ChannelConfig(channel))
        Else
            For i = 0 To 1
                errors = PulsarAPI.api_get_channel_config(Port, i + 1, ChannelConfigReadSaveType, ChannelConfig(i))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Passes the API status code back unchanged. len is a Byte, so at most 255 bytes can be
    ''' requested.
    ''' </summary>
    Public Function GetStoredData(ByRef ud As Byte, ByVal len As Byte) As Short
        GetStoredData = PulsarAPI.api_get_stored_data(Port, ud, len)
    End Function

    Public Function SaveStoredData(ByRef ud As Byte, ByVal len As Byte) As Short
        SaveStoredData = PulsarAPI.api_set_stored_data(Port, ud, len)
    End Function

    Public Function TriggerTest(ByVal trigger As Byte) As Short
        TriggerTest = PulsarAPI.api_trigger(Port, trigger)
    End Function

    ''' <summary>
    ''' The high byte of DllVersionNumber is the major number and the low byte the minor. Example:
    ''' 515 gives 2 and 3. Str adds a leading space to non-negative numbers, so the text reads "DLL
    ''' Version  2. 3". The serial number is read but not shown here.
    ''' </summary>
    Public Sub GetConnectStatusText(ByRef cst As String)
        cst = "DLL Version " + Str(DllVersionNumber \ 256) + "." + Str(DllVersionNumber And 255) + Chr(13) + Chr(10)
        If PulsarConnected = False Then
            cst = cst + "Controller Not Connected"
        Else
            cst = cst + "FW: " + PulsarFWVersion + Chr(13) + Chr(10)
            cst = cst + "HW: " + PulsarHWVersion + Chr(13) + Chr(10)
        End If
    End Sub
    ''' <summary>
    ''' On success err_str is "Ok". Otherwise it holds the code, the error name and the error text
    ''' from the API, each on its own line, and the result is True.
    ''' </summary>
    Public Function ShowError(ByVal e_code As Short, ByRef err_str As String) As Boolean
        Dim e_name As String = ""
        Dim e_text As String = ""
        e_name = LSet(e_name, 256)
        e_text = LSet(e_text, 256)
        If e_code = E_SUCCESS Then
            err_str = "Ok"
            ShowError = False
        Else
            PulsarAPI.api_get_error_name(e_code, e_name, 256)
            e_name = AIPulsarUtil.CTrim(e_name)
            PulsarAPI.api_get_error_text(e_code, e_text, 256)
            e_text = AIPulsarUtil.CTrim(e_text)
            ' The lines here are separated by Chr(10) + Chr(13), the reverse of the Chr(13) +
            ' Chr(10) used elsewhere in the class.
            err_str = "Error: " + Str(e_code) + Chr(10) + Chr(13)
            err_str = err_str + e_name
            err_str = err_str + Chr(10) + Chr(13)
            err_str = err_str + e_text
            ShowError = True
        End If
    End Function


    ''' <summary>
    ''' Shows both channels in a message box: current to three decimals, width and delay, followed
    ''' by reserved_byte and trigger.
    ''' </summary>
    Public Sub Dump()
        Dim i As Short
        Dim s As String

        If PulsarConnected Then
            s = "Connected" + Chr(13) + Chr(10)
        Else
            s = "Not Connected" + Chr(13) + Chr(10)
        End If


        For i = 0 To 1
            s = s + Format(ChannelConfig(i).current, "##0.000") + " : "
            s = s + Format(ChannelConfig(i).width, "###0") + " : "
            s = s + Format(ChannelConfig(i).Delay, "###0") + Chr(13) + Chr(10)
        Next

        s &= vbCrLf & vbCrLf
        For i = 0 To 1
            s = s + Format(ChannelConfig(i).reserved_byte, "###0") + " : "
            s = s + Format(ChannelConfig(i).trigger, "###0") + Chr(13) + Chr(10)
        Next

        MsgBox(s)
    End Sub


    ''' <summary>
    ''' This and the following getters read the cached copy. They show local edits and the last
    ''' RefreshChannel, not a fresh device read.
    ''' </summary>
    Public Function GetPulseWidth(ByVal channel As Byte) As Integer
        GetPulseWidth = ChannelConfig(channel).width
    End Function

    Public Function GetDelay(ByVal channel As Byte) As Short
        GetDelay = ChannelConfig(channel).Delay
    End Function

    Public Function GetCurrent(ByVal channel As Byte) As Single
        GetCurrent = ChannelConfig(channel).current
    End Function

    Public Function GetTriggerSource(ByVal channel As Byte) As Byte
        GetTriggerSource = ChannelConfig(channel).trigger
    End Function

    Public Function GetTriggerSourceRising(ByVal channel As Byte) As Byte
        GetTriggerSourceRising = ChannelConfig(channel).rising
    End Function

    Public Function GetMode(ByVal channel As Byte) As Byte
        GetMode = ChannelConfig(channel).mode
    End Function

    ''' <summary>
    ''' Returns the raw bitfields saved by the last successful Connect stage 1. They stay unchanged
    ''' until the next such read.
    ''' </summary>
    Public Function GetSupplyStatus() As Byte
        GetSupplyStatus = UserData.Supply
    End Function
    Public Function GetConnectStatus() As Byte
        GetConnectStatus = UserData.Connect
    End Function


    ''' <summary>
    ''' Uses the same API_SUPPLY_VIN_ON bit test that Connect uses to choose the save types.
    ''' </summary>
    Public Function IsMainPowerOn() As Boolean
        Dim tmp As Byte
        tmp = UserData.Supply And PulsarAPI.API_SUPPLY_VIN_ON
        If (tmp <> 0) Then
            IsMainPowerOn = True
        Else
            IsMainPowerOn = False
        End If
    End Function


    ''' <summary>
    ''' Returns True when the API_CONN_LH_DETECT bit is set in the connect status from the last
    ''' user-data read.
    ''' </summary>
    Public Function IsLHConnected() As Boolean
        Dim tmp As Byte
        tmp = UserData.Connect And PulsarAPI.API_CONN_LH_DETECT
        If (tmp <> 0) Then
            IsLHConnected = True
        Else
            IsLHConnected = False
        End If
    End Function
End Class
