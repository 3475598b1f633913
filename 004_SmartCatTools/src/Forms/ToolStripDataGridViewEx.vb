' Declares an empty subclass that inherits all ToolStripDataGridViewExBase behavior unchanged.
Imports DravaLia

Namespace Forms
    Public Class ToolStripDataGridViewEx
        Inherits ToolStripDataGridViewExBase

    End Class
End Namespace
