Namespace Forms
    ''' <summary>
    ''' Enabled／Visible を連動させるコントロールの設定
    ''' </summary>
    Public Class LinkControlSetteing

        ''' <summary>連動先のコントロール</summary>
        Public Property LinkControl As Control

    End Class
End Namespace
