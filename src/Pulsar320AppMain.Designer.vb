<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Pulsar320AppMain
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
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.FileMenu = New System.Windows.Forms.MenuItem
        Me.OpenMenu = New System.Windows.Forms.MenuItem
        Me.SaveMenu = New System.Windows.Forms.MenuItem
        Me.ExitMenu = New System.Windows.Forms.MenuItem
        Me.ConnectMenu = New System.Windows.Forms.MenuItem
        Me.USBMenu = New System.Windows.Forms.MenuItem
        Me.NetworkMenu = New System.Windows.Forms.MenuItem
        Me.SinglePanelMenu = New System.Windows.Forms.MenuItem
        Me.DeviceMenu = New System.Windows.Forms.MenuItem
        Me.QueryMenu = New System.Windows.Forms.MenuItem
        Me.SettingsMenu = New System.Windows.Forms.MenuItem
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FileMenu, Me.ConnectMenu, Me.DeviceMenu})
        '
        'FileMenu
        '
        Me.FileMenu.Index = 0
        Me.FileMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.OpenMenu, Me.SaveMenu, Me.ExitMenu})
        Me.FileMenu.Text = "&File"
        Me.OpenMenu.Index = 0
        Me.OpenMenu.Text = "&Open..."
        Me.SaveMenu.Index = 1
        Me.SaveMenu.Text = "&Save..."
        Me.ExitMenu.Index = 2
        Me.ExitMenu.Text = "E&xit"
        '
        'ConnectMenu
        '
        Me.ConnectMenu.Index = 1
        Me.ConnectMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.USBMenu, Me.NetworkMenu, Me.SinglePanelMenu})
        Me.ConnectMenu.Text = "&Connect"
        Me.USBMenu.Index = 0
        Me.USBMenu.Text = "&USB..."
        Me.NetworkMenu.Index = 1
        Me.NetworkMenu.Text = "&Network..."
        Me.SinglePanelMenu.Index = 2
        Me.SinglePanelMenu.Text = "Single &Panel..."
        '
        'DeviceMenu
        '
        Me.DeviceMenu.Index = 2
        Me.DeviceMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.QueryMenu, Me.SettingsMenu})
        Me.DeviceMenu.Text = "&Device"
        Me.QueryMenu.Index = 0
        Me.QueryMenu.Text = "&Query..."
        Me.SettingsMenu.Index = 1
        Me.SettingsMenu.Text = "&Settings..."
        '
        'Pulsar320AppMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu1
        Me.Name = "Pulsar320AppMain"
        Me.Text = "Strobe Controller"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents FileMenu As System.Windows.Forms.MenuItem
    Friend WithEvents OpenMenu As System.Windows.Forms.MenuItem
    Friend WithEvents SaveMenu As System.Windows.Forms.MenuItem
    Friend WithEvents ExitMenu As System.Windows.Forms.MenuItem
    Friend WithEvents ConnectMenu As System.Windows.Forms.MenuItem
    Friend WithEvents USBMenu As System.Windows.Forms.MenuItem
    Friend WithEvents NetworkMenu As System.Windows.Forms.MenuItem
    Friend WithEvents SinglePanelMenu As System.Windows.Forms.MenuItem
    Friend WithEvents DeviceMenu As System.Windows.Forms.MenuItem
    Friend WithEvents QueryMenu As System.Windows.Forms.MenuItem
    Friend WithEvents SettingsMenu As System.Windows.Forms.MenuItem
End Class
