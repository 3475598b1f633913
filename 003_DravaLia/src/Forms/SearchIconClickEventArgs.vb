Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' 検索アイコンがクリックされた時のイベント引数
    ''' </summary>
    Public Class SearchIconClickEventArgs
        Inherits EventArgs

        Private _linkControls As List(Of String)

        Public Sub New(linkControls As List(Of String))
            MyBase.New()
            _linkControls = linkControls
        End Sub

        Public ReadOnly Property LinkControls As List(Of String)
            Get
                Return _linkControls
            End Get
        End Property

        ''' <summary>
        ''' True when the icon serves more than one control; then only the focused control searches.
        ''' </summary>
        Public ReadOnly Property isManySearchControl As Boolean
            Get
                Return _linkControls IsNot Nothing AndAlso _linkControls.Count > 1
            End Get
        End Property
    End Class
End Namespace
