''' <summary>
''' Adds or edits one network entry (name, IP address, subnet, gateway) for Connection.
''' </summary>
Public Class IPDialog
    ''' <summary>
    ''' Set once by the constructor. OK hands the checked entry back through this parent's
    ''' addrChange rather than returning it to the caller.
    ''' </summary>
    Private theParent As Connection

    Public Sub New(ByRef parent As Connection, ByVal name As String, ByVal ip As String, ByVal subnet As String, ByVal gateway As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        theParent = parent
        NameText.Text = name
        IPAddrText.Text = ip
        SubnetText.Text = subnet
        GatewayText.Text = gateway
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' A name of only spaces counts as blank. Because of the ElseIf, each click shows at most
        ' one message, and a failed check leaves the dialog open with all four boxes as typed.
        If NameText.Text.Trim() = "" Then
            MsgBox("Enter a name for the connection.", MsgBoxStyle.Exclamation)
        ElseIf IPOnlyDialog.AddressesValid(IPAddrText, SubnetText, GatewayText) Then
            theParent.addrChange(NameText.Text, IPAddrText.Text, SubnetText.Text, GatewayText.Text)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
