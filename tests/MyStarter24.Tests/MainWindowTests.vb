''' <summary>
''' Drive the main window through its buttons, menus, tree events and dialogs, and check the tree
''' and the saved list lines. Each line is type;command;name, and the first test fixes the codes: 0
''' service, 1 program, 2 separator, 3 and 4 open and close a service group, 5 and 6 open and close
''' a program group. Forms are built from given lines, and the file is compared after Save or on
''' reopening. Dialogs opened during an action are answered by the handlers passed along, in the
''' order the dialogs appear.
''' </summary>
Public Class MainWindowTests
    Private Shared Function Texts(ByVal nodes As TreeNodeCollection) As String()
        Return nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
    End Function

    Private Shared Sub Add(ByVal form As frmStart, ByVal type As Func(Of frmEintrag, RadioButton), ByVal command As String, ByVal name As String)
        NewEntry(form, Sub(entry)
                           type(entry).Checked = True
                           entry.txtBefehl.Text = command
                           entry.txtBezeichnung.Text = name
                           entry.btnSave.PerformClick()
                       End Sub)
    End Sub

    <Fact>
    Public Sub NewEntriesOfEachTypeAppearAtTheTopAndAreSaved()
        Dim form As frmStart = Start()
        Try
            OpenWindow(form)
            Add(form, Function(e) e.rdbService, "Spooler", "Drucker")
            Add(form, Function(e) e.rdbProgramm, "/bin/true", "Wahr")
            Add(form, Function(e) e.rdbTrennzeichen, "", "")
            Add(form, Function(e) e.rdbServiceGroup, "", "Dienste")
            Add(form, Function(e) e.rdbProgrammGroup, "", "Programme")
            Assert.Equal({"Drucker (Spooler)", "Wahr (/bin/true)", "", "Dienste", "Programme"}, Texts(form.tvListe.Nodes))
            ' Image indices by type: service 4, program 6, separator 7, service group 3, program
            ' group 5.
            Assert.Equal({4, 6, 7, 3, 5}, form.tvListe.Nodes.Cast(Of TreeNode).Select(Function(n) n.ImageIndex).ToArray())

            form.btnSave.PerformClick()
            ' Each group is written with its closing line after it; empty groups give 3 then 4 and
            ' 5 then 6.
            Assert.Equal({"0;Spooler;Drucker", "1;/bin/true;Wahr", "2;;", "3;;Dienste", "4;;", "5;;Programme", "6;;"}, Lines())
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub EditFromTheTreeMenuChangesTextAndLineWithTheTypeLocked()
        Dim form As frmStart = Start("0;Spooler;Drucker")
        Dim typeLocked As Boolean = False
        Try
            OpenWindow(form)
            Assert.Same(form.cmsTreeView, form.tvListe.ContextMenuStrip)
            form.tvListe.SelectedNode = form.tvListe.Nodes(0)
            Answer(Sub() form.mnuBearbeiten.PerformClick(), Sub(dialog)
                                                                Dim entry As frmEintrag = CType(dialog, frmEintrag)
                                                                ' Read while the dialog is open: the type of an
                                                                ' existing entry cannot be changed.
                                                                typeLocked = Not entry.grpTyp.Enabled
                                                                entry.txtBezeichnung.Text = "Drucken"
                                                                entry.btnSave.PerformClick()
                                                            End Sub)
            Assert.True(typeLocked)
            Assert.Equal("Drucken (Spooler)", form.tvListe.Nodes(0).Text)
            form.btnSave.PerformClick()
            Assert.Equal({"0;Spooler;Drucken"}, Lines())
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DeletingAGroupAsksFirstAndTakesItsChildren()
        Dim form As frmStart = Start("3;;Gruppe", "0;A;A", "4;;", "0;B;B", "0;C;C")
        Try
            OpenWindow(form)
            form.tvListe.SelectedNode = form.tvListe.Nodes(0)
            Assert.Equal({form.Text & ": Gruppe hat noch untergeordnete Elemente. Möchten Sie diese mit löschen?"}, Answer(Sub() form.btnDelete.PerformClick(), Press(DialogResult.No)))
            Assert.Equal(3, form.tvListe.Nodes.Count)
            Answer(Sub() form.btnDelete.PerformClick(), Press(DialogResult.Yes))
            ' Yes removes the group together with A, leaving B and C.
            Assert.Equal({"B (B)", "C (C)"}, Texts(form.tvListe.Nodes))

            form.tvListe.SelectedNode = form.tvListe.Nodes(1)
            ' OnKeyDown is protected, so it is invoked by reflection. This raises the tree's
            ' KeyDown handlers as a real Delete key would, and removes C, the second node.
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.tvListe, {New KeyEventArgs(Keys.Delete)})
            form.btnSave.PerformClick()
            Assert.Equal({"0;B;B"}, Lines())
        Finally
            form.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Drags source onto target (Nothing: the empty space below the nodes) as the tree's drag events
    ''' run; drops only where DragOver allows it, and returns that effect.
    ''' </summary>
    Private Shared Function Drag(ByVal tree As TreeView, ByVal source As TreeNode, ByVal target As TreeNode) As DragDropEffects
        ' DragEventArgs takes screen coordinates. The point is 5 pixels right and 3 down from a
        ' node's top-left corner, inside its row, or near the bottom-left of the client area,
        ' below all nodes.
        Dim point As Point = tree.PointToScreen(If(target Is Nothing, New Point(5, tree.ClientSize.Height - 5), New Point(target.Bounds.X + 5, target.Bounds.Y + 3)))
        ' The data object carries the TreeNode itself. No keys are pressed, and Move is both the
        ' allowed effect and the starting one.
        Dim args As New DragEventArgs(New DataObject(source), 0, point.X, point.Y, DragDropEffects.Move, DragDropEffects.Move)
        Dim raise = Sub(name As String) GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tree, {args})
        raise("OnDragEnter")
        raise("OnDragOver")
        ' Since the effect starts as Move, a drop is refused only when DragOver sets another
        ' effect. A refused drag ends with DragLeave, as with a real mouse.
        If args.Effect = DragDropEffects.Move Then raise("OnDragDrop") Else GetType(Control).GetMethod("OnDragLeave", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tree, {EventArgs.Empty})
        Return args.Effect
    End Function

    <Fact>
    Public Sub MovesAndDragAndDropNestingAreSavedAndComeBack()
        Dim form As frmStart = Start("3;;Dienste", "4;;", "5;;Programme", "6;;", "0;A;A", "1;/bin/true;P")
        Try
            OpenWindow(form)
            Dim tree As TreeView = form.tvListe
            ' Nodes are Dienste, Programme, A and P. Service A may not go into the program group,
            ' so the drop is refused and nothing moves.
            Assert.Equal(DragDropEffects.None, Drag(tree, tree.Nodes(2), tree.Nodes(1)))
            Assert.Equal(DragDropEffects.Move, Drag(tree, tree.Nodes(2), tree.Nodes(0)))
            ' After A went into Dienste, index 2 is program P, which the program group takes,
            ' leaving only the two groups at the top.
            Assert.Equal(DragDropEffects.Move, Drag(tree, tree.Nodes(2), tree.Nodes(1)))
            Assert.Equal({"Dienste", "Programme"}, Texts(tree.Nodes))

            tree.SelectedNode = tree.Nodes(1)
            form.btnUp.PerformClick()
            tree.SelectedNode = tree.Nodes(1)
            ' Programme moved above Dienste. Dienste is now last, so Down changes nothing, as the
            ' saved lines show.
            form.btnDown.PerformClick()
            form.btnSave.PerformClick()
            Assert.Equal({"5;;Programme", "1;/bin/true;P", "6;;", "3;;Dienste", "0;A;A", "4;;"}, Lines())

            ' Dropping A on empty space lifts it out of Dienste to the top level. This is never
            ' saved, so reopening shows it inside Dienste again.
            Assert.Equal(DragDropEffects.Move, Drag(tree, tree.Nodes(1).Nodes(0), Nothing))
            Assert.Equal({"Programme", "Dienste", "A (A)"}, Texts(tree.Nodes))
        Finally
            form.Dispose()
        End Try

        form = Reopen()
        Try
            Assert.Equal({"Programme", "Dienste"}, Texts(form.tvListe.Nodes))
            Assert.Equal({"A (A)"}, Texts(form.tvListe.Nodes(1).Nodes))
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub DiscardReloadsAndClosingAsksWhenSomethingChanged()
        Dim form As frmStart = Start("0;A;A", "0;B;B")
        Dim moveB = Sub()
                        form.tvListe.SelectedNode = form.tvListe.Nodes(1)
                        form.btnUp.PerformClick()
                    End Sub
        Try
            OpenWindow(form)
            moveB()
            ' Discard reloads the saved order A, B. With nothing changed, closing asks no
            ' question.
            form.mnuVerwerfen.PerformClick()
            Assert.Equal({"A (A)", "B (B)"}, Texts(form.tvListe.Nodes))
            Assert.Empty(Answer(Sub() form.btnClose.PerformClick()))
            Assert.False(form.Visible)

            OpenWindow(form)
            moveB()
            ' With the unsaved move, closing asks once. Cancel keeps the window open, while No
            ' hides it and drops the move without writing the file.
            Assert.Single(Answer(Sub() form.btnClose.PerformClick(), Press(DialogResult.Cancel)))
            Assert.True(form.Visible)
            Answer(Sub() form.btnClose.PerformClick(), Press(DialogResult.No))
            Assert.False(form.Visible)
            Assert.Equal({"A (A)", "B (B)"}, Texts(form.tvListe.Nodes))
            Assert.Equal({"0;A;A", "0;B;B"}, Lines())

            OpenWindow(form)
            moveB()
            ' Yes saves before hiding, so the file holds B, A. The next moveB therefore swaps them
            ' back to A, B.
            Answer(Sub() form.mnuHide.PerformClick(), Press(DialogResult.Yes))
            Assert.False(form.Visible)
            Assert.Equal({"0;B;B", "0;A;A"}, Lines())

            OpenWindow(form)
            moveB()
            Answer(Sub() form.mnuClose.PerformClick(), Press(DialogResult.Yes))
            Assert.True(form.IsDisposed)
            Assert.Equal({"0;A;A", "0;B;B"}, Lines())
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub TrayDoubleClickOpensTheWindowAndBeendenQuits()
        Dim form As frmStart = Start()
        OpenWindow(form)
        Assert.True(form.Visible)
        Dim iconReleased As Boolean = False
        ' Records that quitting disposes the tray icon as well as the form. No Finally is needed,
        ' since Beenden disposes the form.
        AddHandler form.NotifyIcon1.Disposed, Sub() iconReleased = True
        Tray(form, "mnuBeenden").PerformClick()
        Assert.True(form.IsDisposed)
        Assert.True(iconReleased)
    End Sub

    <Fact>
    Public Sub TrayStartsAProgramAndEachMemberOfAProgramGroup()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "mystarter24-tests", "programs")
        Dim marker As String = Path.Combine(folder, "started")
        Directory.CreateDirectory(folder)
        File.Delete(marker)
        For Each name As String In {"p1", "p2", "p3"}
            File.WriteAllText(Path.Combine(folder, name), "#!/bin/sh" & vbLf & "echo " & name & " >> '" & marker & "'" & vbLf)
            Diagnostics.Process.Start("chmod", "+x " & Path.Combine(folder, name)).WaitForExit()
        Next
        Dim form As frmStart = Start("1;" & folder & "/p1;Eins", "5;;Gruppe", "1;" & folder & "/p2;Zwei", "1;" & folder & "/p3;Drei", "6;;")
        Try
            ' Tray items are named by prefix: mprg plus the program's command, or mspgr plus a
            ' number. Here the program group is the second list line.
            Tray(form, "mprg" & folder & "/p1").PerformClick()
            Tray(form, "mspgr2").PerformClick()
            ' Programs start without waiting, so this polls up to 50 times 100 ms for three lines.
            ' Sorting drops the order in which the scripts ran.
            For i As Integer = 1 To 50
                If File.Exists(marker) AndAlso File.ReadAllLines(marker).Length = 3 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Equal({"p1", "p2", "p3"}, File.ReadAllLines(marker).OrderBy(Function(l) l).ToArray())
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ProgramPickerTakesTheChosenFileAndCancelKeepsIt()
        Dim form As frmStart = Start()
        Dim taken As String = Nothing
        Dim kept As String = Nothing
        ' Reads a private field of the file dialog by reflection, to reach its own file name box
        ' and buttons.
        Dim fileDialogField = Function(dialog As FileDialog, name As String) GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog)
        Dim entry As frmEintrag = Nothing
        Try
            OpenWindow(form)
            ' Handlers are used in the order the dialogs open: the entry form, then the first
            ' Select's file dialog, then the second's.
            Answer(Sub() form.btnNew.PerformClick(),
                   Sub(dialog)
                       ' Kept in the outer variable because the next two handlers reach the file
                       ' dialog through it. It is set before Select opens that dialog.
                       entry = CType(dialog, frmEintrag)
                       entry.rdbProgramm.Checked = True
                       entry.btnSelect.PerformClick()
                       taken = entry.txtBefehl.Text
                       entry.btnSelect.PerformClick()
                       kept = entry.txtBefehl.Text
                       entry.btnCancel.PerformClick()
                   End Sub,
                   Sub(dialog)
                       CType(fileDialogField(entry.OpenFileDialog1, "fileNameComboBox"), ComboBox).Text = "/bin/true"
                       CType(fileDialogField(entry.OpenFileDialog1, "openSaveButton"), Button).PerformClick()
                   End Sub,
                   Sub(dialog) CType(fileDialogField(entry.OpenFileDialog1, "cancelButton"), Button).PerformClick())
            Assert.Equal("/bin/true", taken)
            Assert.Equal("/bin/true", kept)
        Finally
            form.Dispose()
        End Try
    End Sub
End Class
