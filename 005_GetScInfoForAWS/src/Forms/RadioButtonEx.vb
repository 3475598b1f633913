' Subclass of RadioButtonExBase with an empty constructor and no added behavior.
Imports DravaLia.Forms

Namespace Forms

    Public Class RadioButtonEx
        Inherits RadioButtonExBase

        Public Sub New()

        End Sub

    End Class

End Namespace
