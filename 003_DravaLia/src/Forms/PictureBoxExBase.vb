Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' PictureBoxを拡張するためのクラスです。
    ''' </summary>
    ''' <remarks></remarks>
    <ToolboxBitmap(GetType(PictureBox))> _
    Public Class PictureBoxExBase
        Inherits PictureBox

    End Class
End Namespace
