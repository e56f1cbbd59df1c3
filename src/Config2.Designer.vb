<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Config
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
        Me.Output1Group = New System.Windows.Forms.GroupBox
        Me.ChannelConfig1 = New ChannelConfig
        Me.Output2Group = New System.Windows.Forms.GroupBox
        Me.ChannelConfig2 = New ChannelConfig
        Me.ProtectionGroup = New System.Windows.Forms.GroupBox
        Me.AdjustCurrent = New System.Windows.Forms.RadioButton
        Me.AdjustTiming = New System.Windows.Forms.RadioButton
        Me.SynchronizeGroup = New System.Windows.Forms.GroupBox
        Me.Equalize = New System.Windows.Forms.CheckBox
        Me.Synchronize = New System.Windows.Forms.CheckBox
        Me.ProgramButton = New System.Windows.Forms.Button
        Me.ProgramLabel = New System.Windows.Forms.Label
        Me.RefreshControls = New System.Windows.Forms.Button
        Me.Output1Group.SuspendLayout()
        Me.Output2Group.SuspendLayout()
        Me.ProtectionGroup.SuspendLayout()
        Me.SynchronizeGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'Output1Group
        '
        Me.Output1Group.Controls.Add(Me.ChannelConfig1)
        Me.Output1Group.Location = New System.Drawing.Point(12, 12)
        Me.Output1Group.Name = "Output1Group"
        Me.Output1Group.Size = New System.Drawing.Size(594, 271)
        Me.Output1Group.TabIndex = 0
        Me.Output1Group.TabStop = False
        Me.Output1Group.Text = "Output 1"
        '
        'ChannelConfig1
        '
        Me.ChannelConfig1.Location = New System.Drawing.Point(6, 19)
        Me.ChannelConfig1.Name = "ChannelConfig1"
        Me.ChannelConfig1.Size = New System.Drawing.Size(582, 249)
        Me.ChannelConfig1.TabIndex = 1
        '
        'Output2Group
        '
        Me.Output2Group.Controls.Add(Me.ChannelConfig2)
        Me.Output2Group.Location = New System.Drawing.Point(12, 335)
        Me.Output2Group.Name = "Output2Group"
        Me.Output2Group.Size = New System.Drawing.Size(594, 271)
        Me.Output2Group.TabIndex = 30
        Me.Output2Group.TabStop = False
        Me.Output2Group.Text = "Output 2"
        '
        'ChannelConfig2
        '
        Me.ChannelConfig2.Location = New System.Drawing.Point(6, 19)
        Me.ChannelConfig2.Name = "ChannelConfig2"
        Me.ChannelConfig2.Size = New System.Drawing.Size(582, 249)
        Me.ChannelConfig2.TabIndex = 31
        '
        'ProtectionGroup
        '
        Me.ProtectionGroup.Controls.Add(Me.AdjustCurrent)
        Me.ProtectionGroup.Controls.Add(Me.AdjustTiming)
        Me.ProtectionGroup.Location = New System.Drawing.Point(385, 286)
        Me.ProtectionGroup.Name = "ProtectionGroup"
        Me.ProtectionGroup.Size = New System.Drawing.Size(221, 43)
        Me.ProtectionGroup.TabIndex = 50
        Me.ProtectionGroup.TabStop = False
        Me.ProtectionGroup.Text = "Protection"
        '
        'AdjustCurrent
        '
        Me.AdjustCurrent.AutoSize = True
        Me.AdjustCurrent.Checked = True
        Me.AdjustCurrent.Location = New System.Drawing.Point(116, 20)
        Me.AdjustCurrent.Name = "AdjustCurrent"
        Me.AdjustCurrent.Size = New System.Drawing.Size(91, 17)
        Me.AdjustCurrent.TabIndex = 52
        Me.AdjustCurrent.TabStop = True
        Me.AdjustCurrent.Text = "Adjust Current"
        Me.AdjustCurrent.UseVisualStyleBackColor = True
        '
        'AdjustTiming
        '
        Me.AdjustTiming.AutoSize = True
        Me.AdjustTiming.Location = New System.Drawing.Point(14, 20)
        Me.AdjustTiming.Name = "AdjustTiming"
        Me.AdjustTiming.Size = New System.Drawing.Size(88, 17)
        Me.AdjustTiming.TabIndex = 51
        Me.AdjustTiming.Text = "Adjust Timing"
        Me.AdjustTiming.UseVisualStyleBackColor = True
        '
        'SynchronizeGroup
        '
        Me.SynchronizeGroup.Controls.Add(Me.Equalize)
        Me.SynchronizeGroup.Controls.Add(Me.Synchronize)
        Me.SynchronizeGroup.Location = New System.Drawing.Point(12, 286)
        Me.SynchronizeGroup.Name = "SynchronizeGroup"
        Me.SynchronizeGroup.Size = New System.Drawing.Size(215, 43)
        Me.SynchronizeGroup.TabIndex = 41
        Me.SynchronizeGroup.TabStop = False
        Me.SynchronizeGroup.Text = "Syncronize Outputs"
        '
        'Equalize
        '
        Me.Equalize.AutoSize = True
        Me.Equalize.Location = New System.Drawing.Point(129, 20)
        Me.Equalize.Name = "Equalize"
        Me.Equalize.Size = New System.Drawing.Size(66, 17)
        Me.Equalize.TabIndex = 43
        Me.Equalize.Text = "Equalize"
        Me.Equalize.UseVisualStyleBackColor = True
        '
        'Synchronize
        '
        Me.Synchronize.AutoSize = True
        Me.Synchronize.Location = New System.Drawing.Point(19, 20)
        Me.Synchronize.Name = "Synchronize"
        Me.Synchronize.Size = New System.Drawing.Size(84, 17)
        Me.Synchronize.TabIndex = 42
        Me.Synchronize.Text = "Synchronize"
        Me.Synchronize.UseVisualStyleBackColor = True
        '
        'ProgramButton
        '
        Me.ProgramButton.Location = New System.Drawing.Point(243, 297)
        Me.ProgramButton.Name = "ProgramButton"
        Me.ProgramButton.Size = New System.Drawing.Size(58, 27)
        Me.ProgramButton.TabIndex = 60
        Me.ProgramButton.Text = "Program"
        Me.ProgramButton.UseVisualStyleBackColor = True
        '
        'ProgramLabel
        '
        Me.ProgramLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProgramLabel.Location = New System.Drawing.Point(233, 292)
        Me.ProgramLabel.Name = "ProgramLabel"
        Me.ProgramLabel.Size = New System.Drawing.Size(146, 37)
        Me.ProgramLabel.TabIndex = 61
        '
        'RefreshControls
        '
        Me.RefreshControls.Location = New System.Drawing.Point(310, 297)
        Me.RefreshControls.Name = "RefreshControls"
        Me.RefreshControls.Size = New System.Drawing.Size(58, 27)
        Me.RefreshControls.TabIndex = 60
        Me.RefreshControls.Text = "Refresh"
        Me.RefreshControls.UseVisualStyleBackColor = True
        '
        'Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 617)
        Me.Controls.Add(Me.RefreshControls)
        Me.Controls.Add(Me.ProgramButton)
        Me.Controls.Add(Me.SynchronizeGroup)
        Me.Controls.Add(Me.ProtectionGroup)
        Me.Controls.Add(Me.Output2Group)
        Me.Controls.Add(Me.Output1Group)
        Me.Controls.Add(Me.ProgramLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Config"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Config"
        Me.Output1Group.ResumeLayout(False)
        Me.Output2Group.ResumeLayout(False)
        Me.ProtectionGroup.ResumeLayout(False)
        Me.ProtectionGroup.PerformLayout()
        Me.SynchronizeGroup.ResumeLayout(False)
        Me.SynchronizeGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Output1Group As System.Windows.Forms.GroupBox
    Friend WithEvents ChannelConfig1 As ChannelConfig
    Friend WithEvents Output2Group As System.Windows.Forms.GroupBox
    Friend WithEvents ChannelConfig2 As ChannelConfig
    Friend WithEvents ProtectionGroup As System.Windows.Forms.GroupBox
    Friend WithEvents AdjustTiming As System.Windows.Forms.RadioButton
    Friend WithEvents AdjustCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents SynchronizeGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Equalize As System.Windows.Forms.CheckBox
    Friend WithEvents Synchronize As System.Windows.Forms.CheckBox
    Friend WithEvents ProgramButton As System.Windows.Forms.Button
    Friend WithEvents ProgramLabel As System.Windows.Forms.Label
    Friend WithEvents RefreshControls As System.Windows.Forms.Button
End Class
