Namespace Forms
    ''' <summary>
    ''' 日付(yyyy/MM/dd)入力用コントロール。Valueは入力が揃っている場合だけ日付文字列を返します。
    ''' </summary>
    <ToolboxBitmap(GetType(MaskedTextBox))>
    Public Class DateControlExBase
        Inherits MaskedTextBox

        Public Sub New()
            Me.Mask = "0000/00/00"
        End Sub

        <System.ComponentModel.Browsable(False)>
        Public Property Value As String
            Get
                If Not Me.MaskCompleted Then Return ""
                Return Me.Text
            End Get
            Set(value As String)
                Me.Text = If(value, "")
            End Set
        End Property
    End Class
End Namespace
