' Stand-in for the updater AutoUpdate24.exe (not the real one): appends the A= and F= arguments it
' was started with, as one line, to AutoUpdate24.log beside itself.

Module AutoUpdate24
    Sub Main(ByVal args() As String)
        File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AutoUpdate24.log"), String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
