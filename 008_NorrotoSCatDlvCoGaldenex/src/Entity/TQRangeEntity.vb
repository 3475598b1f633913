' Holds an invoice-number range together with a billing code, its branch number, a detail
' sequence, an invoice type and a shipping store value. The start and end numbers are stored as
' given, and the two formatted properties derive an eleven-character form from them on every read.
Namespace Entity
''' <summary>
''' 【TQ】送り状範囲エンティティ
''' </summary>
Public Class TQRangeEntity

    ''' <summary>
    ''' 開始送り状№
    ''' </summary>
    Private _startNumber As String = ""

    ''' <summary>
    ''' 終了送り状№
    ''' </summary>
    Private _endNumber As String = ""


    Property StartNumber As String
        Get
            Return _startNumber
        End Get
        Set(value As String)
            _startNumber = value
        End Set
    End Property

    Property EndNumber As String
        Get
            Return _endNumber
        End Get
        Set(value As String)
            _endNumber = value
        End Set
    End Property

    ''' <summary>
    ''' 開始送り状№(宅急便コレクトフォーマット ハイフン削除・11桁)
    ''' </summary>
    ReadOnly Property StartNumberToFormat As String
        Get
            ' Hyphens are removed, then the first 11 characters are kept. Example: 1234-5678-9012
            ' becomes 123456789012 and then 12345678901. The stored number must not be Nothing and
            ' must hold at least 11 characters after hyphen removal, or Replace or Substring
            ' throws.
            Return _startNumber.Replace("-", "").Substring(0, 11)
        End Get
    End Property
    ''' <summary>
    ''' 終了送り状№(宅急便コレクトフォーマット ハイフン削除・11桁)
    ''' </summary>
    ReadOnly Property EndNumberToFormat As String
        Get
            ' Same derivation and length requirement as StartNumberToFormat, applied to the end
            ' number.
            Return _endNumber.Replace("-", "").Substring(0, 11)
        End Get
    End Property

    ''' <summary>
    ''' 運賃コード
    ''' </summary>
    Private _unchinSksCode As String

    ''' <summary>
    ''' These code properties are Overridable, so a derived class can change how they are stored or
    ''' read. Their fields have no initializer and start as Nothing.
    ''' </summary>
    Public Overridable Property UnchinSksCode As String
        Get
            Return _unchinSksCode
        End Get
        Set(value As String)
            _unchinSksCode = value
        End Set
    End Property
    ''' <summary>
    ''' 運賃コード枝番
    ''' </summary>
    Private _unchinSksCodeEda As String

    Public Overridable Property UnchinSksCodeEda As String
        Get
            Return _unchinSksCodeEda
        End Get
        Set(value As String)
            _unchinSksCodeEda = value
        End Set
    End Property
    ''' <summary>
    ''' 明細連番
    ''' </summary>
    Private _meisaiSeq As Decimal

    Public Overridable Property MeisaiSeq As Decimal
        Get
            Return _meisaiSeq
        End Get
        Set(value As Decimal)
            _meisaiSeq = value
        End Set
    End Property
    ''' <summary>
    ''' 送り状種別
    ''' </summary>
    Private _okurijoSyubetsu As String

    Public Overridable Property OkurijoSyubetsu As String
        Get
            Return _okurijoSyubetsu
        End Get
        Set(value As String)
            _okurijoSyubetsu = value
        End Set
    End Property

    ''' <summary>
    ''' 出荷店
    ''' </summary>
    Private _syukaKyoten As String

    Public Overridable Property SyukaKyoten As String
        Get
            Return _syukaKyoten
        End Get
        Set(value As String)
            _syukaKyoten = value
        End Set
    End Property
End Class
End Namespace
