<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChannelConfig
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DelayHigh = New System.Windows.Forms.Label()
        Me.PWMax = New System.Windows.Forms.Label()
        Me.PWHigh = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DelaySlider = New System.Windows.Forms.TrackBar()
        Me.PWSlider = New System.Windows.Forms.TrackBar()
        Me.DelayScale = New System.Windows.Forms.DomainUpDown()
        Me.PWScale = New System.Windows.Forms.DomainUpDown()
        Me.DelayValue = New System.Windows.Forms.TextBox()
        Me.PWValue = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CurrentSlider = New System.Windows.Forms.TrackBar()
        Me.CurrentHigh = New System.Windows.Forms.Label()
        Me.Label = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.EdgeRising = New System.Windows.Forms.RadioButton()
        Me.EdgeFalling = New System.Windows.Forms.RadioButton()
        Me.TriggerNone = New System.Windows.Forms.RadioButton()
        Me.Trigger2 = New System.Windows.Forms.RadioButton()
        Me.Trigger1 = New System.Windows.Forms.RadioButton()
        Me.TestTrigger = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.ModeSetup = New System.Windows.Forms.RadioButton()
        Me.ModeTest = New System.Windows.Forms.RadioButton()
        Me.ModeTimingBypass = New System.Windows.Forms.RadioButton()
        Me.ModeRepeat = New System.Windows.Forms.RadioButton()
        Me.ModePulsed = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RepeatOff = New System.Windows.Forms.TextBox()
        Me.RepeatCount = New System.Windows.Forms.TextBox()
        Me.LightheadData = New System.Windows.Forms.Label()
        Me.CurrentValue = New System.Windows.Forms.TextBox()
        Me.CurrentScale = New System.Windows.Forms.DomainUpDown()
        Me.MaxCurrent = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.MaxFreqBox = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DelaySlider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PWSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CurrentSlider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current (A)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.DelayHigh)
        Me.GroupBox1.Controls.Add(Me.PWMax)
        Me.GroupBox1.Controls.Add(Me.PWHigh)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.DelaySlider)
        Me.GroupBox1.Controls.Add(Me.PWSlider)
        Me.GroupBox1.Controls.Add(Me.DelayScale)
        Me.GroupBox1.Controls.Add(Me.PWScale)
        Me.GroupBox1.Controls.Add(Me.DelayValue)
        Me.GroupBox1.Controls.Add(Me.PWValue)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(78, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(193, 237)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Timing"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(34, 162)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "0"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DelayHigh
        '
        Me.DelayHigh.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.DelayHigh.Location = New System.Drawing.Point(110, 36)
        Me.DelayHigh.Name = "DelayHigh"
        Me.DelayHigh.Size = New System.Drawing.Size(31, 13)
        Me.DelayHigh.TabIndex = 5
        Me.DelayHigh.Text = "1000"
        Me.DelayHigh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PWMax
        '
        Me.PWMax.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PWMax.Location = New System.Drawing.Point(3, 93)
        Me.PWMax.Name = "PWMax"
        Me.PWMax.Size = New System.Drawing.Size(44, 13)
        Me.PWMax.TabIndex = 5
        Me.PWMax.Text = "10000"
        Me.PWMax.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.PWMax.Visible = False
        '
        'PWHigh
        '
        Me.PWHigh.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.PWHigh.Location = New System.Drawing.Point(3, 36)
        Me.PWHigh.Name = "PWHigh"
        Me.PWHigh.Size = New System.Drawing.Size(44, 13)
        Me.PWHigh.TabIndex = 5
        Me.PWHigh.Text = "10000"
        Me.PWHigh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(128, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "0"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DelaySlider
        '
        Me.DelaySlider.Location = New System.Drawing.Point(141, 36)
        Me.DelaySlider.Name = "DelaySlider"
        Me.DelaySlider.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.DelaySlider.Size = New System.Drawing.Size(45, 140)
        Me.DelaySlider.TabIndex = 2
        Me.DelaySlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'PWSlider
        '
        Me.PWSlider.Location = New System.Drawing.Point(53, 36)
        Me.PWSlider.Name = "PWSlider"
        Me.PWSlider.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.PWSlider.Size = New System.Drawing.Size(45, 140)
        Me.PWSlider.TabIndex = 0
        Me.PWSlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'DelayScale
        '
        Me.DelayScale.Location = New System.Drawing.Point(104, 211)
        Me.DelayScale.Name = "DelayScale"
        Me.DelayScale.Size = New System.Drawing.Size(82, 20)
        Me.DelayScale.TabIndex = 3
        Me.DelayScale.TabStop = False
        '
        'PWScale
        '
        Me.PWScale.Location = New System.Drawing.Point(6, 211)
        Me.PWScale.Name = "PWScale"
        Me.PWScale.Size = New System.Drawing.Size(92, 20)
        Me.PWScale.TabIndex = 3
        Me.PWScale.TabStop = False
        '
        'DelayValue
        '
        Me.DelayValue.Location = New System.Drawing.Point(104, 182)
        Me.DelayValue.Name = "DelayValue"
        Me.DelayValue.Size = New System.Drawing.Size(82, 20)
        Me.DelayValue.TabIndex = 3
        Me.DelayValue.Text = "0"
        '
        'PWValue
        '
        Me.PWValue.Location = New System.Drawing.Point(6, 182)
        Me.PWValue.Name = "PWValue"
        Me.PWValue.Size = New System.Drawing.Size(92, 20)
        Me.PWValue.TabIndex = 1
        Me.PWValue.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(117, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Delay (uS)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Pulse Width (uS)"
        '
        'CurrentSlider
        '
        Me.CurrentSlider.Location = New System.Drawing.Point(27, 21)
        Me.CurrentSlider.Name = "CurrentSlider"
        Me.CurrentSlider.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.CurrentSlider.Size = New System.Drawing.Size(45, 158)
        Me.CurrentSlider.TabIndex = 0
        Me.CurrentSlider.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        '
        'CurrentHigh
        '
        Me.CurrentHigh.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.CurrentHigh.Location = New System.Drawing.Point(10, 21)
        Me.CurrentHigh.Name = "CurrentHigh"
        Me.CurrentHigh.Size = New System.Drawing.Size(19, 13)
        Me.CurrentHigh.TabIndex = 8
        Me.CurrentHigh.Text = "50"
        Me.CurrentHigh.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label
        '
        Me.Label.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label.AutoSize = True
        Me.Label.Location = New System.Drawing.Point(16, 166)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(13, 13)
        Me.Label.TabIndex = 5
        Me.Label.Text = "0"
        Me.Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.TriggerNone)
        Me.GroupBox2.Controls.Add(Me.Trigger2)
        Me.GroupBox2.Controls.Add(Me.Trigger1)
        Me.GroupBox2.Location = New System.Drawing.Point(277, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(97, 131)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Trigger Source"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.EdgeRising)
        Me.GroupBox3.Controls.Add(Me.EdgeFalling)
        Me.GroupBox3.Location = New System.Drawing.Point(15, 70)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(67, 57)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Edge"
        '
        'EdgeRising
        '
        Me.EdgeRising.AutoSize = True
        Me.EdgeRising.Checked = True
        Me.EdgeRising.Location = New System.Drawing.Point(6, 19)
        Me.EdgeRising.Name = "EdgeRising"
        Me.EdgeRising.Size = New System.Drawing.Size(54, 17)
        Me.EdgeRising.TabIndex = 0
        Me.EdgeRising.TabStop = True
        Me.EdgeRising.Text = "Rising"
        Me.EdgeRising.UseVisualStyleBackColor = True
        '
        'EdgeFalling
        '
        Me.EdgeFalling.AutoSize = True
        Me.EdgeFalling.Location = New System.Drawing.Point(6, 36)
        Me.EdgeFalling.Name = "EdgeFalling"
        Me.EdgeFalling.Size = New System.Drawing.Size(55, 17)
        Me.EdgeFalling.TabIndex = 1
        Me.EdgeFalling.Text = "Falling"
        Me.EdgeFalling.UseVisualStyleBackColor = True
        '
        'TriggerNone
        '
        Me.TriggerNone.AutoSize = True
        Me.TriggerNone.Location = New System.Drawing.Point(15, 51)
        Me.TriggerNone.Name = "TriggerNone"
        Me.TriggerNone.Size = New System.Drawing.Size(51, 17)
        Me.TriggerNone.TabIndex = 2
        Me.TriggerNone.Text = "None"
        Me.TriggerNone.UseVisualStyleBackColor = True
        '
        'Trigger2
        '
        Me.Trigger2.AutoSize = True
        Me.Trigger2.Location = New System.Drawing.Point(15, 34)
        Me.Trigger2.Name = "Trigger2"
        Me.Trigger2.Size = New System.Drawing.Size(31, 17)
        Me.Trigger2.TabIndex = 1
        Me.Trigger2.Text = "2"
        Me.Trigger2.UseVisualStyleBackColor = True
        '
        'Trigger1
        '
        Me.Trigger1.AutoSize = True
        Me.Trigger1.Checked = True
        Me.Trigger1.Location = New System.Drawing.Point(15, 17)
        Me.Trigger1.Name = "Trigger1"
        Me.Trigger1.Size = New System.Drawing.Size(31, 17)
        Me.Trigger1.TabIndex = 0
        Me.Trigger1.TabStop = True
        Me.Trigger1.Text = "1"
        Me.Trigger1.UseVisualStyleBackColor = True
        '
        'TestTrigger
        '
        Me.TestTrigger.Location = New System.Drawing.Point(292, 137)
        Me.TestTrigger.Name = "TestTrigger"
        Me.TestTrigger.Size = New System.Drawing.Size(67, 23)
        Me.TestTrigger.TabIndex = 4
        Me.TestTrigger.Text = "Test"
        Me.TestTrigger.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ModeSetup)
        Me.GroupBox4.Controls.Add(Me.ModeTest)
        Me.GroupBox4.Controls.Add(Me.ModeTimingBypass)
        Me.GroupBox4.Controls.Add(Me.ModeRepeat)
        Me.GroupBox4.Controls.Add(Me.ModePulsed)
        Me.GroupBox4.Location = New System.Drawing.Point(380, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(198, 61)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Mode"
        '
        'ModeSetup
        '
        Me.ModeSetup.AutoSize = True
        Me.ModeSetup.Location = New System.Drawing.Point(69, 19)
        Me.ModeSetup.Name = "ModeSetup"
        Me.ModeSetup.Size = New System.Drawing.Size(53, 17)
        Me.ModeSetup.TabIndex = 3
        Me.ModeSetup.Text = "Setup"
        Me.ModeSetup.UseVisualStyleBackColor = True
        '
        'ModeTest
        '
        Me.ModeTest.AutoSize = True
        Me.ModeTest.Location = New System.Drawing.Point(69, 36)
        Me.ModeTest.Name = "ModeTest"
        Me.ModeTest.Size = New System.Drawing.Size(46, 17)
        Me.ModeTest.TabIndex = 3
        Me.ModeTest.Text = "Test"
        Me.ModeTest.UseVisualStyleBackColor = True
        '
        'ModeTimingBypass
        '
        Me.ModeTimingBypass.AutoSize = True
        Me.ModeTimingBypass.Location = New System.Drawing.Point(69, 19)
        Me.ModeTimingBypass.Name = "ModeTimingBypass"
        Me.ModeTimingBypass.Size = New System.Drawing.Size(93, 17)
        Me.ModeTimingBypass.TabIndex = 1
        Me.ModeTimingBypass.Text = "Timing Bypass"
        Me.ModeTimingBypass.UseVisualStyleBackColor = True
        Me.ModeTimingBypass.Visible = False
        '
        'ModeRepeat
        '
        Me.ModeRepeat.AutoSize = True
        Me.ModeRepeat.Location = New System.Drawing.Point(6, 36)
        Me.ModeRepeat.Name = "ModeRepeat"
        Me.ModeRepeat.Size = New System.Drawing.Size(60, 17)
        Me.ModeRepeat.TabIndex = 2
        Me.ModeRepeat.Text = "Repeat"
        Me.ModeRepeat.UseVisualStyleBackColor = True
        '
        'ModePulsed
        '
        Me.ModePulsed.AutoSize = True
        Me.ModePulsed.Checked = True
        Me.ModePulsed.Location = New System.Drawing.Point(6, 19)
        Me.ModePulsed.Name = "ModePulsed"
        Me.ModePulsed.Size = New System.Drawing.Size(57, 17)
        Me.ModePulsed.TabIndex = 0
        Me.ModePulsed.TabStop = True
        Me.ModePulsed.Text = "Pulsed"
        Me.ModePulsed.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.RepeatOff)
        Me.GroupBox5.Controls.Add(Me.RepeatCount)
        Me.GroupBox5.Location = New System.Drawing.Point(380, 70)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(162, 65)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Repeat"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(47, 13)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Off Time"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Pulse Count"
        '
        'RepeatOff
        '
        Me.RepeatOff.Location = New System.Drawing.Point(74, 41)
        Me.RepeatOff.Name = "RepeatOff"
        Me.RepeatOff.Size = New System.Drawing.Size(82, 20)
        Me.RepeatOff.TabIndex = 1
        Me.RepeatOff.Text = "1000"
        '
        'RepeatCount
        '
        Me.RepeatCount.Location = New System.Drawing.Point(74, 16)
        Me.RepeatCount.Name = "RepeatCount"
        Me.RepeatCount.Size = New System.Drawing.Size(82, 20)
        Me.RepeatCount.TabIndex = 0
        Me.RepeatCount.Text = "1000"
        '
        'LightheadData
        '
        Me.LightheadData.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LightheadData.Location = New System.Drawing.Point(277, 163)
        Me.LightheadData.Name = "LightheadData"
        Me.LightheadData.Size = New System.Drawing.Size(265, 78)
        Me.LightheadData.TabIndex = 9
        Me.LightheadData.Text = "LightheadData"
        '
        'CurrentValue
        '
        Me.CurrentValue.Location = New System.Drawing.Point(3, 186)
        Me.CurrentValue.Name = "CurrentValue"
        Me.CurrentValue.Size = New System.Drawing.Size(69, 20)
        Me.CurrentValue.TabIndex = 1
        Me.CurrentValue.Text = "0"
        '
        'CurrentScale
        '
        Me.CurrentScale.Location = New System.Drawing.Point(3, 215)
        Me.CurrentScale.Name = "CurrentScale"
        Me.CurrentScale.Size = New System.Drawing.Size(69, 20)
        Me.CurrentScale.TabIndex = 0
        Me.CurrentScale.TabStop = False
        '
        'MaxCurrent
        '
        Me.MaxCurrent.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.MaxCurrent.Location = New System.Drawing.Point(10, 97)
        Me.MaxCurrent.Name = "MaxCurrent"
        Me.MaxCurrent.Size = New System.Drawing.Size(19, 13)
        Me.MaxCurrent.TabIndex = 8
        Me.MaxCurrent.Text = "50"
        Me.MaxCurrent.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.MaxCurrent.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(386, 142)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Max Freq"
        '
        'MaxFreqBox
        '
        Me.MaxFreqBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MaxFreqBox.Location = New System.Drawing.Point(454, 141)
        Me.MaxFreqBox.Name = "MaxFreqBox"
        Me.MaxFreqBox.Size = New System.Drawing.Size(82, 20)
        Me.MaxFreqBox.TabIndex = 0
        Me.MaxFreqBox.Text = "Max Freq"
        '
        'ChannelConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MaxFreqBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TestTrigger)
        Me.Controls.Add(Me.LightheadData)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.MaxCurrent)
        Me.Controls.Add(Me.CurrentHigh)
        Me.Controls.Add(Me.CurrentScale)
        Me.Controls.Add(Me.CurrentSlider)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CurrentValue)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ChannelConfig"
        Me.Size = New System.Drawing.Size(581, 245)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DelaySlider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PWSlider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CurrentSlider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PWSlider As System.Windows.Forms.TrackBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CurrentSlider As System.Windows.Forms.TrackBar
    Friend WithEvents PWValue As System.Windows.Forms.TextBox
    Friend WithEvents PWScale As System.Windows.Forms.DomainUpDown
    Friend WithEvents DelayScale As System.Windows.Forms.DomainUpDown
    Friend WithEvents DelayValue As System.Windows.Forms.TextBox
    Friend WithEvents DelaySlider As System.Windows.Forms.TrackBar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DelayHigh As System.Windows.Forms.Label
    Friend WithEvents PWHigh As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CurrentHigh As System.Windows.Forms.Label
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TriggerNone As System.Windows.Forms.RadioButton
    Friend WithEvents Trigger2 As System.Windows.Forms.RadioButton
    Friend WithEvents Trigger1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents EdgeRising As System.Windows.Forms.RadioButton
    Friend WithEvents EdgeFalling As System.Windows.Forms.RadioButton
    Friend WithEvents TestTrigger As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ModeTest As System.Windows.Forms.RadioButton
    Friend WithEvents ModeTimingBypass As System.Windows.Forms.RadioButton
    Friend WithEvents ModeRepeat As System.Windows.Forms.RadioButton
    Friend WithEvents ModePulsed As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents RepeatOff As System.Windows.Forms.TextBox
    Friend WithEvents RepeatCount As System.Windows.Forms.TextBox
    Friend WithEvents LightheadData As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CurrentValue As System.Windows.Forms.TextBox
    Friend WithEvents CurrentScale As System.Windows.Forms.DomainUpDown
    Friend WithEvents PWMax As System.Windows.Forms.Label
    Friend WithEvents MaxCurrent As System.Windows.Forms.Label
    Friend WithEvents ModeSetup As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MaxFreqBox As System.Windows.Forms.Label
End Class
