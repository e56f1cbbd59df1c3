''' <summary>
''' The MDI main window. It opens Config (or, for the single-panel item, Configuration) windows on a
''' port and acts on the active Config window's device.
''' </summary>
Public Class Pulsar320AppMain
    ''' <summary>
    ''' True only while the single-panel item's USBConnect dialog is open. The Finally below resets
    ''' it, so a dialog that throws cannot leave later connects opening Configuration windows.
    ''' </summary>
    Private singlePanel As Boolean

    Public Sub New()
        InitializeComponent()
        ' The device items start greyed out because no Config window is connected yet.
        ChildConnected(False)
    End Sub

    Public Sub launchConfig(ByVal port As Byte, ByVal name As String)
        ' The flag from SinglePanelMenu_Click picks the window type. Only the Configuration branch
        ' sets MdiParent here.
        If singlePanel Then
            Dim panel As New Configuration(port, name, Me)
            panel.MdiParent = Me
            panel.Show()
        Else
            Dim config As New Config(port, name, Me)
            config.Show()
        End If
    End Sub

    ''' <summary>
    ''' Enables the items that act on a connected Config window.
    ''' </summary>
    Public Sub ChildConnected(ByVal connected As Boolean)
        QueryMenu.Enabled = connected
        SettingsMenu.Enabled = connected
        SaveMenu.Enabled = connected
        OpenMenu.Enabled = connected
    End Sub

    ''' <summary>
    ''' Returns Nothing when no child is active or the active child is a Configuration window, so
    ''' the four device items then do nothing.
    ''' </summary>
    Private Function ActiveConfig() As Config
        Return TryCast(Me.ActiveMdiChild, Config)
    End Function

    Private Sub USBMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles USBMenu.Click
        Dim dialog As New USBConnect(Me)
        dialog.ShowDialog()
    End Sub

    Private Sub NetworkMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NetworkMenu.Click
        Dim dialog As New Connection(Me)
        dialog.ShowDialog()
    End Sub

    Private Sub SinglePanelMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SinglePanelMenu.Click
        singlePanel = True
        Try
            Dim dialog As New USBConnect(Me)
            dialog.ShowDialog()
        Finally
            singlePanel = False
        End Try
    End Sub

    Private Sub QueryMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles QueryMenu.Click
        Dim config As Config = ActiveConfig()
        If config IsNot Nothing Then
            Dim dialog As New Query(config.GetPulsar())
            dialog.ShowDialog()
        End If
    End Sub

    Private Sub SettingsMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SettingsMenu.Click
        Dim config As Config = ActiveConfig()
        If config IsNot Nothing Then
            Dim dialog As New Settings(config.GetPulsar())
            dialog.ShowDialog()
        End If
    End Sub

    Private Sub SaveMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveMenu.Click
        Dim config As Config = ActiveConfig()
        If config IsNot Nothing Then
            Dim dialog As New SaveFileDialog()
            ' Cancelling the file dialog writes nothing.
            If dialog.ShowDialog() = DialogResult.OK Then SaveSettingsFile(config, dialog.FileName)
        End If
    End Sub

    Private Sub OpenMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OpenMenu.Click
        Dim config As Config = ActiveConfig()
        If config IsNot Nothing Then
            Dim dialog As New OpenFileDialog()
            If dialog.ShowDialog() = DialogResult.OK Then OpenSettingsFile(config, dialog.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Writes the window's panel settings to fileName with BinaryFormatter.
    ''' </summary>
    Friend Sub SaveSettingsFile(ByVal config As Config, ByVal fileName As String)
        ' File.Create truncates an existing file. OpenSettingsFile casts what it reads to
        ' PulsarData, so GetDialogSettings must keep returning that type for saved files to open.
        Dim binary As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        Using file As System.IO.FileStream = System.IO.File.Create(fileName)
            binary.Serialize(file, config.GetDialogSettings())
        End Using
    End Sub

    Friend Sub OpenSettingsFile(ByVal config As Config, ByVal fileName As String)
        Dim binary As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        Using file As System.IO.FileStream = System.IO.File.OpenRead(fileName)
            ' A file holding another type makes the CType throw before SetDialogSettings runs, so
            ' the panels are left as they were.
            config.SetDialogSettings(CType(binary.Deserialize(file), PulsarData))
        End Using
    End Sub

    Private Sub ExitMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitMenu.Click
        Me.Close()
    End Sub
End Class
