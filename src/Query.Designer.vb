<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Query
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.SerNumLabel = New System.Windows.Forms.Label
        Me.FWVerLabel = New System.Windows.Forms.Label
        Me.HWVerLabel = New System.Windows.Forms.Label
        Me.HWVersionText = New System.Windows.Forms.Label
        Me.Network = New System.Windows.Forms.GroupBox
        Me.MACAddrLabel = New System.Windows.Forms.Label
        Me.GatewayLabel = New System.Windows.Forms.Label
        Me.SubnetLabel = New System.Windows.Forms.Label
        Me.IPAddrLabel = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.OK_Button = New System.Windows.Forms.Button
        Me.EditButton = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.Network.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "HW Version"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "FW Version"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Serial Number"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SerNumLabel)
        Me.GroupBox1.Controls.Add(Me.FWVerLabel)
        Me.GroupBox1.Controls.Add(Me.HWVerLabel)
        Me.GroupBox1.Controls.Add(Me.HWVersionText)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(204, 74)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Device"
        '
        'SerNumLabel
        '
        Me.SerNumLabel.AutoSize = True
        Me.SerNumLabel.Location = New System.Drawing.Point(99, 50)
        Me.SerNumLabel.Name = "SerNumLabel"
        Me.SerNumLabel.Size = New System.Drawing.Size(53, 13)
        Me.SerNumLabel.TabIndex = 3
        Me.SerNumLabel.Text = "Unknown"
        '
        'FWVerLabel
        '
        Me.FWVerLabel.AutoSize = True
        Me.FWVerLabel.Location = New System.Drawing.Point(99, 33)
        Me.FWVerLabel.Name = "FWVerLabel"
        Me.FWVerLabel.Size = New System.Drawing.Size(53, 13)
        Me.FWVerLabel.TabIndex = 3
        Me.FWVerLabel.Text = "Unknown"
        '
        'HWVerLabel
        '
        Me.HWVerLabel.AutoSize = True
        Me.HWVerLabel.Location = New System.Drawing.Point(99, 16)
        Me.HWVerLabel.Name = "HWVerLabel"
        Me.HWVerLabel.Size = New System.Drawing.Size(53, 13)
        Me.HWVerLabel.TabIndex = 3
        Me.HWVerLabel.Text = "Unknown"
        '
        'HWVersionText
        '
        Me.HWVersionText.AutoSize = True
        Me.HWVersionText.Location = New System.Drawing.Point(93, 15)
        Me.HWVersionText.Name = "HWVersionText"
        Me.HWVersionText.Size = New System.Drawing.Size(0, 13)
        Me.HWVersionText.TabIndex = 2
        '
        'Network
        '
        Me.Network.Controls.Add(Me.MACAddrLabel)
        Me.Network.Controls.Add(Me.GatewayLabel)
        Me.Network.Controls.Add(Me.SubnetLabel)
        Me.Network.Controls.Add(Me.IPAddrLabel)
        Me.Network.Controls.Add(Me.Label7)
        Me.Network.Controls.Add(Me.Label8)
        Me.Network.Controls.Add(Me.Label11)
        Me.Network.Controls.Add(Me.Label9)
        Me.Network.Controls.Add(Me.Label10)
        Me.Network.Location = New System.Drawing.Point(11, 92)
        Me.Network.Name = "Network"
        Me.Network.Size = New System.Drawing.Size(203, 98)
        Me.Network.TabIndex = 2
        Me.Network.TabStop = False
        Me.Network.Text = "Network"
        '
        'MACAddrLabel
        '
        Me.MACAddrLabel.AutoSize = True
        Me.MACAddrLabel.Location = New System.Drawing.Point(99, 67)
        Me.MACAddrLabel.Name = "MACAddrLabel"
        Me.MACAddrLabel.Size = New System.Drawing.Size(53, 13)
        Me.MACAddrLabel.TabIndex = 3
        Me.MACAddrLabel.Text = "Unknown"
        '
        'GatewayLabel
        '
        Me.GatewayLabel.AutoSize = True
        Me.GatewayLabel.Location = New System.Drawing.Point(99, 50)
        Me.GatewayLabel.Name = "GatewayLabel"
        Me.GatewayLabel.Size = New System.Drawing.Size(53, 13)
        Me.GatewayLabel.TabIndex = 3
        Me.GatewayLabel.Text = "Unknown"
        '
        'SubnetLabel
        '
        Me.SubnetLabel.AutoSize = True
        Me.SubnetLabel.Location = New System.Drawing.Point(99, 33)
        Me.SubnetLabel.Name = "SubnetLabel"
        Me.SubnetLabel.Size = New System.Drawing.Size(53, 13)
        Me.SubnetLabel.TabIndex = 3
        Me.SubnetLabel.Text = "Unknown"
        '
        'IPAddrLabel
        '
        Me.IPAddrLabel.AutoSize = True
        Me.IPAddrLabel.Location = New System.Drawing.Point(99, 16)
        Me.IPAddrLabel.Name = "IPAddrLabel"
        Me.IPAddrLabel.Size = New System.Drawing.Size(53, 13)
        Me.IPAddrLabel.TabIndex = 3
        Me.IPAddrLabel.Text = "Unknown"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(93, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 13)
        Me.Label7.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(58, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "IP Address"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 67)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "MAC Address"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 50)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Gateway"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(70, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Subnet Mask"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.AutoSize = True
        Me.OK_Button.Location = New System.Drawing.Point(135, 196)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(79, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'EditButton
        '
        Me.EditButton.Location = New System.Drawing.Point(11, 195)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(79, 23)
        Me.EditButton.TabIndex = 3
        Me.EditButton.Text = "Edit Network"
        Me.EditButton.UseVisualStyleBackColor = True
        '
        'Query
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(227, 226)
        Me.Controls.Add(Me.EditButton)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Network)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Query"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Query"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Network.ResumeLayout(False)
        Me.Network.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents HWVersionText As System.Windows.Forms.Label
    Friend WithEvents SerNumLabel As System.Windows.Forms.Label
    Friend WithEvents FWVerLabel As System.Windows.Forms.Label
    Friend WithEvents HWVerLabel As System.Windows.Forms.Label
    Friend WithEvents Network As System.Windows.Forms.GroupBox
    Friend WithEvents MACAddrLabel As System.Windows.Forms.Label
    Friend WithEvents GatewayLabel As System.Windows.Forms.Label
    Friend WithEvents SubnetLabel As System.Windows.Forms.Label
    Friend WithEvents IPAddrLabel As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents EditButton As System.Windows.Forms.Button
End Class
