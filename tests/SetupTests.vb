''' <summary>
''' Checks the settings round trip and its helpers. It covers what the first start creates, what
''' closing saves, and a second start that rereads values with the site stopped. It also covers
''' missing and blank keys, encryption with a wrong pass-phrase, and the format-mode check inside
''' DownLoadFile.
''' </summary>
Public Class SetupTests
    <Fact>
    Public Sub FirstStartCreatesFoldersSettingsAndDatabase()
        Using Site As New TestSite, Window = TestSite.StartWindow()
            ' Expected folder layout under AppFolder after the first window load. The folder name
            ' is passed as the failure message.
            For Each Folder In {"Backup", "Connect", "Data", "Logs", "Process", "Programs", "Programs/Backup", "Resources"}
                Assert.True(IO.Directory.Exists(IO.Path.Combine(Site.AppDir, Folder)), Folder)
            Next
            ' The served database is expected under Data as Logic.accdb, with no copy left under
            ' the name it was served as.
            Assert.Equal(TestSite.DatabaseBytes, IO.File.ReadAllBytes(IO.Path.Combine(Site.AppDir, "Data/Logic.accdb")))
            Assert.False(IO.File.Exists(IO.Path.Combine(Site.AppDir, "Data/SoltaRix.accde")))
            ' Reloads the file so the checks read what was saved on disk.
            LoadConfigFile()
            Assert.Equal(Site.AppDir & "\Data", GetSetting(TestSite.Key("Default Values", "AppData")))
            Assert.Equal("2", GetSetting(TestSite.Key("Default Values", "BackupCount")))
            Dim FormatKey = TestSite.Key("SoltaRix", "ZDfm")
            ' This setting is stored encrypted. Decrypting it with its key path and ExportPassword
            ' must give back the plain value.
            Assert.Equal("Triage", AES_Decrypt(FormatKey, GetSetting(FormatKey), ExportPassword))
        End Using
    End Sub

    <Fact>
    Public Sub CancelClosesTheWindowAndSavesTheSettings()
        Using Site As New TestSite
            Dim Window = TestSite.StartWindow()
            Dim Key = TestSite.Key("Default Values", "AppDataBaseFF")
            ' Before the window closes, this key reads as empty.
            Assert.Equal("", GetSetting(Key))
            ' Sets fields by hand, so the check proves that closing writes the current module
            ' values, not the ones read at load.
            TypePrefix = "tp" : TrackUrl = "tu" : ValueAlpha = "va" : ValuePrefix = "vp" : ZoneText = "zt" : AppConnect = "ac"
            Window.btnCancel.PerformClick()
            Assert.True(Window.IsDisposed)
            LoadConfigFile()
            ' An empty value comes back as False once the form has saved on close.
            Assert.Equal("False", GetSetting(Key))
            ReadConfigValues()
            Assert.Equal({"tp", "tu", "va", "vp", "zt", "ac"}, {TypePrefix, TrackUrl, ValueAlpha, ValuePrefix, ZoneText, AppConnect})
        End Using
    End Sub

    <Fact>
    Public Sub SecondStartReadsTheSameValuesWithoutDownloading()
        Using Site As New TestSite, Window = TestSite.StartWindow()
            ' ConfigJson is expected to hold the date 30 days after today, formatted as two-digit
            ' month, day and year.
            Dim TrialEnd = ConfigJson
            Assert.Equal(Now.AddDays(30).ToString("MM/dd/yy"), TrialEnd)
            ' Stops the site, so the values below can come only from the settings file.
            Site.Dispose()
            ConfigJson = ""
            ExportDatabase = ""
            LoadConfigFile()
            ReadConfigValues()
            Assert.Equal(TrialEnd, ConfigJson)
            Assert.Equal("False", ExportDatabase)
            ' A second window must still load with the site down. StartWindow throws if loading
            ' reports a failure.
            TestSite.StartWindow().Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub MissingKeyReadsEmptyAndIsCreatedForWriting()
        Using Site As New TestSite
            Dim Key = TestSite.Key("Default Values", "Not There")
            Assert.Equal("", GetSetting(Key))
            ' Writing a missing key creates it, and reloading the file proves the write reached
            ' disk.
            WriteSetting(Key, "value")
            LoadConfigFile()
            Assert.Equal("value", GetSetting(Key))
            ' A key in another section that was never read before writing must be created as well.
            Dim NeverRead = TestSite.Key("SoltaRix", "Never Read")
            WriteSetting(NeverRead, "written")
            LoadConfigFile()
            Assert.Equal("written", GetSetting(NeverRead))
        End Using
    End Sub

    <Fact>
    Public Sub EmptyValueIsStoredAsFalse()
        Using Site As New TestSite
            Dim Key = TestSite.Key("Default Values", "BackupCount")
            GetSetting(Key)
            ' A whitespace-only value is expected to be stored as False.
            WriteSetting(Key, "  ")
            Assert.Equal("False", GetSetting(Key))
        End Using
    End Sub

    <Fact>
    Public Sub WrongPassPhraseDecryptsToEmpty()
        ' AES_Decrypt also takes a key name as its first argument. A wrong pass-phrase is expected
        ' to give an empty string rather than throw.
        Dim Secret = AES_Encrypt("Triage", ExportPassword)
        Assert.Equal("Triage", AES_Decrypt("ZDfm", Secret, ExportPassword))
        Assert.Equal("", AES_Decrypt("ZDfm", Secret, ExportPassword & "x"))
    End Sub

    <Fact>
    Public Sub OtherFormatModeDownloadsNothing()
        Using Site As New TestSite
            ' Points downloads at this site. Only the Triage format mode is expected to fetch the
            ' file.
            SiteUrl = Site.Url
            FormatMode = "fabrikam"
            DownLoadFile("SoltaRix.accde", Site.AppDir)
            Assert.False(IO.File.Exists(IO.Path.Combine(Site.AppDir, "SoltaRix.accde")))
            FormatMode = "Triage"
            DownLoadFile("SoltaRix.accde", Site.AppDir)
            Assert.Equal(TestSite.DatabaseBytes, IO.File.ReadAllBytes(IO.Path.Combine(Site.AppDir, "SoltaRix.accde")))
        End Using
    End Sub
End Class
