' Grid tool strip type inheriting DravaLia.ToolStripDataGridViewExBase with no additions.
Imports DravaLia.Forms

Namespace Forms
Public Class ToolStripDataGridViewEx
    Inherits DravaLia.ToolStripDataGridViewExBase
End Class
End Namespace
