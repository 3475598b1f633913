Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms
Imports Norroto.SCat.DlvCo.Galdenex.Consts.SyukaYoteiOutputType

Namespace Forms
    ''' <summary>
    ''' Designer component that writes shipment plan entities as fixed-width records. User-facing
    ''' failures show a dialog and return False, except NotEmptyDirectory on single-file output,
    ''' which throws.
    ''' </summary>
    <ToolboxBitmap(GetType(UserControl))>
    Public Class ShipmentPlanEdiFixedWriter
        Inherits System.ComponentModel.Component

        Public Const TUTIKIBOU_0 As String = "0"
        Public Const TUTIKIBOU_1 As String = "1"
        Public Const TUTIKIBOU_2 As String = "2"

        ''' <summary> [ 本紙が1枚目 / ... ] の判定用定数 </summary>
        Public Const KISYU_SYUBETU_1 As String = "1"
        ''' <summary> [ 白紙が1枚目 / ... ] の判定用定数 </summary>
        Public Const KISYU_SYUBETU_2 As String = "2"

        Protected _isSpaceDelete As Boolean = True
        Protected _isFieldsErrorCheck As Boolean = True

        Protected _exportFileAction As ExportFileActionList = ExportFileActionList.ShowQesMessage
        Protected _waitButton As Core.Forms.ButtonExBase = Nothing

        Private _syukaYoteiStrkKbn As String
        Private _syukaYoteiType As String
        Protected _splitRecord As Integer = 1000

        ''' <summary>
        ''' Default names per layout. Only _exportFileName can be changed from outside, through
        ''' ExportFileName.
        ''' </summary>
        Protected _exportFileName As String = "suyotei2.dat"
        Protected _exportFileName992 As String = "suyotei.dat"
        Protected _exportFileNameMax As String = "maxlayout.dat"
        Protected _exportFileNameMaxASP As String = "maxlayout.csv"

        <System.ComponentModel.Browsable(True),
        System.ComponentModel.DefaultValue(True),
        System.ComponentModel.Description("CreateWriteEntityメソッドにより生成されるエンティティで住所や名称項目から自動的にスペースが削除されるようにするにはTrueを設定してください。"),
        System.ComponentModel.Category("Extend - 動作")>
        Public Property IsSpaceDelete() As Boolean
            Get
                Return _isSpaceDelete
            End Get
            Set(ByVal value As Boolean)
                _isSpaceDelete = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True),
        System.ComponentModel.DefaultValue(True),
        System.ComponentModel.Description("出力項目の簡易チェックを行う場合は、Trueを設定してください。簡易チェックは、[ 必須チェック、全角混在チェック ]となります。"),
        System.ComponentModel.Category("Extend - 動作")>
        Public Property IsFieldsErrorCheck() As Boolean
            Get
                Return _isFieldsErrorCheck
            End Get
            Set(ByVal value As Boolean)
                _isFieldsErrorCheck = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True),
        System.ComponentModel.DefaultValue(GetType(ExportFileActionList), "ShowQesMessage"),
        System.ComponentModel.Description("ファイル出力時の動作を設定してください。"),
        System.ComponentModel.Category("Extend - 動作")>
        Public Property ExportFileAction() As ExportFileActionList
            Get
                Return _exportFileAction
            End Get
            Set(ByVal value As ExportFileActionList)
                _exportFileAction = value
            End Set
        End Property

        <System.ComponentModel.Browsable(True),
        System.ComponentModel.DefaultValue(GetType(Core.Forms.ButtonExBase), "Nothing"),
        System.ComponentModel.Description("出荷予定データ出力メソッドを呼出時に待ち画面表示を使う場合は、実行するボタンを設定してください。ここにボタンを設定することでメッセージ表示のタイミングで待ち画面の表示・非表示を切り替えます。"),
        System.ComponentModel.Category("Extend - 動作")>
        Public Property WaitButton() As Core.Forms.ButtonExBase
            Get
                Return _waitButton
            End Get
            Set(ByVal value As Core.Forms.ButtonExBase)
                _waitButton = value
            End Set
        End Property

        ''' <summary>
        ''' 複数ファイルに出力する場合の分割レコード数です。
        ''' </summary>
        <System.ComponentModel.Browsable(True),
        System.ComponentModel.DefaultValue(1000),
        System.ComponentModel.Description("複数ファイルに出力する場合の分割レコード数を設定します。"),
        System.ComponentModel.Category("Extend - ヤマトビジネスメンバーズ関連")>
        Public Property SplitRecord() As Integer
            Get
                Return _splitRecord
            End Get
            Set(ByVal value As Integer)
                ' Values below 1 make every record its own file when dividing.
                _splitRecord = value
            End Set
        End Property

        ''' <summary>
        ''' ライブラリ内部で設定された出力ファイル名が使われます。複数ファイル作成時は、デフォルトの
        ''' ファイル名に連番が付加されて出力されます。このプロパティを設定することでファイル名の設定も
        ''' 変更することが可能です。
        ''' </summary>
        <System.ComponentModel.Browsable(True),
        System.ComponentModel.DefaultValue("suyotei.dat"),
        System.ComponentModel.Description("出力するファイル名を設定します。"),
        System.ComponentModel.Category("Extend - ヤマトビジネスメンバーズ関連")>
        Public Property ExportFileName() As String
            Get
                ' The name depends on SyukaYoteiStrkKbn and, for the max layout, on SyukaYoteiType
                ' ("3" gives the .csv name).
                If IsFixed992(_syukaYoteiStrkKbn) Then
                    Return _exportFileName992
                ElseIf IsMaxLayout(_syukaYoteiStrkKbn) Then
                    If _syukaYoteiType = "3" Then
                        Return _exportFileNameMaxASP
                    Else
                        Return _exportFileNameMax
                    End If
                Else
                    Return _exportFileName
                End If
            End Get
            Set(ByVal value As String)
                ' Only changes the name returned in the last branch of the getter. The 992 and max
                ' layout names cannot be changed through this property.
                _exportFileName = value
            End Set
        End Property

        Public Overridable Property SyukaYoteiStrkKbn As String
            Get
                Return _syukaYoteiStrkKbn
            End Get
            Set(value As String)
                _syukaYoteiStrkKbn = value
            End Set
        End Property


        Public Overridable Property SyukaYoteiType As String
            Get
                Return _syukaYoteiType
            End Get
            Set(value As String)
                _syukaYoteiType = value
            End Set
        End Property

        ''' <summary>
        ''' Entities made here get the current IsSpaceDelete value.
        ''' </summary>
        Public Function CreateWriteEntity() As Entity.ShipmentPlanEntity
            Return New Entity.ShipmentPlanEntity(_isSpaceDelete)
        End Function

        ''' <summary>
        ''' 出荷予定データ出力内容を１ファイルに出力します。
        ''' </summary>
        ''' <param name="spEntitys">出力対象リスト</param>
        ''' <param name="file">出力ファイル</param>
        Public Function CreateShipmentPlanFile(ByVal spEntitys As List(Of Entity.ShipmentPlanEntity), ByVal file As String) As Boolean
            ' This single-file path runs ExportFileCheck first, which throws when ExportFileAction
            ' is NotEmptyDirectory.
            Return CreateShipmentPlanFile(spEntitys, file, True)
        End Function

        ''' <summary>
        ''' 出荷予定データ出力内容を複数のファイルに出力します。
        ''' </summary>
        ''' <param name="spEntitys">出力対象リスト</param>
        ''' <param name="directory">フォルダ</param>
        ''' <param name="isDivide">分割するか</param>
        Public Function CreateShipmentPlanFiles(ByVal spEntitys As List(Of Entity.ShipmentPlanEntity), ByVal directory As String, ByVal isDivide As Boolean) As Boolean
            ' Deals with earlier output before anything is written. This may delete a previous
            ' suyotei folder and the top-level output file.
            If Not ExportManyFileCheck(directory, spEntitys.Count) Then
                Return False
            End If

            ' Built from the record count, so it holds one name per record, and only the first
            ' fileCounter entries are used. When the count does not exceed SplitRecord the names
            ' carry no folder, so a single batch goes straight into directory.
            Dim exportFileList As List(Of String) = CreateExportFileNameList(spEntitys.Count, isDivide)

            Dim fileCounter As Integer = 0
            Dim exportList As New List(Of Entity.ShipmentPlanEntity)
            ' A file is written when the batch reaches SplitRecord (only when isDivide is True) or
            ' at the last record. Example: 2500 records with SplitRecord 1000 and isDivide True
            ' give suyotei\1 and suyotei\2 with 1000 each and suyotei\3 with 500. With isDivide
            ' False all 2500 go into one file. An empty list writes nothing and returns True.
            ' Batches skip ExportFileCheck because ExportManyFileCheck has already handled old
            ' output, and ExportFileCheck throws for NotEmptyDirectory.
            For index As Integer = 0 To spEntitys.Count - 1
                '   一時リストへの追加
                exportList.Add(spEntitys(index))

                '   一時リストへの追加が完了したらその時点で出力データが作成できる場合にファイル作成
                '   [ ファイルの最後の処理 || ( [ ファイル分割指定 ] コンデション ) ]
                '       ファイル分割指定：[ 分割する指定 && 指定レコード数に達したか ]すでに実施済み
                If index = spEntitys.Count - 1 OrElse (isDivide AndAlso _splitRecord <= exportList.Count) Then
                    '   ファイル作成
                    Dim exportFilePath As String = directory.TrimEnd("\"c) & "\" & exportFileList(fileCounter)
                    '   一時リスト書込み
                    If Not CreateShipmentPlanFile(exportList, exportFilePath, False) Then
                        ' A failing batch stops the run, and files already written for earlier
                        ' batches stay.
                        Return False
                    End If

                    '   一時リストクリア
                    exportList = New List(Of Entity.ShipmentPlanEntity)
                    fileCounter += 1
                End If
            Next

            Return True
        End Function

        ''' <summary>
        ''' 出荷予定データ出力内容を出力します。
        ''' </summary>
        ''' <param name="spEntitys">出力対象リスト</param>
        ''' <param name="file">出力ファイルパス</param>
        Protected Function CreateShipmentPlanFile(ByVal spEntitys As List(Of Entity.ShipmentPlanEntity), ByVal file As String, ByVal isExportFileCheck As Boolean) As Boolean
            ' Only the single-file entry passes True.
            If isExportFileCheck Then
                If Not ExportFileCheck(file) Then
                    Return False
                End If
            End If

            Using _writer As New Core.IO.ExportFixedWriter
                ' GetDirectoryName returns an empty string for a bare file name, and
                ' CreateDirectory then throws, so file must include a folder. The numbered suyotei
                ' folders for divided output are created here.
                Dim folder As String = System.IO.Path.GetDirectoryName(file)
                If Not System.IO.Directory.Exists(folder) Then
                    System.IO.Directory.CreateDirectory(folder)
                End If

                '   出力ファイルオープン
                _writer.Open(file, False)

                ' Each record is checked right before it is written. A failing check returns False
                ' after the file has been opened and the earlier records passed to the writer, and
                ' Using still disposes the writer.
                For index As Integer = 0 To spEntitys.Count - 1
                    '   必須チェック等の簡易チェック
                    If Not EasyErrorCheck(spEntitys(index)) Then
                        Return False
                    End If

                    '   項目セット処理
                    WriteFields(_writer, spEntitys(index))

                    '   行追加
                    _writer.Write()
                Next
            End Using

            Return True
        End Function

        ''' <summary>
        ''' Writes one max layout record. Its length depends on SyukaYoteiStrkKbn, since "3" and "5"
        ''' take different blocks below, and it always closes with a 2-character CRLF field.
        ''' </summary>
        Private Sub WriteFieldsMax(ByVal writer As Core.IO.ExportFixedWriter, ByVal spEntity As Entity.ShipmentPlanEntity)
            With spEntity
                '   1-1	02001	出荷番号	シュッカバンゴウ	ShipmentNumber	3				X(23)	右	半角
                SetFieldRH(writer, .ShipmentNumber, 23)

                '   1-2	02002	送り状番号	オクリジョウバンゴウ	InvoiceNumber	4				X(12)	右	半角
                SetFieldRH(writer, .InvoiceNumber, 12)

                '   1-3	02003	荷送人コード	ニオクリニンコード	ShipperCode	5				X(20)	右	半角
                SetFieldRH(writer, .SinNinusiCode, 20)

                '   1-4	02004	予備(フィラ)	ヨビフィラー	Yobi1				X(12)	右	半角
                SetFieldRH(writer, "", 12)

                '   1-5	02005	（予備)	ゼンカク_5	Reserve3				X(30)	右	全角
                SetFieldRBH(writer, "", 30)

                '   1-6	02006	集荷希望LT日	シュカキボウエルティーヒ	ShipmentPlanLTDay				X(8)	右	半角
                SetFieldRH(writer, "", 8)

                '   1-7	02007	集荷希望LT時間	シュカキボウエルティージカン	ShipmentPlanLTTime				X(15)	右	半角
                SetFieldRH(writer, "", 15)

                '   1-8	02008	サービスコード	サービスコード	ServiceCode				9V99	右	半角
                SetFieldLN(writer, 0, 2)

                '   1-9	02009	荷送人電話番号-3	ニオクリニンデンワバンゴウ_3	TdkTel3				X(8)	右	半角
                SetFieldRH(writer, "", 8)

                '   1-10	02010	荷送人電話番号-4	ニオクリニンデンワバンゴウ_4	TdkTel4				X(4)	右	半角
                SetFieldRH(writer, "", 4)

                '   1-11	02013	発行人コード	ハッコウニンコード	HakkoNinusiCode				X(12)	右	半角
                SetFieldRH(writer, .HatuNinusiCode, 12)

                '   1-12	02014	お届け先コード	オトドケサキコード	DestinationCode				X(12)	右	半角
                SetFieldRH(writer, .TdkCode, 12)

                '   1-13	02015	お届け先郵便番号	オトドケサキユウビンバンゴウ	DestinationZipCode				X(7)	右	半角
                SetFieldRH(writer, .TdkZip, 7)

                '   1-14	02016	お届け先電話番号	オトドケサキデンワバンゴウ	DestinationTel				X(15)	右	半角
                SetFieldRH(writer, .TdkTel, 15)

                '   1-15	02017	お届け先住所	オトドケサキジュウショ	DestinationAddress				X(96)	右	全角
                SetFieldRBH(writer, .TdkAddrAll, 96)

                '   1-16	02018	お届け先住所（会社・部門名）	オトドケサキジュウショカイシャブモンメイ	DestinationAddressCompany				X(100)	右	全角
                SetFieldRBH(writer, .TdkSectionAll, 100)

                '   1-17	02019	お届け先名称	オトドケサキメイショウ	DestinationName				X(50)	右	全角
                SetFieldRBH(writer, .TdkName, 50)

                '   1-18	02021	収集先コード	シュウシュウサキコード	FetchCode				X(12)	右	半角
                SetFieldRH(writer, .IriCode, 12)

                '   1-19	02022	収集先郵便番号	シュウシュウサキユウビンバンゴウ	FetchZipCode				X(7)	右	半角
                SetFieldRH(writer, .IriZip, 7)

                '   1-20	02023	収集先電話番号	シュウシュウサキデンワバンゴウ	FetchTel				X(15)	右	半角
                SetFieldRH(writer, .IriTel, 15)

                '   1-21	02024	収集先住所	シュウシュウサキジュウショ	FetchAddress				X(96)	右	全角
                SetFieldRBH(writer, .IriAddrAll, 96)

                '   1-22	02025	収集先住所（会社・部門名）	シュウシュウサキジュウショカイシャブモンメイ	FetchAddressCompany				X(100)	右	全角
                SetFieldRBH(writer, "", 100)

                '   1-23	02026	収集先名称	シュウシュウサキメイショウ	FetchName				X(50)	右	全角
                SetFieldRBH(writer, .IriName, 50)

                '   1-24	02031	集荷日	シュウカビ	ShipmentPlanDate				X(8)	右	半角
                SetFieldRH(writer, .ShipmentPlanDate, 8)

                '   1-25	02032	集荷時間	シュウカジカン	ShipmentPlanTime				X(2)	右	半角
                SetFieldRH(writer, "", 2)

                '   1-26	02033	出荷予定日	シュッカヨテイビ	DeliveryAppointmentDay				X(8)	右	半角
                SetFieldRH(writer, .DeliveryAppointmentDay, 8)

                '   1-27	02034	出荷予定時間	シュッカヨテイジカン	DeliveryAppointmentTime				X(2)	右	半角
                SetFieldRH(writer, .DeliveryAppointmentTime, 2)

                '   1-28	02035	サイズ	サイズ	SizeCode				X(4)	右	半角
                SetFieldRH(writer, .SizeCode, 4)

                '   1-29	02036	荷扱い注意1	ニアツカイチュウイ_1	Niatsukai1				X(1)	右	半角
                SetFieldRH(writer, .Niatsukai1, 1)

                '   1-30	02037	荷扱い注意2	ニアツカイチュウイ_2	Niatsukai2				X(1)	右	半角
                SetFieldRH(writer, .Niatsukai2, 1)

                '   1-31	02038	荷扱い	ニアツカイ	HandlingCondition				X(30)	右	全角
                SetFieldRBH(writer, .HandlingCondition, 30)

                '   1-32	02039	梱口数	コンクチスウ	KoguchiNum				9(3)	右	半角
                SetFieldLN(writer, .KoguchiNum, 3)

                '   1-33	02040	クール便区分	クールビンクブン	CoolKbn				X(1)	右	半角
                SetFieldRH(writer, .CoolKbn, 1)

                '   1-34	02041	品代	シナダイ	ItemPrice				X(7)	右	半角
                SetFieldLN(writer, .ItemPrice.Value, 7)

                '   1-35	02042	出荷区分	シュッカクブン	ShipmentKbn				X(1)	右	半角
                SetFieldRH(writer, .ShipmentKbn, 1)

                '   1-36	02043	（予備)	ゼンカク_6	Reserve4				X(3)	右	全角
                SetFieldRH(writer, "", 3)

                '   1-37	02044	品名1	シナメイ_1	ItemName1				X(30)	右	全角
                SetFieldRBH(writer, .ItemName, 30)

                '   1-38	02045	品名2	シナメイ_2	ItemName2				X(30)	右	全角
                SetFieldRBH(writer, .ItemName2, 30)

                '   1-39	02046	品コード	シナコード	ItemCode				X(30)	右	半角
                SetFieldRH(writer, .ItemCode, 30)

                '   1-40	02047	出荷品名	シュッカヒンメイ	ShipmentItemName				X(50)	右	全角
                SetFieldRBH(writer, .ItemName, 50)

                '   1-41	02048	重量DEPRBN	ジュウリョウデプレビーエヌ	Weight1				9(2)	右	半角
                SetFieldLN(writer, 0, 2)

                '   1-42	02049	重量	ジュウリョウ	Weight2				9(7)	右	半角
                SetFieldLN(writer, 0, 7)

                '   1-43	02050	出荷先フラグ	シュッカサキフラグ	DestinationFlg				X(2)	右	半角
                SetFieldRH(writer, "", 2)

                '   1-44	02051	予備(フィラ)	ヨビフィラー	Yobi2				9(2)	右	半角
                SetFieldRH(writer, "", 2)

                '   1-45	02052	送り状備考	オクリジョウビコウ	Biko				X(20)	右	全角
                SetFieldRBH(writer, "", 20)

                '   1-46	02053	伝票番号	デンピョウバンゴウ	InvoiceNumber2				X(40)	右	半角
                SetFieldRBH(writer, .Biko, 40)

                '   1-47	02054	伝票備考	デンピョウビコウ	Biko2				X(64)	右	全角
                SetFieldRH(writer, "", 64)

                '   1-48	02055	（予備)	ゼンカク_7	Reserve5				X(64)	右	全角
                SetFieldRH(writer, "", 64)

                '   1-49	02056	品分類コード	シナブンルイコード	Reserve6				X(1)	右	半角
                SetFieldRH(writer, "", 1)

                '   1-50	02057	都道府県zNZ市区町村	トドウフケンジチンクチョウソン	Reserve7				X(3)	右	全角
                SetFieldRH(writer, "", 3)

                '   1-51	02058	緯度	イド	Reserve8				9(2)	右	半角
                SetFieldLN(writer, 0, 2)

                '   1-52	02059	経度	ケイド	Reserve9				X(50)	右	全角
                SetFieldRBH(writer, .AnyValue1, 50)

                '   1-53	02060	（予備)	ゼンカク_8	Reserve10				X(50)	右	全角
                SetFieldRBH(writer, .AnyValue2, 50)

                '   1-54	02061	（予備)	ゼンカク_9	Reserve11				X(50)	右	全角
                SetFieldRBH(writer, .AnyValue3, 50)

                '   1-55	02062	（予備)	ゼンカク_10	Reserve12				X(6)	右	全角
                SetFieldRBH(writer, .Yobi1, 6)

                '   1-56	02063	運賃請求先コード	ウンチンセイキュウサキコード	FareRequestCode				X(12)	右	半角
                SetFieldRH(writer, .FareRequestCode, 12)

                '   1-57	02064	運賃請求先コード	ウンチンセイキュウサキコードエダバン	FareRequestSubCode				X(3)	右	半角
                SetFieldRH(writer, .FareRequestSubCode, 3)

                '   1-58	02065	仕分けコード	シワケコード	AssortmentCode				X(7)	右	半角
                SetFieldRH(writer, .AssortmentCode, 7)

                '   1-59	02066	運送品標記用品コード	ウンソウヒンヒョウキヨウヒンコード	ItemCode				X(30)	右	半角
                SetFieldRH(writer, .ItemCode, 30)

                '   1-60	02067	荷送人コード	ニオクリニンコード	Reserve13				X(20)	右	半角
                SetFieldRH(writer, .MailSinNinusiCode, 20)

                ' Kind "5" fills the same four slots (1 + 60 + 1 + 148 units) from the ZizenTuti
                ' fields instead of the Oyt fields, so later positions do not move.
                If .SyukaYoteiStrkKbn = "5" Then
                    '   1-61	03004	荷送人コード	ニオクリニンコード	Reserve14				X(1)	右	半角
                    '   1-62	03005	荷送人コード	ニオクリニンコード	Reserve15				X(60)	右	半角
                    '   1-63	03006	荷送人コード	ニオクリニンコード	Reserve16				X(1)	右	半角
                    '   1-64	03007	荷送人コード	ニオクリニンコード	Reserve17				X(148)	右	半角
                    SetFieldRH(writer, .ZizenTutiKibouFlg, 1)
                    SetFieldRH(writer, .ZizenTutiEmailAddress, 60)
                    SetFieldRH(writer, .ZizenTutiSyubetu, 1)
                    SetFieldRBH(writer, .ZizenTutiMessage, 148)
                Else
                    '   1-61	03004	荷送人コード	ニオクリニンコード	Reserve14				X(1)	右	半角
                    '   1-62	03005	荷送人コード	ニオクリニンコード	Reserve15				X(60)	右	半角
                    '   1-63	03006	荷送人コード	ニオクリニンコード	Reserve16				X(1)	右	半角
                    '   1-64	03007	荷送人コード	ニオクリニンコード	Reserve17				X(148)	右	半角
                    SetFieldRH(writer, .OytUseFlg, 1)
                    SetFieldRH(writer, .OytMailAddress, 60)
                    SetFieldRH(writer, .InputType, 1)
                    SetFieldRBH(writer, .OytMailMessage, 148)
                End If

                '   1-65	03008	荷送人コード	ニオクリニンコード	Reserve18				X(1)	右	半角
                '   1-66	03009	荷送人コード	ニオクリニンコード	Reserve19				X(60)	右	半角
                '   1-67	03010	荷送人コード	ニオクリニンコード	Reserve20				X(1)	右	半角
                '   1-68	03011	荷送人コード	ニオクリニンコード	Reserve21				X(148)	右	半角
                SetFieldRH(writer, .OkrUseFlg, 1)
                SetFieldRH(writer, .OkrMailAddress, 60)
                ' InputType is written here as well as into the matching slot of the block above
                ' when the kind is not "5".
                SetFieldRH(writer, .InputType, 1)
                SetFieldRBH(writer, .OkrMailMessage, 148)

                '   1-69	03012	荷送人コード	ニオクリニンコード	Reserve22				X(1)	右	半角
                SetFieldRH(writer, .OkurijoHakoKbn, 1)

                '   1-70	03013	荷送人コード	ニオクリニンコード	Reserve23				X(1)	右	半角
                SetFieldRH(writer, .SyukaYoteiSksiKbn, 1)

                '   1-71	03014	荷送人コード	ニオクリニンコード	Reserve24				X(1)	右	半角
                SetFieldRH(writer, .ImageKbn, 1)

                ' Kind "3" writes Yobi2 at 50 units and ends this block. Other kinds write Yobi2
                ' at 20 followed by 30 + 20 + 200 + 6, 276 units in all, so kind "3" records are
                ' 226 units shorter from here on.
                If .SyukaYoteiStrkKbn = "3" Then
                    '   1-72	03015	荷送人コード	ニオクリニンコード	Reserve25				X(50)	右	全角
                    SetFieldRBH(writer, .Yobi2, 50)
                Else
                    '   1-72	03015	荷送人コード	ニオクリニンコード	Reserve25				X(20)	右	全角
                    SetFieldRBH(writer, .Yobi2, 20)

                    '   1-73	03016	（予備)	ゼンカク_11	Reserve26				X(30)	右	全角
                    SetFieldRBH(writer, .Yobi3, 30)

                    '   1-73	03016	（予備)	ゼンカク_11	pluralBundleKey				X(20)	右	半角
                    SetFieldRH(writer, .pluralBundleKey, 20)


                    '   1-74	03017	検索キー項目1	ケンサクキーコウモク_1	DataSearchKeyTitle1				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKeyTitle1, 20)

                    '   1-75	03018	検索キー内容1	ケンサクキーナイヨウ_1	DataSearchKey1				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKey1, 20)

                    '   1-76	03019	検索キー項目2	ケンサクキーコウモク_2	DataSearchKeyTitle2				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKeyTitle2, 20)

                    '   1-77	03020	検索キー内容2	ケンサクキーナイヨウ_2	DataSearchKey2				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKey2, 20)

                    '   1-78	03021	検索キー項目3	ケンサクキーコウモク_3	DataSearchKeyTitle3				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKeyTitle3, 20)

                    '   1-79	03022	検索キー内容3	ケンサクキーナイヨウ_3	DataSearchKey3				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKey3, 20)

                    '   1-80	03023	検索キー項目4	ケンサクキーコウモク_4	DataSearchKeyTitle4				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKeyTitle4, 20)

                    '   1-81	03024	検索キー内容4	ケンサクキーナイヨウ_4				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKey4, 20)

                    '   1-82	03025	検索キー項目5	ケンサクキーコウモク_5	DataSearchKeyTitle5				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKeyTitle5, 20)

                    '   1-83	03026	検索キー内容5	ケンサクキーナイヨウ_5	DatasSrchKeyCont5				X(20)	右	全角
                    SetFieldRBH(writer, .SearchKey5, 20)

                    '   1-84	03027	（予備)	ゼンカク_13	CustodyTenCode				X(6)	右	全角
                    SetFieldRH(writer, .CustodyTenCode, 6)

                End If


                ' Only kind "5" appends these 1 + 1 + 60 + 1 = 63 units before the CRLF field, so
                ' its record is longer than the others.
                If .SyukaYoteiStrkKbn = "5" Then
                    '   1-85	04003	データ識別	データシキベツ	DataSikibetsu				X(1)	右	半角
                    SetFieldRH(writer, .DataSikibetu, 1)

                    '   1-86	04004	荷送人コード	ニソウニンツチキボウフラグ	Reserve27				X(1)	右	半角
                    SetFieldRH(writer, .NiSouninTutiKibouFlg, 1)

                    '   1-87	04005	荷送人コード	ニソウニンメールアドレス	Reserve28				X(60)	右	半角
                    SetFieldRH(writer, .NiSouninEmailAddress, 60)

                    '   1-88	04006	荷送人コード	ニソウニンメールシュベツ	Reserve29				X(1)	右	半角
                    SetFieldRH(writer, .NiSouninEmailSyubetu, 1)
                End If

                '-- レコード追加
                SetFieldRH(writer, vbCrLf, 2)
            End With
        End Sub

        ''' <summary>
        ''' ItemPrice.Value is read in both layouts and throws InvalidOperationException when
        ''' ItemPrice has no value. Such records are rejected beforehand only by EasyErrorCheck, and
        ''' only while IsFieldsErrorCheck is True.
        ''' </summary>
        Private Sub WriteFields(ByVal writer As Core.IO.ExportFixedWriter, ByVal spEntity As Entity.ShipmentPlanEntity)
            With spEntity
                ' The layout is picked per record from the entity's own SyukaYoteiStrkKbn, while
                ' ExportFileName goes by this component's SyukaYoteiStrkKbn. Nothing here ties the
                ' two together, so one file may hold records of different layouts.
                If IsMaxLayout(.SyukaYoteiStrkKbn) Then
                    WriteFieldsMax(writer, spEntity)
                    Return
                End If

                '1-2	12	21.受領データ基本情報	03.出荷番号	SyukaNo	2				X(20)	1
                SetFieldRH(writer, .ShipmentNumber, 20)

                '1-3	13	22.送り状その他情報	8.送り状番号	OkurijoNo	3				X(12)	1
                SetFieldRH(writer, .InvoiceNumber, 12)

                '1-4	14	22.送り状その他情報	11.荷届先電話番号	TdkTel	4		○上少04		X(12)	1
                SetFieldRH(writer, .TdkTel, 12)

                '1-5	15	23.お届け先情報	01.お届け先名称	TdkName	5		○上少06		X(30)	1
                SetFieldRBH(writer, .TdkName, 30)

                '1-6	16	23.お届け先情報	02.お届け先郵便番号	TdkZip	6		○上少02	○0	X(7)	1
                SetFieldRH(writer, .TdkZip, 7)

                '1-7	17	23.お届け先情報	03.お届け先住所1	TdkAddr1	7		○上少10		X(8)	1
                SetFieldRBH(writer, .TdkAddr1, 8)

                '1-8	18	23.お届け先情報	04.お届け先住所2	TdkAddr2	8		○上少10		X(24)	1
                SetFieldRBH(writer, .TdkAddr2, 24)

                '1-9	19	23.お届け先情報	05.お届け先住所3	TdkAddr3	9		○上少10		X(32)	1
                SetFieldRBH(writer, .TdkAddr3, 32)

                '1-10	1A	23.お届け先情報	06.お届け先住所4	TdkAddr4	10		○上少10		X(32)	1
                SetFieldRBH(writer, .TdkAddr4, 32)

                '1-11	1B	23.お届け先情報	09.お届け先住所（会社・部門名)1	TdkSection1	11		○上少10		X(50)	1
                SetFieldRBH(writer, .TdkSection1, 50)

                '1-12	1C	23.お届け先情報	10.お届け先住所（会社・部門名)2	TdkSection2	12		○上少10		X(50)	1
                SetFieldRBH(writer, .TdkSection2, 50)

                '1-13	1D	24.依頼主情報	01.依頼主電話番号	IriTel	13		○上少06		X(12)	1
                SetFieldRH(writer, .IriTel, 12)

                '1-14	1E	24.依頼主情報	02.依頼主名	IriName	14		○上少06		X(30)	1
                SetFieldRBH(writer, .IriName, 30)

                '1-15	1F	24.依頼主情報	04.依頼主住所1	IriAddr1	15		○上少10		X(8)	1
                SetFieldRBH(writer, .IriAddr1, 8)

                '1-16	1G	24.依頼主情報	05.依頼主住所2	IriAddr2	16		○上少10		X(24)	1
                SetFieldRBH(writer, .IriAddr2, 24)

                '1-17	1H	24.依頼主情報	06.依頼主住所3	IriAddr3	17		○上少10		X(32)	1
                SetFieldRBH(writer, .IriAddr3, 32)

                '1-18	1I	24.依頼主情報	07.依頼主住所4	IriAddr4	18		○上少10		X(32)	1
                SetFieldRBH(writer, .IriAddr4, 32)

                '1-19	1J	31.運賃管理番号	02.運賃請求先コード	FareRequestCode	19				X(12)	1
                SetFieldRH(writer, .FareRequestCode, 12)

                '1-20	1K	31.運賃管理番号	03.運賃請求先コード枝番	FareRequestSubCode	20				X(3)	1
                SetFieldRH(writer, .FareRequestSubCode, 3)

                '1-21	1L	払出人コード	Filler1	Filler1	21				X(3)	1
                SetFieldRH(writer, .Filler1, 3)

                '1-22	1M	31.運賃管理番号	04.仕分けコード	AssortmentCode	22				X(7)	1
                SetFieldRH(writer, .AssortmentCode, 7)

                '1-23	1N	34.サービス情報	04.品名コード1	ItemCode	23				X(30)	1
                SetFieldRH(writer, .ItemCode, 30)

                '1-24	1O	34.サービス情報	05.出荷品名1	ItemName	24		●上少03	　	X(50)	1
                SetFieldRBH(writer, .ItemName, 50)

                '1-25	1P	43.出荷荷物情報	10.サイズコード	SizeCode	25				X(4)	1
                SetFieldRH(writer, .SizeCode, 4)

                '1-26	1Q	43.出荷荷物情報	11.荷扱い	Niatukai	26		●上少05	　	X(20)	1
                SetFieldRBH(writer, .HandlingCondition, 20)

                '1-27	1R	43.出荷荷物情報	21.品代金	ItemPrice	27				9(7)	1
                SetFieldLN(writer, .ItemPrice.Value, 7)

                '1-28	1S	43.出荷荷物情報	22.クール区分	CoolKbn	28				X(1)	1
                SetFieldRH(writer, .CoolKbn, 1)

                '1-29	1T	50.個人情報	01.荷受人コード	TdkCode	29				X(12)	1
                SetFieldRH(writer, .TdkCode, 12)

                '1-30	1U	61.出荷予定情報	01.出荷予定日	SyukaYoteiDate	30			○0	X(8)	1
                SetFieldRH(writer, .ShipmentPlanDate, 8)

                '1-31	1V	61.出荷予定情報	02.配達予定日	HaitatuYoteiDate	31			○0	X(8)	1
                SetFieldRH(writer, .DeliveryAppointmentDay, 8)

                '1-32	1W	61.出荷予定情報	03.配達予定時間帯	HaitatuYoteiJikantai	32			○0	X(2)	1
                SetFieldRH(writer, .DeliveryAppointmentTime, 2)

                '1-33	1X	61.出荷予定情報	04.出荷区分	SyukkaKbn	33				X(1)	1
                SetFieldRH(writer, .ShipmentKbn, 1)

                ' The fields above total 583 width units. Each branch below adds exactly 409: mail
                ' is 20+1+1+60+1+148+1+60+1+116, the other is
                ' 20+1+1+60+1+148+15+1+7+8+24+32+32+50+9, and the default is one 409 filler. So
                ' every fixed layout reaches the same position, 992 units in.
                If IsFixedMail(.SyukaYoteiStrkKbn) Then
                    '1-34	14.その他出力管理番号1	SinNinusiCode	35				MSG033.txt		35	1
                    SetFieldRH(writer, .MailSinNinusiCode, 20)

                    '1-35	01	12.そ 号	DataSikibetu	36				1		1	1
                    SetFieldRH(writer, .DataSikibetu, 1)

                    '1-36	02	13.出荷明細連絡情報	01.荷届先メール情報	TdkFlg	37				MSG034.txt		37	1
                    SetFieldRH(writer, .NiTodokesakiTutiKibouFlg, 1)

                    '1-37	03	-	02.荷届先メールアドレス	TdkEmailAddress	38				(　指定なし)		38	1
                    SetFieldRH(writer, .NiTodokesakiEmailAddress, 60)

                    '1-38	04	-	03.メール種別	TdkEmailKbn	39				MSG017.txt		39	1
                    SetFieldRH(writer, .NiTodokesakiEmailSyubetu, 1)

                    '1-39	05	-	04.メールメッセージ	TdkEmailMsg	40		●上少17	●下少22	X(148)	1
                    SetFieldRBH(writer, .NiTodokesakiMessage, 148)

                    '1-40	06	-	05.依頼主連絡情報	IriFlg	41	53			X(1)	1
                    SetFieldRH(writer, .NiSouninTutiKibouFlg, 1)

                    '1-41	07	-	06.依頼主メールアドレス	IriEmailAddress	42	56			X(60)	1
                    SetFieldRH(writer, .NiSouninEmailAddress, 60)

                    '1-42	08	-	07.メール種別	IriEmailKbn	43	1122			X(1)	1
                    SetFieldRH(writer, .NiSouninEmailSyubetu, 1)

                    SetFieldRH(writer, .Filler2, 116)
                ElseIf IsFixed1220Uketorisentaku(.SyukaYoteiStrkKbn) Then
                    '1-34	14.その他出力管理番号1	SinNinusiCode	35				MSG033.txt		35	1
                    SetFieldRH(writer, .SinNinusiCode, 20)

                    '1-35	01	12.区分・データ識別区分	DataKbn1	36				1		1	1
                    SetFieldRH(writer, .DataDiscernmentKbn, 1)

                    '1-36	02	13.出荷明細連絡情報	01.選択受取指定連絡種別	SentakuUketoriSiteiRenrakuSyubetu	37				MSG034.txt		37	1
                    SetFieldRH(writer, .TutiKbn, 1)

                    '1-37	03	-	02.選択受取指定連絡先メールアドレス	SentakuUketoriSiteiRenrakuEmailAddress	38				(　指定なし)		38	1
                    SetFieldRH(writer, .TutiEmailAddress, 60)

                    '1-38	04	-	03.選択受取指定メールシュベツ	SentakuUketoriSiteiEmailSyubetu	39				MSG017.txt		39	1
                    SetFieldRH(writer, .NiTodokesakiEmailSyubetu, 1)

                    '1-39	05	-	04.選択受取指定メールメッセージ	SentakuUketoriSiteiEmailMessage	40		●上少17	●下少22	X(148)	1
                    SetFieldRBH(writer, .NiTodokesakiMessage, 148)

                    '1-40	06	-	99.予備１	Filler1	41	53			X(15)	1
                    SetFieldRH(writer, .Yobi4, 15)

                    '1-41	07	-	99.予備２	Filler3	42	58			X(1)	1
                    SetFieldRH(writer, .HenpinTaiouKbn, 1)

                    '1-42	08	-	-	01.自宅郵便番号	JitakuZipNo	43	1122			X(7)	1
                    SetFieldRH(writer, .NiTodokesakiHomeZipNo, 7)

                    '1-43	09	-	-	02.自宅住所1	JitakuAddr1	44		●上少10	　	X(8)	1
                    SetFieldRBH(writer, .NiTodokesakiHomeAddr1, 8)

                    '1-44	0A	-	-	03.自宅住所2	JitakuAddr2	45		●上少10	　	X(24)	1
                    SetFieldRBH(writer, .NiTodokesakiHomeAddr2, 24)

                    '1-45	0B	-	-	04.自宅住所3	JitakuAddr3	46		●上少10	　	X(32)	1
                    SetFieldRBH(writer, .NiTodokesakiHomeAddr3, 32)

                    '1-46	0C	-	-	05.自宅住所4	JitakuAddr4	47		●上少10	　	X(32)	1
                    SetFieldRBH(writer, .NiTodokesakiHomeAddr4, 32)

                    '1-47	0D	-	-	06.連携管理番号	RenkeiKanriNo	48				X(50)	1
                    SetFieldRH(writer, .RenkeiKanriNo, 50)

                    '1-48	0E	-	99.予備３	Filler9	49				X(9)	1
                    SetFieldRH(writer, .Yobi5, 9)
                Else
                    SetFieldRH(writer, .Filler2, 409)
                End If

                ' The 992 layout ends here at 992 units and gets no CRLF field. The others add 20
                ' + 10 × 20 + 6 + 2 = 228 units to reach 1220, then the 2-character CRLF.
                If Not IsFixed992(.SyukaYoteiStrkKbn) Then
                    SetFieldRH(writer, .pluralBundleKey, 20)

                    '1-49	03	検索キー項目1	DataSearchKeyTitle1	50				X(20)	1
                    SetFieldRBH(writer, .SearchKeyTitle1, 20)

                    '1-50	04	検索キー内容1	DataSearchKey1	51				X(20)	1
                    SetFieldRBH(writer, .SearchKey1, 20)

                    '1-51	05	検索キー項目2	DataSearchKeyTitle2	52				X(20)	1
                    SetFieldRBH(writer, .SearchKeyTitle2, 20)

                    '1-52	06	検索キー内容2	DataSearchKey2	53				X(20)	1
                    SetFieldRBH(writer, .SearchKey2, 20)

                    '1-53	07	検索キー項目3	DataSearchKeyTitle3	54				X(20)	1
                    SetFieldRBH(writer, .SearchKeyTitle3, 20)

                    '1-54	08	検索キー内容3	DataSearchKey3	55				X(20)	1
                    SetFieldRBH(writer, .SearchKey3, 20)

                    '1-55	09	検索キー項目4	DataSearchKeyTitle4	56				X(20)	1
                    SetFieldRBH(writer, .SearchKeyTitle4, 20)

                    '1-56	0A	検索キー内容4	DataSearchKey4	57				X(20)	1
                    SetFieldRBH(writer, .SearchKey4, 20)

                    '1-57	0B	検索キー項目5	DataSearchKeyTitle5	58				X(20)	1
                    SetFieldRBH(writer, .SearchKeyTitle5, 20)

                    '1-58	0C	検索キー内容5	DataSearchKey5	59				X(20)	1
                    SetFieldRBH(writer, .SearchKey5, 20)

                    '1-59	0D	12.お預り店コード	CustodyTenCode	60				MSG046.txt		60	1
                    SetFieldRH(writer, .CustodyTenCode, 6)

                    '1-60	0E	99.予備２	Filler3	61		●上少06	　	X(2)	1
                    SetFieldRH(writer, .Filler3, 2)

                    '1-61	11	エンドレコード	MJLE	62				E		1	1
                    SetFieldRH(writer, vbCrLf, 2)

                End If
            End With
        End Sub

        ''' <summary>
        ''' Divided output goes to a numbered subfolder under the output folder: file 3 of the
        ''' standard layout becomes suyotei\3\suyotei2.dat.
        ''' </summary>
        Private Function CreateExportFileName(ByVal fileNo As Integer, ByVal bFlg As Boolean) As String
            If bFlg Then
                Return "suyotei\" & fileNo & "\" & ExportFileName
            Else
                Return ExportFileName
            End If
        End Function

        ''' <summary>
        ''' 出力するファイルが一つの場合は１、複数の場合は連番のファイル名リストを取得する。
        ''' </summary>
        ''' <param name="fileCount">作成するファイル数</param>
        ''' <param name="isDivide">分割するか</param>
        Private Function CreateExportFileNameList(ByVal fileCount As Integer, ByVal isDivide As Boolean) As List(Of String)
            Dim fileList As New List(Of String)

            Dim bFlg As Boolean = False
            ' Subfolders are used only when there is more than one batch. Exactly SplitRecord
            ' records still go into one top-level file.
            If isDivide AndAlso (_splitRecord < fileCount) Then
                bFlg = True
            End If

            For index As Integer = 1 To fileCount
                fileList.Add(CreateExportFileName(index, bFlg))
            Next

            Return fileList
        End Function

        ''' <summary>
        ''' データ件数から作成するファイル数を取得する。
        ''' </summary>
        Private Function GetCreateFileCount(ByVal dataCount As Integer) As Integer
            ' Ceiling of dataCount / SplitRecord. For example, 2500 records at 1000 give 2 full
            ' files plus 1 for the 500 left, so 3. Throws DivideByZeroException when SplitRecord
            ' is 0.
            Dim createFileCount As Integer = 0
            createFileCount = dataCount \ _splitRecord
            If dataCount Mod _splitRecord <> 0 Then createFileCount += 1

            Return createFileCount
        End Function

        ''' <summary>
        ''' ファイル書込み時に出力ファイルが既に存在する場合の処理を行う。
        ''' </summary>
        ''' <param name="file">書込み予定ファイルパス</param>
        ''' <returns>書込みできない場合False / 書込み可能な場合はTrue</returns>
        Private Function ExportFileCheck(ByVal file As String) As Boolean
            ' NotEmptyDirectory applies only to folder output. The single-file entry raises
            ' BaseException for it even when the file does not exist.
            If _exportFileAction = ExportFileActionList.NotEmptyDirectory Then
                Throw New Core.Exceptions.BaseException("単体ファイルでの出力時には、[ ExportFileAction = NotEmptyDirectory ]を指定できません。", False)
            End If

            If System.IO.File.Exists(file) Then
                ' OverWrite has no case here, so the existing path goes to the writer as is.
                Select Case _exportFileAction
                    Case ExportFileActionList.ShowQesMessage
                        Dim msg As New StringBuilder
                        msg.AppendLine()
                        msg.Append(file)
                        WaitWindowHide()
                        ' The wait window is hidden so the dialog is not covered. On No it stays
                        ' hidden and False is returned, and on Yes it is shown again.
                        If Core.Forms.MessageBoxExBase.ShowQues(Core.EnumType.MsgEnumQuestion.MSGW071Q, False, msg.ToString) = DialogResult.No Then
                            Return False
                        End If
                        WaitWindowShow()


                    Case ExportFileActionList.SameFileError
                        WaitWindowHide()
                        Dim errMsg As New StringBuilder
                        errMsg.Append("指定されたファイルが存在します。").AppendLine()
                        errMsg.Append("出力先やファイル名を変更するか同名ファイルを削除してください。").AppendLine()
                        errMsg.AppendLine()
                        errMsg.Append(file)
                        Core.Forms.MessageBoxExBase.ShowError(errMsg.ToString)
                        Return False
                End Select
            End If

            Return True
        End Function

        ''' <summary>
        ''' 複数ファイル出力時に出力先に既にファイル・フォルダが存在した場合、処理を行う。
        ''' </summary>
        Private Function ExportManyFileCheck(ByVal directory As String, ByVal exportCount As Integer) As Boolean
            ' Set once the old suyotei folder has been deleted, so the top-level file is then
            ' deleted without a second question.
            Dim existsFileForcedCheck As Boolean = False
            ' Ensures exactly one trailing backslash, so directory & "suyotei\" and directory &
            ' ExportFileName form single-separator paths.
            directory = directory.TrimEnd("\"c) & "\"

            ' Lists top-level files only. Directory.GetFiles throws DirectoryNotFoundException
            ' when directory does not exist, so the folder must exist whatever ExportFileAction
            ' is.
            Dim existDirFiles As String() = System.IO.Directory.GetFiles(directory)

            '最初のチェック：１件も出力するファイルがないかの確認
            If _exportFileAction = ExportFileActionList.NotEmptyDirectory Then
                For Each srcFile As String In existDirFiles
                    Dim attr As System.IO.FileAttributes = System.IO.File.GetAttributes(srcFile)
                    ' Hidden and system files do not count, and any other file makes
                    ' NotEmptyDirectory fail. Subfolders are not looked at.
                    If Not (attr And System.IO.FileAttributes.Hidden) = System.IO.FileAttributes.Hidden AndAlso
                        Not (attr And System.IO.FileAttributes.System) = System.IO.FileAttributes.System Then
                        WaitWindowHide()
                        Dim errMsg As New StringBuilder
                        errMsg.Append("出力先にファイルが存在します。").AppendLine()
                        errMsg.Append("出力先変更するか出力先のファイルを削除してください。").AppendLine()
                        errMsg.AppendLine()
                        errMsg.Append(directory)
                        Core.Forms.MessageBoxExBase.ShowError(errMsg.ToString)
                        Return False
                    End If
                Next
            End If


            '続いて、複数出力のフォルダがないか確認する
            If System.IO.Directory.Exists(directory & "suyotei\") Then
                ' The whole suyotei tree is deleted recursively, whatever it contains.
                ' NotEmptyDirectory has no case here, so an existing suyotei folder is left in
                ' place.
                Select Case _exportFileAction
                    Case ExportFileActionList.ShowQesMessage
                        Dim msg As New StringBuilder
                        msg.Append("指定された出力先に前回の処理で作成したフォルダが存在します。").AppendLine()
                        msg.Append("削除してもよろしいですか？").AppendLine()
                        msg.AppendLine()
                        msg.Append(directory & "suyotei\")
                        WaitWindowHide()
                        If Core.Forms.MessageBoxExBase.ShowQues(msg.ToString, False) = DialogResult.No Then
                            Return False
                        End If
                        WaitWindowShow()
                        '   ファイル削除
                        System.IO.Directory.Delete(directory & "suyotei\", True)
                        existsFileForcedCheck = True
                    Case ExportFileActionList.OverWrite
                        '   ファイル削除
                        System.IO.Directory.Delete(directory & "suyotei\", True)
                        existsFileForcedCheck = True
                    Case ExportFileActionList.SameFileError
                        WaitWindowHide()
                        Dim errMsg As New StringBuilder
                        errMsg.Append("指定された出力先に前回の処理で作成したフォルダが存在します。").AppendLine()
                        errMsg.Append("出力先を変更するかフォルダを削除してください。").AppendLine()
                        errMsg.AppendLine()
                        errMsg.Append(directory & "suyotei\")
                        Core.Forms.MessageBoxExBase.ShowError(errMsg.ToString)
                        Return False
                End Select
            End If

            '単一ファイルの存在チェック
            Dim existsFile As Boolean = False
            ' Checked whether or not output will be divided, because an undivided run writes to
            ' this path and a divided run would leave the file beside the new folders. The name
            ' follows the current SyukaYoteiStrkKbn and SyukaYoteiType, so output of other kinds
            ' is not found.
            If System.IO.File.Exists(directory & ExportFileName) Then
                existsFile = True
            End If

            If existsFile Then
                ' There is no NotEmptyDirectory case because a visible file of this name has
                ' already failed the first check.
                Select Case _exportFileAction
                    Case ExportFileActionList.ShowQesMessage
                        '   上書きメッセージフラグ以外がある場合にファイルをそのまま削除
                        If existsFileForcedCheck Then
                            System.IO.File.Delete(directory & ExportFileName)
                        Else
                            ' Asked only when no folder was deleted above. On No the wait window
                            ' stays hidden.
                            Dim msg As New StringBuilder
                            msg.Append("指定された出力先に前回の処理で作成したファイルが存在します。").AppendLine()
                            msg.Append("削除してもよろしいですか？").AppendLine()
                            msg.AppendLine()
                            msg.Append(directory)
                            WaitWindowHide()
                            If Core.Forms.MessageBoxExBase.ShowQues(msg.ToString, False) = DialogResult.No Then
                                Return False
                            End If
                            '   ファイル削除
                            System.IO.File.Delete(directory & ExportFileName)
                            WaitWindowShow()
                        End If

                    Case ExportFileActionList.OverWrite
                        '   ファイル削除
                        System.IO.File.Delete(directory & ExportFileName)
                    Case ExportFileActionList.SameFileError
                        WaitWindowHide()
                        Dim errMsg As New StringBuilder
                        errMsg.Append("指定された出力先に前回の処理で作成したファイルが存在します。").AppendLine()
                        errMsg.Append("出力先を変更するかファイルを削除してください。").AppendLine()
                        errMsg.AppendLine()
                        errMsg.Append(directory)
                        Core.Forms.MessageBoxExBase.ShowError(errMsg.ToString)
                        Return False
                End Select
            End If

            Return True
        End Function

        ''' <summary>
        ''' 必須項目チェック、全角混在チェック等の簡易チェック
        ''' </summary>
        Private Function EasyErrorCheck(ByVal spEntity As Entity.ShipmentPlanEntity) As Boolean
            ' When disabled, nothing is checked and WriteFields gets the values as they are.
            ' Otherwise the checks run in order and stop at the first failure, which shows one
            ' message. Invoice number, fare request code, assortment code, size code, item price
            ' and shipment plan date are required, and the destination zip is required only when
            ' CustodyTenCode is empty. The same checks apply to every layout.
            If Not _isFieldsErrorCheck Then Return True

            '   必須入力
            '   1-4	12	21.受送り状その他情報	03.端末取引番号	TerminalTradingNo	4		○0	(　ユーザー指定)	X(14)	1
            If Not EmptyCheck(spEntity, "運送送り状番号", spEntity.InvoiceNumber) Then Return False

            '   お預り店コードの指定がない場合は荷届先郵便番号が必須
            If String.IsNullOrEmpty(spEntity.CustodyTenCode) AndAlso Not EmptyCheck(spEntity, "荷届先郵便番号", spEntity.TdkZip) Then Return False

            '   1-14	31.運賃管理番号	01.運賃請求先コード	FareRequestCode	15		○0		X(12)	1
            If Not EmptyCheck(spEntity, "運賃請求先コード", spEntity.FareRequestCode) Then Return False
            '   1-16	31.運賃管理番号	03.仕分けコード	AssortmentCode	17		○0		X(7)	1
            If Not EmptyCheck(spEntity, "仕分けコード", spEntity.AssortmentCode) Then Return False

            '   1-17	37.寸法	02.寸法単位コード	SizeUnitCode	18		○0		X(4)	1
            If Not EmptyCheck(spEntity, "寸法単位コード", spEntity.SizeCode) Then Return False

            '   1-31	81.個建料	02.金額	ItemPrice	32		○0	　	9(7)	1
            If Not EmptyCheck(spEntity, "品代金", spEntity.ItemPrice) Then Return False

            '   1-57	D6	61.出荷予定情報	01.出荷予定日	SyukaYoteiDate	58				X(8)	2
            If Not EmptyCheck(spEntity, "集荷希望日", spEntity.ShipmentPlanDate) Then Return False

            '全角チェック
            '   1-3	01.出荷番号	ShipmentNumber	4				○下少20		X(20)	
            If Not WideCharCheck(spEntity, "出荷番号", spEntity.ShipmentNumber) Then Return False
            '	1-4	02.送り状番号	InvoiceNumber	5				○下少12		X(12)	
            If Not WideCharCheck(spEntity, "運送送り状番号", spEntity.InvoiceNumber) Then Return False
            '	1-2	11.お届け先電話番号	TdkTel	7		○下少12		X(12)	
            If Not WideCharCheck(spEntity, "荷届先電話番号", spEntity.TdkTel) Then Return False
            '	1-5	23.お届け先郵便番号	TdkZip	11				X(7)	
            If Not WideCharCheck(spEntity, "荷届先郵便番号", spEntity.TdkZip) Then Return False
            '	1-17	02.依頼主電話番号	IriTel	20		○下少12		X(12)	
            If Not WideCharCheck(spEntity, "荷送人電話番号", spEntity.IriTel) Then Return False
            '	1-21	31.運賃管理番号	02.運賃請求先コード	FareRequestCode	19				X(12)	
            If Not WideCharCheck(spEntity, "運賃請求先コード", spEntity.FareRequestCode) Then Return False
            '	1-22	31.運賃管理番号	03.運賃請求先コード枝番	FareRequestSubCode	20				X(3)	
            If Not WideCharCheck(spEntity, "運賃請求先コード枝番", spEntity.FareRequestSubCode) Then Return False
            '	1-23	払出人コード	Filler1	Filler1	21				X(3)	1
            If Not WideCharCheck(spEntity, "予備１", spEntity.Filler1) Then Return False
            '	1-24	31.運賃管理番号	04.仕分けコード	AssortmentCode	22				X(7)	
            If Not WideCharCheck(spEntity, "仕分けコード", spEntity.AssortmentCode) Then Return False
            '	1-26	34.サービス情報	04.品名コード1	ItemCode	23				X(30)	
            If Not WideCharCheck(spEntity, "運送品標記用品コード", spEntity.ItemCode) Then Return False
            '	1-31	43.出荷荷物情報	22.クール区分	CoolKbn	28				X(1)	
            If Not WideCharCheck(spEntity, "温度区分", spEntity.CoolKbn) Then Return False
            '	1-32	50.個人情報	01.荷受人コード	TdkCode	29				X(12)	
            If Not WideCharCheck(spEntity, "荷受人コード", spEntity.TdkCode) Then Return False
            '	1-33	61.出荷予定情報	01.出荷予定日	SyukaYoteiDate	30			○0	X(8)	
            If Not WideCharCheck(spEntity, "集荷希望日", spEntity.ShipmentPlanDate) Then Return False
            '	1-34	61.出荷予定情報	02.配達予定日	HaitatuYoteiDate	31			○0	X(8)	
            If Not WideCharCheck(spEntity, "お届け予定日", spEntity.DeliveryAppointmentDay) Then Return False
            '	1-35	61.出荷予定情報	03.配達予定時間帯	HaitatuYoteiJikantai	32			○0	X(2)	
            If Not WideCharCheck(spEntity, "お届け予定時間", spEntity.DeliveryAppointmentTime) Then Return False
            '	1-36	61.出荷予定情報	04.出荷区分	SyukkaKbn	33				X(1)	
            If Not WideCharCheck(spEntity, "出荷区分", spEntity.ShipmentKbn) Then Return False
            '	1-72	02.送り状その他情報	Filler	71	92					
            If Not WideCharCheck(spEntity, "予備", spEntity.Filler2) Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Hides the wait window before showing the error. A missing shipment number shows as
        ''' blank.
        ''' </summary>
        Private Sub ShowFieldErrorMessage(ByVal spEntity As Entity.ShipmentPlanEntity, ByVal msg As String)
            Dim syukaNo As String = ""
            If Not spEntity.ShipmentNumber Is Nothing Then
                syukaNo = spEntity.ShipmentNumber
            End If

            WaitWindowHide()
            Dim errMsg As New StringBuilder
            errMsg.Append("[ 出荷番号：" & syukaNo & " ]の出荷予定データの出力内容に誤りがあります。").AppendLine()
            errMsg.Append("内容：" & msg)
            Core.Forms.MessageBoxExBase.ShowError(errMsg.ToString)
        End Sub

        Private Function EmptyCheck(ByVal spEntity As Entity.ShipmentPlanEntity, ByVal itemName As String, ByVal itemValue As String) As Boolean
            If Not String.IsNullOrEmpty(itemValue) Then Return True

            ShowFieldErrorMessage(spEntity, String.Format("[ {0} ]に値が設定されていません。", itemName))
            Return False
        End Function

        Private Function EmptyCheck(ByVal spEntity As Entity.ShipmentPlanEntity, ByVal itemName As String, ByVal itemValue As Nullable(Of Decimal)) As Boolean
            ' Calls the string overload with an empty value only to show the same message.
            If itemValue.HasValue Then Return True

            itemValue = Nothing
            Return EmptyCheck(spEntity, itemName, String.Empty)
        End Function

        Private Function WideCharCheck(ByVal spEntity As Entity.ShipmentPlanEntity, ByVal itemName As String, ByVal itemValue As String) As Boolean
            ' An empty value passes here, because whether a value is required is EmptyCheck's job.
            If String.IsNullOrEmpty(itemValue) Then Return True
            If Core.Utility.SharedCheck.IsNarrowChar(itemValue) Then Return True

            ShowFieldErrorMessage(spEntity, String.Format("[ {0} ]に全角文字が設定されています。", itemName))
            Return False
        End Function


