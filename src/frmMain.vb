''' <summary>
''' Runs the setup window: on load it reads the settings file into the shared module fields and
''' fills defaults, and on any close, including Cancel, it writes them back. Ticking the agreement
''' box reveals the download button, and a download that leaves the installer in the AppProcess
''' folder reveals Run Install, which starts it.
''' </summary>
Public Class frmMain
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadConfigFile()
        ReadConfigValues()
        DefaultValues()
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        WriteConfigValues()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cbxAgree_CheckedChanged(sender As Object, e As EventArgs) Handles cbxAgree.CheckedChanged
        btnDownloadZDinstall.Visible = cbxAgree.Checked
    End Sub

    Private Sub btnDownloadZDinstall_Click(sender As Object, e As EventArgs) Handles btnDownloadZDinstall.Click
        DownLoadFile("ZDinstall.exe", AppProcess)
        ' Run Install appears only if the file now exists, so a failed download leaves it hidden.
        ' The path adds its own backslash, so AppProcess is expected to have no trailing one.
        If IO.File.Exists(AppProcess & "\ZDinstall.exe") Then
            btnRunInstall.Visible = True
            btnRunInstall.Enabled = True
        End If
    End Sub

    Private Sub btnRunInstall_Click(sender As Object, e As EventArgs) Handles btnRunInstall.Click
        Process.Start(AppProcess & "\ZDinstall.exe")
    End Sub

    Private Sub lblWebsite_Click(sender As Object, e As EventArgs) Handles lblWebsite.Click
        Process.Start(SiteUrl)
    End Sub
End Class
