' Empty subclass of ToolStripDataGridViewExBase; all its behavior comes from the base class.
Namespace Forms
    Public Class ToolStripDataGridViewEx
        Inherits DravaLia.ToolStripDataGridViewExBase

    End Class
End Namespace
