Namespace Intfs.DatabaseEntity
    '============================================================================
    ' 汎用区分情報用インターフェース
    '============================================================================
    Public Interface IMHanyoMDbEntity
        ''' <summary>
        ''' HanyoKey is a non-nullable Decimal with a string twin, and both timestamps are held as
        ''' strings, not DateTime.
        ''' </summary>
        Property HanyoCode As String
        Property HanyoKey As Decimal
        Property HanyoKeyToString As String
        Property AddDateTime As String
        Property UpdDateTime As String

        Property Key1Char As String
        Property Key2Char As String
        Property Key3Char As String
        ''' <summary>
        ''' The three numeric keys are non-nullable Decimal, unlike the content numbers below, and
        ''' each is paired with a ...ToString string property.
        ''' </summary>
        Property Key1Number As Decimal
        Property Key1NumberToString As String
        Property Key2Number As Decimal
        Property Key2NumberToString As String
        Property Key3Number As Decimal
        Property Key3NumberToString As String

        Property Naiyo1Char As String
        Property Naiyo2Char As String
        Property Naiyo3Char As String
        Property Naiyo4Char As String
        Property Naiyo5Char As String
        ''' <summary>
        ''' Content numbers are Decimal? and so may be Nothing; each of the five has a matching
        ''' string property.
        ''' </summary>
        Property Naiyo1Number As Decimal?
        Property Naiyo1NumberToString As String
        Property Naiyo2Number As Decimal?
        Property Naiyo2NumberToString As String
        Property Naiyo3Number As Decimal?
        Property Naiyo3NumberToString As String
        Property Naiyo4Number As Decimal?
        Property Naiyo4NumberToString As String
        Property Naiyo5Number As Decimal?
        Property Naiyo5NumberToString As String

        ''' <summary>
        ''' The Float group is also typed Decimal?, not a floating-point type, and likewise pairs
        ''' each value with a string form.
        ''' </summary>
        Property Naiyo1Float As Decimal?
        Property Naiyo1FloatToString As String
        Property Naiyo2Float As Decimal?
        Property Naiyo2FloatToString As String
        Property Naiyo3Float As Decimal?
        Property Naiyo3FloatToString As String
        Property Naiyo4Float As Decimal?
        Property Naiyo4FloatToString As String
        Property Naiyo5Float As Decimal?
        Property Naiyo5FloatToString As String
        ''' <summary>
        ''' The Kbn group holds five plain strings, one per content slot, like the other content
        ''' groups.
        ''' </summary>
        Property Naiyo1Kbn As String
        Property Naiyo2Kbn As String
        Property Naiyo3Kbn As String
        Property Naiyo4Kbn As String
        Property Naiyo5Kbn As String

    End Interface
End Namespace
