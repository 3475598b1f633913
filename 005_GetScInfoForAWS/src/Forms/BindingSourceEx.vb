' Passes each of its three constructors straight to BindingSourceExBase, adding no behavior of its
' own.
Imports DravaLia.Forms

Namespace Forms
Public Class BindingSourceEx
    Inherits BindingSourceExBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(dataSource As Object, dataMember As String)
        MyBase.New(dataSource, dataMember)
    End Sub

    Public Sub New(container As System.ComponentModel.IContainer)
        MyBase.New(container)
    End Sub

End Class
End Namespace
