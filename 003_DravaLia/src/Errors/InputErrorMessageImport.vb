Namespace Errors

    ''' <summary>
    ''' Import時のエラーメッセージを保持します。[ $param1$ ]～[ $param4$ ]は呼出し側で置き換えられます。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class InputErrorMessageImport

        Public Property ErrMsgEmptyLine As String = "空白行です。"
        Public Property ErrMsgFieldUnParse As String = "項目に分割できません。"
        ''' <summary>$param1$：定義された項目数</summary>
        Public Property ErrMsgFieldCountUnder As String = "項目数が不足しています。$param1$項目で入力してください。"
        Public Property ErrMsgNoImportData As String = "取込むデータがありません。"
        Public Property ErrMsgMustInput As String = "必須入力です。"
        ''' <summary>$param1$：文字数（「以下」が付く場合があります）</summary>
        Public Property ErrMsgLengthRangeS As String = "$param1$文字で入力してください。"
        ''' <summary>$param1$：最小文字数、$param2$：最大文字数</summary>
        Public Property ErrMsgLengthRangeW As String = "$param1$から$param2$文字で入力してください。"
        Public Property ErrMsgNumberOnly As String = "数字で入力してください。"
        ''' <summary>$param1$：整数部の桁数、$param2$：小数部の桁数、$param3$：符号の入力可否</summary>
        Public Property ErrMsgNumericOnly As String = "整数$param1$桁、小数$param2$桁以内の数値で入力してください。(符号$param3$)"
        Public Property ErrMsgNarrowCharOnly As String = "半角文字で入力してください。"
        Public Property ErrMsgWideCharOnly As String = "全角文字で入力してください。"
        Public Property ErrMsgLowerNarrowCharOnly As String = "半角小文字で入力してください。"
        Public Property ErrMsgUpperNarrowCharOnly As String = "半角大文字で入力してください。"
        Public Property ErrMsgNoDateYYYYMMDD As String = "日付(yyyy/MM/dd)で入力してください。"
        Public Property ErrMsgNoDateYYYYMM As String = "年月(yyyy/MM)で入力してください。"
        Public Property ErrMsgTelHaihun As String = "電話番号(ハイフン区切り)で入力してください。"
        Public Property ErrMsgZipHaihun As String = "郵便番号(999-9999)で入力してください。"
        Public Property ErrMsgNoUnFormatDateYYYYMMDD As String = "日付(yyyyMMdd)で入力してください。"
        Public Property ErrMsgNoUnFormatDateYYYYMM As String = "年月(yyyyMM)で入力してください。"
        ''' <summary>$param1$：下限値、$param2$：「以上」等、$param3$：上限値、$param4$：「以下」等</summary>
        Public Property ErrMsgRangeW As String = "$param1$$param2$$param3$$param4$の値を入力してください。"
        ''' <summary>$param1$：下限値または上限値、$param2$：「以上」等</summary>
        Public Property ErrMsgRangeS As String = "$param1$$param2$の値を入力してください。"

    End Class

End Namespace
