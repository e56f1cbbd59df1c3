<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Settings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.SlewChan2 = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.DiffTrig2Check = New System.Windows.Forms.CheckBox
        Me.DiffTrig1Check = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.OverSig2Check = New System.Windows.Forms.CheckBox
        Me.Limit48VCheck = New System.Windows.Forms.CheckBox
        Me.SlewChan1 = New System.Windows.Forms.ComboBox
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.OK_Button = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'SlewChan2
        '
        Me.SlewChan2.FormattingEnabled = True
        Me.SlewChan2.Items.AddRange(New Object() {"Low", "Mid-Low", "Mid-High", "High"})
        Me.SlewChan2.Location = New System.Drawing.Point(69, 48)
        Me.SlewChan2.Name = "SlewChan2"
        Me.SlewChan2.Size = New System.Drawing.Size(108, 21)
        Me.SlewChan2.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DiffTrig2Check)
        Me.GroupBox1.Controls.Add(Me.DiffTrig1Check)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 93)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(181, 66)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Differential Trigger"
        '
        'DiffTrig2Check
        '
        Me.DiffTrig2Check.AutoSize = True
        Me.DiffTrig2Check.Location = New System.Drawing.Point(7, 43)
        Me.DiffTrig2Check.Name = "DiffTrig2Check"
        Me.DiffTrig2Check.Size = New System.Drawing.Size(68, 17)
        Me.DiffTrig2Check.TabIndex = 2
        Me.DiffTrig2Check.Text = "Trigger 2"
        Me.DiffTrig2Check.UseVisualStyleBackColor = True
        '
        'DiffTrig1Check
        '
        Me.DiffTrig1Check.AutoSize = True
        Me.DiffTrig1Check.Location = New System.Drawing.Point(7, 20)
        Me.DiffTrig1Check.Name = "DiffTrig1Check"
        Me.DiffTrig1Check.Size = New System.Drawing.Size(68, 17)
        Me.DiffTrig1Check.TabIndex = 1
        Me.DiffTrig1Check.Text = "Trigger 1"
        Me.DiffTrig1Check.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.OverSig2Check)
        Me.GroupBox2.Controls.Add(Me.Limit48VCheck)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 165)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(181, 66)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Advanced Settings"
        '
        'OverSig2Check
        '
        Me.OverSig2Check.AutoSize = True
        Me.OverSig2Check.Enabled = False
        Me.OverSig2Check.Location = New System.Drawing.Point(7, 42)
        Me.OverSig2Check.Name = "OverSig2Check"
        Me.OverSig2Check.Size = New System.Drawing.Size(112, 17)
        Me.OverSig2Check.TabIndex = 4
        Me.OverSig2Check.Text = "Disable Protection"
        Me.OverSig2Check.UseVisualStyleBackColor = True
        Me.OverSig2Check.Visible = False
        '
        'Limit48VCheck
        '
        Me.Limit48VCheck.AutoSize = True
        Me.Limit48VCheck.Location = New System.Drawing.Point(7, 19)
        Me.Limit48VCheck.Name = "Limit48VCheck"
        Me.Limit48VCheck.Size = New System.Drawing.Size(116, 17)
        Me.Limit48VCheck.TabIndex = 3
        Me.Limit48VCheck.Text = "Limit Output to 48V"
        Me.Limit48VCheck.UseVisualStyleBackColor = True
        '
        'SlewChan1
        '
        Me.SlewChan1.FormattingEnabled = True
        Me.SlewChan1.Items.AddRange(New Object() {"Low", "Mid-Low", "Mid-High", "High"})
        Me.SlewChan1.Location = New System.Drawing.Point(69, 21)
        Me.SlewChan1.Name = "SlewChan1"
        Me.SlewChan1.Size = New System.Drawing.Size(108, 21)
        Me.SlewChan1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(126, 237)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 6
        Me.Cancel_Button.Text = "Close"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(12, 237)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 5
        Me.OK_Button.Text = "Set"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.SlewChan1)
        Me.GroupBox3.Controls.Add(Me.SlewChan2)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(181, 75)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Slew Rate"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Channel 2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Channel 1"
        '
        'Settings
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(212, 272)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Settings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SlewChan2 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DiffTrig2Check As System.Windows.Forms.CheckBox
    Friend WithEvents DiffTrig1Check As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents OverSig2Check As System.Windows.Forms.CheckBox
    Friend WithEvents Limit48VCheck As System.Windows.Forms.CheckBox
    Friend WithEvents SlewChan1 As System.Windows.Forms.ComboBox
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
