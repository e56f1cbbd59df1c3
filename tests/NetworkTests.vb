''' <summary>
''' Checks the Connection list of network entries and the two address editors. Entries are shown as
''' name:::ip:::subnet:::gateway strings and persist in tcpdata.bin in the working folder. The first
''' test deletes that file to start empty, then locks it to make both load and save fail. Query
''' reads the device's identity and edits its address through IPOnlyDialog.
''' </summary>
Public Class NetworkTests
    ''' <summary>
    ''' Fills all four boxes and presses OK, so validation and addrChange run as for a user.
    ''' </summary>
    Private Shared Sub FillAddress(ByVal f As Form, ByVal name As String, ByVal ip As String, ByVal subnet As String, ByVal gateway As String)
        Dim dialog = CType(f, IPDialog)
        dialog.NameText.Text = name
        dialog.IPAddrText.Text = ip
        dialog.SubnetText.Text = subnet
        dialog.GatewayText.Text = gateway
        dialog.OK_Button.PerformClick()
    End Sub

    Private Shared Function OpenList(ByVal main As Pulsar320AppMain) As Connection
        Dim list As New Connection(main)
        list.Show()
        Return list
    End Function

    <Fact>
    Public Sub ListAddsEditsRemovesAndComesBack()
        ' With no file, the list starts empty, so indexes 0 to 2 are lab, bench and line.
        IO.File.Delete("tcpdata.bin")
        Dim main = StartMain()
        Try
            Dim list = OpenList(main)
            OnDialog(Function(f) TypeOf f Is IPDialog, Sub(f) FillAddress(f, "lab", "127.0.0.5", "255.0.0.0", "127.0.0.1"))
            list.Add.PerformClick()
            OnDialog(Function(f) TypeOf f Is IPDialog, Sub(f) FillAddress(f, "bench", "127.0.0.6", "255.0.0.0", "127.0.0.1"))
            list.Add.PerformClick()
            OnDialog(Function(f) TypeOf f Is IPDialog, Sub(f) FillAddress(f, "line", "127.0.0.7", "255.0.0.0", "127.0.0.1"))
            list.Add.PerformClick()

            Dim shown As String = ""
            ' Edit fills IPDialog from the selected entry (index 1, bench) and replaces that entry
            ' in place.
            list.ConnectName.SelectedIndex = 1
            OnDialog(Function(f) TypeOf f Is IPDialog,
                     Sub(f)
                         shown = CType(f, IPDialog).NameText.Text & " " & CType(f, IPDialog).IPAddrText.Text
                         FillAddress(f, "bench 2", "127.0.0.8", "255.0.0.0", "127.0.0.1")
                     End Sub)
            list.Edit.PerformClick()
            Assert.Equal("bench 127.0.0.6", shown)

            list.ConnectName.SelectedIndex = 0
            ' Removing index 0 drops lab. After closing, a new list must load bench 2 then line,
            ' in that order.
            list.Remove.PerformClick()
            list.Close()

            list = OpenList(main)
            Assert.Equal(New Object() {"bench 2:::127.0.0.8:::255.0.0.0:::127.0.0.1", "line:::127.0.0.7:::255.0.0.0:::127.0.0.1"}, list.ConnectName.Items.Cast(Of Object)().ToArray())
            list.Close()

            ' FileShare.None blocks both the read and the writes, so the list opens empty and each
            ' failed save shows one box, two in all.
            Using locked As New IO.FileStream("tcpdata.bin", IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
                list = OpenList(main)
                Assert.Empty(list.ConnectName.Items)
                ' Closing and then disposing each try to save.
                Dim boxes = {CloseMessageBox(), CloseMessageBox()}
                list.Close()
                Assert.Equal(2, boxes.Sum(Function(b) b()))
            End Using
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AddressDialogRefusesBlankOrMalformedFields()
        Dim main = StartMain()
        Try
            Dim list = OpenList(main)
            Dim before = list.ConnectName.Items.Count
            ' A blank name, a three-part IP and an empty IP are each refused with exactly one box.
            ' The dialog stays visible, and Cancel then closes it with nothing added.
            For Each entry In {({"", "127.0.0.5"}), ({"lab", "127.0.5"}), ({"lab", ""})}
                Dim boxes = CloseMessageBox()
                Dim stillOpen As Boolean
                OnDialog(Function(f) TypeOf f Is IPDialog,
                         Sub(f)
                             FillAddress(f, entry(0), entry(1), "255.0.0.0", "127.0.0.1")
                             stillOpen = f.Visible
                             CType(f, IPDialog).Cancel_Button.PerformClick()
                         End Sub)
                list.Add.PerformClick()
                Assert.Equal(1, boxes())
                Assert.True(stillOpen)
            Next
            Assert.Equal(before, list.ConnectName.Items.Count)
            list.Close()
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ConnectOpensConfigOnTheEntrysAddress()
        Dim main = StartMain()
        Try
            Dim list = OpenList(main)
            list.ConnectName.Items.Clear()
            list.ConnectName.Items.Add("far:::127.0.0.9:::255.0.0.0:::127.0.0.1")
            list.ConnectName.Items.Add("near:::127.0.0.10:::255.0.0.0:::127.0.0.1")
            list.ConnectName.SelectedIndex = 1
            list.Connect.PerformClick()
            Dim config = CType(main.MdiChildren.Single(), Config)
            Assert.True(WaitFor(Function() config.GetPulsar().PulsarConnected))
            Assert.StartsWith("127.0.0.10|", DeviceAddress(26))
        Finally
            main.Close()
        End Try
    End Sub

    <Fact>
    Public Sub QueryShowsTheDeviceAndEditsItsAddress()
        Dim main = StartMain()
        Try
            Dim config = OpenConfig(main, 40)
            Dim shown As String = "", refused As String = ""
            OnDialog(Function(f) TypeOf f Is Query,
                     Sub(f)
                         Dim query = CType(f, Query)
                         shown = String.Join("|", query.FWVerLabel.Text, query.HWVerLabel.Text, query.SerNumLabel.Text, query.IPAddrLabel.Text, query.SubnetLabel.Text, query.GatewayLabel.Text, query.MACAddrLabel.Text)
                         OnDialog(Function(d) TypeOf d Is IPOnlyDialog,
                                  Sub(d)
                                      CType(d, IPOnlyDialog).IPAddrText.Text = "300.0.1.40"
                                      CType(d, IPOnlyDialog).OK_Button.PerformClick()
                                  End Sub)
                         query.EditButton.PerformClick()
                         refused = query.IPAddrLabel.Text
                         OnDialog(Function(d) TypeOf d Is IPOnlyDialog,
                                  Sub(d)
                                      CType(d, IPOnlyDialog).IPAddrText.Text = "127.0.1.40"
                                      CType(d, IPOnlyDialog).OK_Button.PerformClick()
                                  End Sub)
                         query.EditButton.PerformClick()
                         query.OK_Button.PerformClick()
                     End Sub)
            main.QueryMenu.PerformClick()
            Assert.Equal("FW 2.05|HW C|SN000140|127.0.0.40|255.255.255.0|0.0.0.0|00:50:C2:00:01:28", shown)
            Assert.Equal("127.0.0.40", refused)
            Assert.Equal("127.0.1.40|255.255.255.0|0.0.0.0", DeviceAddress(40))
        Finally
            main.Close()
        End Try
    End Sub
End Class
