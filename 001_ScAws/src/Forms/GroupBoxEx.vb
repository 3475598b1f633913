' A group box that adds nothing to its base class beyond an empty public constructor.
Option Strict On
Option Explicit On

Namespace Forms
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.GroupBox))> _
    Public Class GroupBoxEx
        Inherits DravaLia.Forms.GroupBoxExBase

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
        End Sub
#End Region
    End Class
End Namespace
