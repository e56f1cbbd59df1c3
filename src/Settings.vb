Public Class Settings
    Dim connPort As Byte
    Dim pulsar As CPulsar2
    Sub New(ByRef p_Pulsar As CPulsar2)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        pulsar = p_Pulsar
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim slewChans(1), disableProt As Byte
        Dim diffTrig(1), limit48v As Byte

        ' Index 0 to 3 follows the item order Low to High. With no selection (text typed in a box)
        ' SelectedIndex is -1, which is no slew rate, so nothing is written.
        If SlewChan1.SelectedIndex < 0 Or SlewChan2.SelectedIndex < 0 Then
            MsgBox("Select a slew rate for each channel.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        slewChans(0) = SlewChan1.SelectedIndex()
        slewChans(1) = SlewChan2.SelectedIndex()

        ' A checked box converts to Byte as 255, and an unchecked one as 0.
        diffTrig(0) = DiffTrig1Check.Checked
        diffTrig(1) = DiffTrig2Check.Checked

        limit48v = Limit48VCheck.Checked
        pulsar.SetSettings(slewChans, diffTrig, limit48v, disableProt)
        MsgBox("Any changes require the controller power to be toggled OFF-ON to apply.")
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Sub New(ByVal cfgPort As Byte)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        connPort = cfgPort
    End Sub

    Private Sub Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim slewChans(1), diffTrig(1), limit48v, disableProt As Byte
        Dim err As Short

        pulsar.GetSettings(slewChans, diffTrig, limit48v, disableProt)

        If (err = 0) Then
            ' A stored value above 3 makes SelectedIndex throw ArgumentOutOfRangeException.
            SlewChan1.SelectedIndex() = slewChans(0)
            SlewChan2.SelectedIndex() = slewChans(1)
            ' Any nonzero byte converts to True.
            DiffTrig1Check.Checked = diffTrig(0)
            DiffTrig2Check.Checked = diffTrig(1)
            Limit48VCheck.Checked = limit48v
        End If

    End Sub
End Class
