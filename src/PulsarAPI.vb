''' <summary>
''' Exposes the native PulsarAPI.dll to VB code for a strobe controller, along with the constants,
''' enums and channel-configuration structure that its functions exchange. Every imported function
''' returns a Short and takes a port byte first, except the version and error-text helpers. Results
''' come back through ByRef arguments or through ByVal String buffers that the native side fills.
''' API_CHAN_CONFIG_STRUCT_T is the record read and written per channel by reference, and its field
''' order is part of the binary contract. PulsarData at the end keeps two of those records together
''' with light-head identity in a serializable form.
''' </summary>
Public Module PulsarAPI

    Public Const API_PULSAR_PRODUCT_NAME As String = "Lumora S1000 Strobe Controller"
    ''' <summary>
    ''' API_CHAN_E below has four members, numbered 1 to 4, matching the channel count here.
    ''' </summary>
    Public Const API_NUM_MODE As Byte = 4
    Public Const API_NUM_CHAN As Byte = 4
    Public Const API_NUM_TRIG As Byte = 4
    Public Const API_CHAN_CONFIG_DEFAULT As Byte = 1
    Public Const API_CHAN_CONFIG_ACTIVE As Byte = 2
    Public Const API_NUM_OPTIONAL_TESTS As Byte = 1
    Public Const API_MAX_ROTARY As Short = 999
    ''' <summary>
    ''' Single-bit masks that are tested with And, so a Dip byte of &amp;H5 has MODE0 and MODE2 set
    ''' (&amp;H5 And API_DIP_MODE2 = &amp;H4) and MODE1 clear.
    ''' </summary>
    Public Const API_DIP_MODE0 As Byte = &H1
    Public Const API_DIP_MODE1 As Byte = &H2
    Public Const API_DIP_MODE2 As Byte = &H4
    Public Const API_DIP_MODE3 As Byte = &H8
    ''' <summary>
    ''' Same single-bit scheme as the DIP masks, sized to the Byte trigger value that
    ''' api_get_user_data returns.
    ''' </summary>
    Public Const API_TRIG_IN1 As Byte = &H1
    Public Const API_TRIG_IN2 As Byte = &H2
    Public Const API_TRIG_IN3 As Byte = &H4
    Public Const API_TRIG_IN4 As Byte = &H8
    ''' <summary>
    ''' Bits of the Connect byte from api_get_user_data; several can be set at once.
    ''' </summary>
    Public Const API_CONN_LH_DETECT As Byte = &H1
    Public Const API_CONN_USBDETECT As Byte = &H2
    Public Const API_CONN_PCPRESENT As Byte = &H4
    Public Const API_CONN_PC_READY As Byte = &H8
    ''' <summary>
    ''' Bits of the Supply byte, tested independently with And.
    ''' </summary>
    Public Const API_SUPPLY_VIN_ON As Byte = &H1
    Public Const API_SUPPLY_LV_ON As Byte = &H2
    Public Const API_SUPPLY_HV_ON As Byte = &H4
    ''' <summary>
    ''' Bits of the Expansion byte; the four masks occupy the low nibble.
    ''' </summary>
    Public Const API_EXP_GPIN1 As Byte = &H1
    Public Const API_EXP_GPIN2 As Byte = &H2
    Public Const API_EXP_GPINOUT1 As Byte = &H4
    Public Const API_EXP_GPINOUT2 As Byte = &H8

    ''' <summary>
    ''' Unlike the masks above, these are sequential codes from &amp;H1 to &amp;H18, so &amp;H3 is
    ''' its own selector rather than VIN_SWMON combined with V_HV_STRINGMON, and they must be
    ''' compared with = rather than And.
    ''' </summary>
    Public Const API_AI_VIN_SWMON As Byte = &H1
    Public Const API_AI_V_HV_STRINGMON As Byte = &H2
    Public Const API_AI_V_LV_STRINGMON As Byte = &H3
    Public Const API_AI_VCH1MON As Byte = &H4
    Public Const API_AI_VCH2MON As Byte = &H5
    Public Const API_AI_VCH3MON As Byte = &H6
    Public Const API_AI_VCH4MON As Byte = &H7
    Public Const API_AI_GND1 As Byte = &H8
    Public Const API_AI_SIG1_ID1_MON As Byte = &H9
    Public Const API_AI_SIG1_ID2_MON As Byte = &HA
    Public Const API_AI_CH1_DRV_LVL As Byte = &HB
    Public Const API_AI_CH2_DRV_LVL As Byte = &HC
    Public Const API_AI_CH3_DRV_LVL As Byte = &HD
    Public Const API_AI_CH4_DRV_LVL As Byte = &HE
    Public Const API_AI_GND2 As Byte = &HF
    Public Const API_AI_10VMON As Byte = &H10
    Public Const API_AI_CH1CURRSENS As Byte = &H11
    Public Const API_AI_CH2CURRSENS As Byte = &H12
    Public Const API_AI_CH3CURRSENS As Byte = &H13
    Public Const API_AI_CH4CURRSENS As Byte = &H14
    Public Const API_AI_INT_TEMP As Byte = &H15
    Public Const API_AI_GND3 As Byte = &H16
    Public Const API_AI_33VMON As Byte = &H17
    Public Const API_AI_5VMON As Byte = &H18

    Public Declare Ansi Function api_get_dll_version Lib "PulsarAPI.dll" Alias "_api_get_dll_version@0" () As Short
    Public Declare Ansi Function api_get_error_name Lib "PulsarAPI.dll" Alias "_api_get_error_name@12" (ByVal ECode As Short, ByVal name As String, ByVal namelen As Short) As Short
    Public Declare Ansi Function api_get_error_text Lib "PulsarAPI.dll" Alias "_api_get_error_text@12" (ByVal ECode As Short, ByVal text As String, ByVal textlen As Short) As Short
    Public Declare Ansi Function api_init Lib "PulsarAPI.dll" Alias "_api_init@12" (ByVal Port As Byte, ByVal product_name As String, ByVal serial_num As String) As Short
    Public Declare Ansi Function api_connect Lib "PulsarAPI.dll" Alias "_api_connect@12" (ByVal Port As Byte, ByVal product_name As String, ByVal addr As String) As Short
    ''' <summary>
    ''' No length accompanies the three string buffers, so their preallocated lengths are the only
    ''' size information the native side gets.
    ''' </summary>
    Public Declare Ansi Function api_get_pulsar_version Lib "PulsarAPI.dll" Alias "_api_get_pulsar_version@16" (ByVal Port As Byte, ByVal fw_version As String, ByVal hw_version As String, ByVal serial_num As String) As Short
    Public Declare Ansi Function api_get_status Lib "PulsarAPI.dll" Alias "_api_get_status@4" (ByVal Port As Byte) As Short
    Public Declare Ansi Function api_run_diags Lib "PulsarAPI.dll" Alias "_api_run_diags@8" (ByVal Port As Byte, ByVal test_num As Byte) As Short
    ''' <summary>
    ''' ByRef passes the address of the caller's structure, so the native code reads or fills its
    ''' fields in place using the declared layout.
    ''' </summary>
    Public Declare Ansi Function api_get_channel_config Lib "PulsarAPI.dll" Alias "_api_get_channel_config@16" (ByVal Port As Byte, ByVal chan As Byte, ByVal data_type As Byte, ByRef config_data As API_CHAN_CONFIG_STRUCT_T) As Short
    Public Declare Ansi Function api_set_channel_config Lib "PulsarAPI.dll" Alias "_api_set_channel_config@16" (ByVal Port As Byte, ByVal chan As Byte, ByVal data_type As Byte, ByRef config_data As API_CHAN_CONFIG_STRUCT_T) As Short
    Public Declare Ansi Function api_trigger Lib "PulsarAPI.dll" Alias "_api_trigger@8" (ByVal Port As Byte, ByVal trig As Byte) As Short
    Public Declare Ansi Function api_calc_led_temp Lib "PulsarAPI.dll" Alias "_api_calc_led_temp@20" (ByVal Port As Byte, ByVal ch As Byte, ByVal width As Integer, ByVal current As Single, ByRef temp As Single) As Short
    Public Declare Ansi Function api_calc_max_width Lib "PulsarAPI.dll" Alias "_api_calc_max_width@16" (ByVal PortID As Byte, ByVal ch As Byte, ByVal current As Single, ByRef width As Integer) As Short
    Public Declare Ansi Function api_calc_max_current Lib "PulsarAPI.dll" Alias "_api_calc_max_current@16" (ByVal Port As Byte, ByVal ch As Byte, ByVal width As Integer, ByRef current As Single) As Short
    Public Declare Ansi Function api_calc_supply_voltage Lib "PulsarAPI.dll" Alias "_api_calc_supply_voltage@20" (ByVal Port As Byte, ByVal ch As Byte, ByVal width As Integer, ByVal current As Single, ByRef voltage As Single) As Short
    Public Declare Ansi Function api_calc_max_freq Lib "PulsarAPI.dll" Alias "_api_calc_max_freq@20" (ByVal Port As Byte, ByVal ch As Byte, ByVal width As Integer, ByVal current As Single, ByRef freq As Short) As Short
    Public Declare Ansi Function api_measure_drive_current Lib "PulsarAPI.dll" Alias "_api_measure_drive_current@12" (ByVal Port As Byte, ByVal ch As Byte, ByRef current As Single) As Short
    Public Declare Ansi Function api_measure_voltage Lib "PulsarAPI.dll" Alias "_api_measure_voltage@12" (ByVal Port As Byte, ByVal ch As Byte, ByRef voltage As Single) As Short
    Public Declare Ansi Function api_get_user_data Lib "PulsarAPI.dll" Alias "_api_get_user_data@28" (ByVal Port As Byte, ByRef Rotary As Short, ByRef Dip As Byte, ByRef trigger As Byte, ByRef Connect As Byte, ByRef Supply As Byte, ByRef Expansion As Byte) As Short
    Public Declare Ansi Function api_get_light_data Lib "PulsarAPI.dll" Alias "_api_get_light_data@20" (ByVal port As Byte, ByRef sig_model As Byte, ByRef sig1_id As Byte, ByVal sig2_pn As String, ByVal sig2_sn As String) As Short
    ''' <summary>
    ''' ByRef Data As Byte passes one byte's address; passing the first element of a Byte array at
    ''' least length bytes long lets the call cover the whole block.
    ''' </summary>
    Public Declare Ansi Function api_set_stored_data Lib "PulsarAPI.dll" Alias "_api_set_stored_data@12" (ByVal Port As Byte, ByRef Data As Byte, ByVal length As Byte) As Short
    Public Declare Ansi Function api_get_stored_data Lib "PulsarAPI.dll" Alias "_api_get_stored_data@12" (ByVal Port As Byte, ByRef Data As Byte, ByVal length As Byte) As Short
    Public Declare Ansi Function api_shutdown Lib "PulsarAPI.dll" Alias "_api_shutdown@4" (ByVal Port As Byte) As Short
    Public Declare Ansi Function api_get_pulsar_ipaddr Lib "PulsarAPI.dll" Alias "_api_get_pulsar_ipaddr@20" (ByVal Port As Byte, ByVal ip_addr As String, ByVal subnet As String, ByVal gateway As String, ByVal macAddr As String) As Short
    Public Declare Ansi Function api_set_pulsar_ipaddr Lib "PulsarAPI.dll" Alias "_api_set_pulsar_ipaddr@16" (ByVal Port As Byte, ByVal ip_addr As String, ByVal subnet As String, ByVal gateway As String) As Short
    Public Declare Ansi Function api_get_configuration Lib "PulsarAPI.dll" Alias "_api_get_configuration@20" (ByVal port As Byte, ByRef slew_rate As Byte, ByRef diff_trigger As Byte, ByRef limit48v As Byte, ByRef disable_prot As Byte) As Short
    Public Declare Ansi Function api_set_configuration Lib "PulsarAPI.dll" Alias "_api_set_configuration@20" (ByVal port As Byte, ByRef slew_rate As Byte, ByRef diff_trigger As Byte, ByVal limit48v As Byte, ByVal disable_prot As Byte) As Short
    Public Declare Ansi Function api_reset_default_tcp Lib "PulsarAPI.dll" Alias "_api_reset_default_tcp@4" (ByVal port As Byte) As Short

    Public Enum API_CHAN_E
        API_CHAN_1 = 1

        API_CHAN_2 = 2

        API_CHAN_3 = 3

        API_CHAN_4 = 4
    End Enum

    ''' <summary>
    ''' No explicit values are given, so members count up from 0, from PULSED = 0 to CONTINUOUS = 4;
    ''' these are the numbers stored in the mode byte.
    ''' </summary>
    Public Enum API_MODE_E
        API_MODE_PULSED

        API_MODE_REPEAT

        API_MODE_TIMING_BYPASS

        API_MODE_INTERNAL_TRIGGER

        API_MODE_CONTINUOUS
    End Enum

    ''' <summary>
    ''' Through API_MODE_E, PULSE_MODE is 0 and SETUP_MODE is 4.
    ''' </summary>
    Public Enum PULSAR_MODE_STRUCT_T
        PULSE_MODE = API_MODE_E.API_MODE_PULSED
        ''' <summary>
        ''' The steady light at half current that CPulsar2.ProgramSetupMode programs.
        ''' </summary>
        SETUP_MODE = API_MODE_E.API_MODE_CONTINUOUS
    End Enum

    ''' <summary>
    ''' Values run from 0 to 6, and API_NUM_TESTS, at 7, equals the number of tests before it, which
    ''' makes it usable as a count or loop bound.
    ''' </summary>
    Public Enum API_DIAG_E
        API_POWER_TEST

        API_RAM_TEST

        API_FLASH_TEST

        API_EXTIO_TEST

        API_EEPROM_TEST

        API_EXT_DAC_TEST

        API_SCI_TEST

        API_NUM_TESTS
    End Enum

    ''' <summary>
    ''' API_TRIG_NONE takes 0, so API_TRIG_1 to API_TRIG_4 get the values 1 to 4.
    ''' </summary>
    Public Enum API_TRIG_E
        API_TRIG_NONE

        API_TRIG_1

        API_TRIG_2

        API_TRIG_3

        API_TRIG_4
    End Enum

    ''' <summary>
    ''' VB structures default to sequential layout, so the fields marshal in declared order with
    ''' natural alignment: four bytes at 0 to 3, repeat_cnt at 4, Delay at 8 followed by 2 padding
    ''' bytes, current at 12, width at 16 and offtime at 20, for 24 bytes in all.
    ''' </summary>
    <Serializable()> _
    Public Structure API_CHAN_CONFIG_STRUCT_T

        Public trigger As Byte

        Public rising As Byte

        Public mode As Byte

        ''' <summary>
        ''' It is included in the = operator, so two configs that differ only in this byte compare
        ''' unequal.
        ''' </summary>
        Public reserved_byte As Byte

        Public repeat_cnt As Integer

        Public Delay As Short

        Public current As Single

        Public width As Integer

        Public offtime As Integer

        Public Shared Operator =(ByVal st1 As API_CHAN_CONFIG_STRUCT_T, ByVal st2 As API_CHAN_CONFIG_STRUCT_T) As Boolean
            ' And, unlike AndAlso, evaluates every comparison before combining them. current is
            ' compared as an exact Single, so a NaN current makes a structure unequal to itself.
            Return (st1.trigger = st2.trigger) And (st1.rising = st2.rising) And (st1.mode = st2.mode) And (st1.reserved_byte = st2.reserved_byte) And (st1.repeat_cnt = st2.repeat_cnt) And (st1.Delay = st2.Delay) And (st1.current = st2.current) And (st1.width = st2.width) And (st1.offtime = st2.offtime)
        End Operator

        Public Shared Operator <>(ByVal st1 As API_CHAN_CONFIG_STRUCT_T, ByVal st2 As API_CHAN_CONFIG_STRUCT_T) As Boolean
            ' Defining it through = keeps both operators consistent when fields are added to one
            ' of them.
            Return Not (st1 = st2)
        End Operator
    End Structure
End Module

<Serializable()> _
Friend Class PulsarData
    ''' <summary>
    ''' A VB array bound is the upper index, so (NUM_CHANNELS - 1) gives two elements, indices 0 and
    ''' 1, in each array below.
    ''' </summary>
    Private Const NUM_CHANNELS As Integer = 2
    Public Settings(NUM_CHANNELS - 1) As PulsarAPI.API_CHAN_CONFIG_STRUCT_T
    ''' <summary>
    ''' New elements start with zero bytes, serNum as Nothing and connected False until filled.
    ''' </summary>
    Public Lighthead(NUM_CHANNELS - 1) As LightHeadSettings

    ''' <summary>
    ''' Nested fields of a Serializable class must themselves be serializable, which is why this
    ''' structure carries the attribute too.
    ''' </summary>
    <Serializable()> _
    Public Structure LightHeadSettings
        ''' <summary>
        ''' The Byte type of sig1Type and sig1ID matches the ByRef sig_model and sig1_id outputs of
        ''' api_get_light_data.
        ''' </summary>
        Public sig1Type As Byte
        Public sig1ID As Byte
        Public serNum As String
        Public connected As Boolean
    End Structure
End Class
