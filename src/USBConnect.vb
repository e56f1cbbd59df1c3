''' <summary>
''' Dialog that lets the user pick a USB port and passes its list index and a "USB "-prefixed label
''' to the parent window's launchConfig, then closes.
''' </summary>
Public Class USBConnect
    Dim theMDIParent As Pulsar320AppMain
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectButton.Click
        ' With nothing selected, the first port is used, so Items is never read at index -1.
        If (PortSelectList.SelectedIndex = -1) Then PortSelectList.SelectedIndex = 0
        theMDIParent.launchConfig(PortSelectList.SelectedIndex, "USB " & PortSelectList.Items(PortSelectList.SelectedIndex))
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New(ByRef parent As Pulsar320AppMain)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        theMDIParent = parent
        PortSelectList.SelectedIndex = 0
    End Sub

End Class
