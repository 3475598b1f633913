' Holds the program's shared runtime state in one object: database managers, the exception
' handler, folder settings, database connection values, loaded configuration-file entities and
' command-line arguments. The database-manager and handler setters write both a local field and
' the same-named base-class property, so code typed as this class or as the base class reads the
' same object. The path builders derive every work-folder and config-file location from
' PathUserSetting, PathScAplication or the process base directory. Those settings should be
' assigned before any path is built; otherwise the defaults apply.
Imports DravaLia.Utility
Imports DravaLia.MyApplication
Imports SmartCatTools.DataAccess
Imports SmartCatTools.Errors
Imports SmartCatTools.Entity.BoundaryEntity
Imports SmartCatTools.Entity.WorkEntity
Imports Sc_Aws.MyApplication

Namespace MyApplication
    Public Class SharedInformation
        Inherits SharedInformationBase

        ''' <summary>
        ''' Backing field for the shadowing MyDatabase property; the getter reads only this field,
        ''' so an assignment made only through the base-class property is not seen here.
        ''' </summary>
        Private _myDatabase As MyDataBaseManager = Nothing
        Private _myDatabaseSecond As MyDataBaseManager = Nothing
        Private _myDatabaseThird As MyDataBaseManager = Nothing

        Private _myExHandler As ExceptionHandlerEx = Nothing
        Private _pathUserSetting As String = ""
        Private _pathScAplication As String = ""
        Private _pathScUserSetting As String = ""
        Private _appSettings As BnEntityAppSettingInfo = Nothing

        ''' <summary>
        ''' Shadows the base property and mirrors every assignment into it, keeping both views
        ''' pointing at one manager.
        ''' </summary>
        Public Shadows Property MyDatabase() As MyDataBaseManager
            Get
                Return _myDatabase
            End Get
            Set(ByVal value As MyDataBaseManager)
                _myDatabase = value
                MyBase.MyDatabase = value
            End Set
        End Property

        Public Shadows Property MyDatabaseSecond() As MyDataBaseManager
            Get
                Return _myDatabaseSecond
            End Get
            Set(ByVal value As MyDataBaseManager)
                _myDatabaseSecond = value
                MyBase.MyDatabaseSecond = value
            End Set
        End Property

        Public Shadows Property MyDatabaseThird() As MyDataBaseManager
            Get
                Return _myDatabaseThird
            End Get
            Set(ByVal value As MyDataBaseManager)
                _myDatabaseThird = value
                MyBase.MyDatabaseThird = value
            End Set
        End Property

        Public Shadows Property MyExHandler() As ExceptionHandlerEx
            Get
                Return _myExHandler
            End Get
            Set(ByVal value As ExceptionHandlerEx)
                _myExHandler = value
                MyBase.MyExHandler = value
            End Set
        End Property

        ''' <summary>
        ''' Root folder override. GetAppDataRoot and every work-folder path built on it depend on
        ''' this value.
        ''' </summary>
        Public Property PathUserSetting() As String
            Get
                Return _pathUserSetting
            End Get
            Set(ByVal Value As String)
                ' Trailing backslashes are trimmed so the backslash-prefixed constants join
                ' cleanly: "D:\Cfg\\" is stored as "D:\Cfg". Value must not be Nothing, because
                ' TrimEnd is called on it.
                _pathUserSetting = Value.TrimEnd("\"c)
            End Set
        End Property

        ''' <summary>
        ''' Folder of the application executable, used by GetScAppConfigFilePath and
        ''' GetScApplicationFile.
        ''' </summary>
        Public Property PathScAplication() As String
            Get
                Return _pathScAplication
            End Get
            Set(ByVal Value As String)
                _pathScAplication = Value.TrimEnd("\"c)
            End Set
        End Property

        Public Property PathScUserSetting() As String
            Get
                Return _pathScUserSetting
            End Get
            Set(ByVal Value As String)
                _pathScUserSetting = Value.TrimEnd("\"c)
            End Set
        End Property

        ''' <summary>
        ''' Uses the configured user-setting folder when there is one. Otherwise it uses the local
        ''' application data folder plus "\WelteVio\ScVersionUpForAWS". The result has no trailing
        ''' backslash when it comes from PathUserSetting.
        ''' </summary>
        Public Overrides Function GetAppDataRoot() As String
            Dim dirSystem As String
            If String.IsNullOrEmpty(PathUserSetting) Then
                dirSystem = SharedApplication.GetSpFolderLocalApplicationData() & APP_DATA_COMPANY & APP_DATA_SYSTEM
            Else
                dirSystem = PathUserSetting
            End If

            Return dirSystem
        End Function

        ''' <summary>
        ''' The constant already starts with a backslash, so a root of "D:\Cfg" gives
        ''' "D:\Cfg\UserSetting".
        ''' </summary>
        Public Overrides Function GetUserSettingPath() As String
            Return GetAppDataRoot() & APP_DATA_USER_SETTING
        End Function

        ''' <summary>
        ''' Path.Combine with an empty PathScAplication yields just the file name, which then
        ''' resolves against the current directory.
        ''' </summary>
        Public Overridable Function GetScAppConfigFilePath() As String
            Return System.IO.Path.Combine(PathScAplication, "Smartcat.Config.xml")
        End Function

        ''' <summary>
        ''' Looks one folder above the base directory: "C:\App\Bin\" loses its trailing separator
        ''' through GetDirectoryName, becoming "C:\App\Bin"; GetParent then gives "C:\App", so the
        ''' result is "C:\App\ProxySetting.Config.xml".
        ''' </summary>
        Public Overridable Function GetProxyConfigFilePath() As String
            Return System.IO.Path.Combine(
                System.IO.Directory.GetParent(
                System.IO.Path.GetDirectoryName(AppDomain.CurrentDomain.BaseDirectory)).ToString(), "ProxySetting.Config.xml")
        End Function

        ''' <summary>
        ''' Plain concatenation works because the base directory normally ends with a separator,
        ''' unlike the Path.Combine used for the proxy file.
        ''' </summary>
        Public Overridable Function GetAwsS3ConfigFilePath() As String
            Return AppDomain.CurrentDomain.BaseDirectory & "AwsS3Setting.Config.xml"
        End Function

        Public Overridable Function GetAwsS3KeyFilePath() As String
            Return System.AppDomain.CurrentDomain.BaseDirectory & "AwsS3Key.config.xml"
        End Function

        ''' <summary>
        ''' Unlike GetAppDataRoot, the work-folder paths end with a backslash: root "D:\Cfg" gives
        ''' "D:\Cfg\Unzip\", so callers can append file names directly.
        ''' </summary>
        Public Function GetZipWorkDirPath() As String
            Return String.Concat(GetAppDataRoot(), APP_ZIP_WORK_DIR, "\")
        End Function

        Public Function GetBackupWorkDirPath() As String
            Return String.Concat(GetAppDataRoot(), APP_BACKUP_DIR, "\")
        End Function

        Public Function GetDownloadWorkDirPath() As String
            Return String.Concat(GetAppDataRoot(), APP_DOWNLOAD_DIR, "\")
        End Function

        Public Function GetScApplicationFile() As String
            Return System.IO.Path.Combine(PathScAplication, SC_APP_FILE)
        End Function

        Public Property AppSettings() As BnEntityAppSettingInfo
            Get
                Return _appSettings
            End Get
            Set(ByVal Value As BnEntityAppSettingInfo)
                _appSettings = Value
            End Set
        End Property

        Public Property AwsConnection() As AwsConnection

        ''' <summary>
        ''' Requires AppSettings to be assigned before it is read. A SupportKanriBango of "ABC"
        ''' gives "ABC.xml", while Nothing or empty gives "".
        ''' </summary>
        Public ReadOnly Property LatestFileNae() As String
            Get
                If String.IsNullOrEmpty(_appSettings.SupportKanriBango) Then
                    Return ""
                Else
                    Return _appSettings.SupportKanriBango & ".xml"
                End If
            End Get
        End Property

        ''' <summary>
        ''' Each segment begins with a backslash and has none at the end, so segments concatenate
        ''' straight onto a folder path that has no trailing separator.
        ''' </summary>
        Public Const APP_DATA_COMPANY As String = "\WelteVio"
        Public Const APP_DATA_SYSTEM As String = "\ScVersionUpForAWS"
        Public Const APP_DATA_USER_SETTING As String = "\UserSetting"

        ''' <summary>
        ''' Equals the default root suffix used by GetAppDataRoot plus the user-setting segment, but
        ''' relative to the local application data folder only; GetUserSettingPath uses the
        ''' PathUserSetting override instead when it is set.
        ''' </summary>
        Public Const USER_SETTING_DIR As String = APP_DATA_COMPANY & APP_DATA_SYSTEM & APP_DATA_USER_SETTING    'LocalApplication\WelteVio\ScVersionUpForAWS\UserSetting
        Public Const APP_ZIP_WORK_DIR As String = "\Unzip"
        Public Const APP_DOWNLOAD_DIR As String = "\Download"
        Public Const APP_BACKUP_DIR As String = "\Backup"

        ''' <summary>
        ''' Combined with PathScAplication by GetScApplicationFile to locate the executable.
        ''' </summary>
        Private Const SC_APP_FILE As String = "SmartCat.exe"         'ScApplication Dir
        ''' <summary>
        ''' Database connection values are kept as plain strings, with the port as text; none of the
        ''' setters check or trim them.
        ''' </summary>
        Private _dbUserName As String = ""
        Private _dbPassWord As String = ""
        Private _dbName As String = ""
        Private _dbUserName_Nomal As String = ""
        Private _dbAddress As String = ""
        Private _dbPort As String = ""
        Private _dbApplicationName As String = ""
        ''' <summary>
        ''' Defaults to False until a loader sets it through IsLoadError.
        ''' </summary>
        Private _isLoadError As Boolean
        ''' <summary>
        ''' The entity fields stay Nothing until the matching config file has been loaded and
        ''' assigned, so readers should expect Nothing before that point.
        ''' </summary>
        Private _appConfig As WkEntityAppConfigFile = Nothing
        Private _proxySetting As WkEntityProxySettingFile = Nothing
        Private _AwsS3Key As WkEntityAwsS3KeyFile = Nothing
        Private _AwsS3Setting As WkEntityAwsS3SettingFile = Nothing
        ''' <summary>
        ''' Starts as an empty dictionary, so lookups work before any arguments are parsed; the
        ''' setter can replace it, including with Nothing.
        ''' </summary>
        Private _cmdLineArgs As New Dictionary(Of String, String)

        Public Property DbUserName() As String
            Get
                Return _dbUserName
            End Get
            Set(ByVal value As String)
                _dbUserName = value
            End Set
        End Property

        Public Property DbPassWord() As String
            Get
                Return _dbPassWord
            End Get
            Set(ByVal value As String)
                _dbPassWord = value
            End Set
        End Property

        Public Property DbName() As String
            Get
                Return _dbName
            End Get
            Set(ByVal value As String)
                _dbName = value
            End Set
        End Property

        Public Property DbUserName_Nomal() As String
            Get
                Return _dbUserName_Nomal
            End Get
            Set(ByVal value As String)
                _dbUserName_Nomal = value
            End Set
        End Property

        Public Property DbAddress() As String
            Get
                Return _dbAddress
            End Get
            Set(ByVal value As String)
                _dbAddress = value
            End Set
        End Property

        Public Property DbPort() As String
            Get
                Return _dbPort
            End Get
            Set(ByVal value As String)
                _dbPort = value
            End Set
        End Property

        Public Property DbApplicationName() As String
            Get
                Return _dbApplicationName
            End Get
            Set(ByVal value As String)
                _dbApplicationName = value
            End Set
        End Property

        ''' <summary>
        ''' Overridable, like the config-entity properties, so a derived class can supply its own
        ''' storage or loading.
        ''' </summary>
        Public Overridable Property IsLoadError() As Boolean
            Get
                Return _isLoadError
            End Get
            Set(ByVal value As Boolean)
                _isLoadError = value
            End Set
        End Property

        Public Overridable Property AppConfig() As WkEntityAppConfigFile
            Get
                Return _appConfig
            End Get
            Set(ByVal value As WkEntityAppConfigFile)
                _appConfig = value
            End Set
        End Property

        Public Overridable Property ProxySetting() As WkEntityProxySettingFile
            Get
                Return _proxySetting
            End Get
            Set(ByVal value As WkEntityProxySettingFile)
                _proxySetting = value
            End Set
        End Property

        Public Overridable Property AwsS3Key() As WkEntityAwsS3KeyFile
            Get
                Return _AwsS3Key
            End Get
            Set(ByVal value As WkEntityAwsS3KeyFile)
                _AwsS3Key = value
            End Set
        End Property

        Public Overridable Property AwsS3Setting() As WkEntityAwsS3SettingFile
            Get
                Return _AwsS3Setting
            End Get
            Set(ByVal value As WkEntityAwsS3SettingFile)
                _AwsS3Setting = value
            End Set
        End Property

        Public Property CmdLineArgs() As Dictionary(Of String, String)
            Get
                Return _cmdLineArgs
            End Get
            Set(ByVal value As Dictionary(Of String, String))
                _cmdLineArgs = value
            End Set
        End Property
    End Class
End Namespace
