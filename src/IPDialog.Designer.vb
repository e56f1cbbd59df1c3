<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IPDialog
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
        Me.NameLabel = New System.Windows.Forms.Label()
        Me.NameText = New System.Windows.Forms.TextBox()
        Me.IPAddrLabel = New System.Windows.Forms.Label()
        Me.IPAddrText = New System.Windows.Forms.TextBox()
        Me.SubnetLabel = New System.Windows.Forms.Label()
        Me.SubnetText = New System.Windows.Forms.TextBox()
        Me.GatewayLabel = New System.Windows.Forms.Label()
        Me.GatewayText = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'NameLabel
        '
        Me.NameLabel.AutoSize = True
        Me.NameLabel.Location = New System.Drawing.Point(12, 18)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Text = "Name"
        '
        'NameText
        '
        Me.NameText.Location = New System.Drawing.Point(90, 15)
        Me.NameText.Name = "NameText"
        Me.NameText.Size = New System.Drawing.Size(150, 20)
        Me.NameText.TabIndex = 0
        '
        'IPAddrLabel
        '
        Me.IPAddrLabel.AutoSize = True
        Me.IPAddrLabel.Location = New System.Drawing.Point(12, 46)
        Me.IPAddrLabel.Name = "IPAddrLabel"
        Me.IPAddrLabel.Text = "IP Address"
        '
        'IPAddrText
        '
        Me.IPAddrText.Location = New System.Drawing.Point(90, 43)
        Me.IPAddrText.Name = "IPAddrText"
        Me.IPAddrText.Size = New System.Drawing.Size(150, 20)
        Me.IPAddrText.TabIndex = 1
        '
        'SubnetLabel
        '
        Me.SubnetLabel.AutoSize = True
        Me.SubnetLabel.Location = New System.Drawing.Point(12, 74)
        Me.SubnetLabel.Name = "SubnetLabel"
        Me.SubnetLabel.Text = "Subnet"
        '
        'SubnetText
        '
        Me.SubnetText.Location = New System.Drawing.Point(90, 71)
        Me.SubnetText.Name = "SubnetText"
        Me.SubnetText.Size = New System.Drawing.Size(150, 20)
        Me.SubnetText.TabIndex = 2
        '
        'GatewayLabel
        '
        Me.GatewayLabel.AutoSize = True
        Me.GatewayLabel.Location = New System.Drawing.Point(12, 102)
        Me.GatewayLabel.Name = "GatewayLabel"
        Me.GatewayLabel.Text = "Gateway"
        '
        'GatewayText
        '
        Me.GatewayText.Location = New System.Drawing.Point(90, 99)
        Me.GatewayText.Name = "GatewayText"
        Me.GatewayText.Size = New System.Drawing.Size(150, 20)
        Me.GatewayText.TabIndex = 3
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(92, 132)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(170, 132)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "Cancel"
        '
        'IPDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(252, 165)
        Me.Controls.Add(Me.NameLabel)
        Me.Controls.Add(Me.NameText)
        Me.Controls.Add(Me.IPAddrLabel)
        Me.Controls.Add(Me.IPAddrText)
        Me.Controls.Add(Me.SubnetLabel)
        Me.Controls.Add(Me.SubnetText)
        Me.Controls.Add(Me.GatewayLabel)
        Me.Controls.Add(Me.GatewayText)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IPDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Connection Address"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameText As System.Windows.Forms.TextBox
    Friend WithEvents IPAddrLabel As System.Windows.Forms.Label
    Friend WithEvents IPAddrText As System.Windows.Forms.TextBox
    Friend WithEvents SubnetLabel As System.Windows.Forms.Label
    Friend WithEvents SubnetText As System.Windows.Forms.TextBox
    Friend WithEvents GatewayLabel As System.Windows.Forms.Label
    Friend WithEvents GatewayText As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
