Namespace Forms
    ''' <summary>
    ''' 半自動検索イベントの引数（Result に検索結果を設定します）
    ''' </summary>
    Public Class SemiAutoSearchEventArgs
        Inherits EventArgs

        Private _paramEntity As Object
        Private _result As IList

        Public Sub New(paramEntity As Object)
            MyBase.New()
            _paramEntity = paramEntity
        End Sub

        Public ReadOnly Property ParamEntity As Object
            Get
                Return _paramEntity
            End Get
        End Property
        Public Property Result As IList
            Get
                Return _result
            End Get
            Set(value As IList)
                _result = value
            End Set
        End Property
    End Class
End Namespace
