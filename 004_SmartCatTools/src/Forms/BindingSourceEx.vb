' Binding source whose three constructors pass their arguments to the base class and add no
' behaviour of their own.
Namespace Forms
Public Class BindingSourceEx
    Inherits DravaLia.Forms.BindingSourceExBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal dataSource As Object, ByVal dataMember As String)
        MyBase.New(dataSource, dataMember)
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyBase.New(container)
    End Sub
End Class
End Namespace
