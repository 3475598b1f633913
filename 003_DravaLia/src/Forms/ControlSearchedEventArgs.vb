Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' コントロールの検索後イベントの引数
    ''' </summary>
    Public Class ControlSearchedEventArgs
        Inherits EventArgs

        Private _searchParams As EasySearchWindowParams

        Public Sub New(p As EasySearchWindowParams)
            MyBase.New()
            _searchParams = p
        End Sub

        Public ReadOnly Property SearchParams As EasySearchWindowParams
            Get
                Return _searchParams
            End Get
        End Property
    End Class
End Namespace
