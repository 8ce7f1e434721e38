''' <summary>
''' Check the tray menu's service items and the options against service states set up before each
''' test, along with the entry dialog's service picker and empty-field checks. An item's text is the
''' entry name, a dash and the verb for the switch it would make now; clicking switches the state,
''' which the tests read back. Group items switch every member and show the notifier, whose title is
''' also its window text. Options changed in the dialog relabel menus and tray at once and go to the
''' config file, which the next start reads.
''' </summary>
Public Class ServiceTests
    <Fact>
    Public Sub TrayServiceItemFollowsItsStateAndSwitchesIt()
        Services("Spooler=Stopped")
        Dim form As frmStart = Start("0;Spooler;Drucker", "0;Fehlt;Fehlt")
        Try
            Assert.Equal("Drucker - starten", Tray(form, "msrvSpooler").Text)
            ' Fehlt has no service set up, so its item is shown but disabled.
            Assert.False(Tray(form, "msrvFehlt").Enabled)

            Tray(form, "msrvSpooler").PerformClick()
            Assert.Equal("Running", State("Spooler"))
            Assert.Equal("Drucker - stoppen", Tray(form, "msrvSpooler").Text)

            Tray(form, "msrvSpooler").PerformClick()
            Assert.Equal("Stopped", State("Spooler"))
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TrayServiceGroupSwitchesAllMembersAndShowsTheNotifier()
        Services("A=Stopped", "B=Running")
        Dim form As frmStart = Start("3;;Gruppe", "0;A;A", "0;B;B", "4;;")
        Try
            ' A is stopped and B running; in the mode the form started with, the mixed group
            ' offers start.
            Assert.Equal("Gruppe - starten", Tray(form, "msgr1").Text)
            Tray(form, "msgr1").PerformClick()
            ' Starting the group leaves the already running B running.
            Assert.Equal({"Running", "Running"}, {State("A"), State("B")})
            Dim notifier As TaskBarNotifier = Application.OpenForms.OfType(Of TaskBarNotifier).Single()
            Assert.True(notifier.Visible)
            Assert.Equal("Dienst gestartet", notifier.Text)

            Assert.Equal("Gruppe - stoppen", Tray(form, "msgr1").Text)
            Tray(form, "msgr1").PerformClick()
            Assert.Equal({"Stopped", "Stopped"}, {State("A"), State("B")})
            ' The same notifier shows the new title: a Show while it is up changes its texts
            ' instead of opening another.
            Assert.Equal("Dienst gestoppt", notifier.Text)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GroupModeDecidesWhenAPartlyRunningGroupOffersStop()
        Services("A=Stopped", "B=Running")
        Dim form As frmStart = Start("3;;Gruppe", "0;A;A", "0;B;B", "4;;")
        Try
            ' The label follows the global at once, without restarting the form: mode 1 offers
            ' start for a partly running group, mode 2 offers stop.
            g_ServiceGrpStartTyp = "1"
            Assert.Equal("Gruppe - starten", Tray(form, "msgr1").Text)
            g_ServiceGrpStartTyp = "2"
            Assert.Equal("Gruppe - stoppen", Tray(form, "msgr1").Text)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub OptionsRelabelAtOnceAndAreReadBackAtTheNextStart()
        Services("Spooler=Stopped")
        Dim form As frmStart = Start("0;Spooler;Drucker")
        Try
            OpenWindow(form)
            Answer(Sub() form.mnuOption.PerformClick(), Sub(dialog)
                                                           Dim options As frmOptionen = CType(dialog, frmOptionen)
                                                           ' Index 1 of the language list is stored as EN, and
                                                           ' rdbStoppen is stored as group mode 2.
                                                           options.cboSprache.SelectedIndex = 1
                                                           options.rdbStoppen.Checked = True
                                                           options.btnClose.PerformClick()
                                                       End Sub)
            Assert.Equal("File", form.msDatei.Text)
            Assert.Equal("Drucker - start", Tray(form, "msrvSpooler").Text)
            Dim config As String = File.ReadAllText(ConfigFile)
            Assert.Contains("<Language>EN</Language>", config)
            Assert.Contains("<SvcGrpStartTyp>2</SvcGrpStartTyp>", config)
        Finally
            form.Dispose()
        End Try

        ' The globals are first set to other values, so the checks after Reopen pass only if the
        ' config file is read.
        g_LangID = "DE"
        g_ServiceGrpStartTyp = "1"
        form = Reopen()
        Try
            Assert.Equal("File", form.msDatei.Text)
            Assert.Equal("2", g_ServiceGrpStartTyp)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ServicePickerTakesTheSelectedServiceAndCancelKeepsTheField()
        Services("W32Time=Stopped", "Spooler=Running")
        Dim form As frmStart = Start()
        Dim listed As String() = Nothing
        Dim taken As String = Nothing
        Dim kept As String = Nothing
        Try
            OpenWindow(form)
            Answer(Sub() form.btnNew.PerformClick(),
                   Sub(dialog)
                       Dim entry As frmEintrag = CType(dialog, frmEintrag)
                       entry.rdbService.Checked = True
                       entry.btnSelect.PerformClick()
                       taken = entry.txtBefehl.Text
                       entry.btnSelect.PerformClick()
                       kept = entry.txtBefehl.Text
                       entry.btnCancel.PerformClick()
                   End Sub,
                   Sub(dialog)
                       Dim picker As frmServiceWahl = CType(dialog, frmServiceWahl)
                       ' Column 1 holds the display name. The list comes sorted, although W32Time
                       ' was set up first.
                       listed = picker.gvServices.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
                       ' Row 1 is W32Time, so the command field gets its service name, not its
                       ' display name.
                       picker.gvServices.CurrentCell = picker.gvServices.Rows(1).Cells(1)
                       picker.btnsave.PerformClick()
                   End Sub,
                   Sub(dialog) CType(dialog, frmServiceWahl).btnClose.PerformClick())
            Assert.Equal({"Spooler Dienst", "W32Time Dienst"}, listed)
            Assert.Equal("W32Time", taken)
            Assert.Equal("W32Time", kept)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub EntryWithEmptyFieldsShowsErrorsAndSavesNothing()
        Dim form As frmStart = Start()
        Dim errors As New List(Of String)
        Try
            OpenWindow(form)
            NewEntry(form, Sub(entry)
                               entry.rdbProgramm.Checked = True
                               entry.btnSave.PerformClick()
                               errors.Add(entry.ErrorProvider1.GetError(entry.txtBezeichnung))
                               errors.Add(entry.ErrorProvider1.GetError(entry.txtBefehl))
                               entry.rdbServiceGroup.Checked = True
                               entry.txtBezeichnung.Text = ""
                               entry.btnSave.PerformClick()
                               ' A service group needs no command, so that error is gone, yet with
                               ' the name empty the dialog stays open.
                               errors.Add(entry.ErrorProvider1.GetError(entry.txtBefehl))
                               errors.Add(CStr(entry.Visible))
                               entry.btnCancel.PerformClick()
                           End Sub)
            Assert.Equal({"Bezeichnung darf nicht leer sein!", "Befehl darf nicht leer sein!", "", "True"}, errors)
            Assert.Equal(0, form.tvListe.Nodes.Count)
        Finally
            form.Dispose()
        End Try
    End Sub
End Class
