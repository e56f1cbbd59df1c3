Public Class CPulsar2
    Public Event evError(ByVal p_chan As Byte, ByVal p_ecode As Short, ByVal p_errName As String, ByVal p_errDesc As String)
    '-----------------------------------------------------------------------
    '						Module private data
    '-----------------------------------------------------------------------
    ' Private Constants
    Private Const POLL_INTERVAL As Integer = 70
    Private Const TKCMDSET_H8_PRODUCT_NAME As String = "Ai Pulsar 320 Controller"
    ' Error codes
    Private Const E_SUCCESS As Short = 0
    Private Const NUM_CHANNELS As Byte = 2
    Private Const HV_SUPPLY_CURR As Single = 0.5

    Private PulsarSettings As New PulsarData
    Private UserData As UserDataStruct

    Dim myParent As Config

    ' syncronization events
    Private EvMainReq As Threading.ManualResetEvent 'The main thread has requested a reply from the worker thread 
    Private EvThreadRel As Threading.ManualResetEvent 'The worker thread has notified the main thread of it's status(busy)

    Private PollThread As System.Threading.Thread
    '	Pulsar variables
    Public PulsarConnected As Boolean

    Private Port As Byte
    ''' <summary>
    ''' Stays unset for USB addresses, which sends PollData down the serial-number path instead of
    ''' the network connect.
    ''' </summary>
    Private Address As String
    Private PulsarFWVersion As String = ""
    Private PulsarHWVersion As String = ""
    Private PulsarSerialNumber As String = ""
    Private PulsarIPAddr As String = ""
    Private PulsarSubnet As String = ""
    Private PulsarGateway As String = ""
    Private PulsarMAC As String = ""

    '-----------------------------------------------------------------------
    '                      Module private (used to be protected) data
    '-----------------------------------------------------------------------
    Private byPollChan As Byte = 1
    ''' <summary>
    ''' Initialize the Pulsar controller
    ''' </summary>
    Public Function Initialize(ByVal p_Parent As Config, _
                               ByVal p_Port As Integer, _
                               ByVal p_Address As String) As Boolean

        myParent = p_Parent
        ' Startup function
        EvMainReq = New Threading.ManualResetEvent(False)
        EvThreadRel = New Threading.ManualResetEvent(False)

        'initialize the Pulsar
        PollThread = New Threading.Thread(AddressOf PulsarPollThread)
        ' A background thread does not keep the process alive when the forms close.
        PollThread.IsBackground = True
        Port = CByte(p_Port)
        If p_Address.StartsWith("USB") Then
            p_Address = ""
        Else
            Address = p_Address
        End If
        PollThread.Start()
        Return True
    End Function
    ''' <summary>
    ''' Runs for the life of the process. EvThreadRel is set for the whole of a poll pass and
    ''' cleared before the sleep, so SetBusy(True) can wait out a pass that is in progress.
    ''' </summary>
    Private Sub PulsarPollThread()

        While True
            EvThreadRel.Set()
            ' A zero timeout only tests the flag. While the main thread holds EvMainReq, passes
            ' skip all device traffic but keep the handshake going.
            If EvMainReq.WaitOne(0, False) Then
            Else
                PollData()
            End If
            EvThreadRel.Reset()
            Threading.Thread.Sleep(POLL_INTERVAL)
        End While
    End Sub
    ''' <summary>
    ''' for each pluser connected poll controller
    ''' </summary>
    ''' <remarks></remarks>
    Public Function PollData() As Boolean
        Dim lRetVal As Short
        Dim calc_current As Single
        Dim sig_model As Byte
        Dim sig1_id As Byte
        Dim rgch_ErrorText As String = ""
        Dim rgch_SerialNumStr As String = ""
        Dim rgch_Version1 As String = ""
        Dim rgch_Version2 As String = ""

        ' Static locals keep their values between calls on this instance. retries counts
        ' consecutive failed device calls in both the connect stages and the polling states.
        Static byPollState As Byte = 0
        Static retries As Byte = 0
        Dim rgch_Sig2PN As String = ""
        Dim rgch_Sig2SN As String = ""

        'verify connection
        If PulsarConnected = False Then
            ' Each stage below runs only while fewer than 4 failures have built up. One exhausted
            ' stage skips every later stage, and the device is not marked connected.
            retries = 0

            'Pulsar opened but not yet initialized; try to connect again.
            If Address <> "" Then
                ' A non-empty Address connects over the network. Otherwise the device is opened
                ' over USB by serial number, which is still empty before the first successful
                ' version read.
                lRetVal = PulsarAPI.api_connect(Port, TKCMDSET_H8_PRODUCT_NAME, Address)
            Else
                lRetVal = PulsarAPI.api_init(Port, TKCMDSET_H8_PRODUCT_NAME, PulsarSerialNumber)
            End If


            If Not (lRetVal = E_SUCCESS) Then
                rgch_ErrorText = LSet(rgch_ErrorText, 256)
                PulsarAPI.api_get_error_text(lRetVal, rgch_ErrorText, 256)
            End If

            While retries < 4
                ' Each buffer is padded to 256 characters before every attempt, and the results
                ' are trimmed after a success.
                rgch_Version1 = LSet(rgch_Version1, 256)
                rgch_Version2 = LSet(rgch_Version2, 256)
                rgch_SerialNumStr = LSet(rgch_SerialNumStr, 256)
                lRetVal = PulsarAPI.api_get_pulsar_version(Port, _
                                                                    rgch_Version1, _
                                                                    rgch_Version2, _
                                                                    rgch_SerialNumStr)

                If Not (lRetVal = E_SUCCESS) Then
                    retries += 1
                Else
                    retries = 0
                    PulsarFWVersion = CTrim(rgch_Version1)
                    PulsarHWVersion = CTrim(rgch_Version2)
                    PulsarSerialNumber = CTrim(rgch_SerialNumStr)
                    Exit While
                End If
            End While

            While retries < 4
                rgch_Version1 = LSet(rgch_Version1, 256)
                rgch_Version2 = LSet(rgch_Version2, 256)
                rgch_SerialNumStr = LSet(rgch_SerialNumStr, 256)
                lRetVal = PulsarAPI.api_get_pulsar_version(Port, _
                                                                    rgch_Version1, _
                                                                    rgch_Version2, _
                                                                    rgch_SerialNumStr)

                If Not (lRetVal = E_SUCCESS) Then
                    retries += 1
                Else
                    retries = 0
                    PulsarFWVersion = CTrim(rgch_Version1)
                    PulsarHWVersion = CTrim(rgch_Version2)
                    PulsarSerialNumber = CTrim(rgch_SerialNumStr)
                    Exit While
                End If
            End While

            While retries < 4
                lRetVal = PulsarAPI.api_get_user_data(Port, UserData.Rotary, _
                                UserData.Dip, UserData.Trigger, UserData.Connect, _
                                UserData.Supply, UserData.Expansion)

                If Not (lRetVal = E_SUCCESS) Then
                    retries += 1
                Else
                    retries = 0
                    If (UserData.Supply And PulsarAPI.API_SUPPLY_VIN_ON) = 0 Then
                        PulsarSettings.Settings(0).current = 0
                        PulsarSettings.Settings(1).current = 0
                    End If
                    Exit While


                End If
            End While

            'Set current to zero as a required action in case of error.
            'This will inhibit the extra luminaire status flashing.
            'Note: If the HV power supply is not powered, the 'lhead_current'
            'field will be zero.

            While retries < 4
                ' Both channels must be read in the same attempt. A failure on channel 2 counts as
                ' one failure and starts again from channel 1.
                lRetVal = PulsarAPI.api_get_channel_config(Port, 1, PulsarAPI.API_CHAN_CONFIG_ACTIVE, PulsarSettings.Settings(0))

                If lRetVal <> E_SUCCESS Then
                    retries += 1
                Else
                    lRetVal = PulsarAPI.api_get_channel_config(Port, 2, PulsarAPI.API_CHAN_CONFIG_ACTIVE, PulsarSettings.Settings(1))

                    If lRetVal <> E_SUCCESS Then
                        retries += 1
                    Else
                        retries = 0
                        Exit While
                    End If
                End If
            End While
            While retries < 4
                PulsarIPAddr = LSet(PulsarIPAddr, 20)
                PulsarSubnet = LSet(PulsarSubnet, 20)
                PulsarGateway = LSet(PulsarGateway, 20)
                PulsarMAC = LSet(PulsarMAC, 20)

                lRetVal = PulsarAPI.api_get_pulsar_ipaddr(Port, PulsarIPAddr, PulsarSubnet, _
                                                                   PulsarGateway, PulsarMAC)

                ' This is a single attempt whose return code is not counted, so a failed IP read
                ' does not stop the connect.
                Exit While
            End While

            If retries < 4 Then
                PulsarConnected = True
                ' Queued with BeginInvoke so the poll thread does not wait for the form to handle
                ' it.
                myParent.BeginInvoke(myParent.HandleConnectDelegate)
            End If
        End If

        If PulsarConnected Then
            ' One call does one step. States 0 and 1 each walk channel 1 and then 2, and state 2
            ' is a single call, so a full cycle takes 5 calls, each followed by at least a 70 ms
            ' sleep.
            Select Case byPollState
                Case 0 'poll user data and config for each channel
                    ' byPollChan is 1-based for the device and 0-based for the Settings array.
                    lRetVal = PulsarAPI.api_get_channel_config(Port, byPollChan, PulsarAPI.API_CHAN_CONFIG_DEFAULT, PulsarSettings.Settings(byPollChan - 1))

                    If lRetVal <> E_SUCCESS Then
                        retries += 1
                    Else
                        'Go to another entry(retval)
                        retries = 0
                        byPollChan += 1
                        If byPollChan > NUM_CHANNELS Then
                            byPollChan = 1
                            byPollState += 1
                            myParent.BeginInvoke(myParent.CheckSettingsDelegate)
                        End If

                        'Set current to zero as a required action in case of error.
                        'This will inhibit the extra luminaire status flashing.
                        'Note: If the HV power supply is not powered, the 'lhead_current'
                        'field will be zero.
                        If (UserData.Supply And PulsarAPI.API_SUPPLY_VIN_ON) = 0 Then
                            PulsarSettings.Settings(0).current = 0
                            PulsarSettings.Settings(1).current = 0
                        End If
                    End If
                Case 1 'poll current

                    ' A probe at width 200. A maximum current of 0 is taken to mean no light head
                    ' is connected on that channel.
                    lRetVal = PulsarAPI.api_calc_max_current(Port, byPollChan, 200, calc_current)
                    'different mode than PulsarAPI.E_SUCCESS
                    If Not (lRetVal = E_SUCCESS) Then
                        retries += 1
                    Else
                        'not connected or open
                        If calc_current = 0 Then
                            PulsarSettings.Lighthead(byPollChan - 1).connected = False
                        Else
                            PulsarSettings.Lighthead(byPollChan - 1).connected = True
                        End If


                        retries = 0
                        'Go to next channel(retval)
                        'if the state is ready loop to first channel otherwise maybe poll or send data
                        byPollChan += 1
                        If byPollChan > NUM_CHANNELS Then
                            byPollChan = 1

                            byPollState += 1
                        End If

                        'Set current to zero as a required action in case of error.
                        'This will inhibit the extra luminaire status flashing.
                        'Note: If the HV power supply is not powered, the 'lhead_current'
                        'field will be zero.
                        If (UserData.Supply And PulsarAPI.API_SUPPLY_VIN_ON) = 0 Then
                            PulsarSettings.Settings(0).current = 0
                            PulsarSettings.Settings(1).current = 0
                        End If
                    End If
                Case 2 'poll update settings
                    rgch_Sig2PN = LSet(rgch_Sig2PN, 256)
                    rgch_Sig2SN = LSet(rgch_Sig2SN, 256)

                    lRetVal = PulsarAPI.api_get_light_data(Port, sig_model, sig1_id, rgch_Sig2PN, rgch_Sig2SN)
                    byPollState = 0
                Case Else

            End Select
        End If

        ' After 4 consecutive failures the device is marked disconnected and both light heads are
        ' cleared. The next call goes through the full connect sequence again.
        If retries > 3 Then

            PulsarAPI.api_get_error_text(lRetVal, rgch_ErrorText, CShort(rgch_ErrorText.Length))

            PulsarConnected = False
            PulsarSettings.Lighthead(0).connected = False
            PulsarSettings.Lighthead(1).connected = False
            myParent.BeginInvoke(myParent.CheckSettingsDelegate)
        End If



    End Function
    Public Sub SetBusy(ByVal bState As Boolean)
        If bState Then
            EvMainReq.Set()
            ' Spins until the poll thread leaves its current pass. Every SetBusy(True) must be
            ' followed by SetBusy(False), or polling stays stopped for good.
            While EvThreadRel.WaitOne(1, False) = True
            End While
        Else
            EvMainReq.Reset()
        End If
    End Sub
    Public Sub saveSettings()
        Dim binary As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        binary = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

        Dim file As System.IO.FileStream
        file = System.IO.File.Create("Demo.bin")

        ' BinaryFormatter needs PulsarData to be serializable. Demo.bin is created in the current
        ' directory and replaced on each save.
        binary.Serialize(file, PulsarSettings)
        file.Close()
    End Sub
    Public Sub loadSettings()
        Dim binary As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        binary = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()

        Dim file As System.IO.FileStream
        file = System.IO.File.Open("Demo.bin", IO.FileMode.Open)
        PulsarSettings = CType(binary.Deserialize(file), PulsarData)
        file.Close()
    End Sub
    Public Sub ProgramDevice(ByVal settings As PulsarAPI.API_CHAN_CONFIG_STRUCT_T, _
                             ByVal p_chan As Byte, _
                             ByVal p_changeCurrent As Boolean)

        Dim calc_current, interval_width As Single
        Dim calc_width, retCode As Integer
        Dim maxFreq As Integer
        Dim interval_current As Single
        SetBusy(True)
        If p_changeCurrent Then

            ' max current changed check max width parameters
            retCode = PulsarAPI.api_calc_max_current(Port, p_chan, settings.width, calc_current)

            ' make sure output and current setting is in bounds
            settings.current = CSng(Math.Min(Math.Max(0D, Math.Round(CDec(calc_current) - 0.005D, 2, MidpointRounding.AwayFromZero)), settings.current))
        Else

            retCode = PulsarAPI.api_calc_max_width(Port, p_chan, settings.current, calc_width)

            ' make sure output and width settings are in bounds
            settings.width = Math.Min(calc_width, settings.width)

        End If

        If settings.mode = PulsarAPI.PULSAR_MODE_STRUCT_T.PULSE_MODE Then

            retCode = PulsarAPI.api_calc_max_freq(Port, p_chan, settings.width, settings.current, maxFreq)

            If p_changeCurrent Then

                ' max current changed check max width parameters
                interval_current = settings.current / 2.0F

                settings.current = settings.current / 2.0F

                ' Bisection on current. The step starts at half the current and halves on each
                ' pass, and the loop stops once the step is 0.005 or less.
                While interval_current > 0.005 And settings.current > 0
                    retCode = PulsarAPI.api_calc_max_freq(Port, p_chan, settings.width, settings.current, maxFreq)
                    interval_current = interval_current / 2.0F

                    ' Pulse width plus off time must be less then period
                    If (settings.offtime + settings.width) < ((1.0R / maxFreq) * 1000000.0R) Then
                        settings.current = settings.current - interval_current
                    Else
                        settings.current = settings.current + interval_current
                    End If
                End While

            Else

                ' Bisection on width below the limited width, as for the current above: it starts at
                ' half the width with a step that halves before each pass.
                interval_width = CSng(settings.width / 2.0D)
                settings.width = CInt(settings.width / 2)

                While interval_width > 0.5
                    retCode = PulsarAPI.api_calc_max_freq(Port, p_chan, settings.width, settings.current, maxFreq)
                    interval_width = interval_width / 2

                    ' Pulse width plus off time under the period of the max frequency: the width
                    ' comes down.
                    If (settings.offtime + settings.width) < ((1.0R / maxFreq) * 1000000.0R) Then
                        settings.width = CInt(settings.width - interval_width)
                    Else
                        settings.width = CInt(settings.width + interval_width)
                    End If
                End While

            End If

        End If
        ' add one sig digit to single
        ' Each is cut down to a hundredth or a whole unit. Decimal keeps a typed 2.35 exact, and
        ' rounding the half away from zero keeps such an exact value from dropping a step.

        settings.current = CSng(Math.Round(CDec(settings.current) - 0.005D, 2, MidpointRounding.AwayFromZero))

        settings.width = CInt(Math.Round((settings.width - 0.5), 0, MidpointRounding.AwayFromZero))

        ' make sure updated values are within range
        If settings.current > 50.0 Then settings.current = 50.0
        If settings.current < 0.0 Then settings.current = 0.0

        If settings.width > 100000 Then settings.width = 100000
        If settings.width < 0 Then settings.width = 0


        ' program the new current and width parameter limits

        If retCode = E_SUCCESS Then
            retCode = PulsarAPI.api_set_channel_config(Port, p_chan, PulsarAPI.API_CHAN_CONFIG_DEFAULT, settings)
        End If

        If retCode = E_SUCCESS Then
            retCode = PulsarAPI.api_set_channel_config(Port, p_chan, PulsarAPI.API_CHAN_CONFIG_ACTIVE, settings)
        End If

        'Display an error message if there was a problem.
        postError(p_chan, CShort(retCode))

        ' Restarts the poll rotation at channel 1 so both channels are re-read after the write.
        byPollChan = 1
        SetBusy(False)
    End Sub
    Public Function GetMaxCurrent(ByVal p_Chan As Byte, ByVal p_Width As Integer) As Single
        SetBusy(True)
        Dim maxCurrent As Single
        'Find the maximum current for the selected pulse width.
        Dim lRetVal As Integer = PulsarAPI.api_calc_max_current(Port, p_Chan, p_Width, maxCurrent)

        postError(p_Chan, CShort(lRetVal))
        SetBusy(False)
        'if error set current to 0
        If lRetVal <> E_SUCCESS Then
            maxCurrent = 0
        End If
        Return maxCurrent
    End Function

    ''' <summary>
    ''' chan is 1-based. Negative current, width and delay are returned as 0.
    ''' </summary>
    Public Sub GetSettings(ByRef p_Settings As PulsarAPI.API_CHAN_CONFIG_STRUCT_T, ByVal chan As Byte)
        p_Settings = PulsarSettings.Settings(chan - 1)

        If p_Settings.current < 0 Then

            'In case value is out of range, apply limit.
            p_Settings.current = 0
        End If

        If p_Settings.width < 0 Then

            'In case value is out of range, apply limit.
            p_Settings.width = 0
        End If

        If p_Settings.Delay < 0 Then
            'In case value is out of range, apply limit.
            p_Settings.Delay = 0
        End If
    End Sub

    Public Function GetVersion(ByRef fw_version As String, ByRef hw_version As String, ByRef serial_num As String) As Short
        fw_version = PulsarFWVersion
        hw_version = PulsarHWVersion
        serial_num = PulsarSerialNumber
    End Function

    Public Function GetIPSettings(ByRef ipAddr As String, ByRef subnetAddr As String, ByRef gatewayAddr As String, _
                                  ByRef MACAddr As String) As Short
        ipAddr = CTrim(PulsarIPAddr)
        subnetAddr = CTrim(PulsarSubnet)
        gatewayAddr = CTrim(PulsarGateway)
        MACAddr = CTrim(PulsarMAC)

    End Function

    Public Function SetIPSettings(ByRef ipAddr As String, ByRef subnetAddr As String, ByRef gatewayAddr As String) As Short
        SetBusy(True)
        PulsarAPI.api_reset_default_tcp(Port)
        Dim lRetVal As Short = PulsarAPI.api_set_pulsar_ipaddr(Port, ipAddr, subnetAddr, gatewayAddr)
        postError(0, lRetVal)
        SetBusy(False)
        Return lRetVal
    End Function

    Public Function GetLightheadStatus() As Short
        Dim lhMask As Short = 0
        ' Bit 0 is channel 1 and bit 1 is channel 2, so both connected gives 3.
        If PulsarSettings.Lighthead(0).connected = True Then lhMask = &H1
        If PulsarSettings.Lighthead(1).connected = True Then lhMask = CShort(lhMask Or (&H2))
        Return lhMask
    End Function

    Public Sub StopPulsar()
        ' The poll thread is ended with Thread.Abort.
        PollThread.Abort()
        PulsarConnected = False
    End Sub
    Public Sub ProgramSetupMode(ByVal p_chan As Byte)
        Dim calc_current As Single
        Dim lRetVal As Short
        'New interface data structure
        Dim settings As PulsarAPI.API_CHAN_CONFIG_STRUCT_T

        'Set up data to program the pulsar card
        settings.mode = PulsarAPI.PULSAR_MODE_STRUCT_T.SETUP_MODE
        settings.current = 0.1
        settings.width = 100000

        SetBusy(True)

        'First, find the maximum current for the selected pulse width.
        lRetVal = PulsarAPI.api_calc_max_current(Port, p_chan, settings.width, calc_current)

        'Program the 50% of the current using the max current setting.
        settings.current = CSng(Math.Round(calc_current / 2, 2))

        lRetVal = PulsarAPI.api_set_channel_config(Port, p_chan, PulsarAPI.API_CHAN_CONFIG_ACTIVE, settings)
        SetBusy(False)

        'Display an error message if there was a problem.
        postError(p_chan, lRetVal)
    End Sub

    Public Sub GetMaxFreq(ByVal p_chan As Byte, ByVal p_width As Integer, ByVal p_current As Single, ByRef p_maxFreq As Short)
        Dim lRetVal As Short
        SetBusy(True)
        lRetVal = PulsarAPI.api_calc_max_freq(Port, p_chan, p_width, p_current, p_maxFreq)
        SetBusy(False)
        'if error set frequency to 0
        If lRetVal <> E_SUCCESS Then p_maxFreq = 0
    End Sub
    Public Sub Trigger(ByVal p_chan As Byte, ByVal p_trigger As Byte)
        Dim lRetVal As Short
        'Send register values to pulsar.
        SetBusy(True)
        ' p_chan is 0-based here, unlike the other methods, so the device and the error are given
        ' p_chan + 1.
        lRetVal = PulsarAPI.api_trigger(Port, CByte(p_chan + 1))
        postError(CByte(p_chan + 1), lRetVal)
        SetBusy(False)
    End Sub
    Public Sub GetSettings(ByRef slewRate() As Byte, ByRef diffTrigger() As Byte, _
                           ByRef limit48v As Byte, ByRef disableProt As Byte)
        Dim lRetVal As Short
        SetBusy(True)
        ' Only element 0 of each array is passed, so each array must have at least one element.
        ' Errors from these calls are reported with channel 255 rather than a channel number.
        lRetVal = PulsarAPI.api_get_configuration(Port, slewRate(0), diffTrigger(0), limit48v, disableProt)
        postError(255, lRetVal)
        SetBusy(False)
    End Sub
    Public Sub SetSettings(ByVal slewRate() As Byte, ByVal diffTrigger() As Byte, _
                           ByVal limit48v As Byte, ByVal disableProt As Byte)
        Dim lRetVal As Short
        SetBusy(True)
        lRetVal = PulsarAPI.api_set_configuration(Port, slewRate(0), diffTrigger(0), limit48v, disableProt)
        postError(255, lRetVal)
        SetBusy(False)
    End Sub
    Public Sub postError(ByVal p_chan As Byte, ByVal p_ecode As Short)
        Dim errDesc As String
        Dim errName As String = ""
        errDesc = ""
        ' 500-character buffers for the error name and text, trimmed after the calls.
        errName = LSet(" ", 500)
        errDesc = LSet(" ", 500)

        If p_ecode <> E_SUCCESS Then
            'Display an error message if there was a problem.
            PulsarAPI.api_get_error_name(p_ecode, errName, CShort(errName.Length))
            errName = CTrim(errName)
            PulsarAPI.api_get_error_text(p_ecode, errDesc, CShort(errDesc.Length))
            errDesc = CTrim(errDesc)

            ' Handlers run synchronously on the calling thread, which may be the UI thread. No
            ' event is raised for E_SUCCESS.
            RaiseEvent evError(p_chan, p_ecode, errName, errDesc)

        End If

    End Sub

End Class
