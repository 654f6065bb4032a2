''' <summary>
''' Holds the program-wide state as public module fields that any code can read or change: the
''' key-path separator, the pass-phrase for encrypted settings, the settings file path, the loaded
''' XmlDocument, logging flags and timing, and a long set of string settings. The setup form fills
''' these on load through LoadConfigFile, ReadConfigValues and DefaultValues, in that order, and
''' saves them on close through WriteConfigValues. Tests change ConfigFile before loading so each
''' run uses its own file.
''' </summary>
Public Module SetupSettings
    ''' <summary>
    ''' Joined between the segments of a key path, as TestSite.Key does with Software, two naming
    ''' segments, the section and the setting name.
    ''' </summary>
    Public CP As String = "\"                                       'Separator of the key paths
    Public ExportPassword As String = "SoltaRix Setup Settings"     'Pass-phrase of the encrypted settings
    ''' <summary>
    ''' Started from C:\App\Programs, the file goes in C:\App; Replace removes every occurrence of
    ''' \Programs in the path, not only the last one.
    ''' </summary>
    Public ConfigFile As String = Application.StartupPath.Replace("\Programs", "") & "\SoltaRix.xml"
    Public Doc As Xml.XmlDocument
    Public Log, ShowLogs, IsDeveloper As Boolean
    Public StartTime, EndTime As Date
    Public TimeSpan As System.TimeSpan
    Public LogRow As Integer
    ''' <summary>
    ''' Every setting is held as text, even counts such as BackupCount, which the tests expect to
    ''' read back as "2".
    ''' </summary>
    Public AlertText, AppBackup, AppBackupF, AppBackupP, AppConnect, AppData, AppDataBase, AppDataBaseFF, AppDataBaseI As String
    Public AppFolder, AppLogs, AppProcess, AppPrograms, AppResources, BackupCount, BackupOnClose, BatchQueue, BeginText As String
    Public BuildUrl, ButtonHover, ColorsCustom, ConfigJson, ContextPath, ConvertValue, DFcurrent, DataFolderNew, DownloadCount As String
    Public ExitJson, ExportDatabase, FileOne, FileTwo, FileThree, FilterSearch, FormatMode, GroupsOnly, GroupsShow, HelpFile As String
    Public ImageSize, InstallIndex, InstallKey, JobName, LCIT, LookupText, MailLabel, NextText, NodeDescription, NumberUnit As String
    Public OpenXposition, OpenXsize, OpenYposition, OpenYsize, PartText, PasswordSalt, PathOne, PathTwo, PathThree, PrefixText As String
    Public ReOpenXposition, ReOpenYposition, RegisterId, ResultSummary, SearchFilt, SearchLink, SendCorporate, SerialNumber As String
    Public SetupDownloadVersion, SiteUrl, SourceOption, StartToday, SuffixText, TargetArea, TextOne, TextTwo, TextThree As String
    Public TokenKey, TrackUrl, TypePrefix, ValueAlpha, ValuePrefix, ZDiv, ZoneText, dbConnectionString As String
End Module
