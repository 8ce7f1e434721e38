' Tray starter form that keeps a list of services, programs, separators and groups of them in a
' semicolon-separated text file in the program's base directory. It shows that list as an editable
' tree and turns it into the tray icon's context menu, where items start or stop services and
' launch programs. GenAnzeige is the central rebuild: it clears the menu, reads the file into
' dtServices through FillData, builds menu items named by each row's ObjectName, refreshes service
' states and regenerates the tree. Edits, moves and drag and drop change the tree and set
' _DataChange; saving writes the file in tree order and rebuilds everything, while discarding
' rereads the file. Menu clicks are routed by the prefix of the clicked item's name. Language
' strings and two options come from an XML config and embedded resources and must be loaded before
' the first rebuild, because the menu texts use them.
Imports System.ServiceProcess
Imports System.IO
Imports Microsoft.Win32

Public Class frmStart
    ''' <summary>
    ''' Name of the list file that FillData reads and WriteDataToFile overwrites. It is joined to
    ''' _AppPath with a backslash, so it lies in the program's base directory.
    ''' </summary>
    Private _FileName As String = "MyStarter24.ini"
    ''' <summary>
    ''' XML settings file holding the language code and the service-group mode. LoadConfigFile reads
    ''' it once at load, and mnuOption_Click writes it.
    ''' </summary>
    Private _ConfigFile As String = "MyStarter24_Config.xml"
    Private _ActiveSelection As Integer = 0
    ''' <summary>
    ''' True once the tree differs from the file. Moves, deletes, edits, new entries and drops set
    ''' it; save and discard clear it. Closing or hiding the form asks about saving only while it is
    ''' True.
    ''' </summary>
    Private _DataChange As Boolean = False
    Private _AppPath As String
    ''' <summary>
    ''' Suffixes appended to service menu texts and tested by cmsNotify_Click_Auswertung. The German
    ''' defaults stand until UpdateStringRessource replaces them from the language table.
    ''' </summary>
    Private _lang_Stoppen As String = "stoppen"
    Private _lang_Starten As String = "starten"
    Private _lang_ServiceGruppe As String = "Service Gruppe"
    Private _lang_Service As String = "Service"
    Private _lang_ProgrammGruppe As String = "Programm Gruppe"
    Private _lang_Programm As String = "Programm"
    ''' <summary>
    ''' Popup notifier for group start/stop results, created and styled in frmStart_Load.
    ''' </summary>
    Private WithEvents taskbarNotifier1 As TaskBarNotifier
    ''' <summary>
    ''' Node that was selected when a drag entered the tree; DragDrop and DragLeave put the
    ''' selection back to it.
    ''' </summary>
    Private m_node As TreeNode

    ''' <summary>
    ''' These numbers are stored in the Typ column and written as the first field of each line, so
    ''' the values must not change.
    ''' </summary>
    Private Enum Enum_Typ
        Service = 0
        Programm = 1
        Trenner = 2
        ServiceGruppe = 3
        ServiceGruppeEnde = 4
        ProgrammGruppe = 5
        ProgrammGruppeEnde = 6
    End Enum

