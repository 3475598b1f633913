' Carries the outcome of a read. It holds an error kind that starts as None, an error message that
' starts empty and can be set only from the same assembly or from derived classes, and a list of
' parsed entities of the given type.
Namespace Entity
''' <summary>
''' クイック領域（発行対象の送り状情報）の読込結果返却用クラス
''' </summary>
''' <typeparam name="etype">Readメソッドの戻り値Listの型</typeparam>
''' <remarks>エラーメッセージは必要に応じては拡張して使う</remarks>
Public Class YPackReadResultEntity(Of etype)

    ''' <summary>
    ''' エラーの種類
    ''' </summary>
    Public Property ErrorType() As EnumType.YPackReadErrorList
        Get
            Return _errorType
        End Get
        Set(ByVal value As EnumType.YPackReadErrorList)
            _errorType = value
        End Set
    End Property
    Private _errorType As EnumType.YPackReadErrorList = EnumType.YPackReadErrorList.None

    ''' <summary>
    ''' エラーメッセージ（通常のエラー）
    ''' </summary>
    ''' <remarks>デフォルトは空文字を入れておく</remarks>
    Public Property ErrorMessage() As String
        Get
            Return _errorMessage
        End Get
        Protected Friend Set(ByVal value As String)
            _errorMessage = value
        End Set
    End Property
    Private _errorMessage As String = ""

    ''' <summary>
    ''' ParseEntity
    ''' </summary>
    Public ReadOnly Property ReadEntitys() As List(Of etype)
        Get
            Return _readEntitys
        End Get
    End Property
    ''' <summary>
    ''' The list exists from construction and the property has no setter, so callers fill it through
    ''' ReadEntitys.Add rather than replacing it.
    ''' </summary>
    Private _readEntitys As New List(Of etype)

End Class
End Namespace
