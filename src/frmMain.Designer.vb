<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnDownloadZDinstall = New System.Windows.Forms.Button()
        Me.btnRunInstall = New System.Windows.Forms.Button()
        Me.lblDownload = New System.Windows.Forms.Label()
        Me.cbxAgree = New System.Windows.Forms.CheckBox()
        Me.txtDisclosure = New System.Windows.Forms.TextBox()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.pbrProgress = New System.Windows.Forms.ProgressBar()
        Me.lblWebsite = New System.Windows.Forms.Label()
        Me.lblSpeedCheck = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblAntivirusIssue = New System.Windows.Forms.Label()
        Me.MyToolTips = New System.Windows.Forms.ToolTip(Me.components)
        Me.pbxHelp = New System.Windows.Forms.PictureBox()
        Me.btnSendEmail = New System.Windows.Forms.Button()
        Me.txtVersion = New System.Windows.Forms.TextBox()
        Me.lblInstallation = New System.Windows.Forms.Label()
        Me.lblReadMeFile = New System.Windows.Forms.Label()
        Me.lblLicenseFile = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pbxPort21 = New System.Windows.Forms.PictureBox()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lblDataSafe = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSystemMemory = New System.Windows.Forms.Label()
        Me.lblAntiVirus = New System.Windows.Forms.Label()
        Me.gbxSetup = New System.Windows.Forms.GroupBox()
        CType(Me.pbxHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxPort21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSetup.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCancel.BackColor = System.Drawing.Color.MistyRose
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(16, 475)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(196, 40)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnDownloadZDinstall
        '
        Me.btnDownloadZDinstall.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDownloadZDinstall.BackColor = System.Drawing.Color.White
        Me.btnDownloadZDinstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownloadZDinstall.Location = New System.Drawing.Point(498, 217)
        Me.btnDownloadZDinstall.Name = "btnDownloadZDinstall"
        Me.btnDownloadZDinstall.Size = New System.Drawing.Size(196, 57)
        Me.btnDownloadZDinstall.TabIndex = 6
        Me.btnDownloadZDinstall.Text = "Download ZDfileManager install"
        Me.MyToolTips.SetToolTip(Me.btnDownloadZDinstall, "This will take you to the bottom page of your website.")
        Me.btnDownloadZDinstall.UseVisualStyleBackColor = False
        Me.btnDownloadZDinstall.Visible = False
        '
        'btnRunInstall
        '
        Me.btnRunInstall.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRunInstall.BackColor = System.Drawing.Color.Honeydew
        Me.btnRunInstall.Enabled = False
        Me.btnRunInstall.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRunInstall.Location = New System.Drawing.Point(498, 277)
        Me.btnRunInstall.Name = "btnRunInstall"
        Me.btnRunInstall.Size = New System.Drawing.Size(196, 57)
        Me.btnRunInstall.TabIndex = 10
        Me.btnRunInstall.Text = "Install ZDfileFinderPro"
        Me.MyToolTips.SetToolTip(Me.btnRunInstall, "Run the install")
        Me.btnRunInstall.UseVisualStyleBackColor = False
        Me.btnRunInstall.Visible = False
        '
        'lblDownload
        '
        Me.lblDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDownload.ForeColor = System.Drawing.Color.MidnightBlue
        Me.lblDownload.Location = New System.Drawing.Point(16, 136)
        Me.lblDownload.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDownload.Name = "lblDownload"
        Me.lblDownload.Size = New System.Drawing.Size(636, 24)
        Me.lblDownload.TabIndex = 18
        Me.lblDownload.Text = "No trial downloads are available for ZDfileSentinel"
        '
        'cbxAgree
        '
        Me.cbxAgree.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxAgree.ForeColor = System.Drawing.Color.Blue
        Me.cbxAgree.Location = New System.Drawing.Point(20, 183)
        Me.cbxAgree.Name = "cbxAgree"
        Me.cbxAgree.Size = New System.Drawing.Size(673, 28)
        Me.cbxAgree.TabIndex = 282
        Me.cbxAgree.Text = " I AGREE TO THESE STATEMENTS"
        Me.cbxAgree.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.MyToolTips.SetToolTip(Me.cbxAgree, "Select if you agree to these statements.")
        Me.cbxAgree.UseVisualStyleBackColor = True
        '
        'txtDisclosure
        '
        Me.txtDisclosure.BackColor = System.Drawing.SystemColors.Info
        Me.txtDisclosure.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDisclosure.ForeColor = System.Drawing.Color.Blue
        Me.txtDisclosure.Location = New System.Drawing.Point(16, 217)
        Me.txtDisclosure.Multiline = True
        Me.txtDisclosure.Name = "txtDisclosure"
        Me.txtDisclosure.ReadOnly = True
        Me.txtDisclosure.Size = New System.Drawing.Size(476, 178)
        Me.txtDisclosure.TabIndex = 284
        Me.txtDisclosure.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.Location = New System.Drawing.Point(158, 163)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(149, 16)
        Me.lblProgress.TabIndex = 285
        Me.lblProgress.Text = "Download Progress"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblProgress.Visible = False
        '
        'pbrProgress
        '
        Me.pbrProgress.ForeColor = System.Drawing.Color.LightGreen
        Me.pbrProgress.Location = New System.Drawing.Point(308, 164)
        Me.pbrProgress.Name = "pbrProgress"
        Me.pbrProgress.Size = New System.Drawing.Size(383, 16)
        Me.pbrProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbrProgress.TabIndex = 286
        Me.pbrProgress.Visible = False
        '
        'lblWebsite
        '
        Me.lblWebsite.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsite.ForeColor = System.Drawing.Color.Blue
        Me.lblWebsite.Location = New System.Drawing.Point(501, 465)
        Me.lblWebsite.Name = "lblWebsite"
        Me.lblWebsite.Size = New System.Drawing.Size(195, 20)
        Me.lblWebsite.TabIndex = 287
        Me.lblWebsite.Text = "LabelWebsite"
        Me.MyToolTips.SetToolTip(Me.lblWebsite, "click to open site in browser")
        '
        'lblSpeedCheck
        '
        Me.lblSpeedCheck.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeedCheck.ForeColor = System.Drawing.Color.Blue
        Me.lblSpeedCheck.Location = New System.Drawing.Point(501, 495)
        Me.lblSpeedCheck.Name = "lblSpeedCheck"
        Me.lblSpeedCheck.Size = New System.Drawing.Size(195, 20)
        Me.lblSpeedCheck.TabIndex = 377
        Me.lblSpeedCheck.Text = "Speed Check"
        Me.MyToolTips.SetToolTip(Me.lblSpeedCheck, "Click here to check your download speed.")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(201, 20)
        Me.Label1.TabIndex = 378
        Me.Label1.Text = "Anti-Virus Status:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAntivirusIssue
        '
        Me.lblAntivirusIssue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntivirusIssue.ForeColor = System.Drawing.Color.Red
        Me.lblAntivirusIssue.Location = New System.Drawing.Point(20, 106)
        Me.lblAntivirusIssue.Name = "lblAntivirusIssue"
        Me.lblAntivirusIssue.Size = New System.Drawing.Size(632, 20)
        Me.lblAntivirusIssue.TabIndex = 383
        Me.lblAntivirusIssue.Text = "Notice: Installation with your possible Anti-Virus program can take several minut" &
    "es."
        Me.lblAntivirusIssue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.MyToolTips.SetToolTip(Me.lblAntivirusIssue, "For ""Real-Time Protections anti-virus applications"" click the Help Icon to the rig" &
        "ht for information." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click here to continue.")
        Me.lblAntivirusIssue.Visible = False
        '
        'pbxHelp
        '
        Me.pbxHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.pbxHelp.ErrorImage = Nothing
        Me.pbxHelp.Image = Global.SoltaRix.My.Resources.Resources.help
        Me.pbxHelp.InitialImage = Nothing
        Me.pbxHelp.Location = New System.Drawing.Point(467, 440)
        Me.pbxHelp.Margin = New System.Windows.Forms.Padding(0)
        Me.pbxHelp.Name = "pbxHelp"
        Me.pbxHelp.Size = New System.Drawing.Size(25, 25)
        Me.pbxHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbxHelp.TabIndex = 375
        Me.pbxHelp.TabStop = False
        Me.MyToolTips.SetToolTip(Me.pbxHelp, "click here for important know-how")
        Me.pbxHelp.Visible = False
        '
        'btnSendEmail
        '
        Me.btnSendEmail.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSendEmail.BackColor = System.Drawing.Color.LightGreen
        Me.btnSendEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSendEmail.Location = New System.Drawing.Point(498, 337)
        Me.btnSendEmail.Name = "btnSendEmail"
        Me.btnSendEmail.Size = New System.Drawing.Size(196, 57)
        Me.btnSendEmail.TabIndex = 387
        Me.btnSendEmail.Text = "Email Support"
        Me.MyToolTips.SetToolTip(Me.btnSendEmail, "Click to send user information to BRITEZA customer support.")
        Me.btnSendEmail.UseVisualStyleBackColor = False
        '
        'txtVersion
        '
        Me.txtVersion.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.txtVersion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVersion.ForeColor = System.Drawing.Color.Blue
        Me.txtVersion.Location = New System.Drawing.Point(16, 442)
        Me.txtVersion.Multiline = True
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.Size = New System.Drawing.Size(270, 23)
        Me.txtVersion.TabIndex = 396
        Me.txtVersion.Text = "Version 12.6.3.4"
        Me.MyToolTips.SetToolTip(Me.txtVersion, "Click to see information about the version.")
        '
        'lblInstallation
        '
        Me.lblInstallation.AutoSize = True
        Me.lblInstallation.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblInstallation.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInstallation.ForeColor = System.Drawing.Color.Blue
        Me.lblInstallation.Location = New System.Drawing.Point(501, 445)
        Me.lblInstallation.Name = "lblInstallation"
        Me.lblInstallation.Size = New System.Drawing.Size(145, 20)
        Me.lblInstallation.TabIndex = 397
        Me.lblInstallation.Text = "ZDfileSentinel"
        Me.MyToolTips.SetToolTip(Me.lblInstallation, "Click for installation instructions.")
        Me.lblInstallation.Visible = False
        '
        'lblReadMeFile
        '
        Me.lblReadMeFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReadMeFile.ForeColor = System.Drawing.Color.Blue
        Me.lblReadMeFile.Location = New System.Drawing.Point(292, 465)
        Me.lblReadMeFile.Name = "lblReadMeFile"
        Me.lblReadMeFile.Size = New System.Drawing.Size(195, 20)
        Me.lblReadMeFile.TabIndex = 406
        Me.lblReadMeFile.Text = "Read Me File"
        Me.MyToolTips.SetToolTip(Me.lblReadMeFile, "Click here to check your download speed.")
        Me.lblReadMeFile.Visible = False
        '
        'lblLicenseFile
        '
        Me.lblLicenseFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicenseFile.ForeColor = System.Drawing.Color.Blue
        Me.lblLicenseFile.Location = New System.Drawing.Point(292, 495)
        Me.lblLicenseFile.Name = "lblLicenseFile"
        Me.lblLicenseFile.Size = New System.Drawing.Size(195, 20)
        Me.lblLicenseFile.TabIndex = 407
        Me.lblLicenseFile.Text = "License Terms"
        Me.MyToolTips.SetToolTip(Me.lblLicenseFile, "Click here to check your download speed.")
        Me.lblLicenseFile.Visible = False
        '
        'pbxPort21
        '
        Me.pbxPort21.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.pbxPort21.ErrorImage = Nothing
        Me.pbxPort21.Image = Global.SoltaRix.My.Resources.Resources.help
        Me.pbxPort21.InitialImage = Nothing
        Me.pbxPort21.Location = New System.Drawing.Point(670, 53)
        Me.pbxPort21.Margin = New System.Windows.Forms.Padding(0)
        Me.pbxPort21.Name = "pbxPort21"
        Me.pbxPort21.Size = New System.Drawing.Size(25, 25)
        Me.pbxPort21.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbxPort21.TabIndex = 382
        Me.pbxPort21.TabStop = False
        Me.pbxPort21.Visible = False
        '
        'pictureBox1
        '
        Me.pictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pictureBox1.ErrorImage = Nothing
        Me.pictureBox1.Image = Global.SoltaRix.My.Resources.Resources.zDocsPro
        Me.pictureBox1.InitialImage = Nothing
        Me.pictureBox1.Location = New System.Drawing.Point(660, 11)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(36, 34)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBox1.TabIndex = 156
        Me.pictureBox1.TabStop = False
        '
        'lblDataSafe
        '
        Me.lblDataSafe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataSafe.ForeColor = System.Drawing.Color.Blue
        Me.lblDataSafe.Location = New System.Drawing.Point(16, 516)
        Me.lblDataSafe.Name = "lblDataSafe"
        Me.lblDataSafe.Size = New System.Drawing.Size(673, 18)
        Me.lblDataSafe.TabIndex = 395
        Me.lblDataSafe.Text = "We aim at protecting your Data Safety on your PC"
        Me.lblDataSafe.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(86, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(127, 20)
        Me.Label5.TabIndex = 398
        Me.Label5.Text = "System Memory:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label6.Location = New System.Drawing.Point(292, 441)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(156, 24)
        Me.Label6.TabIndex = 401
        Me.Label6.Text = "Read Documents"
        Me.Label6.Visible = False
        '
        'lblSystemMemory
        '
        Me.lblSystemMemory.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSystemMemory.ForeColor = System.Drawing.Color.Blue
        Me.lblSystemMemory.Location = New System.Drawing.Point(216, 11)
        Me.lblSystemMemory.Name = "lblSystemMemory"
        Me.lblSystemMemory.Size = New System.Drawing.Size(440, 20)
        Me.lblSystemMemory.TabIndex = 404
        Me.lblSystemMemory.Text = "Memory on this System is GB"
        Me.lblSystemMemory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAntiVirus
        '
        Me.lblAntiVirus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAntiVirus.ForeColor = System.Drawing.Color.Blue
        Me.lblAntiVirus.Location = New System.Drawing.Point(216, 34)
        Me.lblAntiVirus.Name = "lblAntiVirus"
        Me.lblAntiVirus.Size = New System.Drawing.Size(438, 55)
        Me.lblAntiVirus.TabIndex = 405
        Me.lblAntiVirus.Text = "Memory on this System is GB"
        '
        'gbxSetup
        '
        Me.gbxSetup.AutoSize = True
        Me.gbxSetup.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.gbxSetup.Controls.Add(Me.lblLicenseFile)
        Me.gbxSetup.Controls.Add(Me.lblReadMeFile)
        Me.gbxSetup.Controls.Add(Me.lblAntiVirus)
        Me.gbxSetup.Controls.Add(Me.btnDownloadZDinstall)
        Me.gbxSetup.Controls.Add(Me.lblSystemMemory)
        Me.gbxSetup.Controls.Add(Me.btnCancel)
        Me.gbxSetup.Controls.Add(Me.btnRunInstall)
        Me.gbxSetup.Controls.Add(Me.Label6)
        Me.gbxSetup.Controls.Add(Me.lblDownload)
        Me.gbxSetup.Controls.Add(Me.Label5)
        Me.gbxSetup.Controls.Add(Me.pictureBox1)
        Me.gbxSetup.Controls.Add(Me.lblInstallation)
        Me.gbxSetup.Controls.Add(Me.cbxAgree)
        Me.gbxSetup.Controls.Add(Me.txtVersion)
        Me.gbxSetup.Controls.Add(Me.txtDisclosure)
        Me.gbxSetup.Controls.Add(Me.lblDataSafe)
        Me.gbxSetup.Controls.Add(Me.lblProgress)
        Me.gbxSetup.Controls.Add(Me.btnSendEmail)
        Me.gbxSetup.Controls.Add(Me.pbrProgress)
        Me.gbxSetup.Controls.Add(Me.lblWebsite)
        Me.gbxSetup.Controls.Add(Me.lblAntivirusIssue)
        Me.gbxSetup.Controls.Add(Me.pbxHelp)
        Me.gbxSetup.Controls.Add(Me.pbxPort21)
        Me.gbxSetup.Controls.Add(Me.Label1)
        Me.gbxSetup.Controls.Add(Me.lblSpeedCheck)
        Me.gbxSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbxSetup.Location = New System.Drawing.Point(0, 0)
        Me.gbxSetup.Name = "gbxSetup"
        Me.gbxSetup.Size = New System.Drawing.Size(720, 543)
        Me.gbxSetup.TabIndex = 406
        Me.gbxSetup.TabStop = False
        '
        'frmMain
        '
        Me.AcceptButton = Me.btnDownloadZDinstall
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(235, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(720, 543)
        Me.ControlBox = False
        Me.Controls.Add(Me.gbxSetup)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMain"
        CType(Me.pbxHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxPort21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSetup.ResumeLayout(False)
        Me.gbxSetup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCancel As Button
    Friend WithEvents btnDownloadZDinstall As Button
    Friend WithEvents btnRunInstall As Button
    Private WithEvents lblDownload As Label
    Private WithEvents pictureBox1 As PictureBox
    Friend WithEvents cbxAgree As CheckBox
    Friend WithEvents txtDisclosure As TextBox
    Friend WithEvents lblProgress As Label
    Friend WithEvents pbrProgress As ProgressBar
    Private WithEvents lblWebsite As Label
    Friend WithEvents MyToolTips As ToolTip
    Friend WithEvents pbxHelp As PictureBox
    Friend WithEvents pbxPort21 As PictureBox
    Friend WithEvents btnSendEmail As Button
    Friend WithEvents txtVersion As TextBox
    Friend WithEvents lblInstallation As Label
    Friend WithEvents lblReadMeFile As Label
    Friend WithEvents lblLicenseFile As Label
    Friend WithEvents lblDataSafe As Label
    Friend WithEvents lblSystemMemory As Label
    Friend WithEvents lblAntiVirus As Label
    Friend WithEvents lblSpeedCheck As Label
    Friend WithEvents lblAntivirusIssue As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents Timer2 As Timer
    Friend WithEvents gbxSetup As GroupBox
End Class
