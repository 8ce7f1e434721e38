' Stand-in for the Windows service manager's System.ServiceProcess (not the real assembly): only
' what the program calls, working on the service files of ServiceStore.

Namespace System.ServiceProcess
    Public Enum ServiceControllerStatus
        Stopped = 1
        Running = 4
    End Enum

    Public Class ServiceController
        Inherits Component
        Private _serviceName As String

        Public Sub New(ByVal name As String)
            _serviceName = name
        End Sub

        ''' <summary>
        ''' The store is this machine's, so the machine name only names where the call goes.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal machineName As String)
            _serviceName = name
        End Sub

        Public ReadOnly Property ServiceName() As String
            Get
                Return Path.GetFileName(FileOf(_serviceName))
            End Get
        End Property

        Public ReadOnly Property DisplayName() As String
            Get
                Dim name As String = Value(Read(_serviceName), "DisplayName")
                Return If(name = "", ServiceName, name)
            End Get
        End Property

        Public ReadOnly Property Status() As ServiceControllerStatus
            Get
                ' Read from the store on every call, whereas the real class keeps the status it
                ' fetched until Refresh is called.
                If Value(Read(_serviceName), "State") = "Running" Then Return ServiceControllerStatus.Running
                Return ServiceControllerStatus.Stopped
            End Get
        End Property

        Public Sub Start()
            If Value(Read(_serviceName), "StartMode") = "Disabled" Then
                Throw New InvalidOperationException("Cannot start service " & _serviceName & " on computer '.'.", _
                    New Win32Exception(1058, "The service cannot be started, either because it is disabled or because it has no enabled devices associated with it."))
            End If
            ' The state is Running at once, whereas the real Start only sends the request and the
            ' service passes through StartPending.
            Write(_serviceName, "State", "Running")
        End Sub

        Public Sub [Stop]()
            Write(_serviceName, "State", "Stopped")
        End Sub

        Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus, ByVal timeout As TimeSpan)
            Dim deadline As DateTime = DateTime.UtcNow + timeout
            Do While Status <> desiredStatus
                If DateTime.UtcNow >= deadline Then Throw New TimeoutException("Time out has expired and the operation has not been completed.")
                Thread.Sleep(250)
            Loop
        End Sub

        Public Shared Function GetServices() As ServiceController()
            Dim list As New Collections.Generic.List(Of ServiceController)
            If Directory.Exists(Folder()) Then
                For Each f As String In Directory.GetFiles(Folder())
                    list.Add(New ServiceController(Path.GetFileName(f)))
                Next
            End If
            Return list.ToArray()
        End Function
    End Class
End Namespace
