' A grid that paints read-only cells with a light grey background.
Option Strict On
Option Explicit On

Namespace Forms
    Public Class DataGridViewEx
        Inherits DravaLia.Forms.DataGridViewExBase

#Region "コンストラクタ"
        ''' <summary>
        ''' コンストラクタ.読み取り専用セルのスタイルを設定します.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            MyDefaultCellStyleReadOnly.BackColor = Color.Gainsboro
        End Sub
#End Region
    End Class
End Namespace
