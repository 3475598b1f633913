' Tab control type deriving directly from the Windows Forms TabControl with no additions.
Namespace Forms
Public Class TabControlEx
    Inherits System.Windows.Forms.TabControl
End Class
End Namespace
