' Thin subclass of BindingSourceExBase. Its three constructors only pass their arguments to the
' matching base constructors, and it takes BindingSource's toolbox icon.
Imports System.ComponentModel

Namespace Forms
    <Drawing.ToolboxBitmap(GetType(BindingSource))>
    Public Class BindingSourceEx
        Inherits DravaLia.Forms.BindingSourceExBase

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(dataSource As Object, dataMember As String)
            MyBase.New(dataSource, dataMember)
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub

    End Class
End Namespace
