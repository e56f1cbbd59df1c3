Partial Class Configuration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label_STATUS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label_CURRENT_LIMIT_0 As System.Windows.Forms.Label
    Friend WithEvents TrackBar_CURRENT_0 As System.Windows.Forms.TrackBar
    Friend WithEvents TextBox_CURRENT_0 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_PW_0 As System.Windows.Forms.TextBox
    Friend WithEvents Label_PW_LIMIT_0 As System.Windows.Forms.Label
    Friend WithEvents TrackBar_PW_0 As System.Windows.Forms.TrackBar
    Friend WithEvents TextBox_DELAY_0 As System.Windows.Forms.TextBox
    Friend WithEvents Label_DELAY_LIMIT_0 As System.Windows.Forms.Label
    Friend WithEvents TrackBar_DELAY_0 As System.Windows.Forms.TrackBar
    Friend WithEvents Label_ERROR_STATUS As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_ADJUST_TIMING As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ADJUST_CURRENT As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox_SYNCHRONIZE As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_EQUALIZE As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_SELECT_CHANNEL_0 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_SELECT_CHANNEL_1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_SELECT_CHANNEL_2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_SELECT_CHANNEL_3 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_PULSE_PARAMETERS As System.Windows.Forms.GroupBox
    Friend WithEvents Label_DEBUG As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_MODE_PULSED As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_MODE_DC As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_TIMING As System.Windows.Forms.GroupBox
    Friend WithEvents DomainUpDown_CURRENT_SCALE_0 As System.Windows.Forms.DomainUpDown
    Friend WithEvents DomainUpDown_PW_SCALE_0 As System.Windows.Forms.DomainUpDown
    Friend WithEvents DomainUpDown_DELAY_SCALE_0 As System.Windows.Forms.DomainUpDown
    Friend WithEvents RadioButton_MODE_TIMING_BYPASS As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_MODE_GATED_DC As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_MODE_TEST As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_TRIGGER_SOURCE As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_TRIGGER_SOURCE_1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_TRIGGER_SOURCE_2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_TRIGGER_SOURCE_3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_TRIGGER_SOURCE_4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_TRIGGER_SOURCE_RISING As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_TRIGGER_SOURCE_FALLING As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_TRIGGER_SOURCE_NONE As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox_EDGE As System.Windows.Forms.GroupBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents PowerOnGreen As System.Windows.Forms.PictureBox
    Friend WithEvents PowerOnRed As System.Windows.Forms.PictureBox
    Friend WithEvents Label_MAIN_POWER As System.Windows.Forms.Label
    Friend WithEvents Label_LH_CONNECTED As System.Windows.Forms.Label
    Friend WithEvents LHConnectedRed As System.Windows.Forms.PictureBox
    Friend WithEvents LHConnectedGreen As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox_MAIN_POWER As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_USB_CONNECT As System.Windows.Forms.GroupBox
    Friend WithEvents USBConnectionGreen As System.Windows.Forms.PictureBox
    Friend WithEvents USBConnectionRed As System.Windows.Forms.PictureBox
    Friend WithEvents Label_USB_CONNECTION As System.Windows.Forms.Label
    Friend WithEvents Button_TRIGGER_TEST As System.Windows.Forms.Button
    Friend WithEvents Label_PROGRAM_BG As System.Windows.Forms.Label
    Friend WithEvents RadioButton_MODE_REPEAT As System.Windows.Forms.RadioButton
    Friend WithEvents Button_PROGRAM As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Configuration))
        Me.GroupBox_PULSE_PARAMETERS = New System.Windows.Forms.GroupBox
        Me.Button_PROGRAM = New System.Windows.Forms.Button
        Me.Label_PROGRAM_BG = New System.Windows.Forms.Label
        Me.GroupBox_TRIGGER_SOURCE = New System.Windows.Forms.GroupBox
        Me.Button_TRIGGER_TEST = New System.Windows.Forms.Button
        Me.GroupBox_EDGE = New System.Windows.Forms.GroupBox
        Me.RadioButton_TRIGGER_SOURCE_FALLING = New System.Windows.Forms.RadioButton
        Me.RadioButton_TRIGGER_SOURCE_RISING = New System.Windows.Forms.RadioButton
        Me.RadioButton_TRIGGER_SOURCE_NONE = New System.Windows.Forms.RadioButton
        Me.RadioButton_TRIGGER_SOURCE_4 = New System.Windows.Forms.RadioButton
        Me.RadioButton_TRIGGER_SOURCE_3 = New System.Windows.Forms.RadioButton
        Me.RadioButton_TRIGGER_SOURCE_2 = New System.Windows.Forms.RadioButton
        Me.RadioButton_TRIGGER_SOURCE_1 = New System.Windows.Forms.RadioButton
        Me.DomainUpDown_CURRENT_SCALE_0 = New System.Windows.Forms.DomainUpDown
        Me.GroupBox_TIMING = New System.Windows.Forms.GroupBox
        Me.DomainUpDown_DELAY_SCALE_0 = New System.Windows.Forms.DomainUpDown
        Me.DomainUpDown_PW_SCALE_0 = New System.Windows.Forms.DomainUpDown
        Me.TrackBar_PW_0 = New System.Windows.Forms.TrackBar
        Me.TextBox_PW_0 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TrackBar_DELAY_0 = New System.Windows.Forms.TrackBar
        Me.Label_DELAY_LIMIT_0 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox_DELAY_0 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label_PW_LIMIT_0 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButton_MODE_REPEAT = New System.Windows.Forms.RadioButton
        Me.RadioButton_MODE_TEST = New System.Windows.Forms.RadioButton
        Me.RadioButton_MODE_GATED_DC = New System.Windows.Forms.RadioButton
        Me.RadioButton_MODE_TIMING_BYPASS = New System.Windows.Forms.RadioButton
        Me.RadioButton_MODE_DC = New System.Windows.Forms.RadioButton
        Me.RadioButton_MODE_PULSED = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioButton_SELECT_CHANNEL_3 = New System.Windows.Forms.RadioButton
        Me.RadioButton_SELECT_CHANNEL_2 = New System.Windows.Forms.RadioButton
        Me.RadioButton_SELECT_CHANNEL_1 = New System.Windows.Forms.RadioButton
        Me.RadioButton_SELECT_CHANNEL_0 = New System.Windows.Forms.RadioButton
        Me.CheckBox_EQUALIZE = New System.Windows.Forms.CheckBox
        Me.CheckBox_SYNCHRONIZE = New System.Windows.Forms.CheckBox
        Me.TextBox_CURRENT_0 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label_CURRENT_LIMIT_0 = New System.Windows.Forms.Label
        Me.TrackBar_CURRENT_0 = New System.Windows.Forms.TrackBar
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton_ADJUST_CURRENT = New System.Windows.Forms.RadioButton
        Me.RadioButton_ADJUST_TIMING = New System.Windows.Forms.RadioButton
        Me.Label_STATUS = New System.Windows.Forms.Label
        Me.Label_ERROR_STATUS = New System.Windows.Forms.Label
        Me.Label_DEBUG = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.PowerOnGreen = New System.Windows.Forms.PictureBox
        Me.PowerOnRed = New System.Windows.Forms.PictureBox
        Me.Label_MAIN_POWER = New System.Windows.Forms.Label
        Me.Label_LH_CONNECTED = New System.Windows.Forms.Label
        Me.LHConnectedRed = New System.Windows.Forms.PictureBox
        Me.LHConnectedGreen = New System.Windows.Forms.PictureBox
        Me.GroupBox_MAIN_POWER = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox_USB_CONNECT = New System.Windows.Forms.GroupBox
        Me.USBConnectionGreen = New System.Windows.Forms.PictureBox
        Me.USBConnectionRed = New System.Windows.Forms.PictureBox
        Me.Label_USB_CONNECTION = New System.Windows.Forms.Label
        Me.GroupBox_PULSE_PARAMETERS.SuspendLayout()
        Me.GroupBox_TRIGGER_SOURCE.SuspendLayout()
        Me.GroupBox_EDGE.SuspendLayout()
        Me.GroupBox_TIMING.SuspendLayout()
        CType(Me.TrackBar_PW_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar_DELAY_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.TrackBar_CURRENT_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PowerOnGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PowerOnRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LHConnectedRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LHConnectedGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_MAIN_POWER.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox_USB_CONNECT.SuspendLayout()
        CType(Me.USBConnectionGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.USBConnectionRed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox_PULSE_PARAMETERS
        '
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.Button_PROGRAM)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.Label_PROGRAM_BG)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.GroupBox_TRIGGER_SOURCE)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.DomainUpDown_CURRENT_SCALE_0)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.GroupBox_TIMING)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.GroupBox1)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.Label6)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.GroupBox3)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.TextBox_CURRENT_0)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.Label2)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.Label_CURRENT_LIMIT_0)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.TrackBar_CURRENT_0)
        Me.GroupBox_PULSE_PARAMETERS.Controls.Add(Me.GroupBox2)
        Me.GroupBox_PULSE_PARAMETERS.Location = New System.Drawing.Point(24, 8)
        Me.GroupBox_PULSE_PARAMETERS.Name = "GroupBox_PULSE_PARAMETERS"
        Me.GroupBox_PULSE_PARAMETERS.Size = New System.Drawing.Size(424, 424)
        Me.GroupBox_PULSE_PARAMETERS.TabIndex = 0
        Me.GroupBox_PULSE_PARAMETERS.TabStop = False
        Me.GroupBox_PULSE_PARAMETERS.Text = "Output"
        '
        'Button_PROGRAM
        '
        Me.Button_PROGRAM.Location = New System.Drawing.Point(344, 352)
        Me.Button_PROGRAM.Name = "Button_PROGRAM"
        Me.Button_PROGRAM.Size = New System.Drawing.Size(56, 23)
        Me.Button_PROGRAM.TabIndex = 21
        Me.Button_PROGRAM.Text = "Program"
        '
        'Label_PROGRAM_BG
        '
        Me.Label_PROGRAM_BG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_PROGRAM_BG.Location = New System.Drawing.Point(336, 344)
        Me.Label_PROGRAM_BG.Name = "Label_PROGRAM_BG"
        Me.Label_PROGRAM_BG.Size = New System.Drawing.Size(72, 40)
        Me.Label_PROGRAM_BG.TabIndex = 20
        '
        'GroupBox_TRIGGER_SOURCE
        '
        Me.GroupBox_TRIGGER_SOURCE.Controls.Add(Me.Button_TRIGGER_TEST)
        Me.GroupBox_TRIGGER_SOURCE.Controls.Add(Me.GroupBox_EDGE)
        Me.GroupBox_TRIGGER_SOURCE.Controls.Add(Me.RadioButton_TRIGGER_SOURCE_NONE)
        Me.GroupBox_TRIGGER_SOURCE.Controls.Add(Me.RadioButton_TRIGGER_SOURCE_4)
        Me.GroupBox_TRIGGER_SOURCE.Controls.Add(Me.RadioButton_TRIGGER_SOURCE_3)
        Me.GroupBox_TRIGGER_SOURCE.Controls.Add(Me.RadioButton_TRIGGER_SOURCE_2)
        Me.GroupBox_TRIGGER_SOURCE.Controls.Add(Me.RadioButton_TRIGGER_SOURCE_1)
        Me.GroupBox_TRIGGER_SOURCE.Location = New System.Drawing.Point(328, 16)
        Me.GroupBox_TRIGGER_SOURCE.Name = "GroupBox_TRIGGER_SOURCE"
        Me.GroupBox_TRIGGER_SOURCE.Size = New System.Drawing.Size(88, 272)
        Me.GroupBox_TRIGGER_SOURCE.TabIndex = 19
        Me.GroupBox_TRIGGER_SOURCE.TabStop = False
        Me.GroupBox_TRIGGER_SOURCE.Text = "Trigger Source"
        '
        'Button_TRIGGER_TEST
        '
        Me.Button_TRIGGER_TEST.Location = New System.Drawing.Point(16, 232)
        Me.Button_TRIGGER_TEST.Name = "Button_TRIGGER_TEST"
        Me.Button_TRIGGER_TEST.Size = New System.Drawing.Size(56, 23)
        Me.Button_TRIGGER_TEST.TabIndex = 8
        Me.Button_TRIGGER_TEST.Text = "Test"
        '
        'GroupBox_EDGE
        '
        Me.GroupBox_EDGE.Controls.Add(Me.RadioButton_TRIGGER_SOURCE_FALLING)
        Me.GroupBox_EDGE.Controls.Add(Me.RadioButton_TRIGGER_SOURCE_RISING)
        Me.GroupBox_EDGE.Location = New System.Drawing.Point(8, 152)
        Me.GroupBox_EDGE.Name = "GroupBox_EDGE"
        Me.GroupBox_EDGE.Size = New System.Drawing.Size(72, 64)
        Me.GroupBox_EDGE.TabIndex = 7
        Me.GroupBox_EDGE.TabStop = False
        Me.GroupBox_EDGE.Text = "Edge"
        '
        'RadioButton_TRIGGER_SOURCE_FALLING
        '
        Me.RadioButton_TRIGGER_SOURCE_FALLING.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton_TRIGGER_SOURCE_FALLING.Name = "RadioButton_TRIGGER_SOURCE_FALLING"
        Me.RadioButton_TRIGGER_SOURCE_FALLING.Size = New System.Drawing.Size(56, 16)
        Me.RadioButton_TRIGGER_SOURCE_FALLING.TabIndex = 5
        Me.RadioButton_TRIGGER_SOURCE_FALLING.Text = "Falling"
        '
        'RadioButton_TRIGGER_SOURCE_RISING
        '
        Me.RadioButton_TRIGGER_SOURCE_RISING.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton_TRIGGER_SOURCE_RISING.Name = "RadioButton_TRIGGER_SOURCE_RISING"
        Me.RadioButton_TRIGGER_SOURCE_RISING.Size = New System.Drawing.Size(56, 16)
        Me.RadioButton_TRIGGER_SOURCE_RISING.TabIndex = 4
        Me.RadioButton_TRIGGER_SOURCE_RISING.Text = "Rising"
        '
        'RadioButton_TRIGGER_SOURCE_NONE
        '
        Me.RadioButton_TRIGGER_SOURCE_NONE.Location = New System.Drawing.Point(16, 128)
        Me.RadioButton_TRIGGER_SOURCE_NONE.Name = "RadioButton_TRIGGER_SOURCE_NONE"
        Me.RadioButton_TRIGGER_SOURCE_NONE.Size = New System.Drawing.Size(56, 16)
        Me.RadioButton_TRIGGER_SOURCE_NONE.TabIndex = 6
        Me.RadioButton_TRIGGER_SOURCE_NONE.Text = "None"
        '
        'RadioButton_TRIGGER_SOURCE_4
        '
        Me.RadioButton_TRIGGER_SOURCE_4.Location = New System.Drawing.Point(16, 104)
        Me.RadioButton_TRIGGER_SOURCE_4.Name = "RadioButton_TRIGGER_SOURCE_4"
        Me.RadioButton_TRIGGER_SOURCE_4.Size = New System.Drawing.Size(48, 16)
        Me.RadioButton_TRIGGER_SOURCE_4.TabIndex = 3
        Me.RadioButton_TRIGGER_SOURCE_4.Text = "4"
        '
        'RadioButton_TRIGGER_SOURCE_3
        '
        Me.RadioButton_TRIGGER_SOURCE_3.Location = New System.Drawing.Point(16, 80)
        Me.RadioButton_TRIGGER_SOURCE_3.Name = "RadioButton_TRIGGER_SOURCE_3"
        Me.RadioButton_TRIGGER_SOURCE_3.Size = New System.Drawing.Size(48, 16)
        Me.RadioButton_TRIGGER_SOURCE_3.TabIndex = 2
        Me.RadioButton_TRIGGER_SOURCE_3.Text = "3"
        '
        'RadioButton_TRIGGER_SOURCE_2
        '
        Me.RadioButton_TRIGGER_SOURCE_2.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton_TRIGGER_SOURCE_2.Name = "RadioButton_TRIGGER_SOURCE_2"
        Me.RadioButton_TRIGGER_SOURCE_2.Size = New System.Drawing.Size(48, 16)
        Me.RadioButton_TRIGGER_SOURCE_2.TabIndex = 1
        Me.RadioButton_TRIGGER_SOURCE_2.Text = "2"
        '
        'RadioButton_TRIGGER_SOURCE_1
        '
        Me.RadioButton_TRIGGER_SOURCE_1.Location = New System.Drawing.Point(16, 32)
        Me.RadioButton_TRIGGER_SOURCE_1.Name = "RadioButton_TRIGGER_SOURCE_1"
        Me.RadioButton_TRIGGER_SOURCE_1.Size = New System.Drawing.Size(48, 16)
        Me.RadioButton_TRIGGER_SOURCE_1.TabIndex = 0
        Me.RadioButton_TRIGGER_SOURCE_1.Text = "1"
        '
        'DomainUpDown_CURRENT_SCALE_0
        '
        Me.DomainUpDown_CURRENT_SCALE_0.Location = New System.Drawing.Point(16, 384)
        Me.DomainUpDown_CURRENT_SCALE_0.Name = "DomainUpDown_CURRENT_SCALE_0"
        Me.DomainUpDown_CURRENT_SCALE_0.ReadOnly = True
        Me.DomainUpDown_CURRENT_SCALE_0.Size = New System.Drawing.Size(72, 20)
        Me.DomainUpDown_CURRENT_SCALE_0.TabIndex = 18
        Me.DomainUpDown_CURRENT_SCALE_0.Text = "Scale"
        '
        'GroupBox_TIMING
        '
        Me.GroupBox_TIMING.Controls.Add(Me.DomainUpDown_DELAY_SCALE_0)
        Me.GroupBox_TIMING.Controls.Add(Me.DomainUpDown_PW_SCALE_0)
        Me.GroupBox_TIMING.Controls.Add(Me.TrackBar_PW_0)
        Me.GroupBox_TIMING.Controls.Add(Me.TextBox_PW_0)
        Me.GroupBox_TIMING.Controls.Add(Me.Label3)
        Me.GroupBox_TIMING.Controls.Add(Me.TrackBar_DELAY_0)
        Me.GroupBox_TIMING.Controls.Add(Me.Label_DELAY_LIMIT_0)
        Me.GroupBox_TIMING.Controls.Add(Me.Label5)
        Me.GroupBox_TIMING.Controls.Add(Me.TextBox_DELAY_0)
        Me.GroupBox_TIMING.Controls.Add(Me.Label4)
        Me.GroupBox_TIMING.Controls.Add(Me.Label_PW_LIMIT_0)
        Me.GroupBox_TIMING.Controls.Add(Me.Label1)
        Me.GroupBox_TIMING.Location = New System.Drawing.Point(104, 160)
        Me.GroupBox_TIMING.Name = "GroupBox_TIMING"
        Me.GroupBox_TIMING.Size = New System.Drawing.Size(216, 256)
        Me.GroupBox_TIMING.TabIndex = 17
        Me.GroupBox_TIMING.TabStop = False
        Me.GroupBox_TIMING.Text = "Timing"
        '
        'DomainUpDown_DELAY_SCALE_0
        '
        Me.DomainUpDown_DELAY_SCALE_0.Location = New System.Drawing.Point(128, 224)
        Me.DomainUpDown_DELAY_SCALE_0.Name = "DomainUpDown_DELAY_SCALE_0"
        Me.DomainUpDown_DELAY_SCALE_0.ReadOnly = True
        Me.DomainUpDown_DELAY_SCALE_0.Size = New System.Drawing.Size(80, 20)
        Me.DomainUpDown_DELAY_SCALE_0.TabIndex = 15
        Me.DomainUpDown_DELAY_SCALE_0.Text = "Scale"
        Me.DomainUpDown_DELAY_SCALE_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DomainUpDown_PW_SCALE_0
        '
        Me.DomainUpDown_PW_SCALE_0.Location = New System.Drawing.Point(27, 224)
        Me.DomainUpDown_PW_SCALE_0.Name = "DomainUpDown_PW_SCALE_0"
        Me.DomainUpDown_PW_SCALE_0.ReadOnly = True
        Me.DomainUpDown_PW_SCALE_0.Size = New System.Drawing.Size(93, 20)
        Me.DomainUpDown_PW_SCALE_0.TabIndex = 14
        Me.DomainUpDown_PW_SCALE_0.Text = "Scale"
        Me.DomainUpDown_PW_SCALE_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TrackBar_PW_0
        '
        Me.TrackBar_PW_0.Location = New System.Drawing.Point(56, 40)
        Me.TrackBar_PW_0.Name = "TrackBar_PW_0"
        Me.TrackBar_PW_0.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar_PW_0.Size = New System.Drawing.Size(45, 152)
        Me.TrackBar_PW_0.TabIndex = 4
        Me.TrackBar_PW_0.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'TextBox_PW_0
        '
        Me.TextBox_PW_0.Location = New System.Drawing.Point(43, 192)
        Me.TextBox_PW_0.Name = "TextBox_PW_0"
        Me.TextBox_PW_0.Size = New System.Drawing.Size(61, 20)
        Me.TextBox_PW_0.TabIndex = 7
        Me.TextBox_PW_0.Text = "TextBox1"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(56, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "PW"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TrackBar_DELAY_0
        '
        Me.TrackBar_DELAY_0.Location = New System.Drawing.Point(144, 40)
        Me.TrackBar_DELAY_0.Name = "TrackBar_DELAY_0"
        Me.TrackBar_DELAY_0.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar_DELAY_0.Size = New System.Drawing.Size(45, 152)
        Me.TrackBar_DELAY_0.TabIndex = 9
        Me.TrackBar_DELAY_0.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'Label_DELAY_LIMIT_0
        '
        Me.Label_DELAY_LIMIT_0.Location = New System.Drawing.Point(112, 40)
        Me.Label_DELAY_LIMIT_0.Name = "Label_DELAY_LIMIT_0"
        Me.Label_DELAY_LIMIT_0.Size = New System.Drawing.Size(32, 23)
        Me.Label_DELAY_LIMIT_0.TabIndex = 10
        Me.Label_DELAY_LIMIT_0.Text = "1000"
        Me.Label_DELAY_LIMIT_0.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(112, 160)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 23)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "0"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'TextBox_DELAY_0
        '
        Me.TextBox_DELAY_0.Location = New System.Drawing.Point(144, 192)
        Me.TextBox_DELAY_0.Name = "TextBox_DELAY_0"
        Me.TextBox_DELAY_0.Size = New System.Drawing.Size(48, 20)
        Me.TextBox_DELAY_0.TabIndex = 12
        Me.TextBox_DELAY_0.Text = "TextBox1"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(144, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Delay"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label_PW_LIMIT_0
        '
        Me.Label_PW_LIMIT_0.Location = New System.Drawing.Point(6, 40)
        Me.Label_PW_LIMIT_0.Name = "Label_PW_LIMIT_0"
        Me.Label_PW_LIMIT_0.Size = New System.Drawing.Size(50, 23)
        Me.Label_PW_LIMIT_0.TabIndex = 5
        Me.Label_PW_LIMIT_0.Text = "100000"
        Me.Label_PW_LIMIT_0.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 23)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "0"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButton_MODE_REPEAT)
        Me.GroupBox1.Controls.Add(Me.RadioButton_MODE_TEST)
        Me.GroupBox1.Controls.Add(Me.RadioButton_MODE_GATED_DC)
        Me.GroupBox1.Controls.Add(Me.RadioButton_MODE_TIMING_BYPASS)
        Me.GroupBox1.Controls.Add(Me.RadioButton_MODE_DC)
        Me.GroupBox1.Controls.Add(Me.RadioButton_MODE_PULSED)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 88)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(304, 64)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Mode"
        '
        'RadioButton_MODE_REPEAT
        '
        Me.RadioButton_MODE_REPEAT.Location = New System.Drawing.Point(16, 38)
        Me.RadioButton_MODE_REPEAT.Name = "RadioButton_MODE_REPEAT"
        Me.RadioButton_MODE_REPEAT.Size = New System.Drawing.Size(64, 18)
        Me.RadioButton_MODE_REPEAT.TabIndex = 5
        Me.RadioButton_MODE_REPEAT.Text = "Repeat"
        '
        'RadioButton_MODE_TEST
        '
        Me.RadioButton_MODE_TEST.Location = New System.Drawing.Point(180, 16)
        Me.RadioButton_MODE_TEST.Name = "RadioButton_MODE_TEST"
        Me.RadioButton_MODE_TEST.Size = New System.Drawing.Size(48, 16)
        Me.RadioButton_MODE_TEST.TabIndex = 4
        Me.RadioButton_MODE_TEST.Text = "Test"
        '
        'RadioButton_MODE_GATED_DC
        '
        Me.RadioButton_MODE_GATED_DC.Location = New System.Drawing.Point(82, 40)
        Me.RadioButton_MODE_GATED_DC.Name = "RadioButton_MODE_GATED_DC"
        Me.RadioButton_MODE_GATED_DC.Size = New System.Drawing.Size(72, 16)
        Me.RadioButton_MODE_GATED_DC.TabIndex = 3
        Me.RadioButton_MODE_GATED_DC.Text = "Gated DC"
        '
        'RadioButton_MODE_TIMING_BYPASS
        '
        Me.RadioButton_MODE_TIMING_BYPASS.Location = New System.Drawing.Point(82, 16)
        Me.RadioButton_MODE_TIMING_BYPASS.Name = "RadioButton_MODE_TIMING_BYPASS"
        Me.RadioButton_MODE_TIMING_BYPASS.Size = New System.Drawing.Size(96, 16)
        Me.RadioButton_MODE_TIMING_BYPASS.TabIndex = 2
        Me.RadioButton_MODE_TIMING_BYPASS.Text = "Timing Bypass"
        '
        'RadioButton_MODE_DC
        '
        Me.RadioButton_MODE_DC.Location = New System.Drawing.Point(16, 40)
        Me.RadioButton_MODE_DC.Name = "RadioButton_MODE_DC"
        Me.RadioButton_MODE_DC.Size = New System.Drawing.Size(72, 16)
        Me.RadioButton_MODE_DC.TabIndex = 1
        Me.RadioButton_MODE_DC.Text = "Constant"
        '
        'RadioButton_MODE_PULSED
        '
        Me.RadioButton_MODE_PULSED.Location = New System.Drawing.Point(16, 16)
        Me.RadioButton_MODE_PULSED.Name = "RadioButton_MODE_PULSED"
        Me.RadioButton_MODE_PULSED.Size = New System.Drawing.Size(64, 16)
        Me.RadioButton_MODE_PULSED.TabIndex = 0
        Me.RadioButton_MODE_PULSED.Text = "Pulsed"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(32, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Current"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton_SELECT_CHANNEL_3)
        Me.GroupBox3.Controls.Add(Me.RadioButton_SELECT_CHANNEL_2)
        Me.GroupBox3.Controls.Add(Me.RadioButton_SELECT_CHANNEL_1)
        Me.GroupBox3.Controls.Add(Me.RadioButton_SELECT_CHANNEL_0)
        Me.GroupBox3.Controls.Add(Me.CheckBox_EQUALIZE)
        Me.GroupBox3.Controls.Add(Me.CheckBox_SYNCHRONIZE)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(184, 64)
        Me.GroupBox3.TabIndex = 14
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Select Channel"
        '
        'RadioButton_SELECT_CHANNEL_3
        '
        Me.RadioButton_SELECT_CHANNEL_3.Location = New System.Drawing.Point(48, 40)
        Me.RadioButton_SELECT_CHANNEL_3.Name = "RadioButton_SELECT_CHANNEL_3"
        Me.RadioButton_SELECT_CHANNEL_3.Size = New System.Drawing.Size(32, 16)
        Me.RadioButton_SELECT_CHANNEL_3.TabIndex = 3
        Me.RadioButton_SELECT_CHANNEL_3.Text = "4"
        '
        'RadioButton_SELECT_CHANNEL_2
        '
        Me.RadioButton_SELECT_CHANNEL_2.Location = New System.Drawing.Point(48, 16)
        Me.RadioButton_SELECT_CHANNEL_2.Name = "RadioButton_SELECT_CHANNEL_2"
        Me.RadioButton_SELECT_CHANNEL_2.Size = New System.Drawing.Size(32, 16)
        Me.RadioButton_SELECT_CHANNEL_2.TabIndex = 2
        Me.RadioButton_SELECT_CHANNEL_2.Text = "3"
        '
        'RadioButton_SELECT_CHANNEL_1
        '
        Me.RadioButton_SELECT_CHANNEL_1.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton_SELECT_CHANNEL_1.Name = "RadioButton_SELECT_CHANNEL_1"
        Me.RadioButton_SELECT_CHANNEL_1.Size = New System.Drawing.Size(32, 16)
        Me.RadioButton_SELECT_CHANNEL_1.TabIndex = 1
        Me.RadioButton_SELECT_CHANNEL_1.Text = "2"
        '
        'RadioButton_SELECT_CHANNEL_0
        '
        Me.RadioButton_SELECT_CHANNEL_0.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton_SELECT_CHANNEL_0.Name = "RadioButton_SELECT_CHANNEL_0"
        Me.RadioButton_SELECT_CHANNEL_0.Size = New System.Drawing.Size(32, 16)
        Me.RadioButton_SELECT_CHANNEL_0.TabIndex = 0
        Me.RadioButton_SELECT_CHANNEL_0.Text = "1"
        '
        'CheckBox_EQUALIZE
        '
        Me.CheckBox_EQUALIZE.Location = New System.Drawing.Point(88, 40)
        Me.CheckBox_EQUALIZE.Name = "CheckBox_EQUALIZE"
        Me.CheckBox_EQUALIZE.Size = New System.Drawing.Size(80, 16)
        Me.CheckBox_EQUALIZE.TabIndex = 5
        Me.CheckBox_EQUALIZE.Text = "Equalize"
        '
        'CheckBox_SYNCHRONIZE
        '
        Me.CheckBox_SYNCHRONIZE.Location = New System.Drawing.Point(88, 16)
        Me.CheckBox_SYNCHRONIZE.Name = "CheckBox_SYNCHRONIZE"
        Me.CheckBox_SYNCHRONIZE.Size = New System.Drawing.Size(88, 16)
        Me.CheckBox_SYNCHRONIZE.TabIndex = 4
        Me.CheckBox_SYNCHRONIZE.Text = "Synchronize"
        '
        'TextBox_CURRENT_0
        '
        Me.TextBox_CURRENT_0.Location = New System.Drawing.Point(32, 352)
        Me.TextBox_CURRENT_0.Name = "TextBox_CURRENT_0"
        Me.TextBox_CURRENT_0.Size = New System.Drawing.Size(48, 20)
        Me.TextBox_CURRENT_0.TabIndex = 3
        Me.TextBox_CURRENT_0.Text = "TextBox1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 320)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "0"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Label_CURRENT_LIMIT_0
        '
        Me.Label_CURRENT_LIMIT_0.Location = New System.Drawing.Point(8, 176)
        Me.Label_CURRENT_LIMIT_0.Name = "Label_CURRENT_LIMIT_0"
        Me.Label_CURRENT_LIMIT_0.Size = New System.Drawing.Size(24, 23)
        Me.Label_CURRENT_LIMIT_0.TabIndex = 1
        Me.Label_CURRENT_LIMIT_0.Text = "25"
        Me.Label_CURRENT_LIMIT_0.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'TrackBar_CURRENT_0
        '
        Me.TrackBar_CURRENT_0.Location = New System.Drawing.Point(32, 176)
        Me.TrackBar_CURRENT_0.Name = "TrackBar_CURRENT_0"
        Me.TrackBar_CURRENT_0.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.TrackBar_CURRENT_0.Size = New System.Drawing.Size(45, 176)
        Me.TrackBar_CURRENT_0.TabIndex = 0
        Me.TrackBar_CURRENT_0.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RadioButton_ADJUST_CURRENT)
        Me.GroupBox2.Controls.Add(Me.RadioButton_ADJUST_TIMING)
        Me.GroupBox2.Location = New System.Drawing.Point(208, 16)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(112, 64)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Protection"
        '
        'RadioButton_ADJUST_CURRENT
        '
        Me.RadioButton_ADJUST_CURRENT.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton_ADJUST_CURRENT.Name = "RadioButton_ADJUST_CURRENT"
        Me.RadioButton_ADJUST_CURRENT.Size = New System.Drawing.Size(96, 16)
        Me.RadioButton_ADJUST_CURRENT.TabIndex = 1
        Me.RadioButton_ADJUST_CURRENT.Text = "Adjust Current"
        '
        'RadioButton_ADJUST_TIMING
        '
        Me.RadioButton_ADJUST_TIMING.Location = New System.Drawing.Point(8, 16)
        Me.RadioButton_ADJUST_TIMING.Name = "RadioButton_ADJUST_TIMING"
        Me.RadioButton_ADJUST_TIMING.Size = New System.Drawing.Size(96, 24)
        Me.RadioButton_ADJUST_TIMING.TabIndex = 0
        Me.RadioButton_ADJUST_TIMING.Text = "Adjust Timing"
        '
        'Label_STATUS
        '
        Me.Label_STATUS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_STATUS.Location = New System.Drawing.Point(472, 376)
        Me.Label_STATUS.Name = "Label_STATUS"
        Me.Label_STATUS.Size = New System.Drawing.Size(192, 56)
        Me.Label_STATUS.TabIndex = 1
        Me.Label_STATUS.Text = "Label3"
        '
        'Label_ERROR_STATUS
        '
        Me.Label_ERROR_STATUS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label_ERROR_STATUS.Location = New System.Drawing.Point(472, 264)
        Me.Label_ERROR_STATUS.Name = "Label_ERROR_STATUS"
        Me.Label_ERROR_STATUS.Size = New System.Drawing.Size(192, 104)
        Me.Label_ERROR_STATUS.TabIndex = 2
        '
        'Label_DEBUG
        '
        Me.Label_DEBUG.Location = New System.Drawing.Point(560, 232)
        Me.Label_DEBUG.Name = "Label_DEBUG"
        Me.Label_DEBUG.Size = New System.Drawing.Size(96, 23)
        Me.Label_DEBUG.TabIndex = 7
        Me.Label_DEBUG.Text = "Label6"
        '
        'PowerOnGreen
        '
        Me.PowerOnGreen.Image = CType(resources.GetObject("PowerOnGreen.Image"), System.Drawing.Image)
        Me.PowerOnGreen.Location = New System.Drawing.Point(72, 24)
        Me.PowerOnGreen.Name = "PowerOnGreen"
        Me.PowerOnGreen.Size = New System.Drawing.Size(32, 32)
        Me.PowerOnGreen.TabIndex = 8
        Me.PowerOnGreen.TabStop = False
        '
        'PowerOnRed
        '
        Me.PowerOnRed.Image = CType(resources.GetObject("PowerOnRed.Image"), System.Drawing.Image)
        Me.PowerOnRed.Location = New System.Drawing.Point(72, 24)
        Me.PowerOnRed.Name = "PowerOnRed"
        Me.PowerOnRed.Size = New System.Drawing.Size(32, 32)
        Me.PowerOnRed.TabIndex = 9
        Me.PowerOnRed.TabStop = False
        '
        'Label_MAIN_POWER
        '
        Me.Label_MAIN_POWER.Location = New System.Drawing.Point(16, 32)
        Me.Label_MAIN_POWER.Name = "Label_MAIN_POWER"
        Me.Label_MAIN_POWER.Size = New System.Drawing.Size(40, 23)
        Me.Label_MAIN_POWER.TabIndex = 10
        Me.Label_MAIN_POWER.Text = "Off"
        '
        'Label_LH_CONNECTED
        '
        Me.Label_LH_CONNECTED.Location = New System.Drawing.Point(16, 32)
        Me.Label_LH_CONNECTED.Name = "Label_LH_CONNECTED"
        Me.Label_LH_CONNECTED.Size = New System.Drawing.Size(40, 23)
        Me.Label_LH_CONNECTED.TabIndex = 13
        Me.Label_LH_CONNECTED.Text = "None"
        '
        'LHConnectedRed
        '
        Me.LHConnectedRed.Image = CType(resources.GetObject("LHConnectedRed.Image"), System.Drawing.Image)
        Me.LHConnectedRed.Location = New System.Drawing.Point(72, 24)
        Me.LHConnectedRed.Name = "LHConnectedRed"
        Me.LHConnectedRed.Size = New System.Drawing.Size(32, 32)
        Me.LHConnectedRed.TabIndex = 12
        Me.LHConnectedRed.TabStop = False
        '
        'LHConnectedGreen
        '
        Me.LHConnectedGreen.Image = CType(resources.GetObject("LHConnectedGreen.Image"), System.Drawing.Image)
        Me.LHConnectedGreen.Location = New System.Drawing.Point(72, 24)
        Me.LHConnectedGreen.Name = "LHConnectedGreen"
        Me.LHConnectedGreen.Size = New System.Drawing.Size(32, 32)
        Me.LHConnectedGreen.TabIndex = 11
        Me.LHConnectedGreen.TabStop = False
        '
        'GroupBox_MAIN_POWER
        '
        Me.GroupBox_MAIN_POWER.Controls.Add(Me.Label_MAIN_POWER)
        Me.GroupBox_MAIN_POWER.Controls.Add(Me.PowerOnRed)
        Me.GroupBox_MAIN_POWER.Controls.Add(Me.PowerOnGreen)
        Me.GroupBox_MAIN_POWER.Location = New System.Drawing.Point(496, 8)
        Me.GroupBox_MAIN_POWER.Name = "GroupBox_MAIN_POWER"
        Me.GroupBox_MAIN_POWER.Size = New System.Drawing.Size(120, 64)
        Me.GroupBox_MAIN_POWER.TabIndex = 14
        Me.GroupBox_MAIN_POWER.TabStop = False
        Me.GroupBox_MAIN_POWER.Text = "Main Power"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LHConnectedGreen)
        Me.GroupBox4.Controls.Add(Me.LHConnectedRed)
        Me.GroupBox4.Controls.Add(Me.Label_LH_CONNECTED)
        Me.GroupBox4.Location = New System.Drawing.Point(496, 80)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(120, 64)
        Me.GroupBox4.TabIndex = 15
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Lighthead"
        '
        'GroupBox_USB_CONNECT
        '
        Me.GroupBox_USB_CONNECT.Controls.Add(Me.USBConnectionGreen)
        Me.GroupBox_USB_CONNECT.Controls.Add(Me.USBConnectionRed)
        Me.GroupBox_USB_CONNECT.Controls.Add(Me.Label_USB_CONNECTION)
        Me.GroupBox_USB_CONNECT.Location = New System.Drawing.Point(496, 152)
        Me.GroupBox_USB_CONNECT.Name = "GroupBox_USB_CONNECT"
        Me.GroupBox_USB_CONNECT.Size = New System.Drawing.Size(120, 64)
        Me.GroupBox_USB_CONNECT.TabIndex = 16
        Me.GroupBox_USB_CONNECT.TabStop = False
        Me.GroupBox_USB_CONNECT.Text = "USB Connection"
        '
        'USBConnectionGreen
        '
        Me.USBConnectionGreen.Image = CType(resources.GetObject("USBConnectionGreen.Image"), System.Drawing.Image)
        Me.USBConnectionGreen.Location = New System.Drawing.Point(72, 24)
        Me.USBConnectionGreen.Name = "USBConnectionGreen"
        Me.USBConnectionGreen.Size = New System.Drawing.Size(32, 32)
        Me.USBConnectionGreen.TabIndex = 11
        Me.USBConnectionGreen.TabStop = False
        '
        'USBConnectionRed
        '
        Me.USBConnectionRed.Image = CType(resources.GetObject("USBConnectionRed.Image"), System.Drawing.Image)
        Me.USBConnectionRed.Location = New System.Drawing.Point(72, 24)
        Me.USBConnectionRed.Name = "USBConnectionRed"
        Me.USBConnectionRed.Size = New System.Drawing.Size(32, 32)
        Me.USBConnectionRed.TabIndex = 12
        Me.USBConnectionRed.TabStop = False
        '
        'Label_USB_CONNECTION
        '
        Me.Label_USB_CONNECTION.Location = New System.Drawing.Point(16, 32)
        Me.Label_USB_CONNECTION.Name = "Label_USB_CONNECTION"
        Me.Label_USB_CONNECTION.Size = New System.Drawing.Size(40, 23)
        Me.Label_USB_CONNECTION.TabIndex = 13
        Me.Label_USB_CONNECTION.Text = "None"
        '
        'Configuration
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(672, 457)
        Me.Controls.Add(Me.GroupBox_USB_CONNECT)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox_MAIN_POWER)
        Me.Controls.Add(Me.Label_DEBUG)
        Me.Controls.Add(Me.Label_ERROR_STATUS)
        Me.Controls.Add(Me.Label_STATUS)
        Me.Controls.Add(Me.GroupBox_PULSE_PARAMETERS)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Configuration"
        Me.Text = "Pulsar Controller"
        Me.GroupBox_PULSE_PARAMETERS.ResumeLayout(False)
        Me.GroupBox_PULSE_PARAMETERS.PerformLayout()
        Me.GroupBox_TRIGGER_SOURCE.ResumeLayout(False)
        Me.GroupBox_EDGE.ResumeLayout(False)
        Me.GroupBox_TIMING.ResumeLayout(False)
        Me.GroupBox_TIMING.PerformLayout()
        CType(Me.TrackBar_PW_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar_DELAY_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.TrackBar_CURRENT_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PowerOnGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PowerOnRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LHConnectedRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LHConnectedGreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_MAIN_POWER.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox_USB_CONNECT.ResumeLayout(False)
        CType(Me.USBConnectionGreen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.USBConnectionRed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
