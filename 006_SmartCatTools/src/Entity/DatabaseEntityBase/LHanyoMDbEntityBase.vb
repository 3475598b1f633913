Namespace Entity.DatabaseEntityBase

    ''' <summary>
    ''' 汎用マスタ履歴（共通項目）
    ''' </summary>
    Public Class LHanyoMDbEntityBase
        Inherits DbEntityBase
        Implements Intfs.DatabaseEntity.ILHanyoMDbEntity

        ''' <summary>M版汎用テーブル 連番</summary>
        Public Overridable Property MHanyoMUpdSeq As Decimal Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.MHanyoMUpdSeq
        ''' <summary>M版汎用テーブル 連番*表示用</summary>
        Public Overridable Property MHanyoMUpdSeqToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.MHanyoMUpdSeqToString
        ''' <summary>仮登録フラグ</summary>
        Public Overridable Property MstUpdKbn As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.MstUpdKbn
        ''' <summary>データ状態区分</summary>
        Public Overridable Property MstDataStatKbn As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.MstDataStatKbn
        ''' <summary>追加日時</summary>
        Public Overridable Property AddDateTime As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.AddDateTime
        ''' <summary>更新日時</summary>
        Public Overridable Property UpdDateTime As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.UpdDateTime
        ''' <summary>汎用コード</summary>
        Public Overridable Property HanyoCode As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.HanyoCode
        ''' <summary>汎用キー</summary>
        Public Overridable Property HanyoKey As Decimal Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.HanyoKey
        ''' <summary>汎用キー*表示用</summary>
        Public Overridable Property HanyoKeyToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.HanyoKeyToString
        ''' <summary>汎用キー１（文字）</summary>
        Public Overridable Property Key1Char As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Key1Char
        ''' <summary>汎用キー２（文字）</summary>
        Public Overridable Property Key2Char As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Key2Char
        ''' <summary>汎用キー３（文字）</summary>
        Public Overridable Property Key3Char As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Key3Char
        ''' <summary>汎用キー１（数値）</summary>
        Public Overridable Property Key1Number As Decimal Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Key1Number
        ''' <summary>汎用キー１（数値）*表示用</summary>
        Public Overridable Property Key1NumberToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Key1NumberToString
        ''' <summary>汎用キー２（数値）</summary>
        Public Overridable Property Key2Number As Decimal Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Key2Number
        ''' <summary>汎用キー２（数値）*表示用</summary>
        Public Overridable Property Key2NumberToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Key2NumberToString
        ''' <summary>汎用キー３（数値）</summary>
        Public Overridable Property Key3Number As Decimal Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Key3Number
        ''' <summary>汎用キー３（数値）*表示用</summary>
        Public Overridable Property Key3NumberToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Key3NumberToString
        ''' <summary>汎用内容１（文字）</summary>
        Public Overridable Property Naiyo1Char As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo1Char
        ''' <summary>汎用内容２（文字）</summary>
        Public Overridable Property Naiyo2Char As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo2Char
        ''' <summary>汎用内容３（文字）</summary>
        Public Overridable Property Naiyo3Char As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo3Char
        ''' <summary>汎用内容４（文字）</summary>
        Public Overridable Property Naiyo4Char As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo4Char
        ''' <summary>汎用内容５（文字）</summary>
        Public Overridable Property Naiyo5Char As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo5Char
        ''' <summary>汎用内容１（数値）</summary>
        Public Overridable Property Naiyo1Number As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo1Number
        ''' <summary>汎用内容１（数値）*表示用</summary>
        Public Overridable Property Naiyo1NumberToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo1NumberToString
        ''' <summary>汎用内容２（数値）</summary>
        Public Overridable Property Naiyo2Number As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo2Number
        ''' <summary>汎用内容２（数値）*表示用</summary>
        Public Overridable Property Naiyo2NumberToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo2NumberToString
        ''' <summary>汎用内容３（数値）</summary>
        Public Overridable Property Naiyo3Number As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo3Number
        ''' <summary>汎用内容３（数値）*表示用</summary>
        Public Overridable Property Naiyo3NumberToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo3NumberToString
        ''' <summary>汎用内容４（数値）</summary>
        Public Overridable Property Naiyo4Number As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo4Number
        ''' <summary>汎用内容４（数値）*表示用</summary>
        Public Overridable Property Naiyo4NumberToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo4NumberToString
        ''' <summary>汎用内容５（数値）</summary>
        Public Overridable Property Naiyo5Number As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo5Number
        ''' <summary>汎用内容５（数値）*表示用</summary>
        Public Overridable Property Naiyo5NumberToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo5NumberToString
        ''' <summary>汎用内容１（浮動小数点）</summary>
        Public Overridable Property Naiyo1Float As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo1Float
        ''' <summary>汎用内容１（浮動小数点）*表示用</summary>
        Public Overridable Property Naiyo1FloatToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo1FloatToString
        ''' <summary>汎用内容２（浮動小数点）</summary>
        Public Overridable Property Naiyo2Float As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo2Float
        ''' <summary>汎用内容２（浮動小数点）*表示用</summary>
        Public Overridable Property Naiyo2FloatToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo2FloatToString
        ''' <summary>汎用内容３（浮動小数点）</summary>
        Public Overridable Property Naiyo3Float As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo3Float
        ''' <summary>汎用内容３（浮動小数点）*表示用</summary>
        Public Overridable Property Naiyo3FloatToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo3FloatToString
        ''' <summary>汎用内容４（浮動小数点）</summary>
        Public Overridable Property Naiyo4Float As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo4Float
        ''' <summary>汎用内容４（浮動小数点）*表示用</summary>
        Public Overridable Property Naiyo4FloatToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo4FloatToString
        ''' <summary>汎用内容５（浮動小数点）</summary>
        Public Overridable Property Naiyo5Float As Nullable(Of Decimal) Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo5Float
        ''' <summary>汎用内容５（浮動小数点）*表示用</summary>
        Public Overridable Property Naiyo5FloatToString As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo5FloatToString
        ''' <summary>汎用内容１区分</summary>
        Public Overridable Property Naiyo1Kbn As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo1Kbn
        ''' <summary>汎用内容２区分</summary>
        Public Overridable Property Naiyo2Kbn As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo2Kbn
        ''' <summary>汎用内容３区分</summary>
        Public Overridable Property Naiyo3Kbn As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo3Kbn
        ''' <summary>汎用内容４区分</summary>
        Public Overridable Property Naiyo4Kbn As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo4Kbn
        ''' <summary>汎用内容５区分</summary>
        Public Overridable Property Naiyo5Kbn As String Implements Intfs.DatabaseEntity.ILHanyoMDbEntity.Naiyo5Kbn

    End Class

End Namespace
