Public Module AIPulsarUtil
    ''' <summary>
    ''' Cuts a driver buffer filled with LSet at its first Chr(0) and trims the padding.
    ''' </summary>
    Public Function CTrim(ByVal s As String) As String
        Dim nul As Integer = s.IndexOf(Chr(0))
        If nul >= 0 Then s = s.Substring(0, nul)
        Return s.Trim()
    End Function
End Module
