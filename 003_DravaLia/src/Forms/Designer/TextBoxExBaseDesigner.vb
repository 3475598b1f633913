Namespace Forms.Designer
    ''' <summary>TextBoxExBaseのデザイナ(デザイン時のみ使用)。</summary>
    Public Class TextBoxExBaseDesigner
        Inherits System.Windows.Forms.Design.ControlDesigner
    End Class
End Namespace
