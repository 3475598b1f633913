' Holds application-wide state that the rest of the program shares: folder and file-name
' constants, the AwsConnection instance, the extended exception handler, a user-setting folder and
' an activation mode. GetAppDataRoot uses the user-setting folder when one is set, otherwise a
' folder under local application data. GetUserSettingPath appends "\UserSetting" to that root,
' while the config file path is resolved beside the running executable instead.
Option Explicit On
Option Strict On

Imports DravaLia.Utility
Imports DravaLia.Errors
Imports Sc_Aws.Errors
Imports DravaLia.MyApplication

Namespace MyApplication
    ''' <summary>
    ''' 共通情報の管理クラス
    ''' </summary>
    Public Class SharedInformation

        Inherits SharedInformationBase

        Public Const APP_DATA_COMPANY As String = "\GaldenexSystem"
        Public Const APP_DATA_SYSTEM1 As String = "\SlipPrintSystem"
        Public Const APP_DATA_SYSTEM3 As String = "\SmartCat3"
        Public Const APP_DATA_SYSTEM_EX As String = "\ExSPS"
        Public Const APP_DATA_USER_SETTING As String = "\UserSetting"
        ''' <summary>
        ''' Equals APP_DATA_COMPANY, APP_DATA_SYSTEM3 and APP_DATA_USER_SETTING joined, which is the
        ''' part GetUserSettingPath adds below local application data when PathUserSetting is empty.
        ''' </summary>
        Public Const USER_SETTING_DIR As String = "\GaldenexSystem\SmartCat3\UserSetting"
        Public Const APP_CSV_WORK_DIR As String = "\CsvWork"
        Public Const APP_CSV_WORK_FILE As String = "Import_CsvWork.csv"
        Public Const BARCODE_IMAGE_WORK_DIR As String = "\BarCodeImage"
        Public Const MASTERPACK_WORK_DIR As String = "\MasterPack"


        Private _myExHandler As ExceptionHandlerEx = Nothing
        Private _pathUserSetting As String = ""
        Private _AwsConnectionClass As AwsConnection
        Private _activationMode As String = ""

        Public Property AwsConnectionClass() As AwsConnection
            Set(ByVal value As AwsConnection)
                _AwsConnectionClass = value
            End Set
            Get
                Return _AwsConnectionClass
            End Get
        End Property

        Public Shadows Property MyExHandler() As ExceptionHandlerEx
            Set(ByVal value As ExceptionHandlerEx)
                _myExHandler = value
                ' The handler is also pushed into the base class, so base-class code and this
                ' shadowing property refer to the same object.
                MyBase.MyExHandler = CType(value, ExceptionHandler)
            End Set
            Get
                Return _myExHandler
            End Get
        End Property

        Public Const APP_CONFIG_FILE As String = "SmartCat.Config.xml"

        ''' <summary>ユーザー設定ファイルのあるフォルダパス</summary>
        Public Property PathUserSetting() As String
            Get
                Return _pathUserSetting
            End Get
            Set(ByVal value As String)
                ' Trailing backslashes are trimmed because the folder constants begin with one.
                ' For example, "D:\Data\" is stored as "D:\Data", giving "D:\Data\UserSetting"
                ' later. Assigning Nothing throws a NullReferenceException.
                _pathUserSetting = value.TrimEnd("\"c)
            End Set
        End Property

        Public Overrides Function GetAppDataRoot() As String

            Dim MyKey As String
            ' With no user-setting path, the root falls back to local application data plus
            ' "\GaldenexSystem\SmartCat3".
            If String.IsNullOrEmpty(Me.PathUserSetting) Then
                MyKey = SharedApplication.GetSpFolderLocalApplicationData() & APP_DATA_COMPANY & APP_DATA_SYSTEM3
            Else
                MyKey = Me.PathUserSetting
            End If
            Return MyKey

        End Function

        Public Overrides Function GetUserSettingPath() As String

            Dim MyKey As String
            MyKey = GetAppDataRoot() & APP_DATA_USER_SETTING
            Return MyKey

        End Function

        Public Overridable Function GetAppConfigFilePath() As String
            Dim appConfigFilePathWk As String
            ' BaseDirectory normally ends with a separator, so the file name is appended directly.
            appConfigFilePathWk = AppDomain.CurrentDomain.BaseDirectory & APP_CONFIG_FILE
            Return appConfigFilePathWk
        End Function

        Public Property ActivationMode() As String
            Get
                Return _activationMode
            End Get
            Set(ByVal value As String)
                _activationMode = value
            End Set
        End Property

    End Class
End Namespace
