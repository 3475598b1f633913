' Adds two behaviors to the base text box. On every text change, when the Shift-JIS limit is on,
' it strips or normalizes line breaks, cuts the text to MaxLength bytes and warns the user. On
' losing focus it copies its text into a linked target box if that box is empty. Both hooks do
' their own work before passing the event to the base class.
Imports DravaLia.Utility
Imports DravaLia.Forms

Namespace Forms
    Public Class TextBoxEx : Inherits TextBoxExBase

        ''' <summary>From入力時にToフィールドに反映させるテキストボックスコントロール</summary>
        Private _ControlFromToTarget As TextBoxEx

        ''' <summary>
        ''' The check runs before the base handler, so TextChanged subscribers see the corrected
        ''' text. Assigning Me.Text inside the check raises this method again, and that nested pass
        ''' runs the same checks on the corrected value.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
            If MaxLengthTextChanged() Then
                MessageBoxExBase.ShowWarning("入力情報が最大桁数を超えているため切り捨てられました。ご確認ください。")
            End If
            MyBase.OnTextChanged(e)
        End Sub
        Private Function MaxLengthTextChanged() As Boolean
            'Shift-JISバイト数に基づいた最大桁数入力チェック
            If Me.IsMaxLengthSJis = False Then Return False
            ' Line breaks are handled only when IsMaxLengthSJis is on, because the line above
            ' returns first otherwise.
            If Not String.IsNullOrEmpty(Me.Text) AndAlso (InStr(Me.Text, vbCr) > 0 Or InStr(Me.Text, vbLf) > 0) Then
                'CR・LFが含まれる場合の処理
                If Me.Multiline = False Then
                    '１行テキストボックスだった場合は全てのCR・LFを削除する
                    Me.Text = Me.Text.Replace(vbCr, "").Replace(vbLf, "")
                Else
                    '複数行テキストボックスだった場合はCR・LFを正規化する
                    Dim rtsText As String = Me.Text.Replace(vbCrLf, "<BR>")
                    ' Mixed breaks all end up as CRLF. Existing CRLF pairs are hidden as <BR>
                    ' first so their CR and LF are not doubled. Example: "a", CR, "b", LF, "c"
                    ' becomes "a<BR>b", LF, "c", then "a<BR>b<BR>c", and finally each <BR> turns
                    ' back into CRLF.
                    If InStr(rtsText, vbCr) > 0 Or InStr(rtsText, vbLf) > 0 Then
                        If InStr(rtsText, vbCr) > 0 Then
                            rtsText = rtsText.Replace(vbCr, vbCrLf)
                            rtsText = rtsText.Replace(vbCrLf, "<BR>")
                        End If
                        If InStr(rtsText, vbLf) > 0 Then
                            rtsText = rtsText.Replace(vbLf, vbCrLf)
                            rtsText = rtsText.Replace(vbCrLf, "<BR>")
                        End If
                        Me.Text = rtsText.Replace("<BR>", vbCrLf)
                    End If
                End If
            End If

            If Me.IsAutoFormat <> AutoFormatList.None Then Return False
            If SharedString.GetByteCount(Me.Text) > Me.MaxLength Then
                Dim selStartBuf As Integer = Me.SelectionStart
                Me.Text = SharedString.ByteSubString(Me.Text, Me.MaxLength)
                ' The caret position from before the cut is kept when it lies between 0 and
                ' MaxLength, otherwise it goes to MaxLength. Example: with MaxLength 10 and caret
                ' 12, the caret lands at 10.
                If (0 <= selStartBuf And selStartBuf <= Me.MaxLength) Then
                    Me.SelectionStart = selStartBuf
                Else
                    Me.SelectionStart = Me.MaxLength
                End If
                Return True
            End If
            Return False
        End Function

        <System.ComponentModel.Browsable(True)> _
        <System.ComponentModel.DefaultValue(CType(Nothing, Object))> _
        <System.ComponentModel.Description("From入力時にToが空欄ならばFromの入力内容をセットします。")> _
        <System.ComponentModel.Category("Extend - 初期化")> _
        Public Property ControlFromToTarget() As TextBoxEx
            Get
                Return _ControlFromToTarget
            End Get
            Set(ByVal value As TextBoxEx)
                _ControlFromToTarget = value
            End Set
        End Property
        Protected Overrides Sub OnLostFocus(e As System.EventArgs)
            ' Copies only into an empty target, so text already typed there is never overwritten.
            If ControlFromToTarget IsNot Nothing AndAlso ControlFromToTarget.Text = "" Then
                ControlFromToTarget.Text = Me.Text
            End If
            MyBase.OnLostFocus(e)
        End Sub
    End Class
End Namespace
