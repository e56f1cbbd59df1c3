''' <summary>
''' Edits the device's IP address, subnet and gateway for Query.
''' </summary>
Public Class IPOnlyDialog
    Private theParent As Query

    Public Sub New(ByRef parent As Query, ByVal ip As String, ByVal subnet As String, ByVal gateway As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        theParent = parent
        IPAddrText.Text = ip
        SubnetText.Text = subnet
        GatewayText.Text = gateway
    End Sub

    ''' <summary>
    ''' True when every box holds four dotted numbers, the form Connection parses back; otherwise a
    ''' message is shown.
    ''' </summary>
    Friend Shared Function AddressesValid(ByVal ParamArray boxes() As TextBox) As Boolean
        For Each box As TextBox In boxes
            If Not System.Text.RegularExpressions.Regex.IsMatch(box.Text, "^\d{1,3}(\.\d{1,3}){3}$") Then
                MsgBox("Enter each address as four numbers separated by dots.", MsgBoxStyle.Exclamation)
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If AddressesValid(IPAddrText, SubnetText, GatewayText) Then
            theParent.addrChange(IPAddrText.Text, SubnetText.Text, GatewayText.Text)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
