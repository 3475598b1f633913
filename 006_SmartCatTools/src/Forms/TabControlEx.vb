' Empty subclass of TabControl; it adds no members or behavior.
Namespace Forms
    Public Class TabControlEx
        Inherits System.Windows.Forms.TabControl


    End Class
End Namespace
