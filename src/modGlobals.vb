' Global state and helpers for building a list of services, programs, separators and group markers
' as rows of a DataTable. GenerateEntry adds one row per entry and needs the table to already have
' the columns it writes: ListID, ParentListID, Command, Bezeichnung, Typ, ObjectName and
' TypBezeichnung. AddColumn can create those columns beforehand. GetLangValue looks up text by key
' in a table with Key and Value columns, falling back to a default. GenerateEntry shows a message
' box on error and returns False instead of throwing.
Imports System.ServiceProcess
Imports System.Data.SqlClient
Imports System.Management

Module modGlobals
    Public Enum Enum_Typ
        Service = 0
        Programm = 1
        Trenner = 2
        ServiceGruppe = 3
        ServiceGruppeEnde = 4
        ProgrammGruppe = 5
        ProgrammGruppeEnde = 6
    End Enum
    Public g_LangID As String = "DE"
    Public g_ID As Integer
    Public g_ServiceGrpStartTyp As String = "1"
    Public g_dtSprache As DataTable
    Public dtServices As DataTable
    Public dtServicesView As DataView


    ''' <summary>
    ''' The first argument is the caption and the second is the message text, which is the reverse
    ''' of MessageBox.Show's order.
    ''' </summary>
    Public Function ShowMessageBox(ByVal metext As String, ByVal Msg As String, _
                                        ByVal Buttons As MessageBoxButtons, _
                                            ByVal Icon As MessageBoxIcon) As DialogResult

        Return MessageBox.Show(Msg, metext, Buttons, Icon)

    End Function

    Public Function GenerateEntry(ByVal sServiceName As String, ByVal sBezeichnung As String, ByVal iCounter As Integer, _
                                    ByVal Typ As Enum_Typ, ByRef OrgData As DataTable, ByVal iParent As Integer, Optional ByVal ListID As Integer = 0) As Boolean
        Dim newRow As DataRow
        Dim dv As DataView

        Dim ErrMsg As String

        Try
            newRow = OrgData.NewRow

            ' A non-zero ListID replaces an entry. The first current row with that ListID is
            ' deleted, and the new row takes over its ID. For example, ListID 5 with iCounter 12
            ' removes row 5 and adds a new row with ListID 5.
            If ListID <> 0 Then
                dv = New DataView(OrgData, "ListID = " & ListID.ToString, "ListID", DataViewRowState.CurrentRows)
                If dv.Count > 0 Then
                    dv.Delete(0)
                End If
                iCounter = ListID
            End If

            newRow("ListID") = iCounter
            newRow("Command") = Trim(sServiceName)
            newRow("Bezeichnung") = Trim(sBezeichnung)
            ' An iParent of 0 makes the row its own parent. For example, iCounter 7 gives
            ' ParentListID 7.
            If iParent <> 0 Then
                newRow("ParentListID") = iParent
            Else
                newRow("ParentListID") = iCounter
            End If

            Select Case Typ
                Case Enum_Typ.Programm
                    newRow("Typ") = Enum_Typ.Programm
                    ' Programs and services get an ObjectName built from the trimmed command.
                    ' Separators and groups have no command to use, so their ObjectName comes from
                    ' the counter instead.
                    newRow("ObjectName") = "mprg" & Trim(sServiceName)
                    newRow("TypBezeichnung") = "Programm"

                Case Enum_Typ.Service
                    newRow("Typ") = Enum_Typ.Service
                    newRow("ObjectName") = "msrv" & Trim(sServiceName)
                    newRow("TypBezeichnung") = "Service"

                Case Enum_Typ.Trenner
                    newRow("Typ") = Enum_Typ.Trenner
                    newRow("ObjectName") = "tren" & Trim(iCounter.ToString)
                    newRow("TypBezeichnung") = "Trennlinie"

                Case Enum_Typ.ServiceGruppe
                    newRow("Typ") = Enum_Typ.ServiceGruppe
                    newRow("ObjectName") = "msgr" & Trim(iCounter.ToString)
                    newRow("TypBezeichnung") = "Service Gruppe"

                Case Enum_Typ.ServiceGruppeEnde
                    newRow("Typ") = Enum_Typ.ServiceGruppeEnde
                    newRow("ObjectName") = "msge" & Trim(iCounter.ToString)
                    newRow("TypBezeichnung") = "Service Gruppe Ende"
                    ' Group-end rows always take iParent as their parent, overriding the
                    ' self-parent fallback above. So an iParent of 0 stays 0 here.
                    newRow("ParentListID") = iParent

                Case Enum_Typ.ProgrammGruppe
                    newRow("Typ") = Enum_Typ.ProgrammGruppe
                    newRow("ObjectName") = "mspgr" & Trim(iCounter.ToString)
                    newRow("TypBezeichnung") = "Programm Gruppe"

                Case Enum_Typ.ProgrammGruppeEnde
                    newRow("Typ") = Enum_Typ.ProgrammGruppeEnde
                    newRow("ObjectName") = "mspge" & Trim(iCounter.ToString)
                    newRow("TypBezeichnung") = "Programm Gruppe Ende"
                    newRow("ParentListID") = iParent

            End Select


            ' The row joins the table only after every field is set, so a failure before this
            ' point adds nothing.
            OrgData.Rows.Add(newRow)
            Return True
        Catch ex As Exception
            ErrMsg = "frmStart:GenerateEntry:" & vbNewLine & ex.Message
            ShowMessageBox("MyStarter24", ErrMsg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The column is String unless TypInt is True, in which case it is Int32.
    ''' </summary>
    Public Sub AddColumn(ByVal ColumnName As String, ByRef OrdDT As DataTable, Optional ByVal TypInt As Boolean = False)
        Dim column As DataColumn

        column = New DataColumn(ColumnName)

        If TypInt = False Then
            column.DataType = System.Type.GetType("System.String")
        Else
            column.DataType = System.Type.GetType("System.Int32")
        End If

        OrdDT.Columns.Add(column)
    End Sub

   

    Public Function GetLangValue(ByVal sKey As String, ByVal dt As DataTable, Optional ByVal DefaultValue As String = "") As String
        Dim LData As String = ""
        Dim dv As DataView
        Try
            ' The key is placed inside quotes in the filter expression. A key containing a quote
            ' makes the filter invalid, which is caught below and treated as not found.
            dv = New DataView(dt, "[Key] = '" & sKey & "'", "[Key]", DataViewRowState.CurrentRows)
            If dv.Count >= 1 Then
                LData = dv.Item(0)("Value").ToString
            Else
                LData = ""
            End If

        Catch ex As Exception
            LData = ""
        Finally
            ' The default applies both when the key is missing and when its stored value is empty.
            If LData = "" And DefaultValue <> "" Then
                LData = DefaultValue
            End If
        End Try

        Return LData
    End Function
End Module
