Namespace Consts.Status
''' <summary>
''' Plain text values, not codes: label paper type names and the thermal print application keys
''' Okabe and SATO.
''' </summary>
Public Class PrintSettingInfo

    '***** 送り状ラベルレイアウト*****

    ''' <summary> 発払い </summary>
    Public Const YosiNameHatu As String = "発払い"
    ''' <summary> コレクト </summary>
    Public Const YosiNameCollect As String = "コレクト"


    ''' <summary> 連続ロール </summary>
    Public Const KyusiNameRenzokuRoll As String = "連続ロール"
    ''' <summary> 標準 </summary>
    Public Const KyusiNameNormal As String = "標準"


    '***** サーマルプリンタ内部処理で使用するアプリケーションを表す定数 *****
    ''' <summary> Okabe </summary>
    Public Const UseThermalPrintOkabe As String = "Okabe"

    ''' <summary> SATO </summary>
    Public Const UseThermalPrintSato As String = "SATO"
End Class
End Namespace
