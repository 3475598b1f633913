' A text box that trims text by byte count and warns the user when it does. It can also copy its
' text into a paired "To" box when focus leaves. Trimming happens inside OnTextChanged before the
' base event is raised.
Option Compare Text
Option Strict On
Option Explicit On

Namespace Forms
    Public Class TextBoxEx
        Inherits DravaLia.Forms.TextBoxExBase

        ''' <summary>
        ''' Setting Text during trimming re-enters this method. On that inner pass the text fits, so
        ''' no warning is shown and the base event is raised for the trimmed text before the outer
        ''' pass continues.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
            If Me.MaxLengthTextChanged() Then
                DravaLia.Forms.MessageBoxExBase.ShowWarning("入力情報が最大桁数を超えているため切り捨てられました。ご確認ください。")
            End If
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>
        ''' Trimming applies only when IsMaxLengthSJis is True and no auto format is set.
        ''' </summary>
        Private Function MaxLengthTextChanged() As Boolean
            If MyBase.IsMaxLengthSJis = False Then Return False

            ' Example: with MaxLength 4 and GetByteCount returning 6, ByteSubString cuts the text
            ' down to 4 bytes.
            If MyBase.IsAutoFormat = AutoFormatList.None AndAlso DravaLia.Utility.SharedString.GetByteCount(MyBase.Text) > MyBase.MaxLength Then
                Dim sl As Integer = MyBase.SelectionStart

                MyBase.Text = DravaLia.Utility.SharedString.ByteSubString(MyBase.Text, MyBase.MaxLength)
                ' The caret returns to its old position when that position is within 0 to
                ' MaxLength; otherwise it is placed at MaxLength.
                If 0 <= sl And sl <= MyBase.MaxLength Then
                    MyBase.SelectionStart = sl
                Else
                    MyBase.SelectionStart = MyBase.MaxLength
                End If
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The paired "To" box. Nothing means no copying takes place.
        ''' </summary>
        Private _ControlFromToTarget As TextBoxEx
        ''' <summary>
        ''' このTextBoxと連動して入力するFrom ~ Toのうち、Toを担当するテキストボックスをセットする
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue(CType(Nothing, Object)), _
        System.ComponentModel.Description("From入力時にToが空欄ならばFromの入力内容をセットします。"), _
        System.ComponentModel.Category("Extend - 初期化")> _
        Public Property ControlFromToTarget() As TextBoxEx
            Get
                Return _ControlFromToTarget
            End Get
            Set(value As TextBoxEx)
                _ControlFromToTarget = value
            End Set
        End Property

        ''' <summary>
        ''' From Toの連動入力処理をセット
        ''' </summary>
        ''' <param name="e"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            ' Example: leaving a From box holding "100" sets an empty To box to "100". A To box
            ' already holding "200" keeps its value.
            If ControlFromToTarget IsNot Nothing Then
                If ControlFromToTarget.Text = "" Then
                    ControlFromToTarget.Text = Me.Text
                End If
            End If
            MyBase.OnLostFocus(e)
        End Sub
    End Class
End Namespace
