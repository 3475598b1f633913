' Holds the application-wide state passed from startup to the main form: the exception handler,
' the loaded config entity with values read through it, and the folder layout. The data root is
' PathUserSetting when set, otherwise the local application data folder plus the company and
' system constants. Each work path appends a constant to that root, so the root must be settled
' before any path is created or used. Config files are located relative to the executable's folder
' instead.
Namespace MyApplication
Public Class SharedInformation
    Inherits DravaLia.MyApplication.SharedInformationBase

    ''' <summary>例外処理クラス</summary>
    Private _myExHandler As Errors.ExceptionHandlerEx = Nothing
    ''' <summary>例外処理クラス</summary>
    Public Shadows Property MyExHandler() As Errors.ExceptionHandlerEx
        Get
            Return _myExHandler
        End Get
        Set(ByVal value As Errors.ExceptionHandlerEx)
            _myExHandler = value
            ' Writing to the base property too keeps base-class code on the same handler, since
            ' this Shadows property hides the base one.
            MyBase.MyExHandler = value
        End Set
    End Property

#Region "設定ファイル情報"
    ''' <summary>設定ファイル情報</summary>
    Private _appSettings As Entity.WorkEntity.WkEntityConfigFile = Nothing
    ''' <summary>設定ファイル情報</summary>
    Public Property AppSettings() As Entity.WorkEntity.WkEntityConfigFile
        Get
            Return _appSettings
        End Get
        Set(ByVal value As Entity.WorkEntity.WkEntityConfigFile)
            _appSettings = value
        End Set
    End Property

    ''' <summary>
    ''' These three properties read through _appSettings without a null check, so they may only be
    ''' used after AppSettings is assigned.
    ''' </summary>
    Public ReadOnly Property GaldenexHdNoticeURL() As Entity.WorkEntity.WkEntityNoticeURL
        Get
            Return _appSettings.GaldenexHdNoticeURL
        End Get
    End Property

    Public ReadOnly Property SmartCatNoticeURL() As Entity.WorkEntity.WkEntityNoticeURL
        Get
            Return _appSettings.SmartCatNoticeURL
        End Get
    End Property

    Public ReadOnly Property ProxySetting() As Entity.WorkEntity.WkEntityProxySettingFile
        Get
            Return _appSettings.ProxySetting
        End Get
    End Property

    ''' <summary>ユーザー設定保存場所設定情報</summary>
    Private _pathUserSetting As String = ""
    ''' <summary>ユーザー設定保存場所設定情報</summary>
    Public Property PathUserSetting() As String
        Get
            Return _pathUserSetting
        End Get
        Set(ByVal value As String)
            ' Trailing backslashes are removed so the path constants, which all start with "\",
            ' join with a single separator. For example, "D:\Work\" is stored as "D:\Work" and
            ' yields "D:\Work\UserSetting". The value must not be Nothing.
            _pathUserSetting = value.TrimEnd("\")
        End Set
    End Property

    Public Overrides Function GetAppDataRoot() As String
        '指定がない場合
        If String.IsNullOrEmpty(Me.PathUserSetting) = True Then
            ' An empty PathUserSetting falls back to the local application data folder followed by
            ' APP_DATA_COMPANY and APP_DATA_SYSTEM.
            Return DravaLia.Utility.SharedApplication.GetSpFolderLocalApplicationData() & APP_DATA_COMPANY & APP_DATA_SYSTEM
        End If
        Return Me.PathUserSetting
    End Function


    Public Overrides Function GetUserSettingPath() As String
        Return GetAppDataRoot() & APP_DATA_USER_SETTING
    End Function

    Public Overridable Function GetAppConfigFilePath() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function
    Public Overridable Function GetAppConfigFilePath(ByVal fileName As String) As String
        Return System.IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, fileName)
    End Function
    Public Overridable Function GetProxyConfigFilePath() As String
        ' BaseDirectory usually ends in a separator, so GetDirectoryName yields the executable's
        ' own folder and GetParent moves one level up. For example, C:\App\Bin\ gives C:\App, and
        ' the overload below then returns C:\App\ProxySetting.Config.xml.
        Return System.IO.Directory.GetParent(System.IO.Path.GetDirectoryName(System.AppDomain.CurrentDomain.BaseDirectory)).ToString
    End Function

    Public Overridable Function GetProxyConfigFilePath(ByVal fileName As String) As String
        Return System.IO.Path.Combine(System.IO.Directory.GetParent(System.IO.Path.GetDirectoryName(System.AppDomain.CurrentDomain.BaseDirectory)).ToString, fileName)
    End Function

