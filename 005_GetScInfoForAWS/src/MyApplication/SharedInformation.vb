' Holds application-wide state: up to three database managers, the exception handler, connection
' settings, command-line arguments, and the paths and file names the program uses. Setting a
' database or handler property stores the value both here and in the base class, so code written
' against either type reaches the same object. The path helpers all build on GetAppDataRoot, which
' uses PathUserSetting when it is set and otherwise a fixed folder under the local application
' data location. Loaded settings are kept in public entity fields for other code to read.
Imports GetScInfoForAWS.DataAccess
Imports DravaLia
Imports DravaLia.Utility

Namespace MyApplication
    ''' <summary>
    ''' アプリケーション全体の共有情報
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SharedInformation
        Inherits DravaLia.MyApplication.SharedInformationBase
        ''' <summary>
        ''' DravaLia.DataAccess.AbstractDataBaseManager継承データベースオブジェクト
        ''' </summary>
        ''' <remarks></remarks>
        Private _myDatabase As MyDataBaseManager = Nothing
        ''' <summary>
        ''' DravaLia.DataAccess.AbstractDataBaseManager継承データベースオブジェクト
        ''' </summary>
        ''' <remarks>別トランザクションで処理を行う場合に利用</remarks>
        Private _myDatabaseSecond As MyDataBaseManager = Nothing
        ''' <summary>
        ''' DravaLia.DataAccess.AbstractDataBaseManager継承データベースオブジェクト
        ''' </summary>
        ''' <remarks>別トランザクションで処理を行う場合に利用</remarks>
        Private _myDatabaseThird As MyDataBaseManager = Nothing
        ''' <summary>
        ''' 継承エラーハンドラーオブジェクト
        ''' </summary>
        Private _myExHandler As Errors.ExceptionHandlerEx = Nothing
        ''' <summary>
        ''' データベース種別（MySql：0、SqlServer：1 ）
        ''' </summary>
        Private _dbType As String

        ''' <summary>
        ''' 共有情報のコンストラクタ
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' データベースの参照
        ''' </summary>
        ''' <remarks>
        ''' SharedInformationBase.vbのMyDatabaseプロパティでGet/Setを行う
        ''' _myDatabaseはSharedInformation.vb内のみで利用
        ''' </remarks>
        Public Shadows Property MyDatabase() As MyDataBaseManager
            Get
                Return _myDatabase
            End Get
            Set(ByVal Value As MyDataBaseManager)
                ' Both copies are written, so MyBase.MyDatabase and this property return the same
                ' manager. The getter reads only the local copy, so a value set through the base
                ' alone is not seen here.
                _myDatabase = Value
                MyBase.MyDatabase = Value
            End Set
        End Property
        ''' <summary>
        ''' データベースの参照
        ''' </summary>
        ''' <remarks>
        ''' SharedInformationBase.vbのMyDatabaseプロパティでGet/Setを行う
        ''' _myDatabaseはSharedInformation.vb内のみで利用
        ''' </remarks>
        Public Shadows Property MyDatabaseSecond() As MyDataBaseManager
            Get
                Return _myDatabaseSecond
            End Get
            Set(ByVal Value As MyDataBaseManager)
                ' Same dual assignment as MyDatabase; the getter likewise reads only the local
                ' field.
                _myDatabaseSecond = Value
                MyBase.MyDatabaseSecond = Value
            End Set
        End Property
        ''' <summary>
        ''' データベースの参照
        ''' </summary>
        ''' <remarks>
        ''' SharedInformationBase.vbのMyDatabaseプロパティでGet/Setを行う
        ''' _myDatabaseはSharedInformation.vb内のみで利用
        ''' </remarks>
        Public Shadows Property MyDatabaseThird() As MyDataBaseManager
            Get
                Return _myDatabaseThird
            End Get
            Set(ByVal Value As MyDataBaseManager)
                ' Same dual assignment as MyDatabase, for the third connection.
                _myDatabaseThird = Value
                MyBase.MyDatabaseThird = Value
            End Set
        End Property
        ''' <summary>
        ''' エラーハンドラーの参照
        ''' </summary>
        ''' <remarks></remarks>
        Public Shadows Property MyExHandler() As Errors.ExceptionHandlerEx
            Get
                Return _myExHandler
            End Get
            Set(ByVal Value As Errors.ExceptionHandlerEx)
                ' Stored in both places, like the database properties, so handler code in the base
                ' sees the same object.
                _myExHandler = Value
                MyBase.MyExHandler = Value
            End Set
        End Property
        ''' <summary>
        ''' ユーザー設定ファイル出力パス
        ''' </summary>
        Private _pathUserSetting As String = ""

        Public Property PathUserSetting() As String

            Get
                Return _pathUserSetting
            End Get

            Set(ByVal value As String)
                ' Trailing backslashes are removed so that joining constants that start with a
                ' backslash gives single separators. For example, D:\data\ becomes D:\data, and
                ' GetUserSettingPath then yields D:\data\UserSetting. Assigning Nothing throws,
                ' because TrimEnd is called on the value.
                value = value.TrimEnd("\"c)
                _pathUserSetting = value
            End Set

        End Property
        Public Property DbType() As String

            Get
                Return _dbType
            End Get

            Set(ByVal value As String)
                _dbType = value
            End Set

        End Property
        ''' <summary>
        ''' アプリケーションデータフォルダルートパスの取得　継承　オーバーライド
        ''' </summary>
        ''' <returns></returns>
        Public Overrides Function GetAppDataRoot() As String

            ' An empty or Nothing setting falls back to the local application data folder plus the
            ' two fixed folder constants; any other value is returned as stored, already trimmed.
            If String.IsNullOrEmpty(Me.PathUserSetting) Then
                Return SharedApplication.GetSpFolderLocalApplicationData() & APP_DATA_COMPANY & APP_DATA_SYSTEM3
            Else
                Return PathUserSetting
            End If

        End Function

        ''' <summary>
        ''' ユーザー設定フォルダパスの取得　継承　オーバーライド
        ''' </summary>
        ''' <returns></returns>
        Public Overrides Function GetUserSettingPath() As String
            ' Appends \UserSetting to whichever root GetAppDataRoot chooses, including an override
            ' in a subclass.
            Return GetAppDataRoot() & APP_DATA_USER_SETTING
        End Function

        Public Overridable Function GetAppConfigFilePath() As String
            ' BaseDirectory normally ends with a separator, so the file name is appended directly.
            Return System.AppDomain.CurrentDomain.BaseDirectory & APP_CONFIG_FILE
        End Function

        ''' <summary>
        ''' アプリケーションデータフォルダルートパスの取得 
        ''' </summary>
        ''' <returns></returns>
        Public Function GetAppDataRoot1() As String

            ' Same rule as GetAppDataRoot, but not overridable, so it keeps this logic even where
            ' a subclass replaces GetAppDataRoot; the helpers below call GetAppDataRoot, not this
            ' one.
            If String.IsNullOrEmpty(Me.PathUserSetting) Then
                Return SharedApplication.GetSpFolderLocalApplicationData() & APP_DATA_COMPANY & APP_DATA_SYSTEM3
            Else
                Return PathUserSetting
            End If

        End Function
        ''' <summary>
        ''' CSV作業フォルダパスの取得
        ''' </summary>
        ''' <returns></returns>
        Public Function GetCsvImpWorkFilePath() As String
            ' Gives the root followed by \CsvWork\Import_CsvWork.csv.
            Return GetAppDataRoot() & APP_CSV_WORK_DIR & "\" & APP_CSV_WORK_FILE
        End Function
        ''' <summary>
        ''' バーコードパス
        ''' </summary>
        ''' <returns></returns>
        Public Function GetBarcodeImageWorkDirPath() As String
            ' Ends with a backslash so callers can append a file name directly; the master pack
            ' helper below does the same.
            Return GetAppDataRoot() & BARCODE_IMAGE_WORK_DIR & "\"
        End Function
        ''' <summary>
        ''' マスタパック作業フォルダパスの取得
        ''' </summary>
        ''' <returns></returns>
        Public Function GetMasterPackWorkDirPath() As String
            Return GetAppDataRoot() & MASTERPACK_WORK_DIR & "\"
        End Function
        ''' <summary>
        ''' アプリケーション設定ファイル内のデータベースユーザ名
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
        ''' <summary>
        ''' アプリケーション設定ファイル内のマスタデータベースパスワード
        ''' </summary>
        Private _dbPassWord As String = ""

        Public Property DbPassWord() As String

            Get
                Return _dbPassWord
            End Get

            Set(ByVal value As String)
                _dbPassWord = value
            End Set

        End Property
        ''' <summary>
        ''' データベース名
        ''' </summary>
        Private _dbName As String = ""

        Public Property DbName() As String
            Get
                Return _dbName
            End Get

            Set(ByVal value As String)
                _dbName = value
            End Set

        End Property
        ''' <summary>
        ''' Each folder constant starts with a backslash and has none at the end, so it joins
        ''' directly onto a root without a trailing separator.
        ''' </summary>
        Public Const APP_DATA_COMPANY As String = "\GaldenexSystem"
        Public Const APP_DATA_SYSTEM3 As String = "\SmartCat3"
        Public Const APP_DATA_SYSTEM_EX As String = "\ExSPS"
        Public Const APP_DATA_USER_SETTING As String = "\UserSetting"

        ''' <summary>
        ''' A relative path built from three folder constants, with no drive or root in front.
        ''' </summary>
        Public Const USER_SETTING_DIR As String = APP_DATA_COMPANY & APP_DATA_SYSTEM3 & APP_DATA_USER_SETTING
        Public Const APP_CSV_WORK_DIR As String = "\CsvWork"
        Public Const APP_CSV_WORK_FILE As String = "Import_CsvWork.csv"
        Public Const BARCODE_IMAGE_WORK_DIR As String = "\BarCodeImage"
        Public Const MASTERPACK_WORK_DIR As String = "\MasterPack"

        ''' <summary>
        ''' アプリケーション設定ファイル名
        ''' </summary>
        Public Const APP_CONFIG_FILE As String = "SmartCat.Config.xml"

        ''' <summary>
        ''' アプリケーション設定ファイル内の開発用データベースユーザ名
        ''' </summary>
        Private _dbUserName_Nomal As String = ""

        Public Property DbUserName_Nomal() As String

            Get
                Return _dbUserName_Nomal
            End Get

            Set(ByVal value As String)
                _dbUserName_Nomal = value
            End Set

        End Property
        ''' <summary>
        ''' アプリケーション設定ファイル内の開発用データベースドメイン
        ''' </summary>
        Private _dbAddress As String = ""

        Public Property DbAddress() As String

            Get
                Return _dbAddress
            End Get

            Set(ByVal value As String)
                _dbAddress = value
            End Set

        End Property
        ''' <summary>
        ''' アプリケーション設定ファイル内の開発用ポート番号
        ''' </summary>
        Private _dbPort As String = ""

        Public Property DbPort() As String

            Get
                Return _dbPort
            End Get

            Set(ByVal value As String)
                _dbPort = value
            End Set

        End Property
        ''' <summary>
        ''' 起動フォルダパス
        ''' </summary>
        Private _applicationFolderPath As String = ""

        Public Property ApplicationFolderPath() As String

            Get
                Return _applicationFolderPath
            End Get

            Set(ByVal value As String)
                _applicationFolderPath = value
            End Set

        End Property
        ''' <summary>
        ''' ucaccess実行時の第一引数
        ''' </summary>
        Private _activationMode As String = ""

        Public Property ActivationMode() As String

            Get
                Return _activationMode
            End Get

            Set(ByVal value As String)
                _activationMode = value
            End Set

        End Property
        ''' <summary>
        ''' コマンドライン引数を取得します。
        ''' </summary>
        Private _cmdLineArgs As New Dictionary(Of String, String)

        ''' <summary>
        ''' Starts as an empty dictionary, so reading it gives Nothing only if Nothing has been
        ''' assigned.
        ''' </summary>
        Public Property CmdLineArgs() As Dictionary(Of String, String)

            Get
                Return _cmdLineArgs
            End Get

            Set(ByVal value As Dictionary(Of String, String))
                _cmdLineArgs = value
            End Set

        End Property

        '-------------------------------------------
        ' 各種ファイル名/パスを固定値で定義
        '-------------------------------------------

        ''' <summary>
        ''' 荷物出荷AWS連携用ファイル名
        ''' </summary>
        ReadOnly Property AwsS3SettingFileName() As String
            Get
                ' Returns only a bare file name with no folder, as do the two properties below.
                Return "AwsS3ScInfoSetting.config.xml"
            End Get
        End Property

        ''' <summary>
        ''' インターネット接続先ファイル名
        ''' </summary>
        ReadOnly Property ProxySettingFileName() As String
            Get
                Return "ProxySetting.config.xml"
            End Get
        End Property

        ''' <summary>
        ''' GetScInfoForAWS設定ファイル名
        ''' </summary>
        ReadOnly Property GetInfoAutoFileName() As String
            Get
                Return "GetScInfoForAWS.config.xml"
            End Get
        End Property

        ''' <summary>
        ''' Entityに設定を保持します。
        ''' </summary>
        Public SetWkEntityProxyFile As Entity.WorkEntity.WkEntityProxySettingFile
        ''' <summary>
        ''' Public fields with no initial value stay Nothing until other code assigns the loaded
        ''' setting, so readers must check before use.
        ''' </summary>
        Public SetWkEntityScInfoConfigFile As Entity.WorkEntity.WkEntityScInfoConfigFile
        Public SetWkEntityAwsS3ConfigFile As Entity.WorkEntity.WkEntityAwsS3ConfigFile


    End Class

End Namespace
