Imports System.Data.OleDb
Imports System.IO
Imports SoltaRix.SetupSettings
''' <summary>
''' Keeps the program's settings in an XML file and copies them to and from the shared variables in
''' SetupSettings. Each setting is one child element under the VelmeFen root, named by a path-like
''' key joined with CP and passed through XmlConvert.EncodeName. LoadConfigFile must fill the shared
''' Doc before GetSetting runs. ReadConfigValues then pulls a fixed list of keys into variables,
''' decrypting many of them with AES_Decrypt and ExportPassword, and WriteConfigValues writes them
''' back, encrypting the matching ones. DefaultValues fills blank settings, creates folders and
''' fetches the database when it is missing. The two log writers share the WritingLog flag.
''' </summary>
Public Module Calcs
    Public str As String = ""
    Public cmd As OleDbCommand
    Public iCount As Integer = 0
    ''' <summary>
    ''' Set once, when the module is first touched. WriteToLogX builds its Data\Log.txt path from
    ''' this value, so later changes to the process's current directory do not move that log.
    ''' </summary>
    Public iCurrentFolder As String = Environment.CurrentDirectory
    ''' <summary>
    ''' True only while WriteToLog or WriteToLogX has a log file open. A call that finds it True
    ''' drops its line instead of waiting, which keeps two writers from appending to the same file
    ''' at once.
    ''' </summary>
    Public WritingLog As Boolean = False
    Public iStr As String = ""

    ''' <summary>
    ''' Always replaces the shared Doc with a fresh parse of ConfigFile. Because WriteSetting calls
    ''' this before every write, the file on disk, not the in-memory Doc, is what each write builds
    ''' on. GetSetting does not reload, so this must run before the first read.
    ''' </summary>
    Sub LoadConfigFile()
        Doc = New Xml.XmlDocument                       'Set XML

        ' A missing file is seeded instead of failing, so Doc.Load below always has a root element
        ' named VelmeFen, which every query in GetSetting and WriteSetting starts from.
        If File.Exists(ConfigFile) Then
            Doc.Load(ConfigFile)
        Else                                            'If the config file is not available, fill it with the initial values.
            ' Create returns an open FileStream. Disposing it at once releases the handle so the
            ' StreamWriter on the next line can open the same path.
            File.Create(ConfigFile).Dispose()
            ' Append mode on the just-created empty file, so the writer simply starts at offset
            ' zero.
            With New StreamWriter(ConfigFile, True)
                ' The key paths between the root tags become plain text inside the root, not child
                ' elements. GetSetting and WriteSetting add the real per-key elements later.
                .WriteLine("<VelmeFen>")
                .WriteLine("Software" & CP & "Contoso Ltd" & CP & "ValdaZo")
                .WriteLine("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Color Defaults")
                .WriteLine("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Color Topic Overrides")
                .WriteLine("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values")
                .WriteLine("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix")
                .WriteLine("</VelmeFen>")
                .Close()
            End With
            ' Without this reload, Doc would still be the empty XmlDocument created above, and the
            ' SelectSingleNode calls in GetSetting would find no root.
            Doc.Load(ConfigFile)                              'Reload the config file.
        End If
    End Sub
    ''' <summary>
    ''' Each line builds a key from its path segments, reads it through GetSetting (which returns ""
    ''' and adds an empty element when the key is absent), and assigns the shared variable. Keys in
    ''' the SoltaRix and Default Values groups are mixed, so a key's group must match the one used
    ''' in WriteConfigValues and DefaultValues, or the value is read from a different element.
    ''' </summary>
    Sub ReadConfigValues()
        ' One Try covers every assignment. If one throws, for example on converting text into a
        ' non-string variable, the remaining variables keep their previous values.
        Try
            AppBackup = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppBackup")
            AppBackupF = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "AppBackupF")
            AppBackupP = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppBackupP")
            AppConnect = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppConnect")
            AppData = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppData")
            AppDataBase = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppDataBase")
            AppDataBaseFF = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppDataBaseFF")
            AppDataBaseI = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppDataBaseI")
            AppFolder = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppFolder")
            AppLogs = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppLogs")
            AppProcess = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppProcess")
            AppPrograms = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppPrograms")
            AppResources = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppResources")
            BackupCount = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "BackupCount")
            BackupOnClose = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "BackupOnClose")
            ButtonHover = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Color Defaults" & CP & "ButtonHover")
            ColorsCustom = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Color Defaults" & CP & "ColorsCustom")
            DFcurrent = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "DFcurrent")
            DataFolderNew = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "DFnew")
            FilterSearch = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "FilterSearch")
            GroupsOnly = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "GroupsOnly")
            GroupsShow = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "GroupsShow")
            ImageSize = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ImageSize")
            LCIT = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "LCIT")
            OpenXposition = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "OpenXposition")
            OpenXsize = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "OpenXsize")
            OpenYposition = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "OpenYposition")
            OpenYsize = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "OpenYsize")
            ReOpenXposition = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ReOpenXposition")
            ReOpenYposition = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ReOpenYposition")
            ' Stored values like this one are Base64 ciphertext. AES_Decrypt turns them back into
            ' text with ExportPassword and returns "" when decoding or decryption fails, so a
            ' damaged entry looks unset to DefaultValues.
            SetupDownloadVersion = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SDLVR", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SDLVR"), ExportPassword)
            SearchFilt = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SearchFilt")
            SearchLink = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SearchLink")
            SendCorporate = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SendCorporate")
            SiteUrl = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SiteUrl")
            ExportDatabase = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "EDB", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "EDB"), ExportPassword)
            StartToday = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "StartToday", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "StartToday"), ExportPassword)
            ' ZDal, and ZDcv further down, are read as plain text while their neighbours are
            ' decrypted. Their write lines store them unencrypted too, and the two sides must stay
            ' paired.
            AlertText = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDal")
            BeginText = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbe", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbe"), ExportPassword)
            BatchQueue = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbq", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbq"), ExportPassword)
            BuildUrl = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbu", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbu"), ExportPassword)
            ConfigJson = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDcj", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDcj"), ExportPassword)
            ConvertValue = GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDcv")
            ContextPath = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDcx", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDcx"), ExportPassword)
            ExitJson = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDej", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDej"), ExportPassword)
            FileOne = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDf1", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDf1"), ExportPassword)
            FileTwo = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDf2", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDf2"), ExportPassword)
            FileThree = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDf3", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDf3"), ExportPassword)
            FormatMode = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDfm", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDfm"), ExportPassword)
            InstallKey = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDik", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDik"), ExportPassword)
            ZDiv = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDiv", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDiv"), ExportPassword)
            InstallIndex = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDix", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDix"), ExportPassword)
            JobName = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDjb", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDjb"), ExportPassword)
            LookupText = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDlx", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDlx"), ExportPassword)
            MailLabel = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDml", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDml"), ExportPassword)
            NodeDescription = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDnd", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDnd"), ExportPassword)
            NumberUnit = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDnu", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDnu"), ExportPassword)
            NextText = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDnx", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDnx"), ExportPassword)
            PathOne = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDp1", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDp1"), ExportPassword)
            PathTwo = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDp2", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDp2"), ExportPassword)
            PathThree = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDp3", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDp3"), ExportPassword)
            PrefixText = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDpf", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDpf"), ExportPassword)
            PasswordSalt = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDps", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDps"), ExportPassword)
            PartText = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDpt", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDpt"), ExportPassword)
            RegisterId = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDri", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDri"), ExportPassword)
            ResultSummary = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDrs", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDrs"), ExportPassword)
            SerialNumber = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDsn", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDsn"), ExportPassword)
            SourceOption = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDso", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDso"), ExportPassword)
            SuffixText = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDsu", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDsu"), ExportPassword)
            TextOne = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDt1", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDt1"), ExportPassword)
            TextTwo = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDt2", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDt2"), ExportPassword)
            TextThree = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDt3", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDt3"), ExportPassword)
            TargetArea = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDta", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDta"), ExportPassword)
            TokenKey = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDtk", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDtk"), ExportPassword)
            TypePrefix = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDtp", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDtp"), ExportPassword)
            TrackUrl = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDtu", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDtu"), ExportPassword)
            ValueAlpha = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDva", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDva"), ExportPassword)
            ValuePrefix = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDvp", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDvp"), ExportPassword)
            ZoneText = AES_Decrypt("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDzt", GetSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDzt"), ExportPassword)
        Catch ex As Exception
            ' InStr gives a 1-based position, or 0 when absent, so the dialog appears only on
            ' machines whose upper-cased name contains ENTERP. Elsewhere a read failure is silent.
            If InStr(UCase(System.Environment.MachineName), "ENTERP") > 0 Then
                Dim Msg, Reply
                Msg = "Error reading configuration file." & vbCr & ex.Message
                Reply = MsgBox(Msg)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Each WriteSetting call reloads the file, changes one element and saves, so this sub costs
    ''' one load and one save per key. If a call throws, keys written before it stay saved and later
    ''' ones are skipped.
    ''' </summary>
    Sub WriteConfigValues()
        Try
            ' A plain value that is blank or whitespace is stored as the text False by
            ' WriteSetting. A later read returns False, not "", so the blank checks in
            ' DefaultValues no longer fire for that key.
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppBackup", AppBackup)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "AppBackupF", AppBackupF)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppBackupP", AppBackupP)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppConnect", AppConnect)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppData", AppData)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppDataBase", AppDataBase)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppDataBaseFF", AppDataBaseFF)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppDataBaseI", AppDataBaseI)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppFolder", AppFolder)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppLogs", AppLogs)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppProcess", AppProcess)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppPrograms", AppPrograms)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppResources", AppResources)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "BackupCount", BackupCount)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "BackupOnClose", BackupOnClose)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Color Defaults" & CP & "ButtonHover", ButtonHover)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Color Defaults" & CP & "ColorsCustom", ColorsCustom)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "DFcurrent", DFcurrent)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "DFnew", DataFolderNew)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "FilterSearch", FilterSearch)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "GroupsOnly", GroupsOnly)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "GroupsShow", GroupsShow)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ImageSize", ImageSize)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "LCIT", LCIT)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "OpenXposition", OpenXposition)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "OpenXsize", OpenXsize)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "OpenYposition", OpenYposition)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "OpenYsize", OpenYsize)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ReOpenXposition", ReOpenXposition)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ReOpenYposition", ReOpenYposition)
            ' Encrypted with the same ExportPassword that ReadConfigValues decrypts with. Changing
            ' the password or the key derivation makes every stored encrypted value read back as
            ' "".
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SDLVR", AES_Encrypt(SetupDownloadVersion, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SearchFilt", SearchFilt)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SearchLink", SearchLink)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SendCorporate", SendCorporate)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SiteUrl", SiteUrl)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "EDB", AES_Encrypt(ExportDatabase, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "StartToday", AES_Encrypt(StartToday, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDal", AlertText)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbe", AES_Encrypt(BeginText, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbq", AES_Encrypt(BatchQueue, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbu", AES_Encrypt(BuildUrl, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDcj", AES_Encrypt(ConfigJson, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDcv", ConvertValue)
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDcx", AES_Encrypt(ContextPath, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDej", AES_Encrypt(ExitJson, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDf1", AES_Encrypt(FileOne, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDf2", AES_Encrypt(FileTwo, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDf3", AES_Encrypt(FileThree, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDfm", AES_Encrypt(FormatMode, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDik", AES_Encrypt(InstallKey, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDiv", AES_Encrypt(ZDiv, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDix", AES_Encrypt(InstallIndex, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDjb", AES_Encrypt(JobName, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDlx", AES_Encrypt(LookupText, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDml", AES_Encrypt(MailLabel, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDnd", AES_Encrypt(NodeDescription, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDnu", AES_Encrypt(NumberUnit, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDnx", AES_Encrypt(NextText, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDp1", AES_Encrypt(PathOne, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDp2", AES_Encrypt(PathTwo, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDp3", AES_Encrypt(PathThree, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDpf", AES_Encrypt(PrefixText, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDps", AES_Encrypt(PasswordSalt, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDpt", AES_Encrypt(PartText, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDri", AES_Encrypt(RegisterId, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDrs", AES_Encrypt(ResultSummary, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDsn", AES_Encrypt(SerialNumber, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDso", AES_Encrypt(SourceOption, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDsu", AES_Encrypt(SuffixText, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDt1", AES_Encrypt(TextOne, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDt2", AES_Encrypt(TextTwo, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDt3", AES_Encrypt(TextThree, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDta", AES_Encrypt(TargetArea, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDtp", AES_Encrypt(TypePrefix, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDtu", AES_Encrypt(TrackUrl, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDva", AES_Encrypt(ValueAlpha, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDvp", AES_Encrypt(ValuePrefix, ExportPassword))
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDzt", AES_Encrypt(ZoneText, ExportPassword))
            ' Written last but stored in its own element, so the position of this line in the
            ' sequence does not affect the file.
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDtk", AES_Encrypt(TokenKey, ExportPassword))
        Catch ex As Exception
            ' Same machine-name test as in ReadConfigValues. The dialog appears only where the
            ' upper-cased machine name contains ENTERP.
            If InStr(UCase(System.Environment.MachineName), "ENTERP") > 0 Then
                Dim Msg
                Msg = "Error reading configuration file." & vbCr & ex.Message
                MsgBox(Msg)
            End If
            ' WriteToLog is called with the message as its data argument, so the log line gets the
            ' error text after its dash separator.
            If ShowLogs = True Then WriteToLog("Config Values", "Error writing configuration file." & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each blank setting gets a default and is saved at once through WriteSetting. Order matters:
    ''' AppFolder is settled first because most paths derive from it, AppDataBase follows AppData,
    ''' and AppBackupP follows AppPrograms.
    ''' </summary>
    Sub DefaultValues()
        BeginText = "False"
        If AppFolder = "" Then
            AppFolder = Application.StartupPath
            ' Replace removes every case-sensitive occurrence of \Programs. For example, a startup
            ' path of C:\App\Programs gives C:\App, then C:\App\Data for AppData and
            ' C:\App\Data\Logic.accdb for AppDataBase.
            AppFolder = AppFolder.Replace("\Programs", "")
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppFolder", AppFolder)
        End If
        If AppBackup = "" Then
            AppBackup = AppFolder & "\Backup"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppBackup", AppBackup)
        End If
        If AppConnect = "" Then
            AppConnect = AppFolder & "\Connect"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppConnect", AppConnect)
        End If
        If AppData = "" Then
            AppData = AppFolder & "\Data"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppData", AppData)
        End If
        If AppDataBase = "" Then
            ' Built from AppData as it stands at this point, so a custom AppData that was already
            ' saved also moves the default database location.
            AppDataBase = AppData & "\Logic.accdb"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppDataBase", AppDataBase)
        End If
        If AppLogs = "" Then
            AppLogs = AppFolder & "\Logs"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppLogs", AppLogs)
        End If
        If AppProcess = "" Then
            AppProcess = AppFolder & "\Process"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppProcess", AppProcess)
        End If
        If AppPrograms = "" Then
            AppPrograms = AppFolder & "\Programs"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppPrograms", AppPrograms)
        End If
        If AppBackupP = "" Then
            ' Nested under AppPrograms, unlike AppBackup, which sits directly under AppFolder.
            AppBackupP = AppPrograms & "\Backup"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppBackupP", AppBackupP)
        End If
        BeginText += "!!"
        If AppResources = "" Then
            AppResources = AppFolder & "\Resources"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "AppResources", AppResources)
        End If
        If AppBackupF = "" Then
            AppBackupF = AppFolder & "\Backup"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "AppBackupF", AppBackupF)
        End If
        If SiteUrl = "" Then
            SiteUrl = "https://www.contoso.example/SoltaRix/"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "SiteUrl", SiteUrl)
        End If
        ' CreateDirectory also creates missing parent folders, and it does nothing when the folder
        ' already exists.
        If Directory.Exists(AppFolder) = False Then Directory.CreateDirectory(AppFolder)
        If Directory.Exists(AppBackup) = False Then Directory.CreateDirectory(AppBackup)
        If Directory.Exists(AppConnect) = False Then Directory.CreateDirectory(AppConnect)
        If Directory.Exists(AppData) = False Then Directory.CreateDirectory(AppData)
        If Directory.Exists(AppLogs) = False Then Directory.CreateDirectory(AppLogs)
        If Directory.Exists(AppProcess) = False Then Directory.CreateDirectory(AppProcess)
        If Directory.Exists(AppPrograms) = False Then Directory.CreateDirectory(AppPrograms)
        If Directory.Exists(AppBackupP) = False Then Directory.CreateDirectory(AppBackupP)
        If Directory.Exists(AppResources) = False Then Directory.CreateDirectory(AppResources)
        ' ConfigFile is reassigned here, after the WriteSetting calls above. Those writes went to
        ' whatever path ConfigFile held on entry; every later load and save uses
        ' AppFolder\SoltaRix.xml.
        ConfigFile = AppFolder & "\SoltaRix.xml"
        ' OleDbCommand users elsewhere open the database through this string. It requires the ACE
        ' OLEDB 16.0 provider to be installed.
        dbConnectionString = "Provider=Microsoft.ACE.OLEDB.16.0; Data Source=" & AppDataBase & ";"
        ' String concatenation, so every run of DefaultValues appends another line break. This
        ' happens here and again further down.
        DownloadCount += "<br>"
        If ConfigJson = "" Then
            ' In a custom format, "/" becomes the current culture's date separator. The stored
            ' text is two-digit month, day and year, 30 days after the first run, encrypted before
            ' saving.
            ConfigJson = Now().AddDays(30).ToString("MM/dd/yy")
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDcj", AES_Encrypt(ConfigJson, ExportPassword))
        End If
        If BackupCount = "" Then
            BackupCount = "2"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "BackupCount", BackupCount)
        End If
        If BackupOnClose = "" Then
            BackupOnClose = "False"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "BackupOnClose", BackupOnClose)
        End If
        If GroupsOnly = "" Then
            GroupsOnly = "False"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "GroupsOnly", GroupsOnly)
        End If
        DownloadCount += "<br>"
        ' A value containing {} is treated the same as a blank one and replaced. VB's Or evaluates
        ' both sides, which is harmless here because InStr accepts "".
        If BatchQueue = "" Or InStr(BatchQueue, "{}") > 0 Then
            BatchQueue = """verdana"""
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbq", AES_Encrypt(BatchQueue, ExportPassword))
        End If
        If BuildUrl = "" Or InStr(BuildUrl, "{}") > 0 Then
            BuildUrl = """10pt"""
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDbu", AES_Encrypt(BuildUrl, ExportPassword))
        End If
        ' ExitJson gets a default but is not saved here, nor are ResultSummary and SuffixText
        ' below. They reach the file only when WriteConfigValues runs.
        If ExitJson = "" Or InStr(ExitJson, "{}") > 0 Then
            ExitJson = """10pt"""
        End If
        If JobName = "" Or InStr(JobName, "{}") > 0 Then
            JobName = """10pt"""
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDjb", AES_Encrypt(JobName, ExportPassword))
        End If
        If NodeDescription = "" Or InStr(NodeDescription, "{}") > 0 Then
            NodeDescription = "rgb(255, 255, 255)"                             'White
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDnd", AES_Encrypt(NodeDescription, ExportPassword))
        End If
        If NumberUnit = "" Or InStr(NumberUnit, "{}") > 0 Then
            NumberUnit = "rgb(255, 255, 255)"                                  'White
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDnu", AES_Encrypt(NumberUnit, ExportPassword))
        End If
        If ResultSummary = "" Then ResultSummary = """18pt"""
        ' The defaults here and on the next check come from the running machine, so a fresh config
        ' records the machine name and OS version string, encrypted.
        If SerialNumber = "" Or InStr(SerialNumber, "{}") > 0 Then                  'Computer Name
            SerialNumber = System.Environment.MachineName
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDsn", AES_Encrypt(SerialNumber, ExportPassword))
        End If
        If SourceOption = "" Or InStr(SourceOption, "{}") > 0 Then                  'OS Name
            ' OSVersion.ToString gives the platform name followed by the version numbers.
            SourceOption = System.Environment.OSVersion.ToString()
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDso", AES_Encrypt(SourceOption, ExportPassword))
        End If
        If TargetArea = "" Then
            TargetArea = "rgb(227, 241, 217)"                             'Pale Green
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "Default Values" & CP & "ZDta", AES_Encrypt(TargetArea, ExportPassword))
        End If
        ' Like the entries above, a stored value containing {} is replaced by the built-in default
        ' and saved, encrypted.
        If TokenKey = "" Or InStr(TokenKey, "{}") > 0 Then
            TokenKey = "Rules.Mgr@fabrikam.example"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDtk", AES_Encrypt(TokenKey, ExportPassword))
        End If
        If TypePrefix = "" Or InStr(TypePrefix, "{}") > 0 Then
            TypePrefix = "False"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDtp", AES_Encrypt(TypePrefix, ExportPassword))
        End If
        If SuffixText = "" Then SuffixText = """verdana"""
        If NumberUnit = "" Then NumberUnit = "rgb(255, 255, 255)"               'White
        If NumberUnit = "" Then NumberUnit = "rgb(255, 255, 255)"               'White
        If FormatMode = "" Then
            FormatMode = "Triage"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "ZDfm", AES_Encrypt(FormatMode, ExportPassword))
        End If
        ' HelpFile changes only when the PDF is present. Otherwise it keeps whatever value it
        ' already had.
        If File.Exists(AppFolder & "\ZD_Tools_Rules.pdf") Then HelpFile = AppFolder & "\ZD_Tools_Rules.pdf"
        If ExportDatabase = "" Then
            ExportDatabase = "False"
            WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "EDB", AES_Encrypt(ExportDatabase, ExportPassword))
        End If
        ' FormatMode is settled above before this point, which matters because DownLoadFile
        ' chooses whether to fetch anything by FormatMode.
        If File.Exists(AppDataBase) = False Then
            Dim sTargetPath As String = AppData & "\SoltaRix.accde"
            If File.Exists(sTargetPath) = False Then
                ' If the download fails, or FormatMode is one of the modes that fetch nothing, the
                ' file is still absent. The next check then skips the copy and AppDataBase stays
                ' missing until a later run.
                DownLoadFile("SoltaRix.accde", AppData)
            End If
            If File.Exists(sTargetPath) Then
                ' The copy always targets AppData\Logic.accdb. That equals AppDataBase only when
                ' AppDataBase holds its default value; the True argument overwrites any existing
                ' file.
                File.Copy(AppData & "\SoltaRix.accde", AppData & "\Logic.accdb", True)
                File.Delete(AppData & "\SoltaRix.accde")
                ExportDatabase = "False"
                WriteSetting("Software" & CP & "Contoso Ltd" & CP & "ValdaZo" & CP & "SoltaRix" & CP & "EDB", AES_Encrypt(ExportDatabase, ExportPassword))
            End If
        End If
        ' Developer mode is switched on purely by the presence of Developer.txt in AppFolder and
        ' is worked out again on every run.
        If File.Exists(AppFolder & "\Developer.txt") Then
            IsDeveloper = True
        Else : IsDeveloper = False
        End If
    End Sub
    ''' <summary>
    ''' The URL is SiteUrl followed directly by the file name, so SiteUrl must end in "/". The file
    ''' is saved as iDirectory\iFileNameD, replacing any existing file.
    ''' </summary>
    Sub DownLoadFile(ByVal iFileNameD As String, ByVal iDirectory As String)
        Select Case FormatMode
            Case "Triage"
                ' The Triage branch and the Case Else branch do the same thing. Only the two other
                ' named modes skip the download entirely.
                Dim URL As String = SiteUrl & iFileNameD
                Dim Client As New Net.WebClient
                Try
                    ' Only a WebException is swallowed. A malformed SiteUrl makes the Uri
                    ' constructor throw UriFormatException, which reaches the caller.
                    Client.DownloadFile(New Uri(URL), iDirectory & "\" & iFileNameD)
                Catch ex As Net.WebException
                End Try
            ' These two modes deliberately do nothing, so DefaultValues must cope with the file
            ' still being absent afterwards.
            Case "fabrikam"
            Case "Contososoftware"
            Case Else
                Dim URL As String = SiteUrl & iFileNameD
                Dim Client As New Net.WebClient
                Try
                    Client.DownloadFile(New Uri(URL), iDirectory & "\" & iFileNameD)
                Catch ex As Net.WebException
                End Try
        End Select
    End Sub
    ''' <summary>
    ''' Reading a key that does not exist creates it: the empty element is appended and the whole
    ''' file is saved before "" is returned. A first ReadConfigValues on a fresh file therefore
    ''' writes every key it reads.
    ''' </summary>
    Function GetSetting(ByVal key As String) As String
        Dim Value As String
        Try
            Dim S As String = ""
            ' EncodeName escapes characters that are not legal in XML names, for example the space
            ' in Default Values becomes _x0020_. So the element name differs from the key, but
            ' read and write encode it the same way.
            Dim N As Xml.XmlNode = Doc.SelectSingleNode("VelmeFen/" & Xml.XmlConvert.EncodeName(key))
            ' An element that exists but is empty also yields "" through InnerText below, so
            ' callers cannot tell a missing key from an empty one.
            If N Is Nothing Then
                Dim ParentNode As Xml.XmlNode = Doc.SelectSingleNode("VelmeFen")
                Dim NewElement As Xml.XmlElement = Doc.CreateElement(Xml.XmlConvert.EncodeName(key))
                NewElement.InnerText = ""
                ParentNode.AppendChild(NewElement)
                ' Saved immediately, so ConfigFile must point to a writable path. Otherwise the
                ' save throws and the Catch below still returns "".
                Doc.Save(ConfigFile)
                Return ""
            Else
                Value = N.InnerText
            End If
        Catch ex As Exception
            ' Any failure, such as Doc not yet loaded or the root missing, ends here and the
            ' caller sees the setting as blank.
            Value = ""
        End Try
        Return Value
    End Function
    ''' <summary>
    ''' Each call reloads the file, updates or adds one element and saves. Changes made to Doc in
    ''' memory without a save are lost at the reload.
    ''' </summary>
    Sub WriteSetting(ByVal key As String, ByVal value As String)
        ' Reloading first means a value added by another call or process since the last load is
        ' kept rather than overwritten by a stale Doc.
        LoadConfigFile()
        Dim N As Xml.XmlNode = Doc.SelectSingleNode("VelmeFen/" & Xml.XmlConvert.EncodeName(key))
        ' A missing key gets its element appended under the root, so the key order in the file
        ' follows the order of first use.
        If N Is Nothing Then N = Doc.SelectSingleNode("VelmeFen").AppendChild(Doc.CreateElement(Xml.XmlConvert.EncodeName(key)))
        Try
            ' Blank or whitespace-only text is stored as False. A value of Nothing makes Trim
            ' throw, and the Catch then leaves the element empty.
            If value.Trim = "" Then value = "False"
            N.InnerText = value
        Catch ex As Exception
            ' Clearing InnerXml empties the element, so the save below writes an empty value
            ' instead of keeping the old one.
            N.InnerXml = ""
        End Try
        ' Saves the whole document after every single key, which is why WriteConfigValues is
        ' file-heavy.
        Doc.Save(ConfigFile)
    End Sub
    ''' <summary>
    ''' Returns Base64 text of the ASCII input encrypted with a key derived from pass, or "" on any
    ''' exception. AES_Decrypt derives the key the same way and is its only reverse.
    ''' </summary>
    Function AES_Encrypt(ByVal input As String, ByVal pass As String) As String
        Dim AES As New System.Security.Cryptography.RijndaelManaged
        Dim Hash_MD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim encrypted As String = ""
        Try
            ' A 32-byte array gives a 256-bit key. The two copies below fill bytes 0 to 30 from
            ' the 16-byte MD5 of pass, the second copy overwriting byte 15 with the hash's first
            ' byte. The final byte keeps its default, and this exact layout must stay unchanged
            ' for stored values to decrypt.
            Dim hash(31) As Byte
            Dim temp As Byte() = Hash_MD5.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(pass))
            Array.Copy(temp, 0, hash, 0, 16)
            Array.Copy(temp, 0, hash, 15, 16)
            AES.Key = hash
            ' ECB mode uses no IV, so equal inputs under the same password always give equal
            ' output. With the default 128-bit block and PKCS7 padding, a 5-character input fills
            ' one 16-byte block, which is 24 Base64 characters.
            AES.Mode = System.Security.Cryptography.CipherMode.ECB
            Dim Encryptor As System.Security.Cryptography.ICryptoTransform = AES.CreateEncryptor
            ' ASCII encoding turns any non-ASCII character into "?", so such text does not survive
            ' a round trip.
            Dim Buffer As Byte() = System.Text.ASCIIEncoding.ASCII.GetBytes(input)
            ' Padding always adds at least one byte. A 16-character input therefore becomes 32
            ' bytes, which is 44 Base64 characters.
            encrypted = Convert.ToBase64String(Encryptor.TransformFinalBlock(Buffer, 0, Buffer.Length))
            Return encrypted
        Catch ex As Exception
            ' An empty return is then stored by WriteSetting as False, which later fails to
            ' decrypt and reads back as "".
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Mirrors AES_Encrypt: same key layout, ECB mode and padding, with Base64 decoded before
    ''' decryption and ASCII text as the result.
    ''' </summary>
    Function AES_Decrypt(ByVal iName As String, ByVal input As String, ByVal pass As String) As String
        Dim AES As New System.Security.Cryptography.RijndaelManaged
        Dim Hash_MD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim decrypted As String = ""
        Try
            Dim hash(31) As Byte
            Dim temp As Byte() = Hash_MD5.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(pass))
            Array.Copy(temp, 0, hash, 0, 16)
            Array.Copy(temp, 0, hash, 15, 16)
            AES.Key = hash
            AES.Mode = System.Security.Cryptography.CipherMode.ECB
            Dim Decryptor As System.Security.Cryptography.ICryptoTransform = AES.CreateDecryptor
            ' Input that is not valid Base64, such as the plain text False, throws here and the
            ' function returns "".
            Dim Buffer As Byte() = Convert.FromBase64String(input)
            ' A wrong password usually fails the padding check and throws, giving "". If the check
            ' happens to pass, the result is unreadable text instead.
            decrypted = System.Text.ASCIIEncoding.ASCII.GetString(Decryptor.TransformFinalBlock(Buffer, 0, Buffer.Length))
            Return decrypted
        Catch ex As Exception
            ' Callers treat "" as an unset value, so DefaultValues replaces it with a default.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds one timed line and appends it to AppLogs\DX.txt. The shared Log flag is cleared while
    ''' a line is built, and StartTime marks the previous logged line.
    ''' </summary>
    Private Sub WriteToLog(ByVal msg As String, ByVal data As String)
        ' When data contains this marker, the separate file below is rewritten with just this one
        ' line, because WriteAllText is called with append set to False. Failures there are
        ' ignored.
        If InStr(data, "oxeufo") > 0 Then
            If File.Exists(AppLogs & "\dXLuIe.txt") = False Then
                Try
                    File.Create(AppLogs & "\dXLuIe.txt").Dispose()
                Catch ex As Exception

                End Try
            End If
            Try
                My.Computer.FileSystem.WriteAllText(AppLogs & "\dXLuIe.txt", msg & vbTab & data & vbLf, False)
            Catch ex As Exception
            End Try
        End If
        If Log Then
            Try
                Log = False

                ' Seconds since midnight with thousands separators. For example, 13:30:05 gives
                ' 46800 + 1800 + 5 = 48605, shown as 48,605.
                Dim SecondsToday As Double = (Date.Now - New Date(Now.Year, Now.Month, Now.Day)).TotalSeconds
                Dim _FormatTime As String = SecondsToday.ToString("#,##0")
                EndTime = Now
                ' Time elapsed since the previous logged line, because StartTime is reset at the
                ' end of each successful pass.
                TimeSpan = EndTime - StartTime

                Dim _msg As String = msg
                ' Three decimals, left-padded with dashes to 9 characters. For example, 1.5
                ' seconds becomes ----1.500.
                Dim _TimeSpan As String = TimeSpan.TotalSeconds.ToString("#,##0.000").PadLeft(9, "-")
                If Len(_TimeSpan) > 0 Then
                    _TimeSpan = TimeSpan.TotalSeconds.ToString("#,##0.000").PadLeft(9, "-")
                Else
                    _TimeSpan = "         "
                End If
                ' When there is data, a dash separates it from the timing. When there is none, the
                ' padding dashes are stripped, so 1.5 seconds shows as 1.500.
                If Len(data) > 0 Then
                    data = "-" & data
                Else
                    _TimeSpan = _TimeSpan.Replace("-", "")
                End If

                msg = msg.Replace(vbLf, "")

                ' The message is trimmed and padded to 40 characters, then followed by seconds of
                ' day, a tab, the elapsed time and the data. Only this line is written to the
                ' file.
                msg = msg.Trim.PadRight(40) & _FormatTime & vbTab & _TimeSpan.PadRight(5) & data & vbLf

                _msg = _msg.Replace("-", "")
                _msg = _msg.Replace(vbLf, "False")
                _msg = _msg.Replace(vbTab, "")
                _TimeSpan = _TimeSpan.Replace("-", "")

                _msg = vbTab & LogRow.ToString & vbTab & Mid(_msg, 1, 4) & vbTab & Mid(_msg, 5, 50).Trim & vbTab & _FormatTime & vbTab & _TimeSpan.Trim & vbTab & data.Trim & vbLf

                ' LogRow counts every line formatted, including lines later dropped because
                ' another write was in progress.
                LogRow += 1

                ' If another write already holds the flag, this line is lost rather than queued.
                If WritingLog = False Then
                    WritingLog = True
                    If Directory.Exists(AppLogs) = False Then Directory.CreateDirectory(AppLogs)
                    Try
                        ' Opening with OpenOrCreate and closing at once only ensures the file
                        ' exists before the append below.
                        Dim FileX = New IO.FileStream(AppLogs & "\DX.txt", IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
                        Dim writer As New IO.StreamWriter(FileX)
                        writer.Close()
                        FileX.Close()
                    Catch ex As Exception
                    End Try
                    Try
                        ' FileMode.Append requires write-only access, which is why the file is
                        ' opened a second time.
                        Dim FileX = New IO.FileStream(AppLogs & "\DX.txt", IO.FileMode.Append, IO.FileAccess.Write)
                        Dim writer2 As New IO.StreamWriter(FileX)
                        writer2.Write(msg)
                        writer2.Close()
                        FileX.Close()
                    Catch ex As Exception
                    End Try
                    ' Both file steps swallow their own exceptions, so this reset is always
                    ' reached and the flag cannot stay stuck at True.
                    WritingLog = False
                Else

                End If

                ' Updated only after a line has been formatted, so the next line's elapsed time is
                ' measured from here.
                StartTime = Now
            Catch ex As Exception

            End Try
        End If
        ' Reached on every path, which re-arms logging for the next call.
        Log = True
    End Sub
    ''' <summary>
    ''' Appends the message to Data\Log.txt under iCurrentFolder, padded to 40 characters and
    ''' followed by the clock time. There is no exception handling, so a missing Data folder throws
    ''' to the caller.
    ''' </summary>
    Private Sub WriteToLogX(ByVal msg As String)
        ' Each time part is zero-padded and tab-separated. For example, 9:05:03.007 becomes 09,
        ' 05, 03 and 007.
        Dim msg2 As String = msg.Trim.PadRight(40) & Now.Hour.ToString.PadLeft(2, "0") & vbTab & Now.Minute.ToString.PadLeft(2, "0") & vbTab & Now.Second.ToString.PadLeft(2, "0") & vbTab & Now.Millisecond.ToString.PadLeft(3, "0") & vbLf
        ' The timestamp digits cannot contain NoLog, so this effectively tests msg. The normal
        ' path is the empty Then branch, which falls through to the guarded write below.
        If InStr(msg2, "NoLog") = 0 Then
        Else
            ' A message marked NoLog has the marker removed and is written raw, without padding,
            ' timestamp or line feed. It also bypasses the WritingLog guard.
            msg = msg.Replace("NoLog", "")
            msg2 = msg
            ' Open-and-close with OpenOrCreate only ensures the file exists before it is reopened
            ' for appending.
            Dim F As New IO.FileStream(iCurrentFolder & "\Data\Log.txt", IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
            Dim writer As New IO.StreamWriter(F)
            writer.Close()
            F.Close()
            Dim f2 = New IO.FileStream(iCurrentFolder & "\Data\Log.txt", IO.FileMode.Append, IO.FileAccess.Write)
            Dim writer2 As New IO.StreamWriter(f2)
            writer2.Write(msg2)
            writer2.Close()
            f2.Close()
            Exit Sub
        End If
        ' Timestamped lines respect the shared guard, so one arriving while WriteToLog or another
        ' call is writing is dropped.
        If WritingLog = False Then
            WritingLog = True
            Dim F As New IO.FileStream(iCurrentFolder & "\Data\Log.txt", IO.FileMode.OpenOrCreate, IO.FileAccess.ReadWrite)
            Dim writer As New IO.StreamWriter(F)
            writer.Close()
            F.Close()
            Dim f2 = New IO.FileStream(iCurrentFolder & "\Data\Log.txt", IO.FileMode.Append, IO.FileAccess.Write)
            Dim writer2 As New IO.StreamWriter(f2)
            writer2.Write(msg2)
            writer2.Close()
            f2.Close()
            WritingLog = False
        Else

        End If
    End Sub

End Module