#Region "-- フィールドセット処理 --"

        ''' <summary>
        ''' Writes a fixed-width field measured in bytes as counted by SharedString.GetByteCount,
        ''' left-justified and padded on the right. Used for fields that may hold full-width text,
        ''' where a character count would make the record wider than declared.
        ''' </summary>
        Private Sub SetFieldRB(ByVal writer As Core.IO.ExportFixedWriter, ByVal value As String, ByVal byteLength As Integer, ByVal padChar As Char)
            ' A null value becomes an all-padding field.
            If value Is Nothing Then value = ""
            Dim dataByteLength As Integer = Core.Utility.SharedString.GetByteCount(value)

            If dataByteLength <= byteLength Then
                ' Pads by bytes. The target character count is byteLength minus the extra bytes of
                ' multi-byte characters. For example, 3 characters taking 6 bytes into a width of
                ' 10 gives 10 - (6 - 3) = 7 characters, which is 10 bytes when the pad character
                ' counts as one byte.
                value = value.PadRight(byteLength - (dataByteLength - value.Length), padChar)
            Else
                value = Core.Utility.SharedString.ByteSubString(value, byteLength)
            End If

            ' Recounted because the cut in ByteSubString may leave the value under byteLength
            ' bytes, and this pass pads it back up. After the padding branch the count already
            ' equals byteLength (with a one-byte pad character), so this pass changes nothing.
            dataByteLength = Core.Utility.SharedString.GetByteCount(value)
            If dataByteLength <= byteLength Then
                value = value.PadRight(byteLength - (dataByteLength - value.Length), padChar)
            End If

            writer.WriteFieldAppend(value)
        End Sub

        ''' <summary>
        ''' Writes a fixed-width field measured in characters, not bytes. A value with multi-byte
        ''' characters keeps its character count but takes more bytes, so only half-width values
        ''' keep the declared width here. Longer values are cut to the first length characters.
        ''' </summary>
        Private Sub SetFieldR(ByVal writer As Core.IO.ExportFixedWriter, ByVal value As String, ByVal length As Integer, ByVal padChar As Char)
            If value Is Nothing Then value = ""
            If value.Length <= length Then
                value = value.PadRight(length, padChar)
            Else
                value = value.Substring(0, length)
            End If
            writer.WriteFieldAppend(value)
        End Sub

        ''' <summary>
        ''' Writes a right-justified field padded on the left. Truncation keeps the leftmost
        ''' characters, so an overlong number loses its low digits: 12345678 into width 7 becomes
        ''' "1234567".
        ''' </summary>
        Private Sub SetFieldL(ByVal writer As Core.IO.ExportFixedWriter, ByVal value As String, ByVal length As Integer, ByVal padChar As Char)
            If value Is Nothing Then value = ""
            If value.Length <= length Then
                value = value.PadLeft(length, padChar)
            Else
                value = value.Substring(0, length)
            End If
            writer.WriteFieldAppend(value)
        End Sub

        Private Sub SetFieldRBH(ByVal writer As Core.IO.ExportFixedWriter, ByVal value As String, ByVal byteLength As Integer)
            SetFieldRB(writer, value, byteLength, " "c)
        End Sub

        ''' <summary>
        ''' Pads with the full-width space and counts characters, not bytes.
        ''' </summary>
        Private Sub SetFieldRW(ByVal writer As Core.IO.ExportFixedWriter, ByVal value As String, ByVal length As Integer)
            SetFieldR(writer, value, length, "　"c)
        End Sub

        Private Sub SetFieldRH(ByVal writer As Core.IO.ExportFixedWriter, ByVal value As String, ByVal length As Integer)
            SetFieldR(writer, value, length, " "c)
        End Sub

        Private Sub SetFieldLN(ByVal writer As Core.IO.ExportFixedWriter, ByVal value As Decimal, ByVal length As Integer)
            ' Decimal.ToString uses the current culture and keeps any fraction and sign: 1.5 in
            ' width 7 gives "00001.5", and -5 in width 3 gives "0-5".
            SetFieldL(writer, value.ToString, length, "0"c)
        End Sub

