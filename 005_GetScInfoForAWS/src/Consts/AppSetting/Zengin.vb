' Collects fixed names for an external receiving program: its executable, the error, status and
' settings file names, and a registry key and value that hold its install path.
Namespace Consts.AppSetting
Public Class Zengin
    'ZグリンExe関連定数定義
    '-------------------------------------------------------------------------------
    '　処理名　　：　Zグリン受信処理定数定義
    '　戻り値　　：　なし
    '-------------------------------------------------------------------------------
    Public Const SYORI_KBN_SYOTEI As String = "0"

    Public Const EXE_NAME As String = "ZTPAGTSH.EXE"            'Exe名
    Public Const ERR_FILE_NAME As String = "Errinfo.TXT"        'エラーファイルファイル名
    Public Const STAT_FILE_NAME As String = "ZTPAGTRC.TXT"      'ステータスファイル名
    Public Const SETTING_FILE_NAME As String = "Zengin.xml"     '設定ファイル名

    'レジストリ関連
    Public Const REG_KEY_NAME As String = "SOFTWARE\CJS\ZGTCP"        'キー名
    ''' <summary>
    ''' REG_KEY_NAME carries no hive prefix, so the reader must choose the root key.
    ''' </summary>
    Public Const REG_VAL_NAME As String = "SystemInstallPath"         'Zグリン通信アプリパス
End Class
End Namespace
