''' <summary>
''' Checks how frmStart turns list lines into tree nodes and tray menu items, and how btnSave writes
''' the tree back to the list file. Type 3 opens a group, type 4 closes it, and the entries in
''' between are nested under it.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub StartBuildsTreeAndTrayMenuFromTheList()
        Services("Spooler=Running", "W32Time=Stopped", "BITS=Stopped")
        ' The entries between "3;;Gruppe" and "4;;" become children of Gruppe, and the separator
        ' line "2;;" becomes a node with empty text.
        Dim form As frmStart = Start("0;Spooler;Drucker", "1;/bin/true;Wahr", "2;;", "3;;Gruppe", "0;W32Time;Zeit", "0;BITS;Bits", "4;;")
        Try
            Dim nodes As TreeNodeCollection = form.tvListe.Nodes
            Assert.Equal({"Drucker (Spooler)", "Wahr (/bin/true)", "", "Gruppe"}, nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            ' Each kind of entry gets its own image index: service, program, separator and group.
            Assert.Equal({4, 6, 7, 3}, nodes.Cast(Of TreeNode).Select(Function(n) n.ImageIndex).ToArray())
            Assert.Equal({"Zeit (W32Time)", "Bits (BITS)"}, nodes(3).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())

            Dim items As ToolStripItemCollection = form.cmsNotify.Items
            ' Items are named from a prefix plus the command or a number. A separator and Beenden
            ' close the menu.
            Assert.Equal({"msrvSpooler", "mprg/bin/true", "trn__auto2", "msgr4", "trn__100", "mnuBeenden"}, items.Cast(Of ToolStripItem).Select(Function(i) i.Name).ToArray())
            Assert.Equal({"msrvW32Time", "msrvBITS"}, CType(items(3), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Name).ToArray())
            ' Spooler is running, so its item offers to stop it.
            Assert.Equal("Drucker - stoppen", items(0).Text)
            Assert.Equal("Beenden", items(5).Text)
            Assert.False(form.Visible)
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub SaveWritesTheTreeOrderAndReadsItBack()
        Dim form As frmStart = Start("3;;Gruppe", "0;W32Time;Zeit", "4;;", "1;/bin/true;Wahr", "0;Spooler;Drucker")
        Try
            OpenWindow(form)
            ' Top-level node 2 is Drucker, since W32Time sits inside the group. Moving it up puts
            ' it ahead of Wahr.
            form.tvListe.SelectedNode = form.tvListe.Nodes(2)
            form.btnUp.PerformClick()
            form.btnSave.PerformClick()
            ' The saved list keeps the group bracket, with nested entries between the type 3 and
            ' type 4 lines, followed by the new top-level order.
            Assert.Equal({"3;;Gruppe", "0;W32Time;Zeit", "4;;", "0;Spooler;Drucker", "1;/bin/true;Wahr"}, Lines())
            Assert.Equal({"Gruppe", "Drucker (Spooler)", "Wahr (/bin/true)"}, form.tvListe.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            Assert.Equal("Zeit (W32Time)", form.tvListe.Nodes(0).Nodes(0).Text)
        Finally
            form.Dispose()
        End Try
    End Sub
End Class
