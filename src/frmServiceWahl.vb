' Lets the user pick an installed Windows service from a grid and hands its service name back
' through prop_ServiceName. A caller may set prop_ServiceName before showing the form. On load,
' each service is copied into a DataTable with a running ListID, and the grid is sorted by display
' name. The row whose service name matches the preset value (trimmed, case-insensitive) then
' becomes current. Save stores the selected row's service name and closes, while Close empties it.
' StartService separately makes sure TermService on a given machine is enabled and running, using
' WMI and ServiceController.
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Management

Public Class frmServiceWahl
    ''' <summary>
    ''' Holds the ListID, Name (display name) and Service Name columns; it is built in Load and
    ''' checked again by save.
    ''' </summary>
    Private _dtServiceList As DataTable
    Private _ServiceName As String
    ''' <summary>
    ''' Before showing, this is the name to preselect; after closing, it is the chosen service name,
    ''' or empty if Close was pressed.
    ''' </summary>
    Property prop_ServiceName() As String
        Get
            Return _ServiceName
        End Get
        Set(ByVal value As String)
            _ServiceName = value
        End Set
    End Property

    Private Sub frmServiceWahl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim iCounterList As Integer
            Dim iMarkCounter As Integer
            ' ListIDs start at 1, so a mark of -1 matches no row and leaves the grid's default
            ' selection when nothing matches.
            iCounterList = 1
            iMarkCounter = -1

            Dim services() As System.ServiceProcess.ServiceController
            services = System.ServiceProcess.ServiceController.GetServices()

            ''+ create dt
            _dtServiceList = CreateDt()

            For Each service As System.ServiceProcess.ServiceController In services
                GenerateEntry(service.ServiceName, service.DisplayName, iCounterList, _dtServiceList)

                iCounterList = iCounterList + 1

                ''+ ggf selection treffer?
                If _ServiceName <> "" Then
                    If UCase(_ServiceName.Trim) = UCase(service.ServiceName.Trim) Then
                        ' The counter was already advanced for the next entry, so subtracting 1
                        ' gives this service's ListID: the first service gets 1, the counter
                        ' becomes 2, and the mark is 1.
                        iMarkCounter = iCounterList - 1
                    End If

                End If
                ' Only the name strings are kept in the table, so the controller can be released
                ' here.
                service.Dispose()
            Next

            ''+ Buttons bereitstellen
            If _dtServiceList.Rows.Count = 0 Then
                Me.btnsave.Enabled = False
            Else
                Me.btnsave.Enabled = True
            End If


            ''+ data output
            gvServices.DataSource = _dtServiceList
            ' Columns follow the order CreateDt adds them; the hidden ListID keeps identifying
            ' each service after sorting reorders the rows.
            gvServices.Columns(0).Visible = False ''ListID
            gvServices.Columns(0).ValueType = GetType(Integer)
            gvServices.Columns(1).Width = 200 ''name
            gvServices.Columns(1).ValueType = GetType(String)
            gvServices.Columns(2).Width = 200
            gvServices.Columns(2).ValueType = GetType(String)

            Dim Column As DataGridViewColumn = Me.gvServices.Columns(1)
            Dim direction As ListSortDirection
            direction = ListSortDirection.Ascending
            gvServices.Sort(Column, direction)
            If direction = ListSortDirection.Ascending Then
                Column.HeaderCell.SortGlyphDirection = SortOrder.Ascending
            Else
                Column.HeaderCell.SortGlyphDirection = SortOrder.Descending
            End If

            ''+ ggf selection treffer setzen
            For Each row As DataGridViewRow In gvServices.Rows
                ' Selection is matched by ListID rather than by position because the sort above
                ' moved rows; ListIDs are unique, so at most one row matches.
                If row.Cells(0).Value = iMarkCounter Then gvServices.CurrentCell = row.Cells(1)
            Next

        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmServiceWahl:frmServiceWahl_Load:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Function CreateDt() As DataTable
        Try
            Dim dtRet As DataTable
            dtRet = New DataTable("Services")
            AddColumn("ListID", dtRet, True)
            AddColumn("Name", dtRet, False)
            AddColumn("Service Name", dtRet, False)
            Return dtRet
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmServiceWahl:CreateDt:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds one row to the given table and returns True, or shows a message and returns False if
    ''' the row cannot be added; Load does not check the result.
    ''' </summary>
    Public Function GenerateEntry(ByVal sServiceName As String, ByVal sBezeichnung As String, ByVal iCounter As Integer, ByRef OrgData As DataTable) As Boolean
        Try
            Dim drNew As DataRow
            drNew = OrgData.NewRow

            drNew.Item("ListID") = iCounter
            drNew.Item("Name") = Trim(sBezeichnung)

            drNew.Item("Service Name") = Trim(sServiceName)

            OrgData.Rows.Add(drNew)
            Return True
        Catch ex As Exception
            ShowMessageBox("MyStarter24", "frmServiceWahl:GenerateEntry:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

    End Function

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Emptying the name is how the caller tells a cancel from a choice.
        _ServiceName = ""
        Close()
    End Sub

    Private Sub btnsave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Try
            If _dtServiceList.Rows.Count = 0 Then
                Exit Sub
            End If

            ' The form closes only when exactly one row is selected; otherwise it stays open.
            ' Cells(2) is the Service Name column, not the display name.
            If gvServices.SelectedRows.Count = 1 Then
                _ServiceName = gvServices.SelectedRows(0).Cells(2).Value.ToString
                Close()
            End If
        Catch ex As Exception
            ShowMessageBox("MyStarter24", "frmServiceWahl:btnsave_Click:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' http://www.codeproject.com/Articles/31350/Manage-Windows-Services-NET
    ''' </summary>
    Public Sub StartService(ByVal PC As String)
        Dim serv As ManagementObject
        ' Binds to the Win32_Service instance named TermService on machine PC.
        serv = New ManagementObject("\\" & PC & "\root\cimv2:Win32_Service.Name='TermService'")
        ' A disabled service cannot be started, so its start mode is first set to Manual; a
        ' nonzero returnValue from ChangeStartMode is raised as an exception.
        If serv("StartMode") = "Disabled" Then
            Dim inParam As ManagementBaseObject, outParam As ManagementBaseObject
            Dim iReturnValue As Integer

            'set inParam
            inParam = serv.GetMethodParameters("ChangeStartMode")
            inParam("StartMode") = "Manual"

            'execute
            outParam = serv.InvokeMethod("ChangeStartMode", inParam, Nothing)

            iReturnValue = Convert.ToInt32(outParam("returnValue"))
            If iReturnValue <> 0 Then
                Throw New Exception("ChangeStartMode method error code " & CStr(iReturnValue))
            End If
        End If

        ' State comes from the WMI object read earlier, so it reflects the service before any
        ' start-mode change.
        If serv("State") <> "Running" Then
            Using svc As New ServiceProcess.ServiceController("TermService", PC)
                svc.Start()
                ' Waits at most 30 seconds for Running, then throws a TimeoutException.
                svc.WaitForStatus(ServiceProcess.ServiceControllerStatus.Running, TimeSpan.FromSeconds(30))
            End Using
        End If

        MessageBox.Show(CStr(serv("Description")))
    End Sub

    Private Sub gvServices_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gvServices.KeyDown
    End Sub
End Class
