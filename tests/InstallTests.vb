''' <summary>
''' Takes the setup window through the installer flow against a fresh TestSite, whose served folder
''' gets a copy of the installer built beside the tests. Each test opens a site and a window
''' together, changes the agreement box or clicks buttons, and then checks files in the application
''' folder's Process subfolder.
''' </summary>
Public Class InstallTests
    Private Shared Function NewSite() As TestSite
        Dim Site As New TestSite
        ' Without this copy the site answers 404 and no download can succeed.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ZDinstall.exe"), IO.Path.Combine(Site.Files, "ZDinstall.exe"))
        Return Site
    End Function

    <Fact>
    Public Sub AgreeingShowsTheDownloadButton()
        Using Site = NewSite(), Window = TestSite.StartWindow()
            Assert.False(Window.btnDownloadZDinstall.Visible)
            Window.cbxAgree.Checked = True
            Assert.True(Window.btnDownloadZDinstall.Visible)
            Window.cbxAgree.Checked = False
            Assert.False(Window.btnDownloadZDinstall.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub DownloadFetchesTheInstallAndRunInstallStartsIt()
        Using Site = NewSite(), Window = TestSite.StartWindow()
            Window.cbxAgree.Checked = True
            Window.btnDownloadZDinstall.PerformClick()
            Assert.True(IO.File.Exists(IO.Path.Combine(Site.AppDir, "Process/ZDinstall.exe")))
            ' The test relies on the download being finished when PerformClick returns, so the
            ' file and the button are checked at once.
            Assert.True(Window.btnRunInstall.Visible And Window.btnRunInstall.Enabled)
            Window.btnRunInstall.PerformClick()
            Dim Record = IO.Path.Combine(Site.AppDir, "Process/ZDinstall.log")
            Dim Waited = Stopwatch.StartNew()
            ' Process.Start does not wait for the program, so this polls every 200 ms for the log
            ' the installer writes beside itself, and gives up after 60 seconds.
            Do Until IO.File.Exists(Record) Or Waited.Elapsed.TotalSeconds > 60
                Threading.Thread.Sleep(200)
            Loop
            Assert.True(IO.File.Exists(Record))
        End Using
    End Sub

    <Fact>
    Public Sub EnterAfterAgreeingDownloadsAndKeepsTheWindowOpen()
        Using Site = NewSite(), Window = TestSite.StartWindow()
            Window.cbxAgree.Checked = True
            Window.cbxAgree.Focus()
            ' ProcessDialogKey is protected, so reflection calls it to send Enter as the form
            ' would handle it. With the agreement box focused, Enter is expected to start the
            ' download and not close the form.
            GetType(Form).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Window, {Keys.Enter})
            Assert.False(Window.IsDisposed)
            Assert.True(IO.File.Exists(IO.Path.Combine(Site.AppDir, "Process/ZDinstall.exe")))
        End Using
    End Sub

    <Fact>
    Public Sub DownloadWithTheSiteDownLeavesRunInstallOff()
        Using Site = NewSite(), Window = TestSite.StartWindow()
            ' Disposing the site closes its listener, so the download request fails. Run Install
            ' must then stay both hidden and disabled.
            Site.Dispose()
            Window.cbxAgree.Checked = True
            Window.btnDownloadZDinstall.PerformClick()
            Assert.False(IO.File.Exists(IO.Path.Combine(Site.AppDir, "Process/ZDinstall.exe")))
            Assert.False(Window.btnRunInstall.Visible Or Window.btnRunInstall.Enabled)
        End Using
    End Sub
End Class