#End Region
    ''' <summary> 設定ファイル </summary>
    Public ReadOnly ConfigFileName As String = "NoticeForSmartCat.exe.config"


#Region "アプリケーション固有キー"

#Region "アプリケーションデータパス"

    Public Const APP_DATA_COMPANY As String = "\WelteVio"
    Public Const APP_DATA_SYSTEM As String = "\NoticeForSmartCat"
    Public Const APP_DATA_USER_SETTING As String = "\UserSetting"
    ''' <summary>
    ''' Spells out the same relative path as APP_DATA_COMPANY, APP_DATA_SYSTEM and
    ''' APP_DATA_USER_SETTING joined together.
    ''' </summary>
    Public Const USER_SETTING_DIR As String = "\WelteVio\NoticeForSmartCat\UserSetting"

    ''' <summary> CSVワークディレクトリ </summary>
    Public Const APP_CSV_WORK_DIR As String = "\CsvWork"
    ''' <summary> CSVワークダミーファイル </summary>
    Public Const APP_CSV_WORK_FILE As String = "Import_CsvWork.csv"

    ''' <summary> バーコードイメージワークディレクトリ </summary>
    Public Const BARCODE_IMAGE_WORK_DIR = "\BarCodeImage"

    ''' <summary> マスタ一括梱包ワークディレクトリ </summary>
    Public Const MASTERPACK_WORK_DIR = "\MasterPack"

    ''' <summary> お知らせファイルディレクトリ </summary>
    Public Const NOTICE_FILE_DIR = "\Notice"

#End Region

#Region "DB用ユーザー名・パスワード"
    ''' <summary>
    ''' The database connection values are plain string holders defaulting to empty, with none of
    ''' the trimming PathUserSetting applies.
    ''' </summary>
    Private _dbUserName As String = ""
    Public Property DbUserName() As String
        Get
            Return _dbUserName
        End Get
        Set(ByVal value As String)
            _dbUserName = value
        End Set
    End Property
    Private _dbPassWord As String = ""
    Public Property DbPassWord() As String
        Get
            Return _dbPassWord
        End Get
        Set(ByVal value As String)
            _dbPassWord = value
        End Set
    End Property
    Private _dbName As String = ""
    Public Property DbName() As String
        Get
            Return _dbName
        End Get
        Set(ByVal value As String)
            _dbName = value
        End Set
    End Property

    Private _dbUserName_Nomal As String = ""
    Public Property DbUserName_Nomal() As String
        Get
            Return _dbUserName_Nomal
        End Get
        Set(ByVal value As String)
            _dbUserName_Nomal = value
        End Set
    End Property

    Private _dbAddress As String = ""
    Public Property DbAddress() As String
        Get
            Return _dbAddress
        End Get
        Set(ByVal value As String)
            _dbAddress = value
        End Set
    End Property

    Private _dbPort As String = ""
    Public Property DbPort() As String
        Get
            Return _dbPort
        End Get
        Set(ByVal value As String)
            _dbPort = value
        End Set
    End Property

#End Region

#End Region

    ''' <summary>初期設定の読込に関するエラーの有無</summary>
    Private _isLoadError As Boolean = False
    ''' <summary>初期設定の読込に関するエラーの有無</summary>
    Public Overridable Property IsLoadError() As Boolean
        Get
            Return _isLoadError
        End Get
        Set(ByVal value As Boolean)
            _isLoadError = value
        End Set
    End Property

    ''' <summary>
    ''' These getters follow GetAppDataRoot at call time. The directory getters end with "\" so a
    ''' file name can be appended directly, while this one returns the full path of
    ''' APP_CSV_WORK_FILE inside APP_CSV_WORK_DIR.
    ''' </summary>
    Public Function GetCsvImpWorkFilePath() As String
        Return GetAppDataRoot() & APP_CSV_WORK_DIR & "\" & APP_CSV_WORK_FILE
    End Function

    Public Function GetBarcodeImageWorkDirPath() As String
        Return GetAppDataRoot() & BARCODE_IMAGE_WORK_DIR & "\"
    End Function

    Public Function GetMasterPackWorkDirPath() As String
        Return GetAppDataRoot() & MASTERPACK_WORK_DIR & "\"
    End Function

    Public Function GetNoticeWorkDirPath() As String
        Return GetAppDataRoot() & NOTICE_FILE_DIR & "\"
    End Function

End Class
End Namespace