#End Region

#Region "-------------------- 待ち画面 --------------------"

        Private Sub WaitWindowClose()
            If _waitButton Is Nothing Then Return

            _waitButton.WaitWindowClose()
        End Sub

        ''' <summary>
        ''' Called again after the user answers Yes, so the wait window returns for the rest of the
        ''' run.
        ''' </summary>
        Private Sub WaitWindowShow()
            If _waitButton Is Nothing Then Return

            _waitButton.WaitWindowShow()
        End Sub

        ''' <summary>
        ''' Does nothing without WaitButton. Called before every dialog so the dialog is not hidden
        ''' behind the wait window.
        ''' </summary>
        Private Sub WaitWindowHide()
            If _waitButton Is Nothing Then Return

            _waitButton.WaitWindowHide()
        End Sub

#End Region


#Region "-------------------- enum定義 --------------------"

        ''' <summary>
        ''' Sets how earlier output in the target location is treated.
        ''' </summary>
        Public Enum ExportFileActionList
            ''' <summary>
            ''' Ask before deleting or writing over earlier output.
            ''' </summary>
            ShowQesMessage = 0
            ''' <summary>
            ''' Delete earlier output without asking, and for a single file write to the existing
            ''' path.
            ''' </summary>
            OverWrite = 1
            ''' <summary>
            ''' Show an error and stop when earlier output exists.
            ''' </summary>
            SameFileError = 2
            ''' <summary>
            ''' Folder output only: stop when the folder has any file that is neither hidden nor
            ''' system. Single-file output throws.
            ''' </summary>
            NotEmptyDirectory = 3
        End Enum

#End Region

    End Class

End Namespace
