' Stand-in for the Windows service manager's own store (not the real one): one text file per
' service in a folder, the file named by the service name and holding "Key=Value" lines
' (DisplayName, State, StartMode, Description). The folder is MYSTARTER24_SERVICES, else
' ~/.mystarter24/services. The System.Management stand-in reads and writes the same files.

Namespace System.ServiceProcess
    Friend Module ServiceStore

        Friend Function Folder() As String
            Dim path As String = Environment.GetEnvironmentVariable("MYSTARTER24_SERVICES")
            If String.IsNullOrEmpty(path) Then
                path = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".mystarter24", "services")
            End If
            Return path
        End Function

        ''' <summary>
        ''' Service names are matched without regard to case, as the service manager does.
        ''' </summary>
        Friend Function FileOf(ByVal serviceName As String) As String
            If Directory.Exists(Folder()) Then
                For Each f As String In Directory.GetFiles(Folder())
                    If String.Equals(Path.GetFileName(f), serviceName, StringComparison.OrdinalIgnoreCase) Then Return f
                Next
            End If
            Throw New InvalidOperationException("Cannot open " & serviceName & " service on computer '.'.", _
                New Win32Exception(1060, "The specified service does not exist as an installed service."))
        End Function

        Friend Function Read(ByVal serviceName As String) As Dictionary(Of String, String)
            Dim values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line As String In File.ReadAllLines(FileOf(serviceName))
                Dim i As Integer = line.IndexOf("="c)
                If i > 0 Then values(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
            Next
            Return values
        End Function

        Friend Sub Write(ByVal serviceName As String, ByVal key As String, ByVal value As String)
            Dim values As Dictionary(Of String, String) = Read(serviceName)
            Dim lines As New List(Of String)
            values(key) = value
            For Each pair As KeyValuePair(Of String, String) In values
                lines.Add(pair.Key & "=" & pair.Value)
            Next
            File.WriteAllLines(FileOf(serviceName), lines.ToArray())
        End Sub

        Friend Function Value(ByVal values As Dictionary(Of String, String), ByVal key As String) As String
            Dim found As String = Nothing
            If values.TryGetValue(key, found) Then Return found
            Return ""
        End Function
    End Module
End Namespace
