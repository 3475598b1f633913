Imports System.Text

Namespace QR
''' <summary>
''' QRコード
''' </summary>
''' <remarks></remarks>
Public Class EntityQRCode

    ''' <summary>
    ''' ユーザーメッセージ用領域
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property UserMessage As String

    ''' <summary>
    ''' OMR ID管理タグ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property OMRID As String

    ''' <summary>
    ''' 終了コード
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property EndCode As String


    ''' <summary>
    ''' タグ番号
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property TagNumber1 As String

    ''' <summary>
    ''' データ長
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property DataLength As String

    ''' <summary>
    ''' データ領域
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property DataArea As EntityQRCodeData

    ''' <summary>
    ''' 終端タグ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property EndTag As String

    ''' <summary>
    ''' インスタンスの文字列表現を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ToString() As String

        Dim sb As New StringBuilder

        'ユーザーメッセージ用領域
        sb.Append(UserMessage)

        ' OMR ID管理タグ
        sb.Append(OMRID)

        '終了コード
        sb.Append(EndCode)

        'タグ番号
        sb.Append(TagNumber1)

        'データ長
        sb.Append(DataLength)

        'データ領域
        sb.Append(DataArea.ToString())

        '終端タグ
        sb.Append(EndTag)


        Return sb.ToString()


    End Function

    ''' <summary>
    ''' 復号化文字列取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToDescryptString() As String

        Dim sb As New StringBuilder

        'ユーザーメッセージ用領域
        sb.Append(UserMessage)

        ' OMR ID管理タグ
        sb.Append(OMRID)

        '終了コード
        sb.Append(EndCode)

        'タグ番号
        sb.Append(TagNumber1)

        'データ長
        sb.Append(DataLength)

        'データ領域
        sb.Append(DataArea.ToDescryptString())

        '終端タグ
        sb.Append(EndTag)


        Return sb.ToString()

    End Function

End Class
End Namespace
