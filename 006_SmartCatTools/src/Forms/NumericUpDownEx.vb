' Numeric spinner whose behaviour comes entirely from NumericUpDownExBase, adding no members.
Namespace Forms
    Public Class NumericUpDownEx
        Inherits DravaLia.Forms.NumericUpDownExBase

    End Class
End Namespace
