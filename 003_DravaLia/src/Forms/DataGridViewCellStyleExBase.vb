Namespace Forms
    ''' <summary>DataGridViewExBaseの既定セルスタイル(デザイナでContentとして保存)。</summary>
    Public Class DataGridViewCellStyleExBase
        Inherits DataGridViewCellStyle
    End Class
End Namespace
