' Wraps MessageBox.Show in four families of dialogs: question, information, warning and error.
' Each family has a fixed Japanese caption, icon and button set. Overloads that take a message
' enum look up its text through Utility.SharedMsg, can join extra lines above or below it, and
' then pass the finished string to a string overload of the same family, which is where
' MessageBox.Show is called. The question overloads, and the warning overloads that take a
' Boolean, return the DialogResult of a Yes/No box; the other overloads show an OK-only box. Two
' private helpers work with a custom MsgBoxForm: one loads its button captions for a button set,
' the other maps the clicked button's position back to a result, so both must list buttons in the
' same order.
Imports System.Text

Namespace Forms
    Public Class MessageBoxExBase

#Region "メッセージボックス"

#Region "質問"

        ''' <summary>
        ''' 質問メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="isDefaultButtonNo">デフォルトボタンが「いいえ」の場合True。デフォルトボタンが「はい」の場合False。</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowQues(ByVal msg As Core.EnumType.MsgEnumQuestion, ByVal isDefaultButtonNo As Boolean) As DialogResult
            ' The enum is converted to text first and then handed to the string overload, so the
            ' caption, icon and default-button logic live in one method.
            Return ShowQues(Utility.SharedMsg.GetMsgQuestion(msg), isDefaultButtonNo)
        End Function

        ''' <summary>
        ''' 質問メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="isDefaultButtonNo">デフォルトボタンが「いいえ」の場合True。デフォルトボタンが「はい」の場合False。</param>
        ''' <param name="subMsg">表示するサブメッセージ</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowQues(ByVal msg As Core.EnumType.MsgEnumQuestion, ByVal isDefaultButtonNo As Boolean, ByVal subMsg As String) As DialogResult
            ' The sub-message is placed on a new line after the main text. The CRLF is added even
            ' when subMsg is empty, which leaves a trailing empty line. A Nothing subMsg is
            ' treated as an empty string by the & operator.
            Return ShowQues(Utility.SharedMsg.GetMsgQuestion(msg) & vbCrLf & subMsg, isDefaultButtonNo)
        End Function

        ''' <summary>
        ''' 質問メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="isDefaultButtonNo">デフォルトボタンが「いいえ」の場合True。デフォルトボタンが「はい」の場合False。</param>
        ''' <param name="subMsgTop">表示するサブメッセージ 表示位置：上</param>
        ''' <param name="subMsgBottom">表示するサブメッセージ 表示位置：下</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowQues(ByVal msg As Core.EnumType.MsgEnumQuestion, ByVal isDefaultButtonNo As Boolean, ByVal subMsgTop As String, ByVal subMsgBottom As String) As DialogResult
            Dim st As New StringBuilder
            ' Each extra part is appended only when it is non-empty, so an unused part adds no
            ' blank line. Length is read directly, so subMsgTop and subMsgBottom must be empty
            ' strings, not Nothing. Example: top "Row 3" with an empty bottom gives "Row 3", a
            ' newline, then the question text.
            If subMsgTop.Length > 0 Then
                st.Append(subMsgTop).AppendLine()
            End If
            st.Append(Utility.SharedMsg.GetMsgQuestion(msg))
            If subMsgBottom.Length > 0 Then
                ' The newline goes before the bottom text rather than after the main text, so the
                ' built string never ends with a line break.
                st.AppendLine().Append(subMsgBottom)
            End If
            Return ShowQues(st.ToString, isDefaultButtonNo)
        End Function

        ''' <summary>
        ''' 質問メッセージボックスを表示します。デフォルトボタンは「はい」です。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowQues(ByVal msg As Core.EnumType.MsgEnumQuestion) As DialogResult
            ' False makes Yes the default button, as the summary says. With an enum and a Boolean,
            ' this call resolves to the first enum overload.
            Return ShowQues(msg, False)
        End Function

        ''' <summary>
        ''' 質問メッセージボックスを表示します。デフォルトボタンは「はい」です。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（文字列）</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowQues(ByVal msg As String) As DialogResult
            ' False makes Yes the default; this is the same as calling the two-argument string
            ' overload directly.
            Return ShowQues(msg, False)
        End Function

        ''' <summary>
        ''' 質問メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（文字列）</param>
        ''' <param name="isDefaultButtonNo">デフォルトボタンが「いいえ」の場合True。デフォルトボタンが「はい」の場合False。</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowQues(ByVal msg As String, ByVal isDefaultButtonNo As Boolean) As DialogResult
            ' In a YesNo box Button1 is Yes and Button2 is No. Passing True moves the initial
            ' focus to No, so pressing Enter answers No.
            Dim defaultBtn As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
            If isDefaultButtonNo Then defaultBtn = MessageBoxDefaultButton.Button2

            ' Every question overload ends here, with the fixed confirmation caption and the
            ' question icon. The caller compares the result with DialogResult.Yes or
            ' DialogResult.No.
            Return MessageBox.Show(msg, "確認",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, defaultBtn)
        End Function

