' Text box that adds two behaviors to TextBoxExBase: a length limit counted in bytes, and a
' From/To copy. When IsMaxLengthSJis is on and no auto-format applies, OnTextChanged cuts text
' longer than MaxLength bytes, restores the caret and warns the user. OnLostFocus copies this
' box's text into a linked target box, but only when that box is empty. Option Compare Text makes
' that empty check a text comparison.
Option Compare Text

Imports System.ComponentModel
Imports DravaLia.Forms
Imports DravaLia.Utility

Namespace Forms
    Public Class TextBoxEx
        Inherits TextBoxExBase

        Private _ControlFromToTarget As TextBoxEx

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Truncation runs before the base call, so TextChanged handlers see the shortened text.
        ''' Setting Text inside the check calls this method again; that nested pass finds the text
        ''' within the limit and shows no warning.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            If MaxLengthTextChanged() Then
                '入力文字数が最大入力桁数を超えている場合
                DravaLia.Forms.MessageBoxExBase.ShowWarning("入力情報が最大桁数を超えているため切り捨てられました。ご確認ください。")
            End If
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>
        ''' 最大入力桁数チェック
        ''' </summary>
        ''' <returns>True:超えている、False:超えていない</returns>
        Private Function MaxLengthTextChanged() As Boolean
            If Not IsMaxLengthSJis Then
                Return False
            End If

            ' Example: with MaxLength 10, a text of 12 bytes is cut by ByteSubString to its first
            ' 10 bytes.
            If IsAutoFormat = AutoFormatList.None AndAlso SharedString.GetByteCount(Text) > MaxLength Then
                Dim iSelSt As Integer = SelectionStart
                Text = SharedString.ByteSubString(Text, MaxLength)
                ' A caret at 4 goes back to 4; a caret beyond MaxLength is moved to MaxLength.
                If iSelSt >= 0 And iSelSt <= MaxLength Then
                    SelectionStart = iSelSt
                Else
                    SelectionStart = MaxLength
                End If
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' From入力状態の場合にフォーカスを失う時ににToに値をコピーする
        ''' </summary>
        <Browsable(True)> _
<DefaultValue(CType(Nothing, Object))> _
<Description("From入力時にToが空欄ならばFromの入力内容をセットします。")> _
<Category("Extend - 初期化")> _
        Public Property ControlFromToTarget() As TextBoxEx
            Get
                Return _ControlFromToTarget
            End Get
            Set(ByVal value As TextBoxEx)
                _ControlFromToTarget = value
            End Set
        End Property


        Protected Overrides Sub OnLostFocus(e As EventArgs)
            If ControlFromToTarget IsNot Nothing AndAlso ControlFromToTarget.Text = "" Then
                ControlFromToTarget.Text = Text
            End If
            MyBase.OnLostFocus(e)
        End Sub
    End Class
End Namespace