#Region "  Events"

    ''' <summary>
    ''' Closing with unsaved changes offers three ways. Yes saves through btnSave_Click. No rebuilds
    ''' the tree from dtServices, dropping the moves seen on screen. Cancel keeps the form open by
    ''' setting e.Cancel. Without changes the form closes at once.
    ''' </summary>
    Private Sub frmStart_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _DataChange Then
            Select Case MessageBox.Show(GetLangValue("Text_001", g_dtSprache, "Änderungen speichern?"), Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Me.btnSave_Click(sender, e)
                Case Windows.Forms.DialogResult.No
                    GenerateTree(tvListe, "", False, dtServices, 0)
                    tvListe.ExpandAll()
                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Mono does not put the tray icon into components, so it is released here, while the X
    ''' connection is still open.
    ''' </summary>
    Private Sub frmStart_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        NotifyIcon1.Dispose()
    End Sub

    ''' <summary>
    ''' Sets up the form, builds list, menu and tree, prepares the notifier and reads the autorun
    ''' state, then hides the form so only the tray icon remains. Any failure outside the notifier
    ''' block ends in one message box and skips the remaining steps, the hiding included.
    ''' </summary>
    Private Sub frmStart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "MyStarter24 - " & String.Format("Version {0}", My.Application.Info.Version.ToString())

            ' Applicationpath ermitteln
            _AppPath = AppDomain.CurrentDomain.BaseDirectory
            ' The order matters. g_dtSprache must exist before LoadConfigFile and
            ' UpdateStringRessource fill in the language, and both must run before GenAnzeige,
            ' because the menu texts and group states it writes use _lang_Starten, _lang_Stoppen
            ' and g_ServiceGrpStartTyp.
            g_dtSprache = CreateConfigDt()
            LoadConfigFile()
            UpdateStringRessource(g_LangID)

            ' AllowDrop lets the ItemDrag, DragEnter, DragOver and DragDrop handlers below move
            ' nodes within the tree; ShowNodeToolTips shows the per-type tooltips set in
            ' GenerateTree.
            Me.tvListe.AllowDrop = True
            tvListe.ShowNodeToolTips = True

            GenAnzeige()

            ' Load TaskBarNotifier objects
            Try
                taskbarNotifier1 = New TaskBarNotifier()
                With taskbarNotifier1
                    ' Magenta is passed as the transparent colour key of the skin and close
                    ' bitmaps.
                    .SetBackgroundBitmap(New Bitmap(My.Resources.skin3), Color.Magenta)
                    .SetCloseBitmap(New Bitmap(My.Resources.close), Color.Magenta, New Point(280, 57))
                    ' Rectangle(X, Y, Width, Height)
                    .TitleRectangle = New Rectangle(150, 57, 125, 28)
                    ' Rectangle(X, Y, Width, Height)
                    .TextRectangle = New Rectangle(75, 92, 215, 55)
                    .NormalTitleColor = Color.Black
                    .HoverTitleColor = Color.Black
                    .NormalContentColor = Color.Yellow
                    .HoverContentColor = Color.White
                    .CloseButtonClickEnabled = True
                    .TitleClickEnabled = False
                    .TextClickEnabled = False
                    .DrawTextFocusRect = False
                    .KeepVisibleOnMouseOver = False
                    .ReShowOnMouseOver = False
                End With

                ' Setting Checked raises cbxStartUP_CheckedChanged; when the Run value already
                ' points here, CheckAutorun returns True there too and nothing is written. A
                ' failure reading the registry, such as a missing Run key, is reported under the
                ' notifier error message because the call sits inside this Try.
                cbxStartUP.Checked = CheckAutorun()


            Catch ex As Exception
                ShowMessageBox(Me.Text, GetLangValue("Err_001", g_dtSprache, "Fehler in der Erstellung des TaskBarNotifier:") & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
            ' The form starts hidden; only the tray icon and its context menu are visible until
            ' the icon is double-clicked.
            Me.Hide()
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:frmStart_Load:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#Region "Kontextmenu-Icon"

    ''' <summary>
    ''' Shared click handler for every item that WriteKontextMenuEintrag and GenMenuEintrag create.
    ''' sender is used late-bound (Name, Text, DropDownItems), and the item's Name decides the
    ''' action: mnuBeenden closes the form; msrv and msgr start or stop one service or all services
    ''' of a group; mprg and mspgr launch one program or all programs of a group.
    ''' </summary>
    Private Sub cmsNotify_Click_Auswertung(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ts As ToolStripMenuItem
        Dim iState As Integer
        Dim FileName As String
        Try
            If sender.name = "mnuBeenden" Then
                Me.Close()
                Exit Sub
            Else
                ' The menu is hidden first so it does not stay open while a service is being
                ' stopped or started.
                cmsNotify.Visible = False
                If sender.name.indexof("msrv") = 0 Then
                    ' Single Item
                    If sender.text.substring(Len(sender.text) - _lang_Stoppen.Length) = _lang_Stoppen Then
                        ' Start or stop is decided from the text suffix that
                        ' CheckServiceStatesItems wrote (" - stoppen" or " - starten" in the
                        ' current language). If _lang_Stoppen changes without rebuilding the menu,
                        ' the test reads the wrong action. A text shorter than the suffix throws
                        ' here and ends in the outer handler.
                        iState = 0
                    Else
                        iState = 1
                    End If
                    '  Optisch sperren
                    sender.Enabled = False
                    ' The characters after the four-letter prefix are the service name; an item
                    ' named msrvXyz controls the service Xyz. ChangeServiceState does not wait for
                    ' the service to reach the new state, so the new text and icon appear at the
                    ' next menu opening.
                    ChangeServiceState(sender.name.Substring(4), iState)
                    sender.Enabled = True
                Else
                    If sender.name.indexof("msgr") = 0 Then
                        ' Gruppe
                        If sender.text.substring(Len(sender.text) - _lang_Stoppen.Length) = _lang_Stoppen Then
                            iState = 0
                        Else
                            iState = 1
                        End If
                        '  Optisch sperren
                        sender.Enabled = False
                        ' Each child's own name, minus its prefix, names the service to change.
                        ' The group's single decision, taken from the group text, applies to every
                        ' child whatever that child's own state. A failing service shows its
                        ' message inside ChangeServiceState, and the loop goes on.
                        For Each ts In sender.DropDownItems
                            ts.Enabled = False
                            ChangeServiceState(ts.Name.Substring(4), iState)
                            ts.Enabled = True
                        Next
                        sender.Enabled = True
                        ' The notifier reports the requested action for the whole group, not the
                        ' outcome for each service.
                        If iState = 0 Then
                            Show_taskbarNotifier(GetLangValue("Text_004", g_dtSprache, "Dienst gestoppt"), GetLangValue("Text_005", g_dtSprache, "Die Dienste wurden gestoppt"))
                        Else
                            Show_taskbarNotifier(GetLangValue("Text_006", g_dtSprache, "Dienst gestartet"), GetLangValue("Text_007", g_dtSprache, "Die Dienste wurden gestartet"))
                        End If
                    Else
                        If sender.name.indexof("mprg") = 0 Then
                            ' Single Item
                            FileName = FindDataDtStr(sender.name, "ObjectName", "ObjectName", "Command", dtServices)
                            ' The Command column of the row whose ObjectName equals this item's
                            ' name is the file to run. With UseShellExecute False the whole
                            ' Command is taken as the executable path and no arguments are passed.
                            ' A Command holding parameters or a document path does not start, and
                            ' only the exception message is shown. With no matching row, FileName
                            ' is empty and Process.Start throws into the same message box.
                            Dim startInfo As New System.Diagnostics.ProcessStartInfo()
                            startInfo.UseShellExecute = False
                            startInfo.CreateNoWindow = False
                            startInfo.FileName = FileName
                            startInfo.WindowStyle = ProcessWindowStyle.Normal
                            startInfo.Arguments = ""
                            Try
                                Process.Start(startInfo)
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                        Else
                            If sender.name.indexof("mspgr") = 0 Then
                                ' Gruppe
                                Dim startInfo As New System.Diagnostics.ProcessStartInfo()
                                For Each ts In sender.DropDownItems
                                    FileName = FindDataDtStr(ts.Name, "ObjectName", "ObjectName", "Command", dtServices)
                                    startInfo.UseShellExecute = False
                                    startInfo.CreateNoWindow = False
                                    startInfo.FileName = FileName
                                    startInfo.WindowStyle = ProcessWindowStyle.Normal
                                    startInfo.Arguments = ""
                                    Try
                                        Process.Start(startInfo)
                                    Catch ex As Exception
                                        MsgBox(ex.Message)
                                    End Try
                                Next
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:cmsNotify_Click_Auswertung:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' States are read again each time the tray menu opens, so texts and icons show the services as
    ''' they are now, not as they were when the menu was built.
    ''' </summary>
    Private Sub cmsNotify_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsNotify.Opening
        CheckAllServiceStates()
    End Sub

    ''' <summary>
    ''' Brings the hidden form back; ExpandAll shows the children of every group.
    ''' </summary>
    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Me.Show()
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        Me.ShowInTaskbar = True

        tvListe.ExpandAll()
    End Sub
#End Region

#Region "Formular-Events"

    ''' <summary>
    ''' Minimizing hides the form instead of leaving a taskbar button; NotifyIcon1_MouseDoubleClick
    ''' restores it.
    ''' </summary>
    Private Sub frmStart_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected node one place down by inserting a clone two places further, then
    ''' removing the original. Example with root nodes A, B, C and A selected: inserting at 0+2
    ''' gives A, B, A', C, and removing A leaves B, A', C. The clone carries Tag and children, so
    ''' the link to its row stays. The last sibling does not move. Without a selection OldNode is
    ''' Nothing, and the message box below is shown.
    ''' </summary>
    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Try
            If tvListe.Nodes.Count = 0 Then Exit Sub

            Dim newNode As TreeNode
            Dim OldNode As TreeNode

            OldNode = tvListe.SelectedNode
            newNode = OldNode.Clone()

            ' Root nodes move among the roots and child nodes only within their own group; a node
            ' never changes level here.
            If OldNode.Parent Is Nothing Then
                If OldNode.Index <> tvListe.Nodes.Count - 1 Then
                    tvListe.Nodes.Insert(OldNode.Index + 2, newNode)
                    OldNode.Remove()
                    tvListe.SelectedNode = newNode
                    newNode.ExpandAll()
                    tvListe.Focus()
                    _DataChange = True
                End If

            Else
                If OldNode.Index = OldNode.Parent.Nodes.Count - 1 Then
                Else
                    OldNode.Parent.Nodes.Insert(OldNode.Index + 2, newNode)
                    OldNode.Remove()
                    tvListe.SelectedNode = newNode
                    tvListe.Focus()
                    _DataChange = True
                End If
            End If
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:cmsNotify_Click_Auswertung:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected node one place up: the clone goes in at the previous sibling's index,
    ''' then the original, now one place further down, is removed. Example: A, B, C with C selected;
    ''' inserting at 2-1 gives A, C', B, C, and removal leaves A, C', B. OldNodeNr is kept before
    ''' the insert because the insert shifts the original's index.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        Try
            If tvListe.Nodes.Count = 0 Then Exit Sub
            Dim newNode As TreeNode
            Dim OldNode As TreeNode
            Dim OldNodeNr As Integer

            OldNode = tvListe.SelectedNode
            OldNodeNr = OldNode.Index
            newNode = OldNode.Clone()

            If OldNode.Parent Is Nothing Then
                If OldNode.Index <> 0 Then
                    tvListe.Nodes.Insert(OldNodeNr - 1, newNode)
                    OldNode.Remove()
                    tvListe.SelectedNode = newNode
                    newNode.ExpandAll()
                    tvListe.Focus()
                    _DataChange = True
                End If

            Else
                If OldNode.Index = 0 Then
                Else
                    OldNode.Parent.Nodes.Insert(OldNodeNr - 1, newNode)
                    OldNode.Remove()
                    tvListe.SelectedNode = newNode
                    tvListe.Focus()
                    _DataChange = True
                End If
            End If
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:btnUp_Click:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Only the tree order counts for the file, and WriteDataToFile then rebuilds list, menu and
    ''' tree from the new file. WriteDataToFile catches its own errors, so the flag is cleared after
    ''' it returns in every case.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim DataView1 As DataView
        ' The rows are written in the order and nesting that the tree shows, see WriteDataToFile.
        DataView1 = New DataView(dtServices, "", "ListID", DataViewRowState.CurrentRows)
        WriteDataToFile(DataView1)
        _DataChange = False
    End Sub

    ''' <summary>
    ''' Edits the row behind the selected node through frmEintrag, then refreshes the button states.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            If tvListe.SelectedNode Is Nothing Then Exit Sub
            EditEntry()
            SetButtonState()
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:btnEdit_Click:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub mnuBearbeiten_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBearbeiten.Click
        Call Me.btnEdit_Click(sender, e)
    End Sub

    Private Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Call Me.btnDelete_Click(sender, e)
    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Try
            AddNewEntry()
            SetButtonState()
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:btnNew_Click:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Hides the form back to the tray. With unsaved changes, Yes saves first. No drops the unsaved
    ''' tree moves by rebuilding the tree from dtServices. Cancel leaves the form shown.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        If _DataChange Then
            Select Case MessageBox.Show(GetLangValue("Text_001", g_dtSprache, "Änderungen speichern?"), Me.Text, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Me.btnSave_Click(sender, e)
                    Me.Hide()
                Case Windows.Forms.DialogResult.No
                    Me.Hide()
                    GenerateTree(tvListe, "", False, dtServices, 0)
                    tvListe.ExpandAll()
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        Else
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Deletes the row whose ListID is the selected node's Tag, then the node. A group with
    ''' children is removed only after confirmation; its child nodes go with the node, while only
    ''' the group's own row is marked deleted in dtServices. The file changes only at the next save,
    ''' which writes what the tree holds.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim DataView1 As DataView
        If tvListe.SelectedNode Is Nothing Then Exit Sub
        If tvListe.SelectedNode.Nodes.Count > 0 Then
            'Kinder vorhanden
            If MessageBox.Show(GetLangValue("Text_008", g_dtSprache, "Gruppe hat noch untergeordnete Elemente. Möchten Sie diese mit löschen?"), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then Return
        End If

        ' Tag holds the ListID as text, so this filter compares numbers, e.g. ListID = 7.
        DataView1 = New DataView(dtServices, "ListID = " & tvListe.SelectedNode.Tag.ToString, "ListID", DataViewRowState.CurrentRows)

        If DataView1.Count > 0 Then
            DataView1.Delete(0)
            tvListe.SelectedNode.Remove()
            _DataChange = True
        End If
    End Sub

    ''' <summary>
    ''' Discards unsaved changes by reading the list file again and rebuilding menu and tree.
    ''' </summary>
    Private Sub btnverwerfen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnverwerfen.Click
        GenAnzeige()
        _DataChange = False
    End Sub

    Private Sub llblWebpage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblWebpage.LinkClicked
        ' Mono 6.6 and later no longer hand a URL to xdg-open by themselves (mono/mono#19836).
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            System.Diagnostics.Process.Start("xdg-open", "http://www.toolsite.example")
        Else
            System.Diagnostics.Process.Start("http://www.toolsite.example")
        End If
    End Sub

    ''' <summary>
    ''' Checking adds the Run value only when it does not already point at this executable;
    ''' unchecking removes the value whatever it points to.
    ''' </summary>
    Private Sub cbxStartUP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxStartUP.CheckedChanged
        If cbxStartUP.Checked Then
            If Not CheckAutorun() Then
                AddToAutorun()
            End If
        Else
            RemoveFromAutorun()
        End If
    End Sub

    ''' <summary>
    ''' A double-click expands the node and opens the same edit dialog as btnEdit.
    ''' </summary>
    Private Sub tvListe_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvListe.DoubleClick
        Try
            If tvListe.SelectedNode Is Nothing Then Exit Sub
            tvListe.SelectedNode.Expand()
            EditEntry()
            SetButtonState()
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:tvListe_DoubleClick:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' The Delete key takes the same path as the delete button, including the confirmation for
    ''' groups with children.
    ''' </summary>
    Private Sub tvListe_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvListe.KeyDown
        If e.KeyCode = Keys.Delete Then
            Call Me.btnDelete_Click(sender, e)
        End If
    End Sub

    Private Sub mnuWebsite_Click(sender As Object, e As EventArgs) Handles mnuWebsite.Click
        ' The link handler does not use its event arguments, so Nothing is passed for them.
        llblWebpage_LinkClicked(sender, Nothing)
    End Sub

    ''' <summary>
    ''' frmOptionen reports through change whether settings were altered. In that case strings are
    ''' reloaded for g_LangID and GenAnzeige rebuilds menu and tree from the file, which discards
    ''' unsaved tree changes. Both settings are then written to the XML config.
    ''' </summary>
    Private Sub mnuOption_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOption.Click
        Try
            Dim frm As New frmOptionen
            frm.ShowDialog()

            If frm.change Then
                UpdateStringRessource(g_LangID)
                GenAnzeige()
                Dim objXML As New clsXMLConfig

                objXML.ConfigFile = _AppPath & "\" & _ConfigFile
                objXML.SaveConfig(clsXMLConfig.ConfigNameTyp.Sprache, g_LangID)
                objXML.SaveConfig(clsXMLConfig.ConfigNameTyp.ServiceGrpStartTyp, g_ServiceGrpStartTyp)
            End If

        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:AddNewEntry:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#End Region

#Region "  DataTable"

    ''' <summary>
    ''' Reads the list file, one entry a line as GetLineToWrite writes it: "Typ;Command;Bezeichnung".
    ''' Each line gets the next ListID from 1. The lines after a group line (Typ 3 or 5) up to its
    ''' end line ("4;;" or "6;;") get the group's ListID as parent, and the end line is kept as the
    ''' group-end row with that parent. Without a file the list stays empty.
    ''' </summary>
    Private Function FillData(ByVal dt As DataTable) As DataTable
        Dim sFile As String
        Dim sFields() As String
        Dim iTyp As Integer
        Dim iCounter As Integer = 0
        Dim iParent As Integer = 0
        Try
            sFile = _AppPath & "\" & _FileName
            If Not File.Exists(sFile) Then Return dt

            For Each sLine As String In File.ReadAllLines(sFile)
                ' Blank lines are skipped without taking a ListID, so they do not shift the
                ' numbering.
                If sLine.Trim = "" Then Continue For
                ' A limit of 3 keeps any further semicolons inside the description:
                ' "1;app.exe;A;B" gives Typ 1, Command "app.exe" and Bezeichnung "A;B". A line
                ' with fewer fields is padded with Nothing entries, so indexes 1 and 2 exist.
                sFields = sLine.Split(New Char() {";"c}, 3)
                If sFields.Length < 3 Then ReDim Preserve sFields(2)
                iCounter += 1

                ' A first field that is not a number throws here. The catch shows the error, the
                ' remaining lines are not read, and the rows added so far stay in the table.
                iTyp = CInt(sFields(0))
                ' Trace for the lines "3;;Web", "0;svcA;A", "4;;", "1;app.exe;B": counters 1 to 4
                ' get parents 0, 1, 1, 0. A group line is always added with parent 0, so a new
                ' group line inside an unclosed group still starts at the top level.
                If iTyp = Enum_Typ.ServiceGruppe Or iTyp = Enum_Typ.ProgrammGruppe Then iParent = 0
                GenerateEntry(sFields(1), sFields(2), iCounter, iTyp, dt, iParent)

                Select Case iTyp
                    Case Enum_Typ.ServiceGruppe, Enum_Typ.ProgrammGruppe
                        iParent = iCounter
                    Case Enum_Typ.ServiceGruppeEnde, Enum_Typ.ProgrammGruppeEnde
                        iParent = 0
                End Select
            Next
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:FillData:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Moves and drag and drop change only the tree, so the file follows the tree: each node's
    ''' line, a group's children right after it, then the group's end line. GetLineToWrite reads
    ''' each line from dtServices, so dv's order is not used. The display is then rebuilt from the
    ''' file.
    ''' </summary>
    Private Sub WriteDataToFile(ByVal dv As DataView)
        Dim sLine As String
        Try
            ' False overwrites the file. Only root nodes and their direct children are written,
            ' and each line is looked up by the node's Tag.
            Using sw As New StreamWriter(_AppPath & "\" & _FileName, False)
                For Each node As TreeNode In tvListe.Nodes
                    sw.WriteLine(GetLineToWrite(node.Tag, False))
                    For Each child As TreeNode In node.Nodes
                        sw.WriteLine(GetLineToWrite(child.Tag, False))
                    Next
                    ' For a group, the end line "4;;" or "6;;" follows its children; for other
                    ' nodes GetLineToWrite returns an empty string and nothing is written.
                    sLine = GetLineToWrite(node.Tag, True)
                    If sLine <> "" Then sw.WriteLine(sLine)
                Next
            End Using
            ' Rebuilding from the file hands out ListIDs again in line order, so tree, dtServices
            ' and menu agree again.
            GenAnzeige()
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:WriteDataToFile:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Swaps the ListID of two rows by way of ListID 0. Rows with newNr become 0, rows with oldNr
    ''' become newNr, then rows with 0 become oldNr. Example with oldNr 2 and newNr 5: 5 becomes 0,
    ''' 2 becomes 5, then 0 becomes 2. Any row already at 0 before the call also ends at oldNr.
    ''' </summary>
    Private Sub UpdateDT(ByVal oldNr As Integer, ByVal newNr As Integer, ByRef OrgDt As DataTable)
        Try
            Dim Datav As DataView
            Dim Datav_org As DataView
            Dim DataV_Temp As DataView

            Datav = New DataView(OrgDt, "ListID=" & newNr.ToString & "", "ListID", DataViewRowState.CurrentRows)
            Datav_org = New DataView(OrgDt, "ListID=" & oldNr.ToString & "", "ListID", DataViewRowState.CurrentRows)
            DataV_Temp = New DataView(OrgDt, "ListID=0", "ListID", DataViewRowState.CurrentRows)

            For Each drv As System.Data.DataRowView In Datav
                drv("ListID") = 0
            Next

            For Each drv As System.Data.DataRowView In Datav_org
                drv("ListID") = newNr
            Next

            For Each drv As System.Data.DataRowView In DataV_Temp
                drv("ListID") = oldNr
            Next

        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:UpdateDT:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "  Anzeige"

    ''' <summary>
    ''' Shows the notifier with the given title and text and fixed timing values.
    ''' </summary>
    Private Sub Show_taskbarNotifier(ByVal Titel As String, ByVal Meldung As String)
        With taskbarNotifier1
            .Show(Titel, Meldung, 500, 2000, 500)
        End With
    End Sub

    Private Sub Mauszeiger(ByVal typ As System.Windows.Forms.Cursor)

        Me.Cursor = typ
    End Sub

    ''' <summary>
    ''' Anzeige generieren
    ''' </summary>
    Private Sub GenAnzeige()
        ' The steps depend on their order. Old tray items are removed before new ones are added.
        ' dtServices is replaced and filled before menu and tree read it. Service states are set
        ' before the tree is built, so menu texts carry the current start/stop suffix. The Beenden
        ' entry is appended last so it ends the menu.
        Try
            ' Bestehende Einträge löschen
            DelAllContextMenus()

            '   Neues Datatable erstellen
            dtServices = CreateDt()

            '  DaTable mit Daten füllen
            dtServices = FillData(dtServices)

            g_ID = dtServices.Rows.Count

            '    Kontextmenüs erstellen
            GenKontextMenuEintraege()

            '    Status der Dienste abfragen
            CheckAllServiceStates()

            GenerateTree(tvListe, "", False, dtServices, 0)
            tvListe.ExpandAll()
            ' Ende Anzeige erstellen
            GenMenuEintrag()

            SetButtonState()

        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:GenAnzeige:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End Try
    End Sub

    ''' <summary>
    ''' An empty tree disables moving, saving and editing, while delete and new are left as they
    ''' are. tvListe_AfterSelect refines up and down once a node is selected.
    ''' </summary>
    Private Sub SetButtonState()
        If tvListe.Nodes.Count = 0 Then
            btnUp.Enabled = False
            btnDown.Enabled = False
            btnSave.Enabled = False
            btnEdit.Enabled = False
        Else
            btnUp.Enabled = True
            btnDown.Enabled = True
            btnSave.Enabled = True
            btnEdit.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Appends a separator and the quit item after the list entries; cmsNotify_Click_Auswertung
    ''' closes the form when it sees the name mnuBeenden.
    ''' </summary>
    Private Sub GenMenuEintrag()

        Dim tTS As ToolStripMenuItem
        Dim tSep As ToolStripSeparator
        Try
            tSep = New ToolStripSeparator
            tSep.Name = "trn__100"
            Me.cmsNotify.Items.Add(tSep)


            tTS = New ToolStripMenuItem
            With tTS
                .Text = GetLangValue("Text_009", g_dtSprache, "Beenden")
                .Name = "mnuBeenden"
                .Visible = True
                AddHandler .Click, AddressOf cmsNotify_Click_Auswertung
            End With
            Me.cmsNotify.Items.Add(tTS)
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:GenMenuEintrag:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Names are collected first because removing items while enumerating the collection would
    ''' break the For Each. The second loop's upper bound is read once, before any removal, so it
    ''' runs once per original item. RemoveByKey removes the first item with that name, so items
    ''' sharing a name are removed one per call.
    ''' </summary>
    Private Sub DelAllContextMenus()
        Dim temp As Object
        Dim itemIndex As Integer
        Dim names() As String
        Dim i As Integer
        Try
            itemIndex = 0

            ReDim names(Me.cmsNotify.Items.Count - 1)

            For Each temp In Me.cmsNotify.Items
                names(itemIndex) = temp.Name
                itemIndex += 1
            Next

            For i = 0 To Me.cmsNotify.Items.Count - 1
                Me.cmsNotify.Items.RemoveByKey(names(i))
            Next i
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:DelAllContextMenus:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "  Create DataTable"

    ''' <summary>
    ''' Builds the empty list table. ListID, Typ and ParentListID are Int32, so filters like ListID
    ''' = 7 compare numbers; the other columns are strings. On failure it shows a message and
    ''' returns Nothing.
    ''' </summary>
    Private Function CreateDt() As DataTable
        Try
            Dim dt As New DataTable("Services")

            AddColumn("ListID", dt, True)
            AddColumn("Bezeichnung", dt)
            AddColumn("Typ", dt, True)
            AddColumn("ObjectName", dt)
            AddColumn("TypBezeichnung", dt)
            AddColumn("Command", dt)
            AddColumn("ParentListID", dt, True)

            Return dt
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:CreateDt:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Adds a String column, or an Int32 column when TypInt is True.
    ''' </summary>
    Private Sub AddColumn(ByVal ColumnName As String, ByRef OrdDT As DataTable, Optional ByVal TypInt As Boolean = False)

        Dim column As New DataColumn(ColumnName)

        If TypInt = False Then
            column.DataType = System.Type.GetType("System.String")
        Else
            column.DataType = System.Type.GetType("System.Int32")
        End If

        OrdDT.Columns.Add(column)

    End Sub

#End Region

#Region "  Anzeige generieren"

    ''' <summary>
    ''' Returns the file line for the row whose ListID equals Tag. For the node itself this is
    ''' "Typ;Command;Bezeichnung", e.g. "0;svcA;Print" for a service; a Tag without a row gives an
    ''' empty line. With isGruppenEnde it is "4;;" for a service group, "6;;" for a program group
    ''' and an empty string for other types. That branch reads row 0 without a count check, so a
    ''' missing row throws, and WriteDataToFile reports it.
    ''' </summary>
    Private Function GetLineToWrite(ByVal Tag As String, ByVal isGruppenEnde As Boolean) As String
        Dim sTemp As String = ""
        Dim DataView1 As DataView
        Dim Typ As String

        ' The quotes make the filter a string literal, which the DataView converts to the Int32
        ' column type, so '7' finds ListID 7.
        DataView1 = New DataView(dtServices, "ListID ='" & Trim(Tag) & "'", "ListID", DataViewRowState.CurrentRows)

        If isGruppenEnde = True Then
            Typ = DataView1(0).Item("Typ").ToString

            If Typ = CStr(Enum_Typ.ServiceGruppe) Then 'Gruppe


                sTemp = CStr(Enum_Typ.ServiceGruppeEnde) & ";"
                sTemp += ";"
            ElseIf Typ = CStr(Enum_Typ.ProgrammGruppe) Then 'Programmgruppe
                sTemp = CStr(Enum_Typ.ProgrammGruppeEnde) & ";"
                sTemp += ";"
            End If
        Else


            If DataView1.Count = 0 Then
                sTemp = ""
            Else
                sTemp = DataView1(0).Item("Typ").ToString.Trim & ";"
                sTemp = sTemp & DataView1(0).Item("Command").ToString() & ";"
                sTemp += DataView1(0).Item("Bezeichnung").ToString
            End If
        End If

        Return sTemp
    End Function

    ''' <summary>
    ''' When sSub is given, the new item goes into its submenu only, otherwise into cmsNotify. A
    ''' ToolStripItem has only one owner (Mono would keep it in both collections). With bSub
    ''' set, the new item becomes the current group through the ByRef sSub.
    ''' </summary>
    Private Sub WriteKontextMenuEintrag(ByVal sBezeichnung As String, ByVal EventName As String, Optional ByVal bSub As Boolean = False, Optional ByRef sSub As ToolStripMenuItem = Nothing)
        Dim mnuItem As ToolStripMenuItem
        Try
            mnuItem = New ToolStripMenuItem()

            With mnuItem
                .Text = sBezeichnung
                .Name = EventName
                .Visible = True
                ' Every item, group headers included, sends its clicks to
                ' cmsNotify_Click_Auswertung, which decides by the Name set just above.
                AddHandler .Click, AddressOf cmsNotify_Click_Auswertung
            End With

            If Not sSub Is Nothing Then
                sSub.DropDownItems.Add(mnuItem)
            Else
                Me.cmsNotify.Items.Add(mnuItem)
            End If


            If bSub Then
                sSub = mnuItem
            End If

        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:WriteKontextMenuEintrag:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Turns dtServices rows, in table order, into tray menu items. A row whose ParentListID equals
    ''' its ListID is top level and clears the current group. A group row becomes the current group
    ''' through the ByRef menuitem_sub, and following child rows go into its submenu. Trace: group
    ''' row 1 (parent 1), service row 2 (parent 1), end row 3 (parent 1), program row 4 (parent 4).
    ''' Row 1 makes the submenu, row 2 goes into it, row 3 adds nothing, and row 4 clears the group
    ''' and lands in the main menu.
    ''' </summary>
    Private Sub GenKontextMenuEintraege()
        Dim bSub As Boolean
        Dim i As Integer
        Dim menuitem_sub As ToolStripMenuItem
        Dim dr As DataRow
        Dim sTypBez As String
        Dim tSep As ToolStripSeparator
        Try

            bSub = False
            i = 0
            For Each dr In dtServices.Rows
                sTypBez = CStr(dr("TypBezeichnung"))
                If dr("ParentListID") <> dr("ListID") Then
                    bSub = True
                Else
                    bSub = False
                    menuitem_sub = Nothing
                End If
                ' The cases compare TypBezeichnung with these fixed German texts whatever the UI
                ' language, so the column must hold exactly these values. Any other value is
                ' treated as a single service or program item.
                Select Case sTypBez
                    Case "Trennlinie"
                        ' Trennlinie
                        tSep = New ToolStripSeparator
                        ' The row index makes each separator name unique, e.g. trn__auto4. The
                        ' names start with none of the action prefixes, so the state checks pass
                        ' over them.
                        tSep.Name = "trn__auto" & i.ToString
                        Me.cmsNotify.Items.Add(tSep)

                    Case "Service Gruppe"
                        ' Service Gruppen Start
                        bSub = True
                        WriteKontextMenuEintrag(dr("Bezeichnung").ToString, dr("ObjectName").ToString, bSub, menuitem_sub)

                    Case "Service Gruppe Ende"
                        ' Service Gruppen Ende

                    Case "Programm Gruppe"
                        bSub = True
                        WriteKontextMenuEintrag(dr("Bezeichnung").ToString, dr("ObjectName").ToString, bSub, menuitem_sub)

                    Case "Programm Gruppe Ende"
                        ' Gruppen Ende

                    Case Else
                        If bSub = True Then
                            WriteKontextMenuEintrag(dr("Bezeichnung").ToString, dr("ObjectName").ToString, False, menuitem_sub)
                        Else
                            WriteKontextMenuEintrag(dr("Bezeichnung").ToString, dr("ObjectName").ToString)
                        End If
                End Select
                i = i + 1
            Next
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:GenKontextMenuEintraege:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Returns sOutputField of the first row, in sSortBy order, whose sSuchField equals the trimmed
    ''' sSuchText. It returns an empty string when nothing matches. When the filter or the
    ''' conversion fails, e.g. CStr on an empty (DBNull) output field, it shows a message and
    ''' returns the text "Fehler".
    ''' </summary>
    Private Function FindDataDtStr(ByVal sSuchText As String, ByVal sSuchField As String, ByVal sSortBy As String, ByVal sOutputField As String, ByVal DataTableOriginal As DataTable) As String
        Dim DataViewOriginal As DataView
        Try
            DataViewOriginal = New DataView(DataTableOriginal, sSuchField & "='" & Trim(sSuchText) & "'", sSortBy, DataViewRowState.CurrentRows)

            If DataViewOriginal.Count = 0 Then
                Return ""
            Else
                Return CStr(DataViewOriginal(0).Item(sOutputField))
            End If
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:FindDataDtStr:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return "Fehler"
        End Try
    End Function

#End Region

#Region "  Menüeinträge"

    ''' <summary>
    ''' Loads the selected row into frmEintrag in edit mode. After a confirmed edit only the node
    ''' text changes here: services and programs get the "Bezeichnung (Command)" form that
    ''' GenerateTree uses, while groups and separators show the description alone. A Tag without a
    ''' row returns before the dialog opens.
    ''' </summary>
    Private Sub EditEntry()
        Dim DataView1 As DataView
        Try
            Dim frmNEintrag As New frmEintrag

            DataView1 = New DataView(dtServices, "ListID = " & tvListe.SelectedNode.Tag.ToString, "ListID", DataViewRowState.CurrentRows)

            If DataView1.Count > 0 Then
                frmNEintrag.FormTyp = frmEintrag.Enum_ErstellungsTyp.Bearbeitung
                frmNEintrag.EintragID = CInt(DataView1(0).Item("ListID"))
                frmNEintrag.Befehl = CStr(DataView1(0).Item("Command"))
                frmNEintrag.Beschreibung = CStr(DataView1(0).Item("Bezeichnung"))
                frmNEintrag.GewaehlterTyp = CInt(DataView1(0).Item("Typ"))
            Else
                Exit Sub
            End If

            frmNEintrag.ShowDialog()
            If frmNEintrag.New_Entry Then
                _DataChange = True
                If frmNEintrag.New_Typ = Enum_Typ.Service Or frmNEintrag.New_Typ = Enum_Typ.Programm Then
                    tvListe.SelectedNode.Text = frmNEintrag.New_Bez & " (" & frmNEintrag.New_Command & ")"
                Else
                    tvListe.SelectedNode.Text = frmNEintrag.New_Bez
                End If
            End If
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:EditEntry:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' A confirmed new entry is appended as a root node with the ID frmEintrag hands back; like any
    ''' other node, it reaches the file at the next save.
    ''' </summary>
    Private Sub AddNewEntry()
        Try
            Dim frmNEintrag As New frmEintrag

            frmNEintrag.FormTyp = frmEintrag.Enum_ErstellungsTyp.Erstellung
            frmNEintrag.ShowDialog()

            If frmNEintrag.New_Entry Then
                _DataChange = True
                NewNode(tvListe, frmNEintrag.New_ID, frmNEintrag.New_Typ, frmNEintrag.New_Bez, frmNEintrag.New_Command)
            End If
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:AddNewEntry:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the language code and the service-group mode from the XML file next to the program. On
    ''' failure a message is shown, and both globals keep what they held.
    ''' </summary>
    Private Sub LoadConfigFile()
        Try
            Dim objXML As New clsXMLConfig
            objXML.ConfigFile = _AppPath & "\" & _ConfigFile
            g_LangID = objXML.LoadConfig(clsXMLConfig.ConfigNameTyp.Sprache)
            g_ServiceGrpStartTyp = objXML.LoadConfig(clsXMLConfig.ConfigNameTyp.ServiceGrpStartTyp)
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:LoadConfigFile:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

#Region "  Services"

    ''' <summary>
    ''' ToState 0 stops the service and any other value starts it; a service already in the target
    ''' state is left alone. Stop and Start only send the request and return without waiting, so the
    ''' status may still be pending when the menu is shown next.
    ''' </summary>
    Private Sub ChangeServiceState(ByVal ServiceName As String, ByVal ToState As Integer)
        Try
            Using sc As New ServiceProcess.ServiceController(ServiceName)
                If ToState = 0 Then '#0 = stoppen / #1 = starten 
                    If sc.Status <> ServiceControllerStatus.Stopped Then
                        sc.Stop()
                    End If
                Else
                    If sc.Status <> ServiceControllerStatus.Running Then
                        sc.Start()
                    End If
                End If
            End Using
        Catch ex As Exception
            ' The system reason is taken from the inner exception when there is one, otherwise
            ' from the exception itself.
            ShowMessageBox(Me.Text, GetLangValue("Text_010", g_dtSprache, "Der Dienst kann nicht gestoppt / gestartet werden.") & vbNewLine & _
                           GetLangValue("Text_011", g_dtSprache, "Meldung des Systems: ") & If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message).ToString, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Visits only the top-level menu items; for group items, CheckServiceStatesItems recurses into
    ''' the children itself.
    ''' </summary>
    Private Sub CheckAllServiceStates()
        Dim obj As Object
        Try
            For Each obj In Me.cmsNotify.Items
                CheckServiceStatesItems(obj)
            Next
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:CheckAllServiceStates:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Updates one menu item's text, icon and enabled state from the service's live state and adds
    ''' 1 to iState for each running service. A single msrv item gets the stop suffix when running
    ''' and the start suffix otherwise; a name with no installed service disables the item. For an
    ''' msgr group with g_ServiceGrpStartTyp "1", stop is offered only when all children run; in any
    ''' other mode, stop appears as soon as one runs. Example with 3 children and 2 running: mode
    ''' "1" shows starten, any other mode shows stoppen.
    ''' </summary>
    Private Sub CheckServiceStatesItems(ByVal tsItem As Object, Optional ByRef iState As Integer = 0)
        Dim SerName As String
        Dim childItem As Object
        Dim j As Object
        Dim i As Integer
        ' The quit entry and the name trn1 are skipped; other separators pass through but match
        ' none of the prefixes below.
        If tsItem.Name <> "mnuBeenden" And tsItem.Name <> "trn1" Then
            If tsItem.Name.IndexOf("msrv") = 0 Then
                ' Einzelmenueitem
                SerName = tsItem.Name.Substring(4)
                If CheckExistsService(SerName) Then
                    If CheckService(SerName) Then
                        tsItem.Text = FindDataDtStr(tsItem.Name, "ObjectName", "ObjectName", "Bezeichnung", dtServices) & " - " & _lang_Stoppen
                        tsItem.Image = ImageListI1.Images.Item("icoStop")
                        iState = iState + 1
                    Else
                        tsItem.Text = FindDataDtStr(tsItem.Name, "ObjectName", "ObjectName", "Bezeichnung", dtServices) & " - " & _lang_Starten
                        tsItem.Image = ImageListI1.Images.Item("icoStart")
                    End If
                Else
                    tsItem.Enabled = False
                End If
            End If
            If tsItem.Name.IndexOf("msgr") = 0 Then
                ' Gruppen
                tsItem.Enabled = True
                ' The group was re-enabled just above on every check, even one disabled earlier.
                ' An empty group keeps its text and icon, because only groups with children are
                ' evaluated.
                If tsItem.DropDownItems.Count > 0 Then
                    ' Untermenüs vorhanden
                    ' j is the number of children and i is the number of them that are running.
                    j = tsItem.DropDownItems.Count
                    i = 0
                    For Each childItem In tsItem.DropDownItems
                        CheckServiceStatesItems(childItem, i)
                    Next

                    If g_ServiceGrpStartTyp = "1" Then
                        'Status nach Teilmenuestatus
                        If j = i Then 'Werden starten
                            tsItem.Text = FindDataDtStr(tsItem.Name, "ObjectName", "ObjectName", "Bezeichnung", dtServices) & " - " & _lang_Stoppen
                            tsItem.Image = ImageListI1.Images.Item("icoStop")
                        Else
                            tsItem.Text = FindDataDtStr(tsItem.Name, "ObjectName", "ObjectName", "Bezeichnung", dtServices) & " - " & _lang_Starten
                            tsItem.Image = ImageListI1.Images.Item("icoStart")
                        End If
                    Else
                        If i = 0 Then 'Werden stoppen
                            tsItem.Text = FindDataDtStr(tsItem.Name, "ObjectName", "ObjectName", "Bezeichnung", dtServices) & " - " & _lang_Starten
                            tsItem.Image = ImageListI1.Images.Item("icoStart")
                        Else
                            tsItem.Text = FindDataDtStr(tsItem.Name, "ObjectName", "ObjectName", "Bezeichnung", dtServices) & " - " & _lang_Stoppen
                            tsItem.Image = ImageListI1.Images.Item("icoStop")
                        End If
                    End If

                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Constructing a ServiceController does not look up the service; reading Status does, and it
    ''' throws for an unknown name. So the result is True whenever the status can be read, whatever
    ''' it is, and False when that read fails.
    ''' </summary>
    Private Function CheckExistsService(ByVal ServiceName As String) As Boolean
        Try
            Using sc As New ServiceProcess.ServiceController(ServiceName)
                If sc.Status = ServiceControllerStatus.Stopped Then
                    Return True
                End If
                Return True
            End Using
        Catch
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only Running counts. Pending states, Paused or an unreadable status all give False, so the
    ''' item offers starten.
    ''' </summary>
    Private Function CheckService(ByVal ServiceName As String) As Boolean
        Try
            Using sc As New ServiceProcess.ServiceController(ServiceName)
                If sc.Status = ServiceControllerStatus.Running Then
                    Return True
                Else
                    Return False
                End If
            End Using
        Catch
            Return False
        End Try

    End Function

#End Region

#Region "Autorun"
    ''' <summary>
    ''' True only when the current user's Run key holds a value named after the product whose path,
    ''' with quotes removed on both sides, equals the running executable's path. AddToAutorun stores
    ''' the path in quotes, hence the stripping before the comparison. An empty or missing value
    ''' gives False.
    ''' </summary>
    Private Function CheckAutorun() As Boolean
        Dim regkey As RegistryKey
        Dim obj As Object
        regkey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run", True)
        obj = regkey.GetValue(My.Application.Info.ProductName, "")
        regkey.Close()
        If Not obj Is Nothing Then
            If obj.ToString.Length <> 0 Then
                obj = obj.ToString.Replace("""", "")
                If obj = System.Reflection.Assembly.GetEntryAssembly.Location.Replace("""", "") Then ' this path is only known at runtime
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' CreateSubKey opens the Run key, or creates it if absent. The value is named after the
    ''' product so CheckAutorun and RemoveFromAutorun find it again.
    ''' </summary>
    Public Sub AddToAutorun()
        Dim regkey As RegistryKey
        regkey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run") ' as REG_SZ
        ' the path must be quoted to work if containing spaces
        regkey.SetValue(My.Application.Info.ProductName, """" & System.Reflection.Assembly.GetEntryAssembly.Location & """") ' this path is only known at runtime
        regkey.Close()
    End Sub

    ''' <summary>
    ''' Deletes the product's Run value only when it exists and is not empty; with nothing
    ''' registered the call changes nothing.
    ''' </summary>
    Public Sub RemoveFromAutorun()
        Dim regkey As RegistryKey
        Dim obj As Object
        regkey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        obj = regkey.GetValue(My.Application.Info.ProductName, "")
        If Not obj Is Nothing Then
            If obj.ToString.Length <> 0 Then
                regkey.DeleteValue(My.Application.Info.ProductName)
            End If
        End If
        regkey.Close()
    End Sub

#End Region

#Region "TreeView"
    ''' <summary>
    ''' Rebuilds the whole tree from the rows in table order, and group-end rows get no node. A row
    ''' whose ParentListID equals its own ListID becomes a root node. Any other row goes under the
    ''' node stored in nodeCol under its parent's ListID, so a parent row has to come before its
    ''' children. Each node's Tag is its ListID as text, which the save, edit and delete code use to
    ''' find the row again.
    ''' </summary>
    Private Sub GenerateTree(ByVal otv As TreeView, ByVal searchString As String, ByVal filter As Boolean, ByRef DataTableSearch As DataTable, ByVal TreeNr As Integer)

        Dim nodeCol As New Collection()
        Dim icnt As Integer
        Dim newNode As TreeNode
        Dim parentNode As TreeNode
        Dim sBildart As String
        Dim bErrDisp As Boolean = False

        ' Turn on the BeginUpdate method to prevent the TreeView control
        ' from repainting until filling is complete.
        otv.Nodes.Clear()
        otv.BeginUpdate()

        For icnt = 0 To DataTableSearch.Rows.Count - 1
            Try
                ' A row that throws, such as one whose parent was not added earlier, is skipped.
                ' Only the first such error is shown, so one broken group does not open a box for
                ' every row.
                If DataTableSearch.Rows(icnt).Item("Typ") <> Enum_Typ.ProgrammGruppeEnde And DataTableSearch.Rows(icnt).Item("Typ") <> Enum_Typ.ServiceGruppeEnde Then
                    If DataTableSearch.Rows(icnt).Item("ParentListID") = DataTableSearch.Rows(icnt).Item("ListID") Then
                        newNode = otv.Nodes.Add(CStr(DataTableSearch.Rows(icnt).Item("Bezeichnung")))
                    Else
                        parentNode = nodeCol(CStr(DataTableSearch.Rows(icnt).Item("ParentListID")))
                        newNode = parentNode.Nodes.Add(CStr(DataTableSearch.Rows(icnt).Item("Bezeichnung")))
                    End If
                    With newNode
                        .Tag = CStr(DataTableSearch.Rows(icnt).Item("ListID"))
                        sBildart = DataTableSearch.Rows(icnt).Item("Typ")
                        ' The image index marks the type for the drag rules in tvListe_DragOver: 3
                        ' service group, 4 service, 5 program group, 6 program, 7 separator.
                        ' Services and programs show "Bezeichnung (Command)"; groups and
                        ' separators show the description only.
                        If sBildart = CStr(Enum_Typ.ServiceGruppe) Then
                            .ImageIndex = 3
                            .SelectedImageIndex = 3
                            .ToolTipText = GetLangValue("Text_013", g_dtSprache, "Service Gruppe") & " (" & DataTableSearch.Rows(icnt).Item("Bezeichnung") & ")"
                        ElseIf sBildart = CStr(Enum_Typ.Service) Then
                            .Text = CStr(DataTableSearch.Rows(icnt).Item("Bezeichnung")) & " (" & CStr(DataTableSearch.Rows(icnt).Item("Command")) & ")"
                            .ImageIndex = 4
                            .SelectedImageIndex = 4
                            .ToolTipText = GetLangValue("Text_012", g_dtSprache, "Service") & " (" & DataTableSearch.Rows(icnt).Item("Bezeichnung") & ")"
                        ElseIf sBildart = CStr(Enum_Typ.ProgrammGruppe) Then
                            .ImageIndex = 5
                            .SelectedImageIndex = 5
                            .ToolTipText = GetLangValue("Text_015", g_dtSprache, "Programm Gruppe") & " (" & DataTableSearch.Rows(icnt).Item("Bezeichnung") & ")"
                        ElseIf sBildart = CStr(Enum_Typ.Programm) Then
                            .Text = CStr(DataTableSearch.Rows(icnt).Item("Bezeichnung")) & " (" & CStr(DataTableSearch.Rows(icnt).Item("Command")) & ")"
                            .ImageIndex = 6
                            .SelectedImageIndex = 6
                            .ToolTipText = GetLangValue("Text_014", g_dtSprache, "Programm") & " (" & DataTableSearch.Rows(icnt).Item("Bezeichnung") & ")"
                        ElseIf sBildart = CStr(Enum_Typ.Trenner) Then
                            .ImageIndex = 7
                            .SelectedImageIndex = 7
                            .ToolTipText = GetLangValue("Text_016", g_dtSprache, "Trenner")
                        End If
                    End With
                    ' nodeCol is keyed by the ListID text so that later child rows can find this
                    ' node as their parent.
                    nodeCol.Add(newNode, CStr(DataTableSearch.Rows(icnt).Item("ListID")), Nothing, Nothing)
                End If
            Catch e As Exception
                If (Not bErrDisp) Then
                    MessageBox.Show("GenerateTree:::" & DataTableSearch.Rows(icnt).Item("ListID") & " - " & DataTableSearch.Rows(icnt).Item("Bezeichnung") & e.Message, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    bErrDisp = True
                End If
            End Try
        Next
        otv.EndUpdate()

    End Sub

    ''' <summary>
    ''' Adds one root node for a new entry, with the same Tag, text and image rules as GenerateTree,
    ''' so it can be moved, saved and edited like a loaded node.
    ''' </summary>
    Private Sub NewNode(ByVal otv As TreeView, ByVal NewID As Integer, ByVal NewTyp As Integer, ByVal NewBez As String, ByVal NewCommand As String)
        Dim newNode As TreeNode
        Dim bErrDisp As Boolean = False

        otv.BeginUpdate()

        Try
            newNode = otv.Nodes.Add(NewBez)
            With newNode
                .Tag = CStr(NewID)
                Select Case CStr(NewTyp)
                    Case CStr(Enum_Typ.ServiceGruppe)
                        .ImageIndex = 3
                        .SelectedImageIndex = 3
                    Case CStr(Enum_Typ.Service)
                        .Text = NewBez & " (" & NewCommand & ")"
                        .ImageIndex = 4
                        .SelectedImageIndex = 4
                    Case CStr(Enum_Typ.ProgrammGruppe)
                        .ImageIndex = 5
                        .SelectedImageIndex = 5
                    Case CStr(Enum_Typ.Programm)
                        .Text = NewBez & " (" & NewCommand & ")"
                        .ImageIndex = 6
                        .SelectedImageIndex = 6
                    Case CStr(Enum_Typ.Trenner)
                        .ImageIndex = 7
                        .SelectedImageIndex = 7
                End Select
            End With

        Catch e As Exception
            If (Not bErrDisp) Then
                MessageBox.Show("NewNode:::" & NewID & " - " & NewBez & e.Message, Me.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                bErrDisp = True
            End If
        End Try
        otv.EndUpdate()
    End Sub

    ''' <summary>
    ''' A right click first selects the node under the mouse, so the tree's context menu acts on
    ''' that node rather than on the previous selection.
    ''' </summary>
    Private Sub tvListe_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvListe.MouseDown
        Dim node As TreeNode
        If e.Button = Windows.Forms.MouseButtons.Right Then
            node = tvListe.GetNodeAt(New Point(e.X, e.Y))
            If Not node Is Nothing Then tvListe.SelectedNode = node
        End If
    End Sub

    ''' <summary>
    ''' Up is enabled only when a previous sibling exists and Down only when a next one exists,
    ''' matching the moves btnUp and btnDown can make.
    ''' </summary>
    Private Sub tvListe_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvListe.AfterSelect
        If tvListe.SelectedNode.NextNode Is Nothing Then
            btnDown.Enabled = False
        Else
            btnDown.Enabled = True
        End If
        If tvListe.SelectedNode.PrevNode Is Nothing Then
            btnUp.Enabled = False
        Else
            btnUp.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A drop on a node takes the dragged node out of its place and appends it as that node's last
    ''' child. A drop on empty space appends it as the last root node. Only the tree changes, so the
    ''' file follows at the next save. tvListe_DragOver has already limited which targets accept the
    ''' move.
    ''' </summary>
    Private Sub tvListe_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvListe.DragDrop
        Dim newNode As TreeNode
        Dim Index As Integer
        Try
            Dim point As Point = New Point(e.X, e.Y)
            point = tvListe.PointToClient(point)
            Dim node As TreeNode = tvListe.GetNodeAt(point)
            If (Not node Is Nothing) Then
                If (e.Data.GetDataPresent(GetType(TreeNode))) Then
                    newNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
                    newNode.Remove()
                    Index = node.Nodes.Add(newNode)
                    If Not node.IsExpanded Then node.Expand()       ' Expand target node if not expanded
                    tvListe.SelectedNode = node.Nodes.Item(Index)   ' Set selection to new node
                    _DataChange = True
                End If
            Else 'Neue Kette
                newNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
                newNode.Remove()
                Index = tvListe.Nodes.Add(newNode)
                tvListe.SelectedNode = tvListe.Nodes.Item(Index)   ' Set selection to new node
                _DataChange = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        'Remove the drop node color

        If tvListe.Nodes.Count > 0 Then ResetTreeviewNodeColor(tvListe.Nodes(0))

        ' The selection goes back to the node saved in DragEnter, replacing the one set above.
        tvListe.SelectedNode = m_node

    End Sub

    ''' <summary>
    ''' All tree-menu items are enabled only when a node is selected; otherwise every item is
    ''' disabled.
    ''' </summary>
    Private Sub cmsTreeView_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsTreeView.Opening
        Dim selectedTreeNode As TreeNode = tvListe.SelectedNode

        If Not selectedTreeNode Is Nothing Then
            SetMnuState(True, Me.cmsTreeView)
            tvListe.SelectedNode = selectedTreeNode
        Else
            SetMnuState(False, Me.cmsTreeView)
        End If
    End Sub

    Private Sub SetMnuState(ByVal Status As Boolean, ByVal cb As ContextMenuStrip)
        Dim i As Integer
        For i = 0 To cb.Items.Count - 1
            cb.Items(i).Enabled = Status
        Next i
    End Sub

    ''' <summary>
    ''' Runs when a drag first enters the tree. The current selection is saved in m_node and
    ''' cleared, so that DragOver can use the selection to mark the node under the mouse.
    ''' </summary>
    Private Sub tvListe_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvListe.DragEnter
        Try

            'Save the source node in class level variable so that it can be used in other events.

            m_node = tvListe.SelectedNode

            'Un-highlite the source node when it is being dragged 

            tvListe.SelectedNode = Nothing

            'Check if the object being dragged is of type TreeNode

            If (e.Data.GetDataPresent(GetType(TreeNode))) Then

                e.Effect = DragDropEffects.Move

            Else

                e.Effect = DragDropEffects.None

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' The callers pass Nodes(0), so it reaches only the first root node and, through expanded
    ''' branches, its descendants; colours on other roots or in collapsed branches stay.
    ''' </summary>
    Private Sub ResetTreeviewNodeColor(ByVal node As TreeNode)
        'This procedure changes the colors back of the selected node, and it's
        'childs, recursivly.

        Dim childNode As TreeNode

        If Not node.BackColor.Equals(System.Drawing.Color.Empty) Then
            node.BackColor = System.Drawing.Color.Empty
            node.ForeColor = System.Drawing.Color.Empty
        End If

        If Not node.FirstNode Is Nothing AndAlso node.IsExpanded Then

            For Each childNode In node.Nodes

                If Not childNode.BackColor.Equals(System.Drawing.Color.Empty) Then
                    childNode.BackColor = System.Drawing.Color.Empty
                    childNode.ForeColor = System.Drawing.Color.Empty
                End If

                If Not childNode.FirstNode Is Nothing AndAlso childNode.IsExpanded Then

                    ResetTreeviewNodeColor(childNode)

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' A drag leaving the tree restores the selection saved in DragEnter.
    ''' </summary>
    Private Sub tvListe_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvListe.DragLeave

        'Remove the drop node color

        If tvListe.Nodes.Count > 0 Then ResetTreeviewNodeColor(tvListe.Nodes(0))

        tvListe.SelectedNode = m_node

    End Sub

    ''' <summary>
    ''' Decides for each mouse position whether a drop is allowed. Empty space always accepts the
    ''' move, and the node becomes a root. By image index, a service onto a service group and a
    ''' program onto a program group are accepted. Dropping onto the group the node already belongs
    ''' to is refused. Every other target, including separators, plain entries and the wrong group
    ''' type, gets None.
    ''' </summary>
    Private Sub tvListe_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvListe.DragOver

        If TypeOf sender Is TreeView Then

            Dim tvwSource As TreeView = CType(sender, TreeView)
            Dim ptTarget As Point = tvwSource.PointToClient(New Point(e.X, e.Y))
            Dim nodeTarget As TreeNode = tvwSource.GetNodeAt(ptTarget)
            Dim nodeSource As TreeNode

            If (nodeTarget Is Nothing) Then

                ' The mouse is not on a node.
                e.Effect = DragDropEffects.Move
                Exit Sub
            End If

            If Not tvwSource Is nodeTarget Then
                ' Select the node at the mouse position.
                tvwSource.SelectedNode = nodeTarget
                ' The hovered node is selected to show the drop target; DragDrop or DragLeave
                ' resets the selection.
                nodeSource = e.Data.GetData("System.Windows.Forms.TreeNode")

                If nodeSource Is Nothing Then
                    e.Effect = DragDropEffects.None
                    Exit Sub
                End If

                If Not nodeSource.Parent Is Nothing Then

                    ' Tags are ListID texts, so equal tags mean the target is the node's own
                    ' group.
                    If nodeTarget.Tag = nodeSource.Parent.Tag Then
                        e.Effect = DragDropEffects.None
                        Exit Sub
                    End If

                End If

                If nodeTarget.ImageIndex = 3 And nodeSource.ImageIndex = 4 Then
                    e.Effect = DragDropEffects.Move
                    Exit Sub
                End If

                If nodeTarget.ImageIndex = 5 And nodeSource.ImageIndex = 6 Then
                    e.Effect = DragDropEffects.Move
                    Exit Sub
                End If
            End If

            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' The dragged TreeNode itself is the drag data, so DragDrop moves this same instance.
    ''' </summary>
    Private Sub tvListe_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvListe.ItemDrag
        Me.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub mnuSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSpeichern.Click
        Call Me.btnSave_Click(sender, e)
    End Sub

    Private Sub mnuVerwerfen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVerwerfen.Click
        Call Me.btnverwerfen_Click(sender, e)
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHide.Click
        Call Me.btnClose_Click(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Asks clsUpdate whether a newer version than the running one exists and offers it. The
    ''' updater starts only after the user answers Yes and GetAutoUpdater returns True.
    ''' </summary>
    Private Sub mnuUpdate_Click(sender As Object, e As EventArgs) Handles mnuUpdate.Click
        Try
            Dim LUp As New clsUpdate
            If LUp.Check4Update("mystarter24", My.Application.Info.Version.ToString) Then
                LUp.Update_FilePath = AppDomain.CurrentDomain.BaseDirectory & "\"
                If MessageBox.Show(GetLangValue("Text_017", g_dtSprache, "Eine neue Version ist verfügbar.") & vbNewLine & GetLangValue("Text_018", g_dtSprache, "Verfügbare Version ist: ") & LUp.Update_NewVersion, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    If LUp.GetAutoUpdater Then
                        LUp.RunAutoUpdate("MyStarter24.exe", "MyStarter24")
                    Else
                        MessageBox.Show(GetLangValue("Text_019", g_dtSprache, "Die Update Datei konnte nicht geladen werden!"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                MessageBox.Show(GetLangValue("Text_020", g_dtSprache, "Es gibt keine neue Version. Diese Version ist aktuell."), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("frmStart:llblVersion_LinkClicked::" & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "Sprache"

    ''' <summary>
    ''' Switches texts to the language in langID: "EN" selects the English resources and any other
    ''' code the German ones. Control and menu texts are looked up by control name, and tooltips by
    ''' name plus "_ToolTip"; names without a resource string keep their text. Then g_dtSprache is
    ''' emptied and refilled from the embedded resources, and the cached verb and type words are
    ''' read from it.
    ''' </summary>
    Private Sub UpdateStringRessource(ByVal langID As String)
        Try
            Dim resMgr As System.Resources.ResourceManager
            Dim fileid As String
            Dim obj As Object
            Dim c As Control
            Dim JI As Object

            Select Case langID
                Case "EN"
                    resMgr = New System.Resources.ResourceManager("MyStarter24.Lang_English", GetType(frmStart).Assembly)
                    fileid = "Lang_English"
                Case Else
                    resMgr = New System.Resources.ResourceManager("MyStarter24.Lang_Deutsch", GetType(frmStart).Assembly)
                    fileid = "Lang_Deutsch"
            End Select

            For Each c In Me.Controls
                Check_Control(c, resMgr)
            Next

            ' Only the top menu items and their direct drop-down items are translated; deeper
            ' submenus keep their text.
            For Each obj In Me.MenuStrip1.Items
                If TypeOf obj Is ToolStripMenuItem Then
                    'MenuItems abfüllen
                    For Each JI In obj.DropDownItems
                        If TypeOf JI Is ToolStripMenuItem Then
                            If resMgr.GetString(JI.Name) IsNot Nothing Then
                                JI.Text = resMgr.GetString(JI.Name).ToString
                            End If
                        End If
                    Next
                    If TypeOf obj Is ToolStripMenuItem Then
                        If resMgr.GetString(obj.Name) IsNot Nothing Then
                            obj.Text = resMgr.GetString(obj.Name).ToString
                        End If
                    End If
                End If
            Next

            Dim s As Stream
            Dim assm As System.Reflection.Assembly

            Try
                assm = GetType(frmStart).Assembly

                ' Clearing first keeps rows from an earlier language out of the table. If reading
                ' fails, the empty catch leaves whatever was loaded before the failure.
                g_dtSprache.Clear()

                For Each sFile As String In assm.GetManifestResourceNames
                    ' The match is by substring and ignores case, so every manifest resource whose
                    ' name contains the file id is read into the same table.
                    If sFile.ToLower.IndexOf(fileid.ToLower) > -1 Then
                        s = assm.GetManifestResourceStream(sFile)
                        Try
                            LoadFromStream(g_dtSprache, s)
                        Finally
                            If s IsNot Nothing Then
                                s.Dispose()
                            End If
                        End Try
                    End If
                Next
            Catch
            End Try

            _lang_Starten = GetLangValue("Text_002", g_dtSprache, "starten")
            _lang_Stoppen = GetLangValue("Text_003", g_dtSprache, "stoppen")
            _lang_Service = GetLangValue("Text_012", g_dtSprache, "Service")
            _lang_ServiceGruppe = GetLangValue("Text_013", g_dtSprache, "Service Gruppe")
            _lang_Programm = GetLangValue("Text_014", g_dtSprache, "Programm")
            _lang_ProgrammGruppe = GetLangValue("Text_015", g_dtSprache, "Programm Gruppe")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Buttons, check boxes, labels and group boxes get their text from the resources, and the
    ''' first three also their tooltip; a LinkLabel counts as a Label. Only group boxes are searched
    ''' for nested controls, so controls inside other containers are not reached. An error for one
    ''' control is swallowed.
    ''' </summary>
    Private Sub Check_Control(ByVal ctrl As System.Windows.Forms.Control, ByVal resMgr As System.Resources.ResourceManager)
        Dim c As Control
        Try
            If TypeOf ctrl Is Windows.Forms.Button Then
                If resMgr.GetString(ctrl.Name) IsNot Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString
                End If
                If resMgr.GetString(ctrl.Name & "_ToolTip") IsNot Nothing Then
                    Me.ToolTip1.SetToolTip(ctrl, resMgr.GetString(ctrl.Name & "_ToolTip").ToString)
                End If
            End If

            If TypeOf ctrl Is Windows.Forms.CheckBox Then
                If resMgr.GetString(ctrl.Name) IsNot Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString
                End If
                If resMgr.GetString(ctrl.Name & "_ToolTip") IsNot Nothing Then
                    Me.ToolTip1.SetToolTip(ctrl, resMgr.GetString(ctrl.Name & "_ToolTip").ToString)
                End If
            End If

            If TypeOf ctrl Is Windows.Forms.Label Then
                If resMgr.GetString(ctrl.Name) IsNot Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString
                End If
                If resMgr.GetString(ctrl.Name & "_ToolTip") IsNot Nothing Then
                    Me.ToolTip1.SetToolTip(ctrl, resMgr.GetString(ctrl.Name & "_ToolTip").ToString)
                End If
            End If

            If TypeOf ctrl Is Windows.Forms.GroupBox Then
                If resMgr.GetString(ctrl.Name) IsNot Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString
                End If
                For Each c In ctrl.Controls
                    Check_Control(c, resMgr)
                Next
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads a compiled .resources stream and adds each string entry as a Key/Value row, skipping
    ''' entries of any other type. The Using disposes the reader, and the caller disposes the stream
    ''' as well.
    ''' </summary>
    Private Sub LoadFromStream(ByRef dt As DataTable, ByVal s As Stream)
        Dim reader As New System.Resources.ResourceReader(s)
        Dim enm As IDictionaryEnumerator
        Dim de As DictionaryEntry
        Dim row As DataRow
        Using reader
            enm = reader.GetEnumerator()
            Do While enm.MoveNext()
                de = DirectCast(enm.Current, DictionaryEntry)
                If de.Value.GetType().ToString = "System.String" Then
                    row = dt.NewRow
                    row("Key") = de.Key.ToString
                    row("Value") = de.Value.ToString
                    dt.Rows.Add(row)
                End If
            Loop
        End Using
    End Sub

    ''' <summary>
    ''' Switches the language for the current session only; nothing is written to the config.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs)
        UpdateStringRessource("DE")
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        UpdateStringRessource("EN")
    End Sub

    ''' <summary>
    ''' Creates the Key/Value table that LoadFromStream fills and that is passed to GetLangValue as
    ''' g_dtSprache.
    ''' </summary>
    Private Function CreateConfigDt() As DataTable
        Try
            Dim dt As New DataTable("Sprache")

            AddColumn("Key", dt)
            AddColumn("Value", dt)

            Return dt
        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:CreateConfigDt:" & vbNewLine & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End Try
    End Function

#End Region

End Class