#End Region

#Region "情報"

        ''' <summary>
        ''' 情報メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        Public Shared Sub ShowInformation(ByVal msg As Core.EnumType.MsgEnumInformation)
            ' Resolves the information text from the enum and shows it through the string
            ' overload.
            ShowInformation(Utility.SharedMsg.GetMsgInformation(msg))
        End Sub

        ''' <summary>
        ''' 情報メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="subMsg">表示するサブメッセージ</param>
        Public Shared Sub ShowInformation(ByVal msg As Core.EnumType.MsgEnumInformation, ByVal subMsg As String)
            ' Main text, CRLF, then subMsg. The separator is added even when subMsg is empty.
            ShowInformation(Utility.SharedMsg.GetMsgInformation(msg) & vbCrLf & subMsg)
        End Sub

        ''' <summary>
        ''' 情報メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="subMsgTop">表示するサブメッセージ 表示位置：上</param>
        ''' <param name="subMsgBottom">表示するサブメッセージ 表示位置：下</param>
        Public Shared Sub ShowInformation(ByVal msg As Core.EnumType.MsgEnumInformation, ByVal subMsgTop As String, ByVal subMsgBottom As String)
            Dim st As New StringBuilder
            ' Same top/main/bottom layout as the question version: empty parts are skipped, and
            ' Nothing is not accepted for either part because Length is read.
            If subMsgTop.Length > 0 Then
                st.Append(subMsgTop).AppendLine()
            End If
            st.Append(Utility.SharedMsg.GetMsgInformation(msg))
            If subMsgBottom.Length > 0 Then
                st.AppendLine().Append(subMsgBottom)
            End If
            ' The composed text goes through the string overload, so every information box shares
            ' one caption and icon.
            ShowInformation(st.ToString)
        End Sub

        ''' <summary>
        ''' 情報メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（文字列）</param>
        Public Shared Sub ShowInformation(ByVal msg As String)
            ' OK-only information box. Nothing is returned because the only possible answer is OK.
            MessageBox.Show(msg, "情報",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

#End Region

#Region "警告"

        ''' <summary>
        ''' 警告メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        Public Shared Sub ShowWarning(ByVal msg As Core.EnumType.MsgEnumWarning)
            ' Resolves the warning text and shows an OK-only warning; use the Boolean overloads to
            ' get a Yes/No answer.
            ShowWarning(Utility.SharedMsg.GetMsgWarning(msg))
        End Sub

        ''' <summary>
        ''' 警告メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="subMsg">表示するサブメッセージ</param>
        Public Shared Sub ShowWarning(ByVal msg As Core.EnumType.MsgEnumWarning, ByVal subMsg As String)
            ' Main text, CRLF, then subMsg, with the separator kept even when subMsg is empty.
            ShowWarning(Utility.SharedMsg.GetMsgWarning(msg) & vbCrLf & subMsg)
        End Sub

        ''' <summary>
        ''' 警告メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="subMsgTop">表示するサブメッセージ 表示位置：上</param>
        ''' <param name="subMsgBottom">表示するサブメッセージ 表示位置：下</param>
        Public Shared Sub ShowWarning(ByVal msg As Core.EnumType.MsgEnumWarning, ByVal subMsgTop As String, ByVal subMsgBottom As String)
            Dim st As New StringBuilder
            ' Top and bottom parts are optional, but they must be non-Nothing strings. A part with
            ' zero length is skipped together with its line break.
            If subMsgTop.Length > 0 Then
                st.Append(subMsgTop).AppendLine()
            End If
            st.Append(Utility.SharedMsg.GetMsgWarning(msg))
            If subMsgBottom.Length > 0 Then
                st.AppendLine().Append(subMsgBottom)
            End If
            ShowWarning(st.ToString)
        End Sub


        ''' <summary>
        ''' 警告メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（文字列）</param>
        Public Shared Sub ShowWarning(ByVal msg As String)
            ' OK-only warning box with no return value. It shares its caption and icon with the
            ' Yes/No warning overload below.
            MessageBox.Show(msg, "警告",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Sub

        ''' <summary>
        ''' 警告メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="isDefaultButtonNo">デフォルトボタンが「いいえ」の場合True。デフォルトボタンが「はい」の場合False。</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowWarning(ByVal msg As Core.EnumType.MsgEnumWarning, ByVal isDefaultButtonNo As Boolean) As DialogResult
            ' Adding the Boolean argument turns a warning into a Yes/No question that returns a
            ' DialogResult, while keeping the warning icon and caption.
            Return ShowWarning(Utility.SharedMsg.GetMsgWarning(msg), isDefaultButtonNo)
        End Function

        ''' <summary>
        ''' 警告メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="isDefaultButtonNo">デフォルトボタンが「いいえ」の場合True。デフォルトボタンが「はい」の場合False。</param>
        ''' <param name="subMsg">表示するサブメッセージ</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowWarning(ByVal msg As Core.EnumType.MsgEnumWarning, ByVal isDefaultButtonNo As Boolean, ByVal subMsg As String) As DialogResult
            ' The sub-message is joined on a new line before the Yes/No warning is shown.
            Return ShowWarning(Utility.SharedMsg.GetMsgWarning(msg) & vbCrLf & subMsg, isDefaultButtonNo)
        End Function

        ''' <summary>
        ''' 警告メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="isDefaultButtonNo">デフォルトボタンが「いいえ」の場合True。デフォルトボタンが「はい」の場合False。</param>
        ''' <param name="subMsgTop">表示するサブメッセージ 表示位置：上</param>
        ''' <param name="subMsgBottom">表示するサブメッセージ 表示位置：下</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowWarning(ByVal msg As Core.EnumType.MsgEnumWarning, ByVal isDefaultButtonNo As Boolean, ByVal subMsgTop As String, ByVal subMsgBottom As String) As DialogResult
            Dim st As New StringBuilder
            ' Same optional top/bottom composition as the other families. The final call goes to
            ' the string-and-Boolean overload, so the box keeps Yes/No buttons.
            If subMsgTop.Length > 0 Then
                st.Append(subMsgTop).AppendLine()
            End If
            st.Append(Utility.SharedMsg.GetMsgWarning(msg))
            If subMsgBottom.Length > 0 Then
                st.AppendLine().Append(subMsgBottom)
            End If
            Return ShowWarning(st.ToString, isDefaultButtonNo)
        End Function

        ''' <summary>
        ''' 警告メッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（文字列）</param>
        ''' <param name="isDefaultButtonNo">デフォルトボタンが「いいえ」の場合True。デフォルトボタンが「はい」の場合False。</param>
        ''' <returns>選択ボタン</returns>
        Public Shared Function ShowWarning(ByVal msg As String, ByVal isDefaultButtonNo As Boolean) As DialogResult
            ' As with questions, Button2 is No, so True puts the initial focus on No.
            Dim defaultBtn As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
            If isDefaultButtonNo Then defaultBtn = MessageBoxDefaultButton.Button2

            ' The only warning path that returns the user's choice. The result is Yes or No from
            ' the YesNo button set.
            Return MessageBox.Show(msg, "警告",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning, defaultBtn)
        End Function

#End Region

#Region "エラー"

        ''' <summary>
        ''' エラーメッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        Public Shared Sub ShowError(ByVal msg As Core.EnumType.MsgEnumError)
            ' Resolves the error text from the enum and shows it through the string overload.
            ShowError(Utility.SharedMsg.GetMsgError(msg))
        End Sub

        ''' <summary>
        ''' エラーメッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="subMsg">表示するサブメッセージ</param>
        Public Shared Sub ShowError(ByVal msg As Core.EnumType.MsgEnumError, ByVal subMsg As String)
            ' Main text, CRLF, then subMsg; an empty subMsg still adds the line break.
            ShowError(Utility.SharedMsg.GetMsgError(msg) & vbCrLf & subMsg)
        End Sub

        ''' <summary>
        ''' エラーメッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（列挙体）</param>
        ''' <param name="subMsgTop">表示するサブメッセージ 表示位置：上</param>
        ''' <param name="subMsgBottom">表示するサブメッセージ 表示位置：下</param>
        Public Shared Sub ShowError(ByVal msg As Core.EnumType.MsgEnumError, ByVal subMsgTop As String, ByVal subMsgBottom As String)
            Dim st As New StringBuilder
            ' Optional top and bottom lines around the error text. Both must be non-Nothing
            ' strings because Length is read.
            If subMsgTop.Length > 0 Then
                st.Append(subMsgTop).AppendLine()
            End If
            st.Append(Utility.SharedMsg.GetMsgError(msg))
            If subMsgBottom.Length > 0 Then
                st.AppendLine().Append(subMsgBottom)
            End If
            ' All error overloads end at the string overload, so the caption and icon are set in
            ' one place.
            ShowError(st.ToString)
        End Sub

        ''' <summary>
        ''' エラーメッセージボックスを表示します。
        ''' </summary>
        ''' <param name="msg">表示するメッセージ（文字列）</param>
        Public Shared Sub ShowError(ByVal msg As String)
            ' OK-only error box; the caller gets no result.
            MessageBox.Show(msg, "エラー",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

#End Region

#End Region

        ''' <summary>
        ''' Builds the ordered list of button captions for the chosen button set and passes it, with
        ''' the default-button choice, to mForm.InitButtons. A caption's position in the list is the
        ''' position GetClickButton reads back, so the two Select blocks must keep the same order.
        ''' </summary>
        Private Shared Sub SetupButtonList(ByVal mForm As MsgBoxForm, ByVal showButton As Core.EnumType.MsbButtons, ByVal defaultButton As Core.EnumType.MsbDefaultButton)
            Dim btns As New List(Of String)
            ' Each case fills the list and calls InitButtons. A showButton value that matches no
            ' case leaves the form's buttons uninitialised.
            Select Case showButton
                Case EnumType.MsbButtons.OK
                    'OK
                    btns.Add("OK")
                    mForm.InitButtons(btns, defaultButton)
                Case EnumType.MsbButtons.OKCancel
                    'OK Cancel
                    btns.Add("OK")
                    btns.Add("キャンセル")
                    mForm.InitButtons(btns, defaultButton)
                Case EnumType.MsbButtons.AbortRetryIgnore
                    '中止 再試行 無視
                    btns.Add("中止(&A)")
                    btns.Add("再試行(&R)")
                    btns.Add("無視(&I)")
                    mForm.InitButtons(btns, defaultButton)
                Case EnumType.MsbButtons.YesNoCancel
                    'はい いいえ キャンセル
                    btns.Add("はい(&Y)")
                    btns.Add("いいえ(&N)")
                    btns.Add("キャンセル")
                    mForm.InitButtons(btns, defaultButton)
                Case EnumType.MsbButtons.YesNo
                    'はい いいえ 
                    btns.Add("はい(&Y)")
                    btns.Add("いいえ(&N)")
                    mForm.InitButtons(btns, defaultButton)
                Case EnumType.MsbButtons.RetryCancel
                    '再試行 キャンセル
                    btns.Add("再試行(&R)")
                    btns.Add("キャンセル")
                    mForm.InitButtons(btns, defaultButton)
            End Select
        End Sub

        ''' <summary>
        ''' Converts the position of the button the user clicked, as reported by mForm.ClickButton,
        ''' into the result that matches the captions SetupButtonList placed in that position.
        ''' Example: for AbortRetryIgnore, a click on Button2 gives Retry.
        ''' </summary>
        Private Shared Function GetClickButton(ByVal mForm As MsgBoxForm, ByVal showButton As Core.EnumType.MsbButtons) As Core.EnumType.MsbResult
            ' ret is not set before the Select. If no inner case matches the clicked position, the
            ' function returns MsbResult's zero value.
            Dim ret As Core.EnumType.MsbResult
            Select Case showButton
                Case EnumType.MsbButtons.OK
                    'OK
                    ret = EnumType.MsbResult.OK
                Case EnumType.MsbButtons.OKCancel
                    'OK Cancel
                    Select Case mForm.ClickButton
                        Case MsgBoxForm.ClickButtonList.Button1
                            ret = EnumType.MsbResult.OK
                        Case MsgBoxForm.ClickButtonList.Button2
                            ret = EnumType.MsbResult.Cancel
                    End Select
                Case EnumType.MsbButtons.AbortRetryIgnore
                    '中止 再試行 無視
                    Select Case mForm.ClickButton
                        Case MsgBoxForm.ClickButtonList.Button1
                            ret = EnumType.MsbResult.Abort
                        Case MsgBoxForm.ClickButtonList.Button2
                            ret = EnumType.MsbResult.Retry
                        Case MsgBoxForm.ClickButtonList.Button3
                            ret = EnumType.MsbResult.Ignore
                    End Select
                Case EnumType.MsbButtons.YesNoCancel
                    'はい いいえ キャンセル
                    Select Case mForm.ClickButton
                        Case MsgBoxForm.ClickButtonList.Button1
                            ret = EnumType.MsbResult.Yes
                        Case MsgBoxForm.ClickButtonList.Button2
                            ret = EnumType.MsbResult.No
                        Case MsgBoxForm.ClickButtonList.Button3
                            ret = EnumType.MsbResult.Cancel
                    End Select
                Case EnumType.MsbButtons.YesNo
                    'はい いいえ 
                    Select Case mForm.ClickButton
                        Case MsgBoxForm.ClickButtonList.Button1
                            ret = EnumType.MsbResult.Yes
                        Case MsgBoxForm.ClickButtonList.Button2
                            ret = EnumType.MsbResult.No
                    End Select
                Case EnumType.MsbButtons.RetryCancel
                    '再試行 キャンセル
                    Select Case mForm.ClickButton
                        Case MsgBoxForm.ClickButtonList.Button1
                            ret = EnumType.MsbResult.Retry
                        Case MsgBoxForm.ClickButtonList.Button2
                            ret = EnumType.MsbResult.Cancel
                    End Select
                ' Any other button set falls back to a generic mapping from position to Button1
                ' through Button5, which covers forms with up to five buttons.
                Case Else
                    Select Case mForm.ClickButton
                        Case MsgBoxForm.ClickButtonList.Button1
                            ret = EnumType.MsbResult.Button1
                        Case MsgBoxForm.ClickButtonList.Button2
                            ret = EnumType.MsbResult.Button2
                        Case MsgBoxForm.ClickButtonList.Button3
                            ret = EnumType.MsbResult.Button3
                        Case MsgBoxForm.ClickButtonList.Button4
                            ret = EnumType.MsbResult.Button4
                        Case MsgBoxForm.ClickButtonList.Button5
                            ret = EnumType.MsbResult.Button5
                    End Select
            End Select

            ' Returns the mapped result, or the default value when the click position was not
            ' covered by the matching branch.
            Return ret
        End Function

    End Class
End Namespace
