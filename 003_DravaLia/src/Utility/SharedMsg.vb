Imports DravaLia.EnumType
Imports DravaLia.Consts

Namespace Utility

    ''' <summary>
    ''' メッセージ関係の共有マスターユーティリティ
    ''' </summary>
    Public Class SharedMsg

#Region "  パブリックメソッド"

        ''' <summary>
        ''' 指定のメッセージキーに該当するメッセージを取得します。
        ''' </summary>
        ''' <param name="list">対象メッセージリスト</param>
        ''' <returns>メッセージ文字列が返却されます</returns>
        Public Shared Function GetMsgQuestion(list As MsgEnumQuestion) As String

            ' ///////////////////////////////////////////////////////////////////
            '  戻り値設定
            ' ///////////////////////////////////////////////////////////////////
            ' 　キー文字列取得
            Dim key As String = [Enum].GetName(GetType(MsgEnumQuestion), list)
            ' 　メッセージ文字列取得
            Return CType(
                         New MsgConsQuestion().GetType().GetField(key).GetValue(Nothing),
                         String)

        End Function

        ''' <summary>
        ''' 指定のメッセージキーに該当するメッセージを取得します。
        ''' </summary>
        ''' <param name="list">対象メッセージリスト</param>
        ''' <returns>メッセージ文字列が返却されます</returns>
        Public Shared Function GetMsgInformation(list As MsgEnumInformation) As String

            ' ///////////////////////////////////////////////////////////////////
            '  戻り値設定
            ' ///////////////////////////////////////////////////////////////////
            ' 　キー文字列取得
            Dim key As String = [Enum].GetName(GetType(MsgEnumInformation), list)
            ' 　メッセージ文字列取得
            Return CType(
                         New MsgConsInformation().GetType().GetField(key).GetValue(Nothing),
                         String)

        End Function

        ''' <summary>
        ''' 指定のメッセージキーに該当するメッセージを取得します。
        ''' </summary>
        ''' <param name="list">対象メッセージリスト</param>
        ''' <returns>メッセージ文字列が返却されます</returns>
        Public Shared Function GetMsgWarning(list As MsgEnumWarning) As String

            ' ///////////////////////////////////////////////////////////////////
            '  戻り値設定
            ' ///////////////////////////////////////////////////////////////////
            ' 　キー文字列取得
            Dim key As String = [Enum].GetName(GetType(MsgEnumWarning), list)
            ' 　メッセージ文字列取得
            Return CType(
                         New MsgConsWarning().GetType().GetField(key).GetValue(Nothing),
                         String)

        End Function

        ''' <summary>
        ''' 指定のメッセージキーに該当するメッセージを取得します。
        ''' </summary>
        ''' <param name="list">対象メッセージリスト</param>
        ''' <returns>メッセージ文字列が返却されます</returns>
        Public Shared Function GetMsgError(list As MsgEnumError) As String

            ' ///////////////////////////////////////////////////////////////////
            '  戻り値設定
            ' ///////////////////////////////////////////////////////////////////
            ' 　キー文字列取得
            Dim key As String = [Enum].GetName(GetType(MsgEnumError), list)
            ' 　メッセージ文字列取得
            Return CType(
                         New MsgConsError().GetType().GetField(key).GetValue(Nothing),
                         String)

        End Function

#End Region

    End Class

End Namespace
