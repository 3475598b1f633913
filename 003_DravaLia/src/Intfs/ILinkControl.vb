Imports DravaLia.Forms

Namespace Intfs
    ''' <summary>
    ''' Enabled／Visible の変更を他のコントロールへ連動させるコントロール
    ''' </summary>
    Public Interface ILinkControl
        Event EnabledAnyChanged(sender As Object, e As EventArgs)
        Event VisibleAnyChanged(sender As Object, e As EventArgs)

        ReadOnly Property LinkControl As List(Of LinkControlSetteing)

        Sub OnEnabledAnyChanged(e As EventArgs)
        Sub OnVisibleAnyChanged(e As EventArgs)
    End Interface
End Namespace
