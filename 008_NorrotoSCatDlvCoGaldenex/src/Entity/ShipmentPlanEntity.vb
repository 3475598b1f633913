' Holds one shipment-plan record as a set of string properties, most backed by fields that start
' as empty strings. Many setters for codes, numbers, dates and phone fields pass the value through
' ConvertNarrow, so they store half-width text and turn Nothing into an empty string. Name,
' free-text and part setters keep the value as given. The two combined-address setters and the
' combined-section setter also cut their value into numbered part fields, so assigning a combined
' property overwrites its parts and must come before any separate change to a part. Several flag
' and type getters return a mapped value rather than the stored one.
Imports DravaLia.Utility

Namespace Entity
''' <summary>
''' 出荷予定ファイル用エンティティ(チームD仕様)
''' </summary>
Public Class ShipmentPlanEntity
    ''' <summary>
    ''' 送り状№
    ''' </summary>
    Private _shipmentNumber As String = ""
    ''' <summary>
    ''' 発地(仕入)伝票№
    ''' </summary>
    Private _invoiceNumber As String = ""
    ''' <summary>
    ''' 発地(仕入)電話No.
    ''' </summary>
    Private _tdkTel As String = ""
    ''' <summary>
    ''' 発地(仕入)名
    ''' </summary>
    Private _tdkName As String = ""
    ''' <summary>
    ''' 発地(仕入)郵便番号
    ''' </summary>
    Private _tdkZip As String = ""
    ''' <summary>
    ''' 発地(仕入)住所
    ''' </summary>
    Private _tdkAddrAll As String = ""
    ''' <summary>
    ''' 発地(仕入)住所1
    ''' </summary>
    Private _tdkAddr1 As String = ""
    ''' <summary>
    ''' 発地(仕入)住所2
    ''' </summary>
    Private _tdkAddr2 As String = ""
    ''' <summary>
    ''' 発地(仕入)住所3
    ''' </summary>
    Private _tdkAddr3 As String = ""
    ''' <summary>
    ''' 発地(仕入)住所4
    ''' </summary>
    Private _tdkAddr4 As String = ""
    ''' <summary>
    ''' 発地(仕入)部署
    ''' </summary>
    Private _tdkSectionAll As String = ""
    ''' <summary>
    ''' 発地(仕入)部署1
    ''' </summary>
    Private _tdkSection1 As String = ""
    ''' <summary>
    ''' 発地(仕入)部署2
    ''' </summary>
    Private _tdkSection2 As String = ""
    ''' <summary>
    ''' 依頼主電話No.
    ''' </summary>
    Private _iriTel As String = ""
    ''' <summary>
    ''' 依頼主名
    ''' </summary>
    Private _iriName As String = ""
    ''' <summary>
    ''' 依頼主住所(前空白ｶｯﾄ)
    ''' </summary>
    Private _iriAddrAll As String = ""
    ''' <summary>
    ''' 依頼主住所1
    ''' </summary>
    Private _iriAddr1 As String = ""
    ''' <summary>
    ''' 依頼主住所2
    ''' </summary>
    Private _iriAddr2 As String = ""
    ''' <summary>
    ''' 依頼主住所3
    ''' </summary>
    Private _iriAddr3 As String = ""
    ''' <summary>
    ''' 依頼主住所4
    ''' </summary>
    Private _iriAddr4 As String = ""
    ''' <summary>
    ''' 運賃請求先コード
    ''' </summary>
    Private _fareRequestCode As String = ""
    ''' <summary>
    ''' 運賃請求先サブコード
    ''' </summary>
    Private _fareRequestSubCode As String = ""
    ''' <summary>
    ''' スペース
    ''' </summary>
    Private _filler1 As String = ""
    ''' <summary>
    ''' アソート中箱区分
    ''' </summary>
    ''' <remarks>ｱｿｰﾄ中箱</remarks>
    Private _assortmentCode As String = ""
    ''' <summary>
    ''' 商品コード
    ''' </summary>
    Private _itemCode As String = ""
    ''' <summary>
    ''' 商品名(前空白ｶｯﾄ)
    ''' </summary>
    Private _itemName As String = ""
    ''' <summary>
    ''' サイズコード
    ''' </summary>
    ''' <remarks>項目名(商品名2)又は規格</remarks>
    Private _sizeCode As String = ""
    ''' <summary>
    ''' 荷扱い
    ''' </summary>
    ''' <remarks>1～99。この項目はサイズコードのBL10～BL99に対応する</remarks>
    Private _handlingCondition As String = ""
    ''' <summary>
    ''' 商品価格
    ''' </summary>
    Private _itemPrice As Nullable(Of Decimal)

    ''' <summary>
    ''' クール区分
    ''' </summary>
    Private _coolKbn As String = ""
    ''' <summary>
    ''' 店コード
    ''' </summary>
    Private _tdkCode As String = ""
    ''' <summary>
    ''' 出荷予定日
    ''' </summary>
    Private _shipmentPlanDate As String = ""
    ''' <summary>
    ''' お届予定（指定）日
    ''' </summary>
    Private _deliveryAppointmentDay As String = ""
    ''' <summary>
    ''' 配達時間帯
    ''' </summary>
    Private _deliveryAppointmentTime As String = ""
    ''' <summary>
    ''' 出荷区分
    ''' </summary>
    Private _shipmentKbn As String = ""
    ''' <summary>
    ''' スペース
    ''' </summary>
    Private _filler2 As String = ""

    ''' <summary>
    ''' 複収キー
    ''' </summary>
    Private _PluralBundleKey As String = ""
    ''' <summary>
    ''' 検索キータイトル１
    ''' </summary>
    Private _searchKeyTitle1 As String = ""
    ''' <summary>
    ''' 検索キー１
    ''' </summary>
    Private _searchKey1 As String = ""
    ''' <summary>
    ''' 検索キータイトル２
    ''' </summary>
    Private _searchKeyTitle2 As String = ""
    ''' <summary>
    ''' 検索キー２
    ''' </summary>
    Private _searchKey2 As String = ""
    ''' <summary>
    ''' 検索キータイトル３
    ''' </summary>
    Private _searchKeyTitle3 As String = ""
    ''' <summary>
    ''' 検索キー３
    ''' </summary>
    Private _searchKey3 As String = ""
    ''' <summary>
    ''' 検索キータイトル４
    ''' </summary>
    Private _searchKeyTitle4 As String = ""
    ''' <summary>
    ''' 検索キー４
    ''' </summary>
    Private _searchKey4 As String = ""
    ''' <summary>
    ''' 検索キータイトル５
    ''' </summary>
    Private _searchKeyTitle5 As String = ""
    ''' <summary>
    ''' 検索キー５
    ''' </summary>
    Private _searchKey5 As String = ""
    ''' <summary>
    ''' 現物止め営業所コード
    ''' </summary>
    Private _custodyTenCode As String = ""
    ''' <summary>
    ''' スペース
    ''' </summary>
    Private _filler3 As String = ""

    ''' <summary>
    ''' 出荷予定指定区分
    ''' </summary>
    Private _syukaYoteiStrkKbn As String
    ''' <summary>
    ''' These fields and _syukaYoteiStrkKbn have no initializer, so their properties return Nothing
    ''' rather than an empty string until a value is assigned. IriZip is the only one of them whose
    ''' setter replaces Nothing with an empty string.
    ''' </summary>
    Private _sinNinusiCode As String
    Private _hatuNinusiCode As String
    Private _iriZip As String
    Private _iriCode As String
    Private _niatsukai1 As String
    Private _niatsukai2 As String
    ''' <summary>
    ''' Starts at 0, and the property stores whatever Decimal it is given, with no range check.
    ''' </summary>
    Private _koguchiNum As Decimal
    Private _itemName2 As String = ""
    Private _oytUseFlg As String = ""
    Private _oytMailAddress As String = ""
    Private _inputType As String = ""
    Private _oytMailMessage As String = ""
    Private _okrUseFlg As String = ""
    Private _okrMailAddress As String = ""
    Private _okrMailMessage As String = ""
    Private _okurijoHakoKbn As String = ""
    Private _syukaYoteiSksiKbn As String = ""
    Private _imageKbn As String = ""
    Private _maxLayoutType As String = ""
    Private _biko As String = ""
    Private _anyValue1 As String = ""
    Private _anyValue2 As String = ""
    Private _anyValue3 As String = ""
    Private _yobi1 As String = ""
    Private _yobi2 As String = ""
    Private _yobi3 As String = ""
    Private _MailSinNinusiCode As String = ""


    ''' <summary>
    ''' データ識別
    ''' </summary>
    ''' <remarks>無し(空白)</remarks>
    Private _DataSikibetu As String = ""
    ''' <summary>
    ''' （配達先）通知希望
    ''' </summary>
    Private _NiTodokesakiTutiKibouFlg As String = ""
    ''' <summary>
    ''' （配達先）通知Ｅメールアドレス
    ''' </summary>
    Private _NiTodokesakiEmailAddress As String = ""
    ''' <summary>
    ''' （配達先）通知種別
    ''' </summary>
    Private _NiTodokesakiEmailSyubetu As String = ""
    ''' <summary>
    ''' （配達先様）通知メッセージ
    ''' </summary>
    Private _NiTodokesakiMessage As String = ""
    ''' <summary>
    ''' （荷主）事前通知希望
    ''' </summary>
    Private _ZizenTutiKibouFlg As String = ""
    ''' <summary>
    ''' （荷主）事前通知Ｅメールアドレス
    ''' </summary>
    Private _ZizenTutiEmailAddress As String = ""
    ''' <summary>
    ''' （荷主）事前通知種別
    ''' </summary>
    Private _ZizenTutiSyubetu As String = ""
    ''' <summary>
    ''' （荷主）荷主様メッセージ
    ''' </summary>
    Private _ZizenTutiMessage As String = ""
    ''' <summary>
    ''' （配達先）受領通知希望
    ''' </summary>
    Private _NiSouninTutiKibouFlg As String = ""
    ''' <summary>
    ''' （配達先）受領通知Ｅメールアドレス
    ''' </summary>
    Private _NiSouninEmailAddress As String = ""
    ''' <summary>
    ''' （配達先）受領通知種別
    ''' </summary>
    Private _NiSouninEmailSyubetu As String = ""
    ''' <summary>
    ''' データ識別区分
    ''' </summary>
    Private _DataDiscernmentKbn As String = ""
    ''' <summary>
    ''' 通知区分
    ''' </summary>
    Private _TutiKbn As String = ""
    ''' <summary>
    ''' 通知用Ｅメールアドレス
    ''' </summary>
    Private _TutiEmailAddress As String = ""
    ''' <summary>
    ''' 予備4
    ''' </summary>
    Private _yobi4 As String = ""
    ''' <summary>
    ''' 返品対象区分
    ''' </summary>
    Private _HenpinTaiouKbn As String = ""
    ''' <summary>
    ''' 配達先自宅郵便番号
    ''' </summary>
    Private _NiTodokesakiHomeZipNo As String = ""
    ''' <summary>
    ''' 配達先自宅住所１
    ''' </summary>
    Private _NiTodokesakiHomeAddr1 As String = ""
    ''' <summary>
    ''' 配達先自宅住所２
    ''' </summary>
    Private _NiTodokesakiHomeAddr2 As String = ""
    ''' <summary>
    ''' 配達先自宅住所３
    ''' </summary>
    Private _NiTodokesakiHomeAddr3 As String = ""
    ''' <summary>
    ''' 配達先自宅住所４
    ''' </summary>
    Private _NiTodokesakiHomeAddr4 As String = ""
    ''' <summary>
    ''' 外部倉庫発送基幹情報システム管理№
    ''' </summary>
    Private _RenkeiKanriNo As String = ""
    ''' <summary>
    ''' 予備5
    ''' </summary>
    Private _yobi5 As String = ""
    ''' <summary>
    ''' スペース削除設定
    ''' </summary>
    Protected _isSpaceDelete As Boolean = False

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(ByVal isSpaceDelete As Boolean)
        ' The flag only matters inside ConvertWide, where full-width spaces are removed only when
        ' both this flag and ConvertWide's own argument are True. There is no parameterless
        ' constructor, so every creation must choose a value. The field is Protected, so derived
        ' classes can read or change it after construction.
        _isSpaceDelete = isSpaceDelete
    End Sub

    ''' <summary>
    ''' 送り状№
    ''' </summary>
    Public Property ShipmentNumber() As String
        Get
            Return _shipmentNumber
        End Get
        Set(ByVal value As String)
            ' Like every ConvertNarrow setter, this turns full-width letters, digits and symbols
            ' into half-width ones and Nothing into an empty string, so this getter never returns
            ' Nothing.
            _shipmentNumber = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)伝票№
    ''' </summary>
    Public Property InvoiceNumber() As String
        Get
            Return _invoiceNumber
        End Get
        Set(ByVal value As String)
            ' Narrowed the same way, so an invoice number typed with full-width digits is stored
            ' with half-width digits.
            _invoiceNumber = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)電話No.
    ''' </summary>
    Public Property TdkTel() As String
        Get
            Return _tdkTel
        End Get
        Set(ByVal value As String)
            ' Example: a full-width phone number such as ０３－１２３４－５６７８ is stored as 03-1234-5678
            ' after the narrow conversion.
            _tdkTel = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)名
    ''' </summary>
    Public Property TdkName() As String
        Get
            Return _tdkName
        End Get
        Set(ByVal value As String)
            ' Names are stored exactly as given, so full-width characters are kept and Nothing is
            ' stored as Nothing.
            _tdkName = value
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)郵便番号
    ''' </summary>
    Public Property TdkZip() As String
        Get
            Return _tdkZip
        End Get
        Set(ByVal value As String)
            ' The postal code is narrowed, so full-width digits become half-width before storage.
            _tdkZip = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)住所
    ''' </summary>
    Public Property TdkAddrAll() As String
        Get
            Return _tdkAddrAll
        End Get
        Set(ByVal value As String)
            ' The whole address is kept unchanged, and the same value is then cut into the four
            ' part fields. This overwrites anything set earlier through TdkAddr1 to TdkAddr4, so
            ' assign TdkAddrAll first and adjust single parts afterwards.
            _tdkAddrAll = value

            '文字数判定
            Dim byteCount1 As Integer = 0
            Dim byteCount2 As Integer = 0
            Dim byteCount3 As Integer = 0

            ' Each part's start offset is the GetByteCount of the earlier measured pieces, not the
            ' requested lengths, so a piece that measures shorter than asked moves the later
            ' starts left. Example: pieces measuring 8, 24 and 32 give starts 0, 8, 32 and 64. If
            ' the first measures 7 and the others still 24 and 32, the starts become 0, 7, 31 and
            ' 63.
            byteCount1 = SharedString.GetByteCount( _
                SharedString.ByteSubString(value, 0, 8))
            byteCount2 = SharedString.GetByteCount( _
                SharedString.ByteSubString(value, byteCount1, 24))
            byteCount3 = SharedString.GetByteCount( _
                SharedString.ByteSubString(value, byteCount1 + byteCount2, 32))

            ' The parts are cut again with the same arguments used to measure them, so each part
            ' field matches the piece whose byte count fixed the next offset. The requested
            ' lengths are 8, 24, 32 and 32.
            _tdkAddr1 = SharedString.ByteSubString(value, 0, 8)
            _tdkAddr2 = SharedString.ByteSubString(value, byteCount1, 24)
            _tdkAddr3 = SharedString.ByteSubString(value, byteCount1 + byteCount2, 32)
            ' The fourth offset is the sum of all three measured byte counts. No byte count is
            ' taken for the fourth piece because no part follows it.
            _tdkAddr4 = SharedString.ByteSubString(value, byteCount1 + byteCount2 + byteCount3, 32)

        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)住所1
    ''' </summary>
    Public Property TdkAddr1() As String
        Get
            Return _tdkAddr1
        End Get
        Set(ByVal value As String)
            ' Setting a single part does not touch _tdkAddrAll, so TdkAddrAll and the parts can
            ' disagree after this setter runs.
            _tdkAddr1 = value
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)住所2
    ''' </summary>
    Public Property TdkAddr2() As String
        Get
            Return _tdkAddr2
        End Get
        Set(ByVal value As String)
            _tdkAddr2 = value
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)住所3
    ''' </summary>
    Public Property TdkAddr3() As String
        Get
            Return _tdkAddr3
        End Get
        Set(ByVal value As String)
            _tdkAddr3 = value
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)住所4
    ''' </summary>
    Public Property TdkAddr4() As String
        Get
            Return _tdkAddr4
        End Get
        Set(ByVal value As String)
            _tdkAddr4 = value
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)部署
    ''' </summary>
    Public Property TdkSectionAll() As String
        Get
            Return _tdkSectionAll
        End Get
        Set(ByVal value As String)
            ' The section text is kept whole and split into two parts of requested length 50.
            ' Setting TdkSectionAll therefore overwrites TdkSection1 and TdkSection2.
            _tdkSectionAll = value

            Dim byteCount As Integer = 0
            ' The byte count of the first measured piece becomes the start of the second piece.
            ' Example: if the first piece measures 50, the second is cut from offset 50; if it
            ' measures 49, the second starts at 49.
            byteCount = SharedString.GetByteCount( _
                SharedString.ByteSubString(value, 0, 50))

            _tdkSection1 = SharedString.ByteSubString(value, 0, 50)
            _tdkSection2 = SharedString.ByteSubString(value, byteCount, 50)
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)部署1
    ''' </summary>
    Public Property TdkSection1() As String
        Get
            Return _tdkSection1
        End Get
        Set(ByVal value As String)
            ' As with the address parts, this setter leaves _tdkSectionAll unchanged.
            _tdkSection1 = value
        End Set
    End Property
    ''' <summary>
    ''' 発地(仕入)部署2
    ''' </summary>
    Public Property TdkSection2() As String
        Get
            Return _tdkSection2
        End Get
        Set(ByVal value As String)
            _tdkSection2 = value
        End Set
    End Property
    ''' <summary>
    ''' 依頼主電話No.
    ''' </summary>
    Public Property IriTel() As String
        Get
            Return _iriTel
        End Get
        Set(ByVal value As String)
            ' The requester phone number is narrowed in the same way as TdkTel.
            _iriTel = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 依頼主名
    ''' </summary>
    Public Property IriName() As String
        Get
            Return _iriName
        End Get
        Set(ByVal value As String)
            ' Stored as given, like TdkName, with no width conversion.
            _iriName = value
        End Set
    End Property
    ''' <summary>
    ''' 依頼主住所(前空白ｶｯﾄ)
    ''' </summary>
    Public Property IriAddrAll() As String
        Get
            Return _iriAddrAll
        End Get
        Set(ByVal value As String)
            ' Uses the same 8, 24, 32 and 32 layout and byte-count offset chaining as TdkAddrAll,
            ' but writes the _iriAddr parts. Assign it before any IriAddr1 to IriAddr4 change,
            ' since it overwrites all four.
            _iriAddrAll = value

            '文字数判定
            Dim byteCount1 As Integer = 0
            Dim byteCount2 As Integer = 0
            Dim byteCount3 As Integer = 0

            byteCount1 = SharedString.GetByteCount( _
                SharedString.ByteSubString(value, 0, 8))
            byteCount2 = SharedString.GetByteCount( _
                SharedString.ByteSubString(value, byteCount1, 24))
            byteCount3 = SharedString.GetByteCount( _
                SharedString.ByteSubString(value, byteCount1 + byteCount2, 32))

            _iriAddr1 = SharedString.ByteSubString(value, 0, 8)
            _iriAddr2 = SharedString.ByteSubString(value, byteCount1, 24)
            _iriAddr3 = SharedString.ByteSubString(value, byteCount1 + byteCount2, 32)
            _iriAddr4 = SharedString.ByteSubString(value, byteCount1 + byteCount2 + byteCount3, 32)
        End Set
    End Property
    ''' <summary>
    ''' 依頼主住所1
    ''' </summary>
    Public Property IriAddr1() As String
        Get
            Return _iriAddr1
        End Get
        Set(ByVal value As String)
            ' Does not update _iriAddrAll, so the combined requester address can go stale after a
            ' part is set directly.
            _iriAddr1 = value
        End Set
    End Property
    ''' <summary>
    ''' 依頼主住所2
    ''' </summary>
    Public Property IriAddr2() As String
        Get
            Return _iriAddr2
        End Get
        Set(ByVal value As String)
            _iriAddr2 = value
        End Set
    End Property
    ''' <summary>
    ''' 依頼主住所3
    ''' </summary>
    Public Property IriAddr3() As String
        Get
            Return _iriAddr3
        End Get
        Set(ByVal value As String)
            _iriAddr3 = value
        End Set
    End Property
    ''' <summary>
    ''' 依頼主住所4
    ''' </summary>
    Public Property IriAddr4() As String
        Get
            Return _iriAddr4
        End Get
        Set(ByVal value As String)
            _iriAddr4 = value
        End Set
    End Property
    ''' <summary>
    ''' 運賃請求先コード
    ''' </summary>
    Public Property FareRequestCode() As String
        Get
            Return _fareRequestCode
        End Get
        Set(ByVal value As String)
            ' Billing codes are narrowed, so full-width digits or letters in the input are stored
            ' in half-width form.
            _fareRequestCode = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 運賃請求先サブコード
    ''' </summary>
    Public Property FareRequestSubCode() As String
        Get
            Return _fareRequestSubCode
        End Get
        Set(ByVal value As String)
            _fareRequestSubCode = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' スペース
    ''' </summary>
    Public Property Filler1() As String
        Get
            Return _filler1
        End Get
        Set(ByVal value As String)
            ' Even filler values are narrowed, and Nothing becomes an empty string.
            _filler1 = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' アソート中箱区分
    ''' </summary>
    Public Property AssortmentCode() As String
        Get
            Return _assortmentCode
        End Get
        Set(ByVal value As String)
            ' Narrowed like the other code fields.
            _assortmentCode = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 商品コード
    ''' </summary>
    Public Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            _itemCode = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 商品名(前空白ｶｯﾄ)
    ''' </summary>
    Public Property ItemName() As String
        Get
            Return _itemName
        End Get
        Set(ByVal value As String)
            ' Stored exactly as given; this class applies no width conversion or trimming to the
            ' item name.
            _itemName = value
        End Set
    End Property
    ''' <summary>
    ''' サイズコード
    ''' </summary>
    Public Property SizeCode() As String
        Get
            Return _sizeCode
        End Get
        Set(ByVal value As String)
            ' Stored as a raw string without narrowing, unlike ItemCode.
            _sizeCode = value
        End Set
    End Property
    ''' <summary>
    ''' 荷扱い
    ''' </summary>
    Public Property HandlingCondition() As String
        Get
            Return _handlingCondition
        End Get
        Set(ByVal value As String)
            ' Stored as a raw string; the 1 to 99 range in the field remark is not checked here.
            _handlingCondition = value
        End Set
    End Property
    ''' <summary>
    ''' 商品価格
    ''' </summary>
    Public Property ItemPrice() As Nullable(Of Decimal)
        Get
            Return _itemPrice
        End Get
        Set(value As Nullable(Of Decimal))
            ' Nothing means no price has been set, which is also the initial state.
            _itemPrice = value
        End Set
    End Property
    ''' <summary>
    ''' クール区分
    ''' </summary>
    Public Property CoolKbn() As String
        Get
            Return _coolKbn
        End Get
        Set(ByVal value As String)
            _coolKbn = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 店コード
    ''' </summary>
    Public Property TdkCode() As String
        Get
            Return _tdkCode
        End Get
        Set(ByVal value As String)
            ' The store code is narrowed like the other codes.
            _tdkCode = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 出荷予定日
    ''' </summary>
    Public Property ShipmentPlanDate() As String
        Get
            Return _shipmentPlanDate
        End Get
        Set(ByVal value As String)
            ' Dates are kept as narrowed text. No parsing or format check happens here, so any
            ' string is accepted.
            _shipmentPlanDate = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' お届予定（指定）日
    ''' </summary>
    Public Property DeliveryAppointmentDay() As String
        Get
            Return _deliveryAppointmentDay
        End Get
        Set(ByVal value As String)
            _deliveryAppointmentDay = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' お届時間帯
    ''' </summary>
    Public Property DeliveryAppointmentTime() As String
        Get
            Return _deliveryAppointmentTime
        End Get
        Set(ByVal value As String)
            ' The time slot is narrowed text with no validation, like the date fields.
            _deliveryAppointmentTime = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 出荷区分
    ''' </summary>
    Public Property ShipmentKbn() As String
        Get
            Return _shipmentKbn
        End Get
        Set(ByVal value As String)
            _shipmentKbn = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' スペース
    ''' </summary>
    Public Property Filler2() As String
        Get
            Return _filler2
        End Get
        Set(ByVal value As String)
            _filler2 = Me.ConvertNarrow(value)
        End Set
    End Property

    ''' <summary>
    ''' 複収キー
    ''' </summary>
    Public Property pluralBundleKey() As String
        Get
            Return _PluralBundleKey
        End Get
        Set(value As String)
            ' Narrowed like the other key codes.
            _PluralBundleKey = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' 検索キータイトル１
    ''' </summary>
    Public Property SearchKeyTitle1() As String
        Get
            Return _searchKeyTitle1
        End Get
        Set(ByVal value As String)
            ' Search key titles and values are stored as given, without narrowing, so full-width
            ' text is kept.
            _searchKeyTitle1 = value
        End Set
    End Property
    ''' <summary>
    ''' 検索キー１
    ''' </summary>
    Public Property SearchKey1() As String
        Get
            Return _searchKey1
        End Get
        Set(ByVal value As String)
            _searchKey1 = value
        End Set
    End Property
    ''' <summary>
    ''' 検索キータイトル２
    ''' </summary>
    Public Property SearchKeyTitle2() As String
        Get
            Return _searchKeyTitle2
        End Get
        Set(ByVal value As String)
            _searchKeyTitle2 = value
        End Set
    End Property
    ''' <summary>
    ''' 検索キー２
    ''' </summary>
    Public Property SearchKey2() As String
        Get
            Return _searchKey2
        End Get
        Set(ByVal value As String)
            _searchKey2 = value
        End Set
    End Property
    ''' <summary>
    ''' 検索キータイトル３
    ''' </summary>
    Public Property SearchKeyTitle3() As String
        Get
            Return _searchKeyTitle3
        End Get
        Set(ByVal value As String)
            _searchKeyTitle3 = value
        End Set
    End Property
    ''' <summary>
    ''' 検索キー３
    ''' </summary>
    Public Property SearchKey3() As String
        Get
            Return _searchKey3
        End Get
        Set(ByVal value As String)
            _searchKey3 = value
        End Set
    End Property
    ''' <summary>
    ''' 検索キータイトル４
    ''' </summary>
    Public Property SearchKeyTitle4() As String
        Get
            Return _searchKeyTitle4
        End Get
        Set(ByVal value As String)
            _searchKeyTitle4 = value
        End Set
    End Property
    ''' <summary>
    ''' 検索キー４
    ''' </summary>
    Public Property SearchKey4() As String
        Get
            Return _searchKey4
        End Get
        Set(ByVal value As String)
            _searchKey4 = value
        End Set
    End Property
    ''' <summary>
    ''' 検索キータイトル５
    ''' </summary>
    Public Property SearchKeyTitle5() As String
        Get
            Return _searchKeyTitle5
        End Get
        Set(ByVal value As String)
            _searchKeyTitle5 = value
        End Set
    End Property
    ''' <summary>
    ''' 検索キー５
    ''' </summary>
    Public Property SearchKey5() As String
        Get
            Return _searchKey5
        End Get
        Set(ByVal value As String)
            _searchKey5 = value
        End Set
    End Property
    ''' <summary>
    ''' 現物止め営業所コード
    ''' </summary>
    Public Property CustodyTenCode() As String
        Get
            Return _custodyTenCode
        End Get
        Set(ByVal value As String)
            ' Narrowed like TdkCode and the other office and store codes.
            _custodyTenCode = Me.ConvertNarrow(value)
        End Set
    End Property
    ''' <summary>
    ''' スペース
    ''' </summary>
    Public Property Filler3() As String
        Get
            Return _filler3
        End Get
        Set(ByVal value As String)
            _filler3 = Me.ConvertNarrow(value)
        End Set
    End Property

    ''' <summary>
    ''' 出荷予定指定区分
    ''' </summary>
    Public Property SyukaYoteiStrkKbn() As String
        Get
            Return _syukaYoteiStrkKbn
        End Get
        Set(value As String)
            ' Stored as given. The backing field has no initializer, so this returns Nothing until
            ' set.
            _syukaYoteiStrkKbn = value
        End Set
    End Property

    Public Property SinNinusiCode() As String
        Get
            Return _sinNinusiCode
        End Get
        Set(value As String)
            _sinNinusiCode = value
        End Set
    End Property

    Public Property HatuNinusiCode() As String
        Get
            Return _hatuNinusiCode
        End Get
        Set(value As String)
            _hatuNinusiCode = value
        End Set
    End Property

    Public Property IriZip() As String
        Get
            Return _iriZip
        End Get
        Set(value As String)
            ' Unlike its neighbours, the requester postal code is narrowed, so Nothing becomes an
            ' empty string here.
            _iriZip = Me.ConvertNarrow(value)
        End Set
    End Property

    Public Property IriCode() As String
        Get
            Return _iriCode
        End Get
        Set(value As String)
            _iriCode = value
        End Set
    End Property

    Public Property Niatsukai1 As String
        Get
            Return _niatsukai1
        End Get
        Set(value As String)
            _niatsukai1 = value
        End Set
    End Property

    Public Property Niatsukai2 As String
        Get
            Return _niatsukai2
        End Get
        Set(value As String)
            _niatsukai2 = value
        End Set
    End Property

    Public Property KoguchiNum As Decimal
        Get
            Return _koguchiNum
        End Get
        Set(value As Decimal)
            ' Any Decimal, including zero or negative values, is stored unchanged.
            _koguchiNum = value
        End Set
    End Property

    Public Property ItemName2 As String
        Get
            Return _itemName2
        End Get
        Set(value As String)
            _itemName2 = value
        End Set
    End Property

    Public Property OytUseFlg As String
        Get
            ' The getter returns the stored flag mapped through Consts.InputType.GetYoteiUseFlg,
            ' while the setter stores the raw value. Reading back can therefore differ from what
            ' was assigned.
            Return Consts.InputType.GetYoteiUseFlg(_oytUseFlg)
        End Get
        Set(value As String)
            _oytUseFlg = value
        End Set
    End Property

    Public Property OytMailAddress As String
        Get
            Return _oytMailAddress
        End Get
        Set(value As String)
            _oytMailAddress = value
        End Set
    End Property

    Public Property InputType As String
        Get
            ' Mapped through GetYoteiInputType on read, while the raw assigned value is what is
            ' stored.
            Return Consts.InputType.GetYoteiInputType(_inputType)
        End Get
        Set(value As String)
            _inputType = value
        End Set
    End Property

    Public Property OytMailMessage As String
        Get
            Return _oytMailMessage
        End Get
        Set(value As String)
            ' Replaces the horizontal bar character with the full-width hyphen-minus before
            ' storing. Because Replace is called on value directly, the value must not be Nothing.
            _oytMailMessage = value.Replace("―", "－")
        End Set
    End Property

    Public Property OkrUseFlg As String
        Get
            ' Same read-time mapping as OytUseFlg.
            Return Consts.InputType.GetYoteiUseFlg(_okrUseFlg)
        End Get
        Set(value As String)
            _okrUseFlg = value
        End Set
    End Property

    Public Property OkrMailAddress As String
        Get
            Return _okrMailAddress
        End Get
        Set(value As String)
            _okrMailAddress = value
        End Set
    End Property

    Public Property OkrMailMessage As String
        Get
            Return _okrMailMessage
        End Get
        Set(value As String)
            ' Same dash replacement and non-Nothing requirement as OytMailMessage.
            _okrMailMessage = value.Replace("―", "－")
        End Set
    End Property

    Public Property OkurijoHakoKbn As String
        Get
            Return _okurijoHakoKbn
        End Get
        Set(value As String)
            _okurijoHakoKbn = value
        End Set
    End Property

    Public Property SyukaYoteiSksiKbn As String
        Get
            Return _syukaYoteiSksiKbn
        End Get
        Set(value As String)
            _syukaYoteiSksiKbn = value
        End Set
    End Property

    Public Property ImageKbn As String
        Get
            Return _imageKbn
        End Get
        Set(value As String)
            _imageKbn = value
        End Set
    End Property

    Public Property MaxLayoutType As String
        Get
            Return _maxLayoutType
        End Get
        Set(value As String)
            _maxLayoutType = value
        End Set
    End Property

    Public Property Biko As String
        Get
            Return _biko
        End Get
        Set(value As String)
            _biko = value
        End Set
    End Property

    Public Property AnyValue1 As String
        Get
            Return _anyValue1
        End Get
        Set(value As String)
            _anyValue1 = value
        End Set
    End Property

    Public Property AnyValue2 As String
        Get
            Return _anyValue2
        End Get
        Set(value As String)
            _anyValue2 = value
        End Set
    End Property

    Public Property AnyValue3 As String
        Get
            Return _anyValue3
        End Get
        Set(value As String)
            _anyValue3 = value
        End Set
    End Property

    Public Property Yobi1 As String
        Get
            Return _yobi1
        End Get
        Set(value As String)
            _yobi1 = value
        End Set
    End Property

    Public Property Yobi2 As String
        Get
            Return _yobi2
        End Get
        Set(value As String)
            _yobi2 = value
        End Set
    End Property

    Public Property Yobi3 As String
        Get
            Return _yobi3
        End Get
        Set(value As String)
            _yobi3 = value
        End Set
    End Property

    Public Property MailSinNinusiCode As String
        Get
            Return _MailSinNinusiCode
        End Get
        Set(value As String)
            _MailSinNinusiCode = value
        End Set
    End Property

    ''' <summary>
    ''' データ識別
    ''' </summary>
    ''' <remarks>無し(空白)</remarks>
    Public Property DataSikibetu As String
        Get
            Return _DataSikibetu
        End Get
        Set(value As String)
            ' Stored as given, with no default other than the empty string.
            _DataSikibetu = value
        End Set
    End Property
    ''' <summary>
    ''' （荷主）事前通知希望
    ''' </summary>
    Public Property ZizenTutiKibouFlg As String
        Get
            ' All the notification-wish flags share this pattern: the raw value is stored and
            ' mapped through GetYoteiUseFlg on read.
            Return Consts.InputType.GetYoteiUseFlg(_ZizenTutiKibouFlg)
        End Get
        Set(value As String)
            _ZizenTutiKibouFlg = value
        End Set
    End Property
    ''' <summary>
    ''' （荷主）事前通知Ｅメールアドレス
    ''' </summary>
    Public Property ZizenTutiEmailAddress As String
        Get
            Return _ZizenTutiEmailAddress
        End Get
        Set(value As String)
            _ZizenTutiEmailAddress = value
        End Set
    End Property

    ''' <summary>
    ''' （荷主）事前通知種別
    ''' </summary>
    Public Property ZizenTutiSyubetu As String
        Get
            ' The notification type values are mapped through GetYoteiInputType on read, as
            ' InputType is.
            Return Consts.InputType.GetYoteiInputType(_ZizenTutiSyubetu)
        End Get
        Set(value As String)
            _ZizenTutiSyubetu = value
        End Set
    End Property

    ''' <summary>
    ''' （荷主）荷主様メッセージ
    ''' </summary>
    Public Property ZizenTutiMessage As String
        Get
            Return _ZizenTutiMessage
        End Get
        Set(value As String)
            ' Unlike OytMailMessage and OkrMailMessage, this message is stored without dash
            ' replacement, so Nothing is also accepted.
            _ZizenTutiMessage = value
        End Set
    End Property
    ''' <summary>
    ''' （配達先）通知希望
    ''' </summary>
    Public Property NiTodokesakiTutiKibouFlg As String
        Get
            Return Consts.InputType.GetYoteiUseFlg(_NiTodokesakiTutiKibouFlg)
        End Get
        Set(value As String)
            _NiTodokesakiTutiKibouFlg = value
        End Set
    End Property
    ''' <summary>
    ''' （配達先）通知Ｅメールアドレス
    ''' </summary>
    Public Property NiTodokesakiEmailAddress As String
        Get
            Return _NiTodokesakiEmailAddress
        End Get
        Set(value As String)
            _NiTodokesakiEmailAddress = value
        End Set
    End Property
    ''' <summary>
    ''' （配達先）通知種別
    ''' </summary>
    Public Property NiTodokesakiEmailSyubetu As String
        Get
            ' Same read-time type mapping as ZizenTutiSyubetu.
            Return Consts.InputType.GetYoteiInputType(_NiTodokesakiEmailSyubetu)
        End Get
        Set(value As String)
            _NiTodokesakiEmailSyubetu = value
        End Set
    End Property
    ''' <summary>
    ''' （配達先様）通知メッセージ
    ''' </summary>
    Public Property NiTodokesakiMessage As String
        Get
            Return _NiTodokesakiMessage
        End Get
        Set(value As String)
            _NiTodokesakiMessage = value
        End Set
    End Property
    ''' <summary>
    ''' （配達先）受領通知希望
    ''' </summary>
    Public Property NiSouninTutiKibouFlg As String
        Get
            Return Consts.InputType.GetYoteiUseFlg(_NiSouninTutiKibouFlg)
        End Get
        Set(value As String)
            _NiSouninTutiKibouFlg = value
        End Set
    End Property
    ''' <summary>
    ''' （配達先）受領通知Ｅメールアドレス
    ''' </summary>
    Public Property NiSouninEmailAddress As String
        Get
            Return _NiSouninEmailAddress
        End Get
        Set(value As String)
            _NiSouninEmailAddress = value
        End Set
    End Property
    ''' <summary>
    ''' （配達先）受領通知種別
    ''' </summary>
    Public Property NiSouninEmailSyubetu As String
        Get
            Return Consts.InputType.GetYoteiInputType(_NiSouninEmailSyubetu)
        End Get
        Set(value As String)
            _NiSouninEmailSyubetu = value
        End Set
    End Property
    ''' <summary>
    ''' データ識別区分
    ''' </summary>
    Public Property DataDiscernmentKbn As String
        Get
            Return _DataDiscernmentKbn
        End Get
        Set(value As String)
            _DataDiscernmentKbn = value
        End Set
    End Property
    ''' <summary>
    ''' 通知区分
    ''' </summary>
    Public Property TutiKbn As String
        Get
            Return _TutiKbn
        End Get
        Set(value As String)
            _TutiKbn = value
        End Set
    End Property
    ''' <summary>
    ''' 通知用Ｅメールアドレス
    ''' </summary>
    Public Property TutiEmailAddress As String
        Get
            Return _TutiEmailAddress
        End Get
        Set(value As String)
            _TutiEmailAddress = value
        End Set
    End Property
    ''' <summary>
    ''' 予備4
    ''' </summary>
    Public Property Yobi4 As String
        Get
            Return _yobi4
        End Get
        Set(value As String)
            _yobi4 = value
        End Set
    End Property
    ''' <summary>
    ''' 返品対象区分
    ''' </summary>
    Public Property HenpinTaiouKbn As String
        Get
            Return _HenpinTaiouKbn
        End Get
        Set(value As String)
            _HenpinTaiouKbn = value
        End Set
    End Property
    ''' <summary>
    ''' 配達先自宅郵便番号
    ''' </summary>
    Public Property NiTodokesakiHomeZipNo As String
        Get
            Return _NiTodokesakiHomeZipNo
        End Get
        Set(value As String)
            ' Stored as given, without the narrowing applied to TdkZip and IriZip.
            _NiTodokesakiHomeZipNo = value
        End Set
    End Property
    ''' <summary>
    ''' 配達先自宅住所１
    ''' </summary>
    Public Property NiTodokesakiHomeAddr1 As String
        Get
            Return _NiTodokesakiHomeAddr1
        End Get
        Set(value As String)
            _NiTodokesakiHomeAddr1 = value
        End Set
    End Property
    ''' <summary>
    ''' 配達先自宅住所２
    ''' </summary>
    Public Property NiTodokesakiHomeAddr2 As String
        Get
            Return _NiTodokesakiHomeAddr2
        End Get
        Set(value As String)
            _NiTodokesakiHomeAddr2 = value
        End Set
    End Property
    ''' <summary>
    ''' 配達先自宅住所３
    ''' </summary>
    Public Property NiTodokesakiHomeAddr3 As String
        Get
            Return _NiTodokesakiHomeAddr3
        End Get
        Set(value As String)
            _NiTodokesakiHomeAddr3 = value
        End Set
    End Property
    ''' <summary>
    ''' 配達先自宅住所４
    ''' </summary>
    Public Property NiTodokesakiHomeAddr4 As String
        Get
            Return _NiTodokesakiHomeAddr4
        End Get
        Set(value As String)
            _NiTodokesakiHomeAddr4 = value
        End Set
    End Property
    ''' <summary>
    ''' 外部倉庫発送基幹情報システム管理№
    ''' </summary>
    Public Property RenkeiKanriNo As String
        Get
            Return _RenkeiKanriNo
        End Get
        Set(value As String)
            _RenkeiKanriNo = value
        End Set
    End Property
    ''' <summary>
    ''' 予備5
    ''' </summary>
    Public Property Yobi5 As String
        Get
            Return _yobi5
        End Get
        Set(value As String)
            _yobi5 = value
        End Set
    End Property
    ''' <summary>
    ''' 半角変換処理
    ''' </summary>
    Private Function ConvertNarrow(ByVal value As String) As String
        ' Returns an empty string for Nothing. Otherwise it returns StrConv with VbStrConv.Narrow,
        ' so, for example, ＡＢ１ becomes AB1.
        If value Is Nothing Then
            Return ""
        Else
            Return StrConv(value, VbStrConv.Narrow)
        End If
    End Function
    ''' <summary>
    ''' 全角変換処理
    ''' </summary>
    Private Function ConvertWide(ByVal value As String, ByVal isSpaceDelete As Boolean) As String

        ' Builds a string whose characters are all judged full-width. Nothing gives an empty
        ' string. Otherwise the text is widened, two characters are swapped, every character still
        ' judged half-width becomes a white square, and full-width spaces are removed only when
        ' requested.
        If value Is Nothing Then
            Return ""
        End If

        ' Widening comes first, so the loop below replaces only what the widening left half-width.
        value = StrConv(value, VbStrConv.Wide)

        Dim a As String = ""
        Dim i As Integer = 0

        '文字バックスラッシュ 機種依存文字の変換JIS⇒Shift-JIS
        value = value.Replace("\", "￥")

        '文字バックスラッシュ 機種依存文字の変換JIS⇒Shift-JIS
        value = value.Replace("―", "－")


        ' Mid is 1-based, so i runs from 1 to Length and each call yields exactly one character,
        ' which means StringNarrowOrWide never returns 0 here. Example: in a three-character
        ' string where only the middle character is still judged half-width, the result keeps the
        ' outer two and has a white square in the middle.
        For i = 1 To value.Length

            If StringNarrowOrWide(Mid(value, i, 1)) = 1 Then
                a += "□"
            Else
                '全角ならそのまま
                a += Mid(value, i, 1)
            End If

        Next i

        ' The loop result replaces the input before space removal, so removal works on the already
        ' squared text.
        value = a

        'スペース削除設定
        If isSpaceDelete AndAlso _isSpaceDelete Then
            ' Full-width spaces are stripped only when both the caller's argument and the
            ' constructor flag are True. If either is False, they are kept.
            value = value.Replace("　", "")
        End If

        Return value

    End Function
    ''' <summary>
    ''' 文字判定処理
    ''' </summary>
    ''' <remarks>1=半角2=全角</remarks>
    Private Function StringNarrowOrWide(ByVal ChkString As String) As Integer
        ' Returns 0 for any input whose length is not 1, including an empty string or Nothing,
        ' since Len of Nothing is 0.
        If Len(ChkString) = 1 Then
            ' Asc returns the character code in the current ANSI code page. Values 0 to 255 count
            ' as half-width, and anything else, including the negative values Asc can give for
            ' double-byte characters, counts as full-width.
            If Asc(ChkString) >= 0 And Asc(ChkString) <= 255 Then
                '半角
                Return 1
            Else
                '全角
                Return 2
            End If
        Else
            Return 0

        End If
    End Function
    ''' <summary>
    ''' 指定長で文字を分ける
    ''' </summary>
    Private Sub StringCut(ByRef inValue As String, ByRef outValue As String, ByVal length As Integer)

        ' Moves the first length characters of inValue into outValue and leaves the rest in
        ' inValue. It counts String characters, not bytes. Example: inValue ABCDEFG with length 3
        ' gives outValue ABC and inValue DEFG.
        outValue = ""

        If Not String.IsNullOrEmpty(inValue) Then

            ' When the whole remainder fits, it moves out in one go and inValue becomes empty, so
            ' repeated calls drain the input. Empty or Nothing input leaves inValue untouched and
            ' outValue empty.
            If inValue.Length <= length Then
                outValue = inValue
                inValue = ""
                Return
            End If

            ' With length 0, outValue becomes empty and inValue keeps all its characters, so a
            ' loop calling this with 0 never drains the input.
            outValue = inValue.Substring(0, length)
            inValue = inValue.Substring(length)

        End If

    End Sub


End Class
End Namespace
