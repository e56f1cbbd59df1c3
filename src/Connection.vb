' Keeps a list of named network connections, each held as one string of name, IP, subnet and
' gateway joined by ":::", and stores it in tcpdata.bin between sessions. The list is read from
' the file when the form loads and written back when the form closes or is disposed. Add and Edit
' set isEdit before opening an IPDialog, so that a later addrChange call either appends an entry
' or replaces the selected one. Connect parses the selected entry and hands its IP, with a code
' built from its position, to the parent form, then closes.
Imports System.Text.RegularExpressions

Public Class Connection
    Public theMDIParent As Pulsar320AppMain
    ''' <summary>
    ''' True while an open dialog edits the selected entry and False when adding; addrChange reads
    ''' it to choose between replacing and appending.
    ''' </summary>
    Private isEdit As Boolean


    Private Sub Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Add.Click
        Dim ipdialog As New IPDialog(Me, "", "", "", "")
        isEdit = False
        ipdialog.ShowDialog()

    End Sub

    Private Sub Connection_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed, Me.Closing
        ' A relative path, so the file sits in the process's current working directory.
        Dim savefile As String = "tcpdata.bin"
        Dim theConnections As New ArrayList
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        Dim stream As IO.FileStream
        Try
            ' FileMode.Create empties an existing file, so the saved list is replaced rather than
            ' appended to.
            stream = New IO.FileStream(savefile, _
                IO.FileMode.Create, IO.FileAccess.Write)
        Catch ex As Exception
            ' A file that can't be written, locked or read-only, is reported and the list not saved.
            MsgBox("The connection list could not be saved." & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            Return
        End Try

        For Each theconnect As String In ConnectName.Items
            theConnections.Add(theconnect)
        Next

        ' The file holds only an ArrayList of strings, which is the one type ConnectionListBinder
        ' lets Connection_Load read back.
        formatter.Serialize(stream, theConnections)

        stream.Close()
    End Sub

    Private Sub Connection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim savefile As String = "tcpdata.bin"

        If IO.File.Exists(savefile) Then
            Dim stream As IO.FileStream = Nothing
            Try
                Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                ' Any type but ArrayList makes deserialization throw, and the empty Catch below
                ' then leaves the list as it is.
                formatter.Binder = New ConnectionListBinder()
                stream = New IO.FileStream(savefile, _
                    IO.FileMode.Open, IO.FileAccess.Read)
                ' Each element is then cast to String by the loop, so a non-string element also
                ' throws into the Catch.
                Dim readList As ArrayList = CType(formatter.Deserialize(stream), ArrayList)
                For Each theconnect As String In readList
                    ConnectName.Items.Add(theconnect)
                Next

            Catch
                'this is run if there is an exception
            End Try
            ' Closed after the Try, because a failure skips the rest of the block; entries added
            ' before a failure stay in the list.
            If stream IsNot Nothing Then stream.Close()
        End If
    End Sub

    Private Sub Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit.Click, ConnectName.DoubleClick
        If ConnectName.SelectedIndex <> -1 Then
            ' The greedy name group backtracks to the last ":::" that still leaves three
            ' digit-and-dot groups, so "a:::b:::1.2:::3:::4" gives name "a:::b".
            Dim myPattern As String = "(?<name>(\S|\s)+)\:\:\:(?<ip>(\d|\.)+)\:\:\:(?<subnet>(\d|\.)+)\:\:\:(?<gateway>(\d|\.)+)"
            Dim myRegex As New Regex(myPattern)
            ' An entry that doesn't match gives empty strings for every group.
            Dim name As String = myRegex.Match(ConnectName.Items(ConnectName.SelectedIndex)).Groups("name").ToString
            Dim ip As String = myRegex.Match(ConnectName.Items(ConnectName.SelectedIndex)).Groups("ip").ToString
            Dim subnet As String = myRegex.Match(ConnectName.Items(ConnectName.SelectedIndex)).Groups("subnet").ToString
            Dim gateway As String = myRegex.Match(ConnectName.Items(ConnectName.SelectedIndex)).Groups("gateway").ToString

            isEdit = True

            Dim ipdialog As New IPDialog(Me, name, ip, subnet, gateway)
            ipdialog.ShowDialog()
        End If
    End Sub

    Private Sub Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Remove.Click
        Dim selection As Integer

        selection = ConnectName.SelectedIndex
        If selection >= 0 Then
            ConnectName.Items.RemoveAt(selection)
            ' Three entries with index 2 removed leave two, so Min(1, 2) selects index 1; an
            ' emptied list gives -1, which clears the selection.
            selection = Math.Min(ConnectName.Items.Count - 1, selection)
            ConnectName.SelectedIndex = selection

        End If
    End Sub

    Private Sub Connect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Connect.Click
        If ConnectName.SelectedIndex <> -1 Then
            Dim name As String
            Dim ip As String
            Dim myPattern As String = "(?<name>(\S|\s)+)\:\:\:(?<ip>(\d|\.)+)\:\:\:(?<subnet>(\d|\.)+)\:\:\:(?<gateway>(\d|\.)+)"
            Dim myRegex As New Regex(myPattern)
            name = myRegex.Match(ConnectName.Items(ConnectName.SelectedIndex)).Groups("name").ToString
            ip = myRegex.Match(ConnectName.Items(ConnectName.SelectedIndex)).Groups("ip").ToString

            ' Index 0 gives 25 and index 230 gives 255; any higher index doesn't fit in a Byte and
            ' CByte throws an OverflowException.
            theMDIParent.launchConfig(CByte(ConnectName.SelectedIndex + 25), ip)
            Me.Close()
        End If
    End Sub

    Public Sub addrChange(ByVal name As String, ByVal ip As String, ByVal subnet As String, ByVal gateway As String)
        Dim connectStr As String
        ' This is the same ":::" layout that Edit_Click and Connect_Click parse with their
        ' pattern.
        connectStr = name + ":::" + ip + ":::" + subnet + ":::" + gateway

        If isEdit Then
            ' The replacement takes the selected position.
            ConnectName.Items(ConnectName.SelectedIndex) = connectStr
        Else
            ConnectName.Items.Add(connectStr)
        End If

    End Sub

    Public Sub New(ByRef parent As Pulsar320AppMain)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        theMDIParent = parent
    End Sub

    'only the saved list itself may be read back from the connection file
    Private Class ConnectionListBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' The assembly name is ignored; only the full type name is compared.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As System.Type
            If typeName = GetType(ArrayList).FullName Then
                Return GetType(ArrayList)
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in connection file.")
        End Function
    End Class
End Class
