''' <summary>
''' Drives frmServiceWahl, frmStart and clsUpdate through the UI module helpers. Each test clicks
''' menus or sets checkboxes, answers the modal boxes that open through Answer and Press, then
''' checks the effects: service store files, the current user's Run registry key, and log files
''' whose paths come from environment variables. Serve writes the update.xml that the update check
''' reads. WaitFor polls for files that asynchronously started processes write.
''' </summary>
Public Class StandInTests
    <Fact>
    Public Sub StartServiceEnablesADisabledTermServiceAndStartsIt()
        Services("TermService=Stopped,Disabled,Remotedesktop")
        Dim picker As New frmServiceWahl
        ' The single box has an empty caption, so Answer's "caption: message" text starts with a
        ' colon. Its message is the service description. Pressing OK lets StartService go on.
        Dim seen As List(Of String) = Answer(Sub() picker.StartService("."), Press(DialogResult.OK))
        Assert.Equal({": Remotedesktop"}, seen)
        Assert.Equal("Running", State("TermService"))
        ' The store file was written with StartMode Disabled, so Manual here shows the service was
        ' enabled before it was started.
        Assert.Contains("StartMode=Manual", File.ReadAllLines(Path.Combine(Store, "TermService")))
    End Sub

    <Fact>
    Public Sub AutorunBoxWritesAndRemovesTheRunValue()
        ' The expected Run value is the entry assembly path wrapped in double quotes.
        Dim exe As String = """" & Reflection.Assembly.GetEntryAssembly().Location & """"
        Dim form As frmStart = Start()
        Try
            form.cbxStartUP.Checked = True
            Assert.Contains(exe, RunValues())
        Finally
            form.Dispose()
        End Try
        ' Reopen builds a fresh form over the same registry, so the checked state below must have
        ' been read back from the Run key.
        form = Reopen()
        Try
            Assert.True(form.cbxStartUP.Checked)
            form.cbxStartUP.Checked = False
            Assert.DoesNotContain(exe, RunValues())
        Finally
            form.Dispose()
        End Try
    End Sub

    Private Function RunValues() As String()
        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
            ' Collects value data rather than names, so the checks find the quoted path whatever
            ' value name was written.
            Return key.GetValueNames().Select(Function(n) CStr(key.GetValue(n))).ToArray()
        End Using
    End Function

    <Fact>
    Public Sub WebsiteMenuOpensTheUrlInTheBrowser()
        Dim log As String = Environment.GetEnvironmentVariable("MYSTARTER24_BROWSER_LOG")
        ' Deleting the log first lets WaitFor see only what this click produces.
        File.Delete(log)
        Dim form As frmStart = Start()
        Try
            OpenWindow(form)
            form.mnuWebsite.PerformClick()
            ' The browser is started asynchronously, so this polls for up to about ten seconds
            ' (100 tries, 100 ms apart).
            Assert.True(WaitFor(log))
            Assert.Equal({"http://www.toolsite.example"}, File.ReadAllLines(log))
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateWithANewerVersionDownloadsAndStartsTheUpdater()
        Dim updater As String = Path.Combine(AppPath, "AutoUpdate24.exe")
        Dim log As String = Path.Combine(AppPath, "AutoUpdate24.log")
        File.Delete(updater)
        File.Delete(log)
        ' The served version is higher than the test build's own version, so an update is offered.
        Serve("9.9.9.9")
        Dim form As frmStart = Start()
        Try
            OpenWindow(form)
            ' Exactly one box is expected, the offer naming the served version, and it is answered
            ' Yes.
            Dim seen As List(Of String) = Answer(Sub() form.mnuUpdate.PerformClick(), Press(DialogResult.Yes))
            Assert.Contains("Verfügbare Version ist: 9.9.9.9", Assert.Single(seen))
            Assert.True(File.Exists(updater))
            Assert.Contains("""CONNECT www.updates.example:443 ", File.ReadAllText(Environment.GetEnvironmentVariable("MYSTARTER24_UPDATE_LOG")))
            Assert.True(WaitFor(log))
            ' The started updater records its arguments, the application and its executable name.
            Assert.Equal("A=MyStarter24 F=MyStarter24.exe", File.ReadAllText(log).Trim())
        Finally
            form.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateCheckComparesTheServedVersion()
        Dim update As New clsUpdate
        Serve("9.9.9.9")
        Assert.True(update.Check4Update("mystarter24", "1.0.0.0"))
        Assert.Equal("9.9.9.9", update.Update_NewVersion)
        Serve("1.0.0.0")
        ' An equal version returns False; a new instance keeps the earlier result from carrying
        ' over.
        Assert.False(New clsUpdate().Check4Update("mystarter24", "1.0.0.0"))
    End Sub

    <Fact>
    Public Sub UpdateMenuSaysNoNewVersionOrShowsTheError()
        Dim form As frmStart = Start()
        Try
            OpenWindow(form)
            Serve(My.Application.Info.Version.ToString())
            Assert.Equal({form.Text & ": Es gibt keine neue Version. Diese Version ist aktuell."}, Answer(Sub() form.mnuUpdate.PerformClick(), Press(DialogResult.OK)))
            ' Without update.xml the check fails, and the error box text starts with the handler's
            ' name prefix.
            File.Delete(Path.Combine(Served, "_software", "mystarter24", "update.xml"))
            Assert.StartsWith(form.Text & ": frmStart:llblVersion_LinkClicked::", Assert.Single(Answer(Sub() form.mnuUpdate.PerformClick(), Press(DialogResult.OK))))
        Finally
            form.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The folder that the update server stand-in of tests/run.sh serves.
    ''' </summary>
    Private ReadOnly Property Served As String
        Get
            Return Environment.GetEnvironmentVariable("MYSTARTER24_UPDATE_ROOT")
        End Get
    End Property

    Private Sub Serve(ByVal version As String)
        Directory.CreateDirectory(Path.Combine(Served, "_software", "mystarter24"))
        File.WriteAllText(Path.Combine(Served, "_software", "mystarter24", "update.xml"), "<update><application ReleaseVersion=""" & version & """ /></update>")
    End Sub

    ''' <summary>
    ''' Returns True as soon as the file exists, or False after 100 checks.
    ''' </summary>
    Private Function WaitFor(ByVal file As String) As Boolean
        For i As Integer = 1 To 100
            If IO.File.Exists(file) Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function
End Class
