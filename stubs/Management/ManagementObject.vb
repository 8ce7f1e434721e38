' Stand-in for WMI's System.Management (not the real assembly): only what
' frmServiceWahl.StartService calls, for Win32_Service objects of the service manager stand-in's
' store (StartMode, State, Description of the service named in the path).

Namespace System.Management
    Public Class InvokeMethodOptions
    End Class

    Public Class ManagementBaseObject
        Private _properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                If Not _properties.ContainsKey(propertyName) Then Throw New ArgumentException("Not found: " & propertyName)
                Return _properties(propertyName)
            End Get
            Set(ByVal value As Object)
                _properties(propertyName) = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A path such as "\\PC\root\cimv2:Win32_Service.Name='TermService'". Its properties are read
    ''' once, when the object is made.
    ''' </summary>
    Public Class ManagementObject
        Inherits ManagementBaseObject
        Private _serviceName As String

        Public Sub New(ByVal path As String)
            Dim marker As String = "Win32_Service.Name='"
            Dim i As Integer = path.IndexOf(marker, StringComparison.OrdinalIgnoreCase)
            If i < 0 Or Not path.EndsWith("'") Then Throw New ArgumentException("Invalid object path: " & path)
            _serviceName = path.Substring(i + marker.Length, path.Length - i - marker.Length - 1)
            Dim values As Dictionary(Of String, String) = ServiceStore.Read(_serviceName)
            Me("StartMode") = ServiceStore.Value(values, "StartMode")
            Me("State") = ServiceStore.Value(values, "State")
            Me("Description") = ServiceStore.Value(values, "Description")
        End Sub

        Public Function GetMethodParameters(ByVal methodName As String) As ManagementBaseObject
            If methodName <> "ChangeStartMode" Then Throw New ArgumentException("Invalid method: " & methodName)
            Dim inParameters As New ManagementBaseObject
            inParameters("StartMode") = Nothing
            Return inParameters
        End Function

        ''' <summary>
        ''' ChangeStartMode takes "Automatic", "Manual" or "Disabled"; the StartMode property reads
        ''' "Auto" for the first. Any other mode answers returnValue 21 (invalid parameter).
        ''' </summary>
        Public Function InvokeMethod(ByVal methodName As String, ByVal inParameters As ManagementBaseObject, ByVal options As InvokeMethodOptions) As ManagementBaseObject
            Dim outParameters As New ManagementBaseObject
            Dim mode As String
            GetMethodParameters(methodName)
            mode = CStr(inParameters("StartMode"))
            Select Case mode
                Case "Automatic", "Manual", "Disabled"
                    ServiceStore.Write(_serviceName, "StartMode", If(mode = "Automatic", "Auto", mode))
                    outParameters("returnValue") = CUInt(0)
                Case Else
                    outParameters("returnValue") = CUInt(21)
            End Select
            Return outParameters
        End Function
    End Class
End Namespace
