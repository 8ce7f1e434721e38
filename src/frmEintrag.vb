''' <summary>
''' A dialog that creates or edits one entry in a list of services, programs, separators and service
''' or program groups. The caller sets the write-only properties first: FormTyp always, and for
''' editing also EintragID, Befehl, Beschreibung and GewaehlterTyp. These must be set before the
''' form loads, because Load reads them to choose the title and pre-fill the inputs. The type radio
''' buttons store the chosen type in _GewaehlterTyp and call GenGuiSchritt2, which relabels and
''' enables the inputs. Save checks the inputs, calls GenerateEntry with dtServices, and closes; the
''' caller then reads the New_* properties.
''' </summary>
Public Class frmEintrag

#Region "MemberVariablen"
    ''' <summary>
    ''' Decides whether Load pre-fills and locks the type choice (Bearbeitung) or starts empty
    ''' (Erstellung); since _Typ defaults to 0, a caller that never sets FormTyp gets creation mode.
    ''' </summary>
    Enum Enum_ErstellungsTyp
        Erstellung = 0
        Bearbeitung = 1
    End Enum

    ''' <summary>
    ''' btnSave maps each of these values to the same-named member of modGlobals.Enum_Typ case by
    ''' case, so the numbering is not assumed equal there; New_Typ, however, hands out the local
    ''' number.
    ''' </summary>
    Enum Enum_Typ
        Service = 0
        Programm = 1
        Trenner = 2
        ServiceGruppe = 3
        ServiceGruppeEnde = 4
        ProgrammGruppe = 5
        ProgrammGruppeEnde = 6
    End Enum

    Dim _Typ As Enum_ErstellungsTyp
    ''' <summary>
    ''' In edit mode this comes from the caller, otherwise only from the radio handlers; it defaults
    ''' to 0 (Service), so saving without picking a type validates and saves as a Service.
    ''' </summary>
    Dim _GewaehlterTyp As Enum_Typ
    ''' <summary>
    ''' Used only in edit mode, where it becomes the last argument to GenerateEntry; creation passes
    ''' 0 there instead.
    ''' </summary>
    Dim _EintragID As Integer = 0
    Dim _Befehl As String = ""
    Dim _Beschreibung As String = ""
    ''' <summary>
    ''' Becomes True only after GenerateEntry reports success; Cancel or closing the window any
    ''' other way leaves it False.
    ''' </summary>
    Dim _NewSave As Boolean = False

#End Region

#Region "Properties"
    '
    ' Zuweisung vom Aufrufenenden Formular
    '
    WriteOnly Property FormTyp As Enum_ErstellungsTyp
        Set(ByVal value As Enum_ErstellungsTyp)
            _Typ = value
        End Set
    End Property


    ''' <summary>
    ''' Only read when FormTyp is Bearbeitung; in creation mode the value is ignored.
    ''' </summary>
    WriteOnly Property EintragID As Integer
        Set(ByVal value As Integer)
            _EintragID = value
        End Set
    End Property


    ''' <summary>
    ''' Befehl and Beschreibung are copied into the text boxes only by the edit branch of Load.
    ''' </summary>
    WriteOnly Property Befehl As String
        Set(ByVal value As String)
            _Befehl = value
        End Set
    End Property


    WriteOnly Property Beschreibung As String
        Set(ByVal value As String)
            _Beschreibung = value
        End Set
    End Property


    ''' <summary>
    ''' In edit mode Load checks the matching radio button; for the two group-end values no button
    ''' exists and the form becomes view-only.
    ''' </summary>
    WriteOnly Property GewaehlterTyp As Enum_Typ
        Set(ByVal value As Enum_Typ)
            _GewaehlterTyp = value
        End Set
    End Property

    '
    ' Rückgabe für das Aufrufende Formular
    '


    ReadOnly Property New_Entry As Boolean
        Get
            Return _NewSave
        End Get
    End Property


    ReadOnly Property New_ID As Integer
        Get
            ' Returns the global counter as it stands; in creation mode Save has just incremented
            ' it and passed it to GenerateEntry, while in edit mode Save leaves it unchanged.
            Return g_ID
        End Get
    End Property


    ReadOnly Property New_Typ As Integer
        Get
            Return _GewaehlterTyp
        End Get
    End Property


    ReadOnly Property New_Bez As String
        Get
            ' New_Bez and New_Command read the live text boxes, not stored copies, so they reflect
            ' what was saved.
            Return txtBezeichnung.Text
        End Get
    End Property


    ReadOnly Property New_Command As String
        Get
            Return txtBefehl.Text
        End Get
    End Property
