''' <summary>
''' Reads firmware, hardware, serial number and network settings from a CPulsar2 device in the
''' constructor, and the Load handler copies them into labels. The edit button opens an IPOnlyDialog
''' given this form and the current addresses, while addrChange writes new addresses to the stored
''' device and refreshes the labels when that succeeds.
''' </summary>
Public Class Query
    Dim fwVer As String
    Dim hwVer As String
    Dim serNum As String
    Dim ipAddr As String
    Dim subnetAddr As String
    Dim gatewayAddr As String
    Dim MACAddr As String
    ''' <summary>
    ''' Kept so that addrChange writes to the same device the constructor read from.
    ''' </summary>
    Dim pulsar As CPulsar2

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs after the constructor, so the fields already hold whatever the device calls left in
    ''' them.
    ''' </summary>
    Private Sub Query_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FWVerLabel.Text = fwVer
        HWVerLabel.Text = hwVer
        SerNumLabel.Text = serNum
        IPAddrLabel.Text = ipAddr
        SubnetLabel.Text = subnetAddr
        GatewayLabel.Text = gatewayAddr
        MACAddrLabel.Text = MACAddr
    End Sub

    Public Sub New(ByRef p_Pulsar As CPulsar2)
        MyBase.New()
        Dim err As Int16
        Me.InitializeComponent()

        ' Get version info
        pulsar = p_Pulsar
        ' LSet turns each unset field into 256 spaces before it is passed to GetVersion.
        fwVer = LSet(fwVer, 256)
        hwVer = LSet(hwVer, 256)
        serNum = LSet(serNum, 256)
        err = p_Pulsar.GetVersion(fwVer, hwVer, serNum)

        ' Get ip settings
        ipAddr = LSet(ipAddr, 256)
        subnetAddr = LSet(subnetAddr, 256)
        gatewayAddr = LSet(gatewayAddr, 256)
        MACAddr = LSet(MACAddr, 256)
        err = p_Pulsar.GetIPSettings(ipAddr, subnetAddr, gatewayAddr, MACAddr)
    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click
        Dim ipDialog As IPOnlyDialog
        ' The dialog gets the label text, which addrChange may have changed since the constructor
        ' read the fields.
        ipDialog = New IPOnlyDialog(Me, IPAddrLabel.Text, SubnetLabel.Text, GatewayLabel.Text)
        ipDialog.ShowDialog()
        ipDialog.Dispose()
    End Sub

    Public Sub addrChange(ByVal ip As String, ByVal subnet As String, ByVal gateway As String)
        Dim err As Int16

        ' Writes through the device object the constructor stored; the labels change only when the
        ' device takes the new addresses.
        err = pulsar.SetIPSettings(ip, subnet, gateway)
        If err = 0 Then
            IPAddrLabel.Text = ip
            SubnetLabel.Text = subnet
            GatewayLabel.Text = gateway
        End If

    End Sub
End Class
