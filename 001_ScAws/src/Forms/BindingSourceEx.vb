' A binding source whose constructors only forward to the base class, so each supported way of
' creating it behaves exactly as the base does.
Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' バインドソース
    ''' </summary>
    ''' <remarks></remarks>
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
