<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts frmStart as the program does, over a list file, a service store and a settings file of the
''' test's own, and answers the modal windows that a click opens, so that no test waits on one.
''' </summary>
Friend Module UI
    Friend ReadOnly AppPath As String = AppDomain.CurrentDomain.BaseDirectory
    Friend ReadOnly ListFile As String = Path.Combine(AppPath, "MyStarter24.ini")
    Friend ReadOnly ConfigFile As String = Path.Combine(AppPath, "MyStarter24_Config.xml")
    Friend ReadOnly Store As String = Path.Combine(Path.GetTempPath(), "mystarter24-tests", "services")

    ''' <summary>
    ''' Service lines are "Name=State" or "Name=State,StartMode,Description".
    ''' </summary>
    Friend Sub Services(ByVal ParamArray lines() As String)
        If Directory.Exists(Store) Then Directory.Delete(Store, True)
        Directory.CreateDirectory(Store)
        Environment.SetEnvironmentVariable("MYSTARTER24_SERVICES", Store)
        For Each line As String In lines
            Dim parts() As String = line.Split("="c)
            Dim values() As String = (parts(1) & ",Manual,").Split(","c)
            File.WriteAllLines(Path.Combine(Store, parts(0)), {"DisplayName=" & parts(0) & " Dienst", "State=" & values(0), "StartMode=" & values(1), "Description=" & values(2)})
        Next
    End Sub

    Friend Function State(ByVal service As String) As String
        Return File.ReadAllLines(Path.Combine(Store, service)).First(Function(l) l.StartsWith("State=")).Substring(6)
    End Function

    ''' <summary>
    ''' A new frmStart over this list (lines "Typ;Command;Bezeichnung"), loaded and hidden in the tray.
    ''' </summary>
    Friend Function Start(ByVal ParamArray list() As String) As frmStart
        File.WriteAllLines(ListFile, list)
        File.Delete(ConfigFile)
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Run").Close()
        If Environment.GetEnvironmentVariable("MYSTARTER24_SERVICES") <> Store Then Services()
        Return Reopen()
    End Function

    ''' <summary>
    ''' A new frmStart over the files as they are, as at the next start of the program.
    ''' </summary>
    Friend Function Reopen() As frmStart
        Dim form As New frmStart
        Dim seen As List(Of String) = Answer(Sub() form.Show())
        Assert.Empty(seen)
        Return form
    End Function

    ''' <summary>
    ''' Opens the main window as a double click on the tray icon does.
    ''' </summary>
    Friend Sub OpenWindow(ByVal form As frmStart)
        form.NotifyIcon1.GetType().GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.NotifyIcon1, {New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)})
    End Sub

    ''' <summary>
    ''' The tray menu as a right click opens it (its Opening reads the service states again).
    ''' </summary>
    Friend Function Tray(ByVal form As frmStart, ByVal name As String) As ToolStripMenuItem
        form.cmsNotify.Show(0, 0)
        form.cmsNotify.Close()
        For Each item As ToolStripItem In form.cmsNotify.Items
            If item.Name = name Then Return item
            If TypeOf item Is ToolStripMenuItem Then
                For Each child As ToolStripItem In CType(item, ToolStripMenuItem).DropDownItems
                    If child.Name = name Then Return child
                Next
            End If
        Next
        Return Nothing
    End Function

    Friend Function Lines() As String()
        Return File.ReadAllLines(ListFile).Where(Function(l) l <> "").ToArray()
    End Function

    ''' <summary>
    ''' Runs act; the n-th modal window that opens meanwhile, nested ones included, is handed to
    ''' answers(n), and its text ("caption: message") is returned. An answer runs from the window's
    ''' message queue, so a window it opens in turn gets the next answer; a window shown again counts
    ''' anew. A window beyond the answers
    ''' is closed, so the test fails on the texts instead of hanging.
    ''' </summary>
    Friend Function Answer(ByVal act As Action, ByVal ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim texts As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If dialog.Modal AndAlso dialog.Visible AndAlso dialog.IsHandleCreated AndAlso handled.Add(dialog) Then
                                           AddHandler dialog.VisibleChanged, Sub() If Not dialog.Visible Then handled.Remove(dialog)
                                           Dim message As FieldInfo = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                           texts.Add(dialog.Text & If(message Is Nothing, "", ": " & CStr(message.GetValue(dialog))))
                                           If texts.Count <= answers.Length Then
                                               Dim reply As Action(Of Form) = answers(texts.Count - 1)
                                               dialog.BeginInvoke(New Action(Sub()
                                                                                 Try
                                                                                     reply(dialog)
                                                                                 Catch ex As Exception
                                                                                     texts.Add("answer failed: " & ex.Message)
                                                                                     dialog.Close()
                                                                                 End Try
                                                                             End Sub))
                                           Else
                                               dialog.Close()
                                           End If
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>
    ''' Clicks the button of a message box that is labelled with this result.
    ''' </summary>
    Friend Function Press(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(dialog) Controls(Of Button)(dialog).First(Function(b) b.Text.Replace("&", "") = result.ToString()).PerformClick()
    End Function

    ''' <summary>
    ''' A new entry through btnNew and frmEintrag, filled and saved by fill.
    ''' </summary>
    Friend Function NewEntry(ByVal form As frmStart, ByVal fill As Action(Of frmEintrag)) As List(Of String)
        Return Answer(Sub() form.btnNew.PerformClick(), Sub(dialog) fill(CType(dialog, frmEintrag)))
    End Function

    Friend Function Controls(Of T As Control)(ByVal root As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Control In root.Controls
            If TypeOf child Is T Then found.Add(CType(child, T))
            found.AddRange(Controls(Of T)(child))
        Next
        Return found
    End Function
End Module
