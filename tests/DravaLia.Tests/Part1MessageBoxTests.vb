Imports System.Windows.Forms
Imports DravaLia.Consts
Imports DravaLia.EnumType
Imports DravaLia.Forms
Imports DravaLia.Utility
Imports Xunit

Public Class Part1MessageBoxTests

    <Fact>
    Public Sub MessageFromCodeOrStringShowsTheTextAndReturnsTheAnswer()
        Using closer As New ModalCloser("Yes")
            Assert.Equal(DialogResult.Yes, MessageBoxExBase.ShowQues(MsgEnumQuestion.Starting))
            Assert.Equal(MsgConsQuestion.Excute, closer.Texts.Last())
        End Using
        Using closer As New ModalCloser("No")
            Assert.Equal(DialogResult.No, MessageBoxExBase.ShowQues(MsgEnumQuestion.MSGW071Q, True, "C:\a.txt"))
            Assert.Equal(MsgConsQuestion.FileWrite & vbCrLf & "C:\a.txt", closer.Texts.Last())
            Assert.Equal(DialogResult.No, MessageBoxExBase.ShowQues("続けますか？"))
            Assert.Equal("続けますか？", closer.Texts.Last())
        End Using
        Using closer As New ModalCloser("OK")
            MessageBoxExBase.ShowInformation(MsgEnumInformation.Success, "上", "下")
            Assert.Equal(String.Join(Environment.NewLine, "上", MsgConsInformation.ExcuteComp, "下"), closer.Texts.Last())
        End Using
    End Sub

    <Fact>
    Public Sub EveryMessageCodeHasItsText()
        For Each q As MsgEnumQuestion In [Enum].GetValues(GetType(MsgEnumQuestion))
            Assert.False(String.IsNullOrEmpty(SharedMsg.GetMsgQuestion(q)), q.ToString)
        Next
        For Each i As MsgEnumInformation In [Enum].GetValues(GetType(MsgEnumInformation))
            Assert.False(String.IsNullOrEmpty(SharedMsg.GetMsgInformation(i)), i.ToString)
        Next
        For Each w As MsgEnumWarning In [Enum].GetValues(GetType(MsgEnumWarning))
            Assert.False(String.IsNullOrEmpty(SharedMsg.GetMsgWarning(w)), w.ToString)
        Next
        For Each e As MsgEnumError In [Enum].GetValues(GetType(MsgEnumError))
            Assert.False(String.IsNullOrEmpty(SharedMsg.GetMsgError(e)), e.ToString)
        Next
    End Sub

End Class