#End Region

    Private Sub frmEintrag_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Translation runs first so the title set below and the labels set by the radio
            ' handlers are not overwritten by resource texts.
            UpdateStringRessource(g_LangID)
            Select Case _Typ

                Case Enum_ErstellungsTyp.Bearbeitung
                    Me.Text = GetLangValue("Text_021", g_dtSprache, "Eintrag Bearbeiten")
                    ' Formular vorbelegen
                    txtBefehl.Text = _Befehl
                    txtBezeichnung.Text = _Beschreibung

                    ' The type cannot change while editing, but setting Checked from code below
                    ' still raises CheckedChanged, which runs GenGuiSchritt2; for group types
                    ' SetEnabled then clears the command that was just pre-filled.
                    grpTyp.Enabled = False
                    Select Case _GewaehlterTyp
                        Case Enum_Typ.Programm
                            rdbProgramm.Checked = True
                        Case Enum_Typ.Service
                            rdbService.Checked = True
                        Case Enum_Typ.Trenner
                            rdbTrennzeichen.Checked = True
                        Case Enum_Typ.ServiceGruppe
                            rdbServiceGroup.Checked = True
                        Case Enum_Typ.ProgrammGruppe
                            rdbProgrammGroup.Checked = True
                            ' Ende der Gruppe
                        Case Enum_Typ.ServiceGruppeEnde, Enum_Typ.ProgrammGruppeEnde
                            ' Alles Controls Disablen
                            rdbService.Enabled = False
                            ' A group end has no radio button of its own. Every input and
                            ' the save button are switched off, so the entry can only be viewed.
                            rdbTrennzeichen.Enabled = False
                            rdbServiceGroup.Enabled = False
                            rdbProgramm.Enabled = False
                            txtBefehl.Enabled = False
                            txtBezeichnung.Enabled = False
                            btnSelect.Enabled = False
                            btnSave.Enabled = False
                    End Select

                Case Enum_ErstellungsTyp.Erstellung
                    Me.Text = GetLangValue("Text_022", g_dtSprache, "Eintrag Erstellen")

                ' Only reachable if FormTyp was given a value outside the enum.
                Case Else
                    Me.Text = GetLangValue("Err_005", g_dtSprache, "Fehler beim generieren des Formulars")

            End Select

        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:frmEintrag_Load:" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    Private Sub rdbTrennzeichen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbTrennzeichen.CheckedChanged
        ' CheckedChanged fires on the button losing its check as well as the one gaining it; the
        ' test limits the work to the newly checked one. The other four handlers follow the same
        ' pattern.
        If rdbTrennzeichen.Checked Then
            ' Required fields differ per type, so error marks from an earlier type are removed.
            ErrorProvider1.Clear()
            _GewaehlterTyp = Enum_Typ.Trenner
            GenGuiSchritt2()
        End If
    End Sub


    Private Sub rdbProgramm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbProgramm.CheckedChanged
        If rdbProgramm.Checked Then
            ErrorProvider1.Clear()
            _GewaehlterTyp = Enum_Typ.Programm
            GenGuiSchritt2()
        End If
    End Sub

    Private Sub rdbProgrammGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbProgrammGroup.CheckedChanged
        If rdbProgrammGroup.Checked Then
            ErrorProvider1.Clear()
            _GewaehlterTyp = Enum_Typ.ProgrammGruppe
            GenGuiSchritt2()
        End If
    End Sub


    Private Sub rdbService_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbService.CheckedChanged
        If rdbService.Checked Then
            ErrorProvider1.Clear()
            _GewaehlterTyp = Enum_Typ.Service
            GenGuiSchritt2()
        End If
    End Sub

    Private Sub rdbServiceGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbServiceGroup.CheckedChanged
        If rdbServiceGroup.Checked Then
            ErrorProvider1.Clear()
            _GewaehlterTyp = Enum_Typ.ServiceGruppe
            GenGuiSchritt2()
        End If
    End Sub

    ''' <summary>
    ''' Acts only for Programm and Service; for separators and groups GenGuiSchritt2 has the button
    ''' disabled.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Try
            ' Programm
            If _GewaehlterTyp = Enum_Typ.Programm Then
                ' Two filter entries, executables and batch files first, then all files;
                ' FilterIndex 1 preselects the first.
                OpenFileDialog1.Filter = GetLangValue("Text_014", g_dtSprache, "Programme") & " (*.bat;*.cmd;*.exe) |*.exe;*.bat;*.cmd|" & GetLangValue("Text_031", g_dtSprache, "Alle Dateien") & " (*.*) |*.*"
                ' Reset so that a cancelled dialog leaves FileName empty and the text box
                ' untouched; the dialog result itself is not checked.
                OpenFileDialog1.FileName = ""
                OpenFileDialog1.FilterIndex = 1
                OpenFileDialog1.ShowDialog()
                If Not OpenFileDialog1.FileName = "" Then
                    txtBefehl.Text = OpenFileDialog1.FileName
                End If
            End If

            ' Service
            If _GewaehlterTyp = Enum_Typ.Service Then
                ' The current command is handed in as the starting name, and the value is taken
                ' back only if the property is non-empty after the dialog closes.
                Dim frm As New frmServiceWahl
                frm.prop_ServiceName = txtBefehl.Text
                frm.ShowDialog()
                If Not frm.prop_ServiceName = "" Then
                    txtBefehl.Text = frm.prop_ServiceName
                End If
            End If

        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:btnSelect_Click:" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim lngID As Integer = 0
            Dim result As Boolean = True
            Dim error_found As Boolean = False

            ' Check: Bezeichnung gefüllt
            If txtBezeichnung.Text = "" And Not _GewaehlterTyp = Enum_Typ.Trenner Then
                ErrorProvider1.SetError(txtBezeichnung, GetLangValue("Err_002", g_dtSprache, "Bezeichnung darf nicht leer sein!"))
                error_found = True
            Else
                ErrorProvider1.SetError(txtBezeichnung, "")
            End If

            ' Check: Befehl gefüllt
            If _GewaehlterTyp = Enum_Typ.Programm Or _GewaehlterTyp = Enum_Typ.Service Then
                If txtBefehl.Text = "" Then
                    ErrorProvider1.SetError(txtBefehl, GetLangValue("Err_003", g_dtSprache, "Befehl darf nicht leer sein!"))
                    error_found = True
                Else
                    ErrorProvider1.SetError(txtBefehl, "")
                End If
            Else
                ' Both fields have their mark set or cleared before the early exit, so both
                ' problems show at once and stale marks vanish.
                ErrorProvider1.SetError(txtBefehl, "")
            End If

            ' Bei error raus und bleiben, ansonsten kann gespeichert werden
            If error_found Then Exit Sub

            ' generieren des Eintrages
            If _Typ = Enum_ErstellungsTyp.Bearbeitung Then
                ' Editing passes the stored id as the last argument and g_ID unchanged; creating
                ' leaves lngID at 0 and raises g_ID first, e.g. g_ID 7 becomes 8 and 8 is passed
                ' as the third argument.
                lngID = _EintragID
            Else
                g_ID += 1
            End If
            'Begin: ID Anpassen
            Select Case _GewaehlterTyp
                ' Each local type maps to its modGlobals counterpart; Trenner passes empty command
                ' and name, and groups pass an empty command, regardless of the text boxes.
                Case Enum_Typ.Service
                    result = GenerateEntry(txtBefehl.Text, txtBezeichnung.Text, g_ID, modGlobals.Enum_Typ.Service, dtServices, 0, lngID)
                Case Enum_Typ.Programm
                    result = GenerateEntry(txtBefehl.Text, txtBezeichnung.Text, g_ID, modGlobals.Enum_Typ.Programm, dtServices, 0, lngID)
                Case Enum_Typ.Trenner
                    result = GenerateEntry("", "", g_ID, modGlobals.Enum_Typ.Trenner, dtServices, 0, lngID)
                Case Enum_Typ.ServiceGruppe
                    result = GenerateEntry("", txtBezeichnung.Text, g_ID, modGlobals.Enum_Typ.ServiceGruppe, dtServices, 0, lngID)

                Case Enum_Typ.ProgrammGruppe
                    result = GenerateEntry("", txtBezeichnung.Text, g_ID, modGlobals.Enum_Typ.ProgrammGruppe, dtServices, 0, lngID)
            End Select
            If result Then
                ' Set before Close so the caller sees New_Entry as True once the modal dialog
                ' returns.
                _NewSave = True
                Me.Close()
            Else
                ShowMessageBox(Me.Text, GetLangValue("Err_004", g_dtSprache, "Beim speichern ist ein Fehler aufgetreten!"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            ShowMessageBox(Me.Text, "frmStart:btnsave_Click:" & vbCrLf & ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Set explicitly so the caller reads False even after a failed save attempt.
        _NewSave = False
        Me.Close()
    End Sub

#Region "Subs"
    ''' <summary>
    ''' Called only from the radio handlers; it sets the command label and the hint text for the
    ''' chosen type, then delegates enabling to SetEnabled.
    ''' </summary>
    Private Sub GenGuiSchritt2()
        Select Case _GewaehlterTyp

            ' Programm
            Case Enum_Typ.Programm
                lblBefehl.Text = GetLangValue("Text_014", g_dtSprache, "Programm")
                lblMeldung.Text = GetLangValue("Text_025", g_dtSprache, "Programm und Pfad angeben sowie eine Bezeichnung für die Anzeige.")
                SetEnabled(True)

                ' Service
            Case Enum_Typ.Service
                lblBefehl.Text = GetLangValue("Text_012", g_dtSprache, "Service")
                lblMeldung.Text = GetLangValue("Text_026", g_dtSprache, "Name des Service angeben und eine Bezeichnung für die Anzeige.")
                SetEnabled(True)
                btnSelect.Enabled = True

                ' Trennzeichen
            Case Enum_Typ.Trenner
                ' The command label keeps its previous text; SetEnabled(False) disables both
                ' inputs and clears the command.
                lblMeldung.Text = GetLangValue("Text_027", g_dtSprache, "Um ein Trennzeichen einzufügen, speichern drücken.")
                SetEnabled(False)

                'Service-Gruppe
            Case Enum_Typ.ServiceGruppe
                lblBefehl.Text = GetLangValue("Text_012", g_dtSprache, "Service")
                lblMeldung.Text = GetLangValue("Text_028", g_dtSprache, "Bezeichnung der Service-Gruppe angeben.")
                SetEnabled(True)

            Case Enum_Typ.ProgrammGruppe
                lblBefehl.Text = GetLangValue("Text_014", g_dtSprache, "Programm")
                lblMeldung.Text = GetLangValue("Text_029", g_dtSprache, "Bezeichnung der Programm-Gruppe angeben.")
                SetEnabled(True)
        End Select
    End Sub

    ''' <summary>
    ''' Group types always disable and clear the command input whatever Status is; other types
    ''' follow Status, and False clears the command as well. E.g. switching from Programm with a
    ''' path to Trenner or to ServiceGruppe empties txtBefehl, and switching back to Programm leaves
    ''' it empty.
    ''' </summary>
    Private Sub SetEnabled(ByVal Status As Boolean)
        lblBezeichnung.Enabled = Status
        txtBezeichnung.Enabled = Status

        Select Case _GewaehlterTyp
            ' Service Gruppe / Programm-Gruppe
            Case Enum_Typ.ServiceGruppe, Enum_Typ.ProgrammGruppe
                btnSelect.Enabled = False
                lblBefehl.Enabled = False
                txtBefehl.Enabled = False
                txtBefehl.Text = ""

            Case Else
                btnSelect.Enabled = Status
                lblBefehl.Enabled = Status
                txtBefehl.Enabled = Status

        End Select

        If Not Status Then txtBefehl.Text = ""
    End Sub


    ''' <summary>
    ''' "EN" selects the English resource set and any other id the German one, both looked up in the
    ''' assembly that contains frmStart.
    ''' </summary>
    Private Sub UpdateStringRessource(ByVal langID As String)
        '
        '  . SubRoutine Name     : UpdateStringRessource
        '  . Beschreibung        : Aktualisiert das StringRessource-file und zugewiesene Werte
        '  . Paramter            : LangID          String            Sprach ID
        '

        Dim ctrl As Control
        Dim mgr As Resources.ResourceManager

        Try
            Select Case langID
                Case "EN"
                    mgr = New Resources.ResourceManager("MyStarter24.Lang_English", GetType(frmStart).Assembly)
                Case Else
                    mgr = New Resources.ResourceManager("MyStarter24.Lang_Deutsch", GetType(frmStart).Assembly)
            End Select
            ' Check all GUI Elements of the mainwindow
            For Each ctrl In Me.Controls
                ' Only top-level controls are passed in; Check_Control descends into group boxes
                ' itself.
                Check_Control(ctrl, mgr)
            Next

            ' Radio buttons are neither Button nor CheckBox, so Check_Control leaves them alone;
            ' their texts are set here, along with the name label, overriding any resource text.
            rdbService.Text = GetLangValue("Text_012", g_dtSprache, "Service")
            rdbServiceGroup.Text = GetLangValue("Text_013", g_dtSprache, "Service Gruppe")
            rdbProgramm.Text = GetLangValue("Text_014", g_dtSprache, "Programm")
            rdbProgrammGroup.Text = GetLangValue("Text_015", g_dtSprache, "Programm Gruppe")
            rdbTrennzeichen.Text = GetLangValue("Text_016", g_dtSprache, "Trennzeichen")
            lblBezeichnung.Text = GetLangValue("Text_023", g_dtSprache, "Bezeichnung")

        Catch ex As Exception
            ' Shown with a plain MessageBox, unlike the other handlers, which use ShowMessageBox.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Buttons, check boxes and labels get their text from the resource key equal to the control
    ''' name and a tooltip from the name plus "_ToolTip"; a missing key keeps the designer value.
    ''' Group boxes get their text and are walked recursively; other control types are skipped.
    ''' </summary>
    Private Sub Check_Control(ByVal ctrl As Control, ByVal resMgr As Resources.ResourceManager)
        '
        '  . SubRoutine Name     : Check_Control
        '  . Beschreibung        : Prüft die Control auf Text, Tooltip und weiteren Menüs und weist die Ressource zu
        '                         
        '
        '  . Paramter            : ctrl            Control           Control Object, welches geprüft wird
        '                          resMgr          Ressource Manager Object welche die Verbindung zur Lang-Datei hat
        '

        Try
            Dim Ctrl_SubCtrl As Control

            ' General section
            If TypeOf (ctrl) Is Button Then
                ' Button
                If Not resMgr.GetString(ctrl.Name) Is Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString()
                End If
                ' ToolTip
                If Not resMgr.GetString((ctrl.Name & "_ToolTip")) Is Nothing Then
                    ToolTip1.SetToolTip(ctrl, resMgr.GetString((ctrl.Name & "_ToolTip")).ToString())
                End If
            End If

            If TypeOf (ctrl) Is CheckBox Then
                ' Check-Boxen
                If Not resMgr.GetString(ctrl.Name) Is Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString()
                End If
                ' ToolTip
                If Not resMgr.GetString((ctrl.Name & "_ToolTip")) Is Nothing Then
                    ToolTip1.SetToolTip(ctrl, resMgr.GetString((ctrl.Name & "_ToolTip")).ToString())
                End If
            End If

            If TypeOf (ctrl) Is Label Then
                ' Labels
                If Not resMgr.GetString(ctrl.Name) Is Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString()
                End If
                ' ToolTip
                If Not resMgr.GetString((ctrl.Name & "_ToolTip")) Is Nothing Then
                    ToolTip1.SetToolTip(ctrl, resMgr.GetString((ctrl.Name & "_ToolTip")).ToString())
                End If
            End If

            If TypeOf (ctrl) Is GroupBox Then
                ' GroupBox
                If Not resMgr.GetString(ctrl.Name) Is Nothing Then
                    ctrl.Text = resMgr.GetString(ctrl.Name).ToString()
                End If

                ' Recursion happens only through group boxes, so controls inside other containers
                ' are never visited.
                For Each Ctrl_SubCtrl In ctrl.Controls
                    Call Check_Control(Ctrl_SubCtrl, resMgr)
                Next

            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region


End Class
