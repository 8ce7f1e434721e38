' Options dialog that lets the user choose the interface language and the service group start
' type. It writes each choice straight into the shared globals g_LangID and g_ServiceGrpStartTyp,
' and raises the read-only change flag whenever a global actually takes a new value. On load it
' copies the globals into the combo box and radio buttons, then relabels the form. Relabelling
' takes control texts and tooltips from an embedded resource set, and refills the shared
' g_dtSprache table, which supplies the window title.
Imports System.IO
Imports System.Resources
Imports System.Reflection

Public Class frmOptionen
    ''' <summary>
    ''' Set only by the handlers below and never reset to False here, so once any global changes it
    ''' stays True.
    ''' </summary>
    Private _change As Boolean = False
    Public ReadOnly Property change() As Boolean
        Get
            Return _change
        End Get
    End Property

    Private Sub frmOptionen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cboSprache.Items.Add("Deutsch")
        cboSprache.Items.Add("English")
        ' Selecting an item fires cboSprache_SelectedIndexChanged. With "EN" or "DE" nothing
        ' changes, but any other value (for example "") selects Deutsch, rewrites g_LangID to "DE"
        ' and sets _change.
        Select Case g_LangID
            Case "EN"
                cboSprache.SelectedItem = "English"
            Case Else
                cboSprache.SelectedItem = "Deutsch"
        End Select

        ' Any value other than "2" checks rdbStarten. That handler then stores "1", so an unset
        ' start type becomes "1" and marks the form changed.
        Select Case g_ServiceGrpStartTyp
            Case "2"
                rdbStoppen.Checked = True
            Case Else
                rdbStarten.Checked = True
        End Select

        UpdateStringRessource(g_LangID)
    End Sub

    Private Sub UpdateStringRessource(ByVal langID As String)
        Try
            Dim resMgr As ResourceManager
            Dim baseName As String
            Select Case langID
                Case "EN"
                    ' The resource is looked up in the assembly that defines frmStart, not in this
                    ' form's own type.
                    resMgr = New ResourceManager("MyStarter24.Lang_English", GetType(frmStart).Assembly)
                    baseName = "Lang_English"
                Case Else
                    resMgr = New ResourceManager("MyStarter24.Lang_Deutsch", GetType(frmStart).Assembly)
                    baseName = "Lang_Deutsch"
            End Select
            ' Only top-level controls are passed here; Check_Control goes down into GroupBoxes
            ' only.
            For Each c As Control In Controls
                Check_Control(c, resMgr)
            Next

            Try
                Dim assy As Assembly = GetType(frmStart).Assembly

                ' Cleared first so that switching language replaces the table instead of appending
                ' to it. Errors in this block are swallowed, which can leave the table partly
                ' filled.
                g_dtSprache.Clear()
                For Each resName As String In assy.GetManifestResourceNames()
                    ' This is a case-insensitive substring match, so every manifest resource whose
                    ' name contains the base name is appended.
                    If resName.ToLower().IndexOf(baseName.ToLower()) > -1 Then
                        Using stream As Stream = assy.GetManifestResourceStream(resName)
                            LoadFromStream(g_dtSprache, stream)
                        End Using
                    End If
                Next

            Catch exStream As Exception
            End Try

            Me.Text = GetLangValue("Text_030", g_dtSprache, "Optionen")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Check_Control(ByVal ctrl As Control, ByVal resMgr As ResourceManager)
        Try
            ' Buttons, check boxes, labels and radio buttons take their text from the key equal to
            ' the control name, and their tooltip from name & "_ToolTip". A missing key leaves
            ' that property unchanged.
            If TypeOf ctrl Is Button Then
                If resMgr.GetString(ctrl.Name) IsNot Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString()
                End If
                If resMgr.GetString(ctrl.Name & "_ToolTip") IsNot Nothing Then
                    ToolTip1.SetToolTip(ctrl, resMgr.GetString(ctrl.Name & "_ToolTip").ToString())
                End If
            End If
            If TypeOf ctrl Is CheckBox Then
                If resMgr.GetString(ctrl.Name) IsNot Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString()
                End If
                If resMgr.GetString(ctrl.Name & "_ToolTip") IsNot Nothing Then
                    ToolTip1.SetToolTip(ctrl, resMgr.GetString(ctrl.Name & "_ToolTip").ToString())
                End If
            End If
            If TypeOf ctrl Is Label Then
                If resMgr.GetString(ctrl.Name) IsNot Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString()
                End If
                If resMgr.GetString(ctrl.Name & "_ToolTip") IsNot Nothing Then
                    ToolTip1.SetToolTip(ctrl, resMgr.GetString(ctrl.Name & "_ToolTip").ToString())
                End If
            End If
            If TypeOf ctrl Is RadioButton Then
                If resMgr.GetString(ctrl.Name) IsNot Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString()
                End If
                If resMgr.GetString(ctrl.Name & "_ToolTip") IsNot Nothing Then
                    ToolTip1.SetToolTip(ctrl, resMgr.GetString(ctrl.Name & "_ToolTip").ToString())
                End If
            End If
            ' GroupBoxes get text but no tooltip, and their children are relabelled recursively.
            If TypeOf ctrl Is GroupBox Then
                If resMgr.GetString(ctrl.Name) IsNot Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString()
                End If
                For Each sctrl As Control In ctrl.Controls
                    Check_Control(sctrl, resMgr)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads a .resources stream and keeps only entries whose value is a String. dt must already
    ''' have "Key" and "Value" columns.
    ''' </summary>
    Private Sub LoadFromStream(ByRef dt As DataTable, ByVal s As Stream)
        Using rr = New ResourceReader(s)
            For Each de As DictionaryEntry In rr
                If de.Value.GetType().ToString() = "System.String" Then
                    Dim drow As DataRow = dt.NewRow()
                    drow("Key") = de.Key.ToString()
                    drow("Value") = de.Value.ToString()
                    dt.Rows.Add(drow)
                End If
            Next
        End Using
    End Sub

    Private Sub cboSprache_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSprache.SelectedIndexChanged
        Dim Sprache As String
        Select Case cboSprache.Text
            Case "English"
                Sprache = "EN"
            Case Else
                Sprache = "DE"
        End Select
        ' The labels are reloaded only on a real change, so reselecting the same language does
        ' nothing.
        If Sprache <> g_LangID Then
            g_LangID = Sprache
            _change = True
            UpdateStringRessource(g_LangID)
        End If
    End Sub

    Private Sub rdbStarten_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbStarten.CheckedChanged
        Dim StartTyp As String = ""
        ' Checking one radio button unchecks the other, so both handlers fire. Whichever runs
        ' first stores the new value, and the second finds it equal and does nothing.
        If rdbStarten.Checked Then
            StartTyp = "1"
        Else
            StartTyp = "2"
        End If
        If StartTyp <> g_ServiceGrpStartTyp Then
            g_ServiceGrpStartTyp = StartTyp
            _change = True
        End If
    End Sub

    Private Sub rdbStoppen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbStoppen.CheckedChanged
        Dim StartTyp As String = ""
        If rdbStoppen.Checked Then
            StartTyp = "2"
        Else
            StartTyp = "1"
        End If
        If StartTyp <> g_ServiceGrpStartTyp Then
            g_ServiceGrpStartTyp = StartTyp
            _change = True
        End If
    End Sub

    ''' <summary>
    ''' Nothing is saved here, because each handler has already written its choice to the globals.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
