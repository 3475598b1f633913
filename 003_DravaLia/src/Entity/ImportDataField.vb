Namespace Entity

    ''' <summary>
    ''' Importデータの一項目（列）の定義を表します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ImportDataField

        ''' <summary>入力値タイプのチェック種別</summary>
        Public Enum ErrorCheckTypeList
            AnyChar = 0
            Number
            Numeric
            NarrowChar
            WideChar
            LowerNarrowChar
            UpperNarrowChar
            DateYYYYMMDD
            DateYYYYMM
            TelHaihun
            ZipHaihun
            UnFormatDateYYYYMMDD
            UnFormatDateYYYYMM
        End Enum

        ''' <summary>範囲チェックの種別（以上～以下、以上～未満、より上～以下、より上～未満）</summary>
        Public Enum RangeCheckTypeList
            OverToUnder = 0
            OverToDown
            UpToUnder
            UpToDown
        End Enum

        ''' <summary>列Index（0からの通番、Reader生成時に設定されます）</summary>
        Public Property ColIndex As Integer = 0

        ''' <summary>値を設定するEntityのプロパティ名称</summary>
        Public Property FieldName As String = ""

        ''' <summary>エラーメッセージに表示する項目名称</summary>
        Public Property ViewName As String = ""

        ''' <summary>読み飛ばす列の場合[ True ]</summary>
        Public Property IsFiller As Boolean = False

        ''' <summary>必須入力の場合[ True ]</summary>
        Public Property IsMustInput As Boolean = False

        ''' <summary>文字数をShift_JISのバイト数で数える場合[ True ]</summary>
        Public Property IsLengthSJis As Boolean = False

        ''' <summary>最小文字数（0以下はチェックなし）</summary>
        Public Property MinLength As Integer = 0

        ''' <summary>最大文字数</summary>
        Public Property MaxLength As Integer = 32767

        ''' <summary>入力値タイプのチェック種別</summary>
        Public Property ErrorCheckType As ErrorCheckTypeList = ErrorCheckTypeList.AnyChar

        ''' <summary>Numericの場合、符号[ - ]を入力可能とするか</summary>
        Public Property IsNumericMinus As Boolean = False

        ''' <summary>Numericの場合の整数部の桁数</summary>
        Public Property MaxNumericSeisu As Integer = 0

        ''' <summary>Numericの場合の小数部の桁数</summary>
        Public Property MaxNumericSyosu As Integer = 0

        ''' <summary>範囲チェックの種別</summary>
        Public Property RangeCheckType As RangeCheckTypeList = RangeCheckTypeList.OverToUnder

        ''' <summary>範囲チェックの下限値（ブランクは下限なし）</summary>
        Public Property RangeMinValue As String = ""

        ''' <summary>範囲チェックの上限値（ブランクは上限なし）</summary>
        Public Property RangeMaxValue As String = ""

        ''' <summary>この列のTrim定義</summary>
        Public Property FieldTrim As ImportDataSetting.FieldTrimType = ImportDataSetting.FieldTrimType.None

    End Class

End Namespace
