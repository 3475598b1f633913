Namespace Exceptions
    ''' <summary>
    ''' フレームワークの基本例外
    ''' </summary>
    Public Class BaseException
        Inherits Exception

        Private _isSystemError As Boolean = True

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub

        ''' <param name="isSystemError">システムエラー（プログラムや環境の異常）の場合 True、業務上のエラーの場合 False</param>
        Public Sub New(message As String, isSystemError As Boolean)
            MyBase.New(message)
            _isSystemError = isSystemError
        End Sub

        ''' <summary>発生した例外を包みます。Message は元の例外のメッセージです。</summary>
        Public Sub New(ex As Exception)
            MyBase.New(ex.Message, ex)
        End Sub

        Public Sub New(ex As Exception, isSystemError As Boolean)
            MyBase.New(ex.Message, ex)
            _isSystemError = isSystemError
        End Sub

        ''' <summary>システムエラーの場合 True</summary>
        Public ReadOnly Property IsSystemError As Boolean
            Get
                Return _isSystemError
            End Get
        End Property

    End Class
End Namespace
