Imports System.IO

'The agent's audit upload and its reader of INI files.
Public Module QuadeNex

    'Collects this computer's information and uploads it to the update server.
    Public Sub PerformAudit()
        Dim hostname As String = System.Net.Dns.GetHostName
        Dim audit As String = "Computer: " & hostname & vbCrLf _
            & "User: " & Environment.UserName & vbCrLf _
            & "OS: " & Environment.OSVersion.ToString & vbCrLf _
            & "MAC Address: " & Form1.getMacAddress() & vbCrLf _
            & "Date: " & Now()
        Dim client As New System.Net.WebClient()
        client.UploadString("http://updates.dordano.example/audit/" & hostname & ".txt", audit)
        client.Dispose()
    End Sub

    Public Class IniFile
        Private ReadOnly path As String

        Public Sub New(path As String)
            Me.path = path
        End Sub

        'Reads a value as Windows does: names in any case, the value trimmed, the default when the file, section or key is missing.
        Public Function GetString(section As String, key As String, defaultValue As String) As String
            Dim lines As String()
            Try
                lines = File.ReadAllLines(path)
            Catch ex As IOException 'no such file or folder
                Return defaultValue
            End Try
            Dim current As String = Nothing
            For Each rawLine As String In lines
                Dim line As String = rawLine.Trim()
                Dim eq As Integer = line.IndexOf("="c)
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    current = line.Substring(1, line.Length - 2).Trim()
                ElseIf eq > 0 AndAlso String.Equals(current, section, StringComparison.OrdinalIgnoreCase) _
                        AndAlso String.Equals(line.Substring(0, eq).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                    Return line.Substring(eq + 1).Trim()
                End If
            Next
            Return defaultValue
        End Function
    End Class
End Module
