' Reads import rows into pairs of entities, one kept as read and one for editing, then checks each
' row against the column definitions and collects the errors. The constructor indexes the
' definitions by key. InitRead clears the per-read state. For each row, OnReadDataEvents stores
' the pair, raises ReadDataEntityWrote so handlers can skip the row, runs the automatic field
' checks when they are enabled, and raises ReadDataErrorChecked. The import list, the edit list
' and the per-row error flags are parallel and share one 1-based row number. The check and
' SetError methods add to one error list, which ErrorCheckDataCount, IsError, IsErrorRow and
' GetErrorList later read.
Imports System.Reflection
Imports System.Text
Imports DravaLia.Entity
Imports DravaLia.Forms
Imports DravaLia.Errors
Imports DravaLia.Utility

Namespace IO

    ''' <summary>
    ''' Import時に各行を読み込む機能を提供するベースとなる抽象クラスを提供します。
    ''' </summary>
    ''' <typeparam name="readEntity">Import時に各行を読み込む際に参照するEntity</typeparam>
    ''' <remarks></remarks>
    Public MustInherit Class ImportDataReader(Of readEntity As ImportDataEntityBase)
        Implements IDisposable

        ''' <summary>
        ''' 各行の読込み完了時に発生するイベント
        ''' </summary>
        ''' <remarks></remarks>  
        Public Event ReadDataEntityWrote(ByVal sender As Object, ByRef e As ReadDataEntityWroteEventArgs(Of readEntity))

        ''' <summary>
        ''' 各行のエラーチェック完了時に発生するイベント
        ''' </summary>
        ''' <remarks></remarks>  
        Public Event ReadDataErrorChecked(ByVal sender As Object, ByRef e As ReadDataErrorCheckedEventArgs(Of readEntity))

        ''' <summary>ImportSetting参照を保持します</summary>
        Private _fieldSetting As Dictionary(Of String, ImportDataField) = New Dictionary(Of String, ImportDataField)

        ''' <summary>ImportSettingコントロール参照を保持します</summary>
        Private _fieldSettingCtrl As ImportDataSetting

        ''' <summary>Import用Entity配列を保持します</summary>
        Private _entityListForImport As List(Of readEntity) = New List(Of readEntity)

        ''' <summary>Edit用Entity配列を保持します</summary>
        Private _entityListForEdit As List(Of readEntity) = New List(Of readEntity)

        ''' <summary>InputErrorList配列を保持します</summary>
        Private _importErrorList As List(Of InputErrorInfoImport) = New List(Of InputErrorInfoImport)

        ''' <summary>行ごとのエラー発生有無を保持します</summary>
        Private _isErrorRow As List(Of Boolean) = New List(Of Boolean)

        ''' <summary>処理を行った行数を保持します</summary>
        Private _isEnableRows As Integer = 0

        ''' <summary>
        ''' コンストラクタで初期値を設定します
        ''' </summary>
        ''' <param name="setting">対象となるデータ定義を設定したImportDataSettingオブジェクト</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal setting As ImportDataSetting)
            ' The setting's Fields order fixes every column index used later: ColIndex, the filler
            ' keys, the order of GetEntityPropertyInfoIndex and the sort order of field errors in
            ' GetErrorList.
            _fieldSettingCtrl = setting

            ' Each definition gets ColIndex equal to its position, so fields Code, (filler), Name
            ' get ColIndex 0, 1 and 2.
            For i As Integer = 0 To _fieldSettingCtrl.Fields.Count - 1
                Dim fld As ImportDataField = _fieldSettingCtrl.Fields(i)
                '列Indexを保持
                fld.ColIndex = i
                '列定義情報をハッシュに追加
                If fld.IsFiller Then
                    ' Fillers are keyed by position rather than by name, so any number of them can
                    ' coexist; the example above yields the keys "Code", "Filler1" and "Name".
                    _fieldSetting.Add("Filler" & i.ToString, fld)
                Else
                    ' TrimStart makes a name that holds only spaces count as blank, so such a name
                    ' is rejected as well.
                    If fld.FieldName.TrimStart().Length = 0 Then
                        Throw New Exception("ImportDataSettingコントロールが[ IsFiller = False]に設定されている場合は、[ FieldName ]にブランク以外を設定してください。")
                    ElseIf fld.FieldName.Length >= "Filler".Length AndAlso fld.FieldName.Substring(0, "Filler".Length) = "Filler" Then
                        ' Real names may not begin with "Filler", so they can never collide with
                        ' generated filler keys such as "Filler3". The length test before
                        ' Substring keeps names shorter than six characters from throwing.
                        Throw New Exception("ImportDataSettingコントロールが[ IsFiller = False]に設定されている場合は、[ FieldName ]の先頭には[ Filler ]以外の文字を設定してください。")
                    ElseIf _fieldSetting.ContainsKey(fld.FieldName) Then
                        ' Duplicates are reported with the offending name here instead of
                        ' surfacing as the generic ArgumentException that Dictionary.Add would
                        ' raise.
                        Throw New Exception("ImportDataSettingコントロールの[ FieldName ]に重複した文字が設定されています。[ FieldName：" & fld.FieldName & " ]")
                    End If
                    ' The key is the exact FieldName, so every later lookup through FieldSetting
                    ' is case- and space-sensitive.
                    _fieldSetting.Add(fld.FieldName, fld)
                End If
            Next

        End Sub

        ''' <summary>
        ''' Impportファイルから「入力可否に関わらず」読み込まれた行数を取得します
        ''' </summary>
        ''' <value>Impportファイルから読み込まれた行数</value>
        ''' <returns>Impportファイルから読み込まれた行数</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ReadRows() As Integer
            Get
                ' Counts every stored row, skipped or not, which is the number of InitRecord calls
                ' since the last InitRead.
                Return _entityListForEdit.Count
            End Get
        End Property

        ''' <summary>
        ''' Impportファイルから有効に読み込まれた件数を取得します
        ''' </summary>
        ''' <value>Impportファイルから有効に読み込まれた行数</value>
        ''' <returns>Impportファイルから有効に読み込まれた行数</returns>
        '''  <remarks></remarks>
        Public ReadOnly Property ReadEnableRows() As Integer
            Get
                ' Excludes rows whose IsSkipRow was set. OnReadDataEvents copies that flag onto
                ' both entities after the event, so the result matches _isEnableRows unless the
                ' flag is changed later.
                Return _entityListForEdit.Where(Function(x) Not x.IsSkipRow).Count
            End Get
        End Property

        ''' <summary>
        ''' Entity（ReadOnly)へのアクセスを提供します。[ IsSkipRow ]プロパティの状態に関わらず全ての行を取り扱います。[ Nothing ]が返される場合、対象行のEntityが存在しない事を意味します。
        ''' </summary>
        ''' <param name="row">対象行行番号（1からの通番)</param>
        ''' <returns>対象行のEntity（nothingの場合、該当レコードが存在しない事を意味します）</returns>
        ''' <remarks></remarks>
        Default Public ReadOnly Property EntityImport(ByVal row As Integer) As readEntity
            Get
                ' Rows are 1-based. Row 0, a negative row or a row past the end returns Nothing
                ' instead of throwing.
                If Not ContainsRowEntityListForImport(row) Then Return Nothing Else Return _entityListForImport(row - 1)
            End Get
        End Property


        ''' <summary>
        ''' Entity（ReadOnly)へのアクセスを提供します。[ IsSkipRow ]プロパティの状態に関わらず全ての行を取り扱います。[ Nothing ]が返される場合、対象行のEntityが存在しない事を意味します。
        ''' </summary>
        ''' <param name="row">対象行行番号（1からの通番)</param>
        ''' <returns>対象行のEntity（nothingの場合、該当レコードが存在しない事を意味します）</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property EntityEdit(ByVal row As Integer) As readEntity
            Get
                ' Same rule for the edit list. Both lists always grow together in InitRecord, so a
                ' row that exists in one exists in the other.
                If Not ContainsRowEntityListForEdit(row) Then Return Nothing Else Return _entityListForEdit(row - 1)
            End Get
        End Property

        ''' <summary>
        ''' Fieldの定義を取得します。
        ''' </summary>
        ''' <param name="name">列定義のキー名（[ IsFiller ]プロパティが[ True ]の場合の項目名は、[ Fｉller{列Index} ]形式で取り扱います。）</param>
        ''' <value>該当列の定義（[ FieldName ]に該当する定義が存在しない場合、例外を発生します）</value>
        ''' <returns>該当列の定義</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property FieldSetting(ByVal name As String) As ImportDataField
            Get
                ' Uses the Dictionary indexer, so an unknown name throws KeyNotFoundException.
                ' Pass FieldName for normal columns and "Filler" plus the column index for
                ' fillers.
                Return _fieldSetting(name)
            End Get
        End Property

        ''' <summary>
        ''' 入力エンティティの内部配置に従った読込み用Entityの配列を取得／設定します
        ''' </summary>
        ''' <value>読込み用Entityの配列</value>
        ''' <returns>読込み用Entityの配列</returns>
        ''' <remarks>通常フレームワーク内部で利用します</remarks>
        Public Property EntityListForImport() As List(Of readEntity)
            Get
                Return _entityListForImport
            End Get
            Protected Friend Set(ByVal value As List(Of readEntity))
                ' _isErrorRow and the edit list are indexed by the same row number, so a
                ' replacement list must keep the same length and order for IsErrorRow and
                ' SetErrorField to stay aligned.
                _entityListForImport = value
            End Set
        End Property

        ''' <summary>
        ''' 入力エンティティの内部配置に従った編集用Entityの配列を取得／設定します
        ''' </summary>
        ''' <value>編集用Entityの配列</value>
        ''' <returns>編集用Entityの配列</returns>
        ''' <remarks>通常フレームワーク内部で利用します</remarks>
        Public Property EntityListForEdit() As List(Of readEntity)
            Get
                Return _entityListForEdit
            End Get
            Protected Friend Set(ByVal value As List(Of readEntity))
                ' Same alignment rule as the import list: a replacement must match
                ' _entityListForImport and _isErrorRow row for row.
                _entityListForEdit = value
            End Set
        End Property



        ''' <summary>
        ''' 定義ファイルであるImportDataSettingオブジェクトを取得／設定します
        ''' </summary>
        ''' <value>インポートデータ定義情報</value>
        ''' <returns>インポートデータ定義情報</returns>
        ''' <remarks></remarks>
        Protected Friend Property FieldSettingCtrl() As ImportDataSetting
            Get
                Return _fieldSettingCtrl
            End Get
            Set(ByVal value As ImportDataSetting)
                ' Replacing the setting does not rebuild _fieldSetting, so FieldSetting lookups
                ' and ColIndex values still come from the setting passed to the constructor.
                _fieldSettingCtrl = value
            End Set
        End Property

        ''' <summary>
        ''' [ FieldsSetting ]定義に従った順序で、Readerが参照するEntityのプロパティを[ PropertyInfo ]形式で取得します。
        ''' </summary> 
        ''' <returns>[ FieldsSetting ]定義に従った順序のプロパティの一覧（要素数は、[ FieldsSetting ]定義の要素数と一致します）</returns>
        ''' <remarks></remarks>
        Protected Friend Function GetEntityPropertyInfoIndex() As List(Of System.Reflection.PropertyInfo)
            ' Assigning to the function name sets the return value, which End Function returns
            ' implicitly once the loop has filled it.
            GetEntityPropertyInfoIndex = New List(Of System.Reflection.PropertyInfo)

            'ValueTypeのAttribute設定用Object作成（Strig型Exception回避） 
            Dim objEntity As Object = Activator.CreateInstance(GetType(readEntity))
            ' Adds exactly one entry per definition in Fields order, so entry i lines up with
            ' ColIndex i. Type.GetProperty returns Nothing when the entity has no public property
            ' of that name, so entries may be Nothing.
            For i As Integer = 0 To _fieldSettingCtrl.Fields.Count - 1
                With _fieldSettingCtrl.Fields(i)
                    Dim objPro As System.Reflection.PropertyInfo = objEntity.GetType.GetProperty(.FieldName)
                    GetEntityPropertyInfoIndex.Add(objPro)
                End With
            Next

        End Function

        ''' <summary>
        ''' [ FieldsSetting ]定義に従い、Readerが参照するEntityの[ FieldName ]をKeyとした
        ''' Dictionaryオブジェクト形式で、Readerが参照するEntityのプロパティを取得します。
        '''  </summary> 
        ''' <returns>[ FieldsSetting ]定義に従った順序のプロパティの一覧（要素数は、[ FieldsSetting ]定義の要素数と一致します）</returns>
        ''' <remarks></remarks>
        Protected Friend Function GetEntityPropertyInfoKey() As Dictionary(Of String, System.Reflection.PropertyInfo)
            ' The result is keyed the same way as _fieldSetting, so a name accepted by
            ' FieldSetting also finds its PropertyInfo here.
            GetEntityPropertyInfoKey = New Dictionary(Of String, System.Reflection.PropertyInfo)

            'ValueTypeのAttribute設定用Object作成（Strig型Exception回避） 
            Dim objEntity As Object = Activator.CreateInstance(GetType(readEntity))
            ' Keys are unique because the constructor already rejected duplicate, blank and
            ' "Filler"-prefixed names; otherwise Dictionary.Add would throw.
            For i As Integer = 0 To _fieldSettingCtrl.Fields.Count - 1
                With _fieldSettingCtrl.Fields(i)
                    Dim objPro As System.Reflection.PropertyInfo = objEntity.GetType.GetProperty(.FieldName)
                    ' Filler columns are keyed as "Filler" plus their index, as in _fieldSetting.
                    GetEntityPropertyInfoKey.Add(If(.IsFiller, "Filler" & i.ToString, .FieldName), objPro)
                End With
            Next
        End Function

        ''' <summary>
        ''' 読込み要領を初期化します。呼び出し位置に関わらず、動作することにご注意ください。
        ''' </summary>
        ''' <remarks></remarks>
        Protected Friend Overridable Sub InitRead()
            ' Clears every per-read collection so row numbers restart at 1. Without this call, a
            ' second read would append its rows after the first, and its row numbers and errors
            ' would mix with the old ones.
            _entityListForImport = New List(Of readEntity)
            _entityListForEdit = New List(Of readEntity)
            _importErrorList = New List(Of InputErrorInfoImport)
            _isErrorRow = New List(Of Boolean)

            ' Resets the enabled-row count that ErrorCheckDataCount relies on; the field
            ' definitions in _fieldSetting are kept.
            _isEnableRows = 0
        End Sub

        ''' <summary>
        ''' 読込み対象行の内容をリストに追加します。呼び出し位置に関わらず、動作することにご注意ください。
        ''' </summary>
        ''' <remarks></remarks>
        Protected Friend Overridable Sub InitRecord(ByVal entityImp As readEntity, ByVal entityEdit As readEntity)
            ' The n-th call since InitRead creates row n in all three lists. Every row-number
            ' lookup in this class relies on these lists growing in step.
            EntityListForImport.Add(entityImp)
            EntityListForEdit.Add(entityEdit)
            ' A new row starts without an error. SetErrorField and SetErrorRow later set this slot
            ' to True, so it must exist before they run.
            _isErrorRow.Add(False)
        End Sub

        ''' <summary>
        ''' [ ReadDataEntityWrote ]イベントを発生させ、制御を返します。
        ''' </summary>
        ''' <param name="sender">イベント発生元オブジェクト</param>
        ''' <param name="e">イベントパラメータ情報</param>
        ''' <remarks></remarks>
        Protected Friend Sub OnReadDataEvents(ByVal sender As Object, ByRef e As ReadDataEntityWroteEventArgs(Of readEntity))
            '初期化
            InitRecord(e.EntityForImport, e.EntityForEdit)

            'イベント発生
            RaiseEvent ReadDataEntityWrote(sender, e)
            ' InitRecord stored the pair before the event was raised, so handlers can already
            ' reach the row through EntityEdit. Whatever IsSkipRow a handler left in e is copied
            ' onto both entities, and ReadEnableRows and later consumers read it from there.
            e.EntityForImport.IsSkipRow = e.IsSkipRow
            e.EntityForEdit.IsSkipRow = e.IsSkipRow

            ' Skipped rows stay in the lists and count toward ReadRows, but they are not counted
            ' as enabled, not checked and do not raise ReadDataErrorChecked.
            If Not e.IsSkipRow Then
                '処理対象行カウント
                _isEnableRows += 1

                'エラーチェック処理
                If FieldSettingCtrl.IsAutoFieldsCheck Then
                    ' The Boolean result is ignored because the errors are already recorded
                    ' through SetErrorField. e.ReadRowNo must equal the 1-based position of the
                    ' pair just added, since the checks index the lists with it.
                    ErrorCheckRow(e.ReadRowNo)
                End If

                'ErrorCheckDataRow発生イベント呼出
                Dim eErr As New ReadDataErrorCheckedEventArgs(Of readEntity)
                ' The second event carries the same row and entities. A handler can therefore add
                ' its own checks after the automatic ones, for example a cross-field rule reported
                ' through SetErrorRow.
                eErr.ReadRowNo = e.ReadRowNo
                eErr.EntityForImport = e.EntityForImport
                eErr.EntityForEdit = e.EntityForEdit

                ' Raised whether or not IsAutoFieldsCheck is set, so custom checks still run when
                ' the automatic checks are off.
                RaiseEvent ReadDataErrorChecked(sender, eErr)

            End If
        End Sub

        ''' <summary>
        ''' DataRowが一行以上ある場合[ True ]を返します。一行もない場合[ False ]を返し、そのケースではエラー扱い（[ SetErrorTable ]メソッドでエラーを設定）する事を想定しています。　
        ''' </summary>
        ''' <returns>処理対象の行が存在する場合、[ True ]を返します</returns>
        ''' <remarks></remarks>
        Public Overloads Function ErrorCheckDataCount(ByVal isShowMsg As Boolean) As Boolean
            ' レコード数のエラーチェック
            '　処理件数をカウント<- [ OnReadDataEvents ]内でカウント
            If _isEnableRows >= 1 Then
                ' _isEnableRows is incremented only in OnReadDataEvents for non-skipped rows and
                ' reset by InitRead. A file whose rows were all skipped therefore returns False.
                ErrorCheckDataCount = True
            Else
                ' Only shows the message box; no error entry is added, so IsError is not changed
                ' by this call.
                If isShowMsg Then MessageBoxExBase.ShowError(_fieldSettingCtrl.ErrorMsg.ErrMsgNoImportData)
                ErrorCheckDataCount = False
            End If
        End Function

        ''' <summary>
        ''' 対象列[ name ]に関して、その[ FieldsSetting ]に定義された最大文字数、数字チェック、日付チェック等を
        ''' チェックします。エラーがある場合 [ SetErrorField ]メソッドを呼び出して処理します。
        ''' </summary>
        ''' <param name="row">対象行</param>
        ''' <param name="name">対象列名称（IsFiller = Trueの場合はFiller{列Index}）</param>
        ''' <returns>エラーの場合 False</returns>
        ''' <remarks></remarks>
        Public Function ErrorCheckField(ByVal row As Integer, ByVal name As String) As Boolean
            ' エンティティの編集用データを取得
            Dim src As String = SharedReflection.GetProperty(EntityListForEdit(row - 1), name).ToString

            '列定義情報から各種情報の取得
            Dim colIndex As Integer = FieldSetting(name).ColIndex
            ' The value checked is the edit entity's property converted with ToString. A trim
            ' applied only to the edit value therefore affects these checks, and name must be both
            ' a FieldSetting key and a property of the entity.
            Dim colInfo As ImportDataField = FieldSetting(name)

            '必須チェック --------------------------------------------------------------------
            '空白の場合
            If Not colInfo.IsMustInput AndAlso src.Length = 0 Then
                ' An optional field left empty passes at once, so the length, type and range rules
                ' apply only to non-empty values.
                Return True
            ElseIf Not CheckMustInput(src, colInfo, row) Then
                ' Each stage returns at its first failure, so one call records at most one message
                ' for the field. A required field left empty reports only the must-input error.
                Return False
            End If

            '半角文字数チェック ---------------------------------------------------------------
            '空白以外の場合
            If src.Length = 0 Then
                Return True
            ElseIf Not CheckLength(src, colInfo, row) Then
                ' The length is checked before the type, so a too-long numeric value reports a
                ' length error rather than a type error.
                Return False
            End If

            'データタイプチェック ------------------------------------------------------------
            ' 「AnyChar」の場合
            If FieldSetting(name).ErrorCheckType = ImportDataField.ErrorCheckTypeList.AnyChar Then
                ' AnyChar returns before CheckRange, so this method never applies the configured
                ' range limits to AnyChar fields.
                Return True
            ElseIf Not CheckFieldType(src, colInfo, row) Then
                Return False
            End If

            '範囲チェック ------------------------------------------------------------------
            If Not CheckRange(src, colInfo, row) Then
                ' CheckRange is reached only after CheckFieldType passed. For a Numeric field,
                ' Decimal.Parse in CheckRangeBase therefore receives a value that
                ' SharedCheck.IsNumeric already accepted.
                Return False
            End If

            Return True

        End Function

        ''' <summary>
        ''' RowNoを指定し、単項目チェックを行いエラーの有無を通知します。
        ''' </summary>
        ''' <param name="row">対象行番号</param>
        ''' <returns>チェックの結果、エラーが有ればFalseを返します</returns>
        ''' <remarks></remarks>
        Public Function ErrorCheckRow(ByVal row As Integer) As Boolean
            Dim errCount As Integer = 0
            Dim i As Integer = 0
            For i = 0 To _fieldSettingCtrl.Fields.Count - 1
                ' Every non-filler field is checked even after a failure, so each failing field
                ' records its own error in one pass.
                If _fieldSettingCtrl.Fields(i).IsFiller Then Continue For
                ' Checks are made by FieldName, not by key; fillers were skipped above, so the
                ' "Filler{index}" keys are never needed here.
                If Not ErrorCheckField(row, _fieldSettingCtrl.Fields(i).FieldName) Then
                    errCount += 1
                End If
            Next i
            ' False when at least one field failed. The individual messages are already in the
            ' error list, so callers only need this result to decide on further processing.
            If errCount >= 1 Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' 必須入力に関するエラーチェックを行います
        ''' </summary>
        ''' <param name="src">チェック対象となる値</param>
        ''' <param name="fldInfo">チェック対象となる列定義情報を表す[ ImportDataField ]オブジェクト</param>
        ''' <param name="row">エラーが発生した場合、エラーを設定する行番号</param>
        ''' <returns>エラーが発生した場合 [ False ]を返します</returns>
        ''' <remarks></remarks>
        Public Function CheckMustInput(ByVal src As String, ByVal fldInfo As ImportDataField, ByVal row As Integer) As Boolean
            ' Runs only when IsMustInput is set. "Empty" means zero length: a value of spaces
            ' passes unless a trim setting removed them first.
            If fldInfo.IsMustInput AndAlso src.Length = 0 Then
                'もし必須入力ならば必須チェック
                SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgMustInput, fldInfo.FieldName, row)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' [ IsMustInput ]の設定に関わらず必須入力に関するエラーチェックを行います
        ''' </summary>
        ''' <param name="src">チェック対象となる値</param>
        ''' <param name="fldInfo">チェック対象となる列定義情報を表す[ ImportDataField ]オブジェクト</param>
        ''' <param name="row">エラーが発生した場合、エラーを設定する行番号</param>
        ''' <returns>エラーが発生した場合 [ False ]を返します</returns>
        ''' <remarks></remarks>
        Public Function CheckMustInputForce(ByVal src As String, ByVal fldInfo As ImportDataField, ByVal row As Integer) As Boolean
            ' Ignores IsMustInput, so handlers can enforce a conditional requirement, such as a
            ' field needed only when another one is filled.
            If src.Length = 0 Then
                '必須チェック
                SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgMustInput, fldInfo.FieldName, row)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' 文字制限（全角／半角バイト数のチェックを含む）に関するエラーチェックを行います
        ''' </summary>
        ''' <param name="src">チェック対象となる値</param>
        ''' <param name="fldInfo">チェック対象となる列定義情報を表す[ ImportDataField ]オブジェクト</param>
        ''' <param name="row">エラーが発生した場合、エラーを設定する行番号</param>
        ''' <returns>エラーが発生した場合 [ False ]を返します</returns>
        ''' <remarks></remarks>
        Public Function CheckLength(ByVal src As String, ByVal fldInfo As ImportDataField, ByVal row As Integer) As Boolean
            '文字長チェック<MaxLengthのチェックと共通メッセージの為に無理矢理一緒に 
            Dim errMsg As String = ""
            Dim errLenMark As String = ""
            ' Counts characters by default. With IsLengthSJis the count comes from
            ' SharedString.GetByteCount, and " Byte" is appended to the numbers in the message.
            Dim srcLen As Integer = src.Length
            If fldInfo.IsLengthSJis Then
                srcLen = SharedString.GetByteCount(src)
                errLenMark = " Byte"
            End If

            ' A MinLength of 0 or less means only an upper limit applies. For example, MaxLength
            ' 10 with a 12-character value fills $param1$ with "10以下", or "10 Byte以下" in byte
            ' mode.
            If fldInfo.MinLength <= 0 Then
                If srcLen > fldInfo.MaxLength Then
                    'MinLengthが０以下の時　⇒ MaxLength以下
                    errMsg = FieldSettingCtrl.ErrorMsg.ErrMsgLengthRangeS '"$param1$文字以下で入力してください。"
                    errMsg = errMsg.Replace("$param1$", fldInfo.MaxLength.ToString & errLenMark & "以下")
                    SetErrorField(errMsg, fldInfo.FieldName, row)
                    Return False
                End If
            Else
                ' Both limits are inclusive. With MinLength 3 and MaxLength 5, lengths 3 to 5 pass
                ' and lengths 2 and 6 fail.
                If Not (fldInfo.MinLength <= srcLen And srcLen <= fldInfo.MaxLength) Then
                    ' Equal limits mean an exact length is required, so the single-value template
                    ' is used; MinLength and MaxLength of 8 put "8" into $param1$.
                    If fldInfo.MinLength = fldInfo.MaxLength Then
                        'MinLengthとMaxLengthが等しい時　⇒ 指定文字のみ
                        errMsg = FieldSettingCtrl.ErrorMsg.ErrMsgLengthRangeS '"$param1$文字で入力してください。"
                        errMsg = errMsg.Replace("$param1$", fldInfo.MinLength.ToString & errLenMark)
                    Else
                        'MinLengthとMaxLengthが等しくない時　⇒ MinからMaxまで
                        errMsg = FieldSettingCtrl.ErrorMsg.ErrMsgLengthRangeW '"$param1$から$param2$文字で入力してください。"
                        ' Unequal limits use the two-value template; MinLength 3 and MaxLength 5
                        ' fill $param1$ and $param2$ with "3" and "5".
                        errMsg = errMsg.Replace("$param1$", fldInfo.MinLength.ToString & errLenMark)
                        errMsg = errMsg.Replace("$param2$", fldInfo.MaxLength.ToString & errLenMark)
                    End If
                    SetErrorField(errMsg, fldInfo.FieldName, row)
                    Return False
                End If
            End If

            Return True
        End Function

        ''' <summary>
        ''' 入力値タイプに関するエラーチェックを行います
        ''' </summary>
        ''' <param name="src">チェック対象となる値</param>
        ''' <param name="fldInfo">チェック対象となる列定義情報を表す[ ImportDataField ]オブジェクト</param>
        ''' <param name="row">エラーが発生した場合、エラーを設定する行番号</param>
        ''' <returns>エラーが発生した場合 [ False ]を返します</returns>
        ''' <remarks></remarks>
        Public Function CheckFieldType(ByVal src As String, ByVal fldInfo As ImportDataField, ByVal row As Integer) As Boolean
            ' チェック
            Dim errMsg As String = ""
            ' Each type maps to one SharedCheck validator and one message. A type with no Case
            ' here, AnyChar included, passes.
            Select Case fldInfo.ErrorCheckType
                Case ImportDataField.ErrorCheckTypeList.Number
                    If Not SharedCheck.IsNumber(src) Then
                        '4-1. DataTypeがNumber
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgNumberOnly, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.Numeric
                    ' The sign flag and the integer and decimal digit limits all go to IsNumeric.
                    ' With limits 5 and 2 and no minus allowed, the message states 5 integer
                    ' digits, 2 decimal digits and "入力不可".
                    If Not SharedCheck.IsNumeric(src, fldInfo.IsNumericMinus, fldInfo.MaxNumericSeisu, fldInfo.MaxNumericSyosu) Then
                        '4-2. DataTypeがNumeric
                        '　　　整数、少数桁　Numericの時
                        errMsg = FieldSettingCtrl.ErrorMsg.ErrMsgNumericOnly '"整数$param1$桁、少数$param2$桁以内の$param3$入力形式で入力してください。"
                        errMsg = errMsg.Replace("$param1$", fldInfo.MaxNumericSeisu.ToString) '整数
                        errMsg = errMsg.Replace("$param2$", fldInfo.MaxNumericSyosu.ToString) '小数部
                        '　　　符号　下段参照
                        If fldInfo.IsNumericMinus Then
                            '「-」の有_無による出力文字変更
                            errMsg = errMsg.Replace("$param3$", "入力可能") '符号
                        Else
                            ' $param3$ tells the user whether a minus sign is accepted, following
                            ' IsNumericMinus.
                            errMsg = errMsg.Replace("$param3$", "入力不可") '符号
                        End If
                        'エラーを設定
                        SetErrorField(errMsg, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.NarrowChar
                    If Not SharedCheck.IsNarrowChar(src) Then
                        '4-3. DataTypeがNarrowChar
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgNarrowCharOnly, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.WideChar
                    If Not SharedCheck.IsWideChar(src) Then
                        '4-4. DataTypeがWideChar
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgWideCharOnly, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.LowerNarrowChar
                    ' The value must be both narrow and lowercase; Or evaluates both validators
                    ' and fails if either rejects the value.
                    If (Not SharedCheck.IsNarrowChar(src)) Or (Not SharedCheck.IsLowerChar(src)) Then
                        '4-5. DataTypeがLowerNarrowChar
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgLowerNarrowCharOnly, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.UpperNarrowChar
                    ' Same pairing as the lowercase case, with IsUpperChar in place of
                    ' IsLowerChar.
                    If (Not SharedCheck.IsNarrowChar(src)) Or (Not SharedCheck.IsUpperChar(src)) Then
                        '4-6. DataTypeがUpperNarrowChar
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgUpperNarrowCharOnly, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.DateYYYYMMDD
                    ' Each date and hyphenated-number type below follows the same pattern: its own
                    ' validator and its own message from ErrorMsg.
                    If Not SharedCheck.IsLongDateF(src) Then
                        '4-7. DataTypeがDateYYYYMMDD
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgNoDateYYYYMMDD, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.DateYYYYMM
                    If Not SharedCheck.IsShortDateF(src) Then
                        '4-8. DataTypeがDateYYYYMM
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgNoDateYYYYMM, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.TelHaihun
                    If Not SharedCheck.IsTelHaihun(src) Then
                        '4-9. DataTypeがTelHaihun
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgTelHaihun, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.ZipHaihun
                    If Not SharedCheck.IsZipHaihun(src) Then
                        '4-10. DataTypeがZipHaihun
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgZipHaihun, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.UnFormatDateYYYYMMDD
                    If Not SharedCheck.IsLongDateUf(src) Then
                        '4-11. DataTypeがUnFormatDateYYYYMMDD
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgNoUnFormatDateYYYYMMDD, fldInfo.FieldName, row)
                        Return False
                    End If
                Case ImportDataField.ErrorCheckTypeList.UnFormatDateYYYYMM
                    If Not SharedCheck.IsShortDateUf(src) Then
                        '4-12. DataTypeがUnFormatDateYYYYMM
                        SetErrorField(FieldSettingCtrl.ErrorMsg.ErrMsgNoUnFormatDateYYYYMM, fldInfo.FieldName, row)
                        Return False
                    End If
            End Select
            Return True
        End Function

        ''' <summary>
        ''' 入力値範囲に関するエラーチェックを行います
        ''' </summary>
        ''' <param name="src">チェック対象となる値</param>
        ''' <param name="fldInfo">チェック対象となる列定義情報を表す[ ImportDataField ]オブジェクト</param>
        ''' <param name="row">エラーが発生した場合、エラーを設定する行番号</param>
        ''' <returns>エラーが発生した場合 [ False ]を返します</returns>
        ''' <remarks></remarks>
        Public Function CheckRange(ByVal src As String, ByVal fldInfo As ImportDataField, ByVal row As Integer) As Boolean
            '範囲チェック
            If Not CheckRangeBase(src, fldInfo) Then
                Dim errTextS As String = ""
                Dim errTextW As String = ""
                Select Case fldInfo.RangeCheckType
                    Case ImportDataField.RangeCheckTypeList.OverToUnder
                        '1-1. 以上～以下の時
                        errTextS = "以上"
                        errTextW = "以下"
                    Case ImportDataField.RangeCheckTypeList.OverToDown
                        '1-2. 以上～未満の時
                        errTextS = "以上"
                        errTextW = "未満"
                    Case ImportDataField.RangeCheckTypeList.UpToUnder
                        '1-3. より上～以下の時
                        errTextS = "より上"
                        errTextW = "以下"
                    Case ImportDataField.RangeCheckTypeList.UpToDown
                        '1-4. より上～未満の時
                        errTextS = "より上"
                        errTextW = "未満"
                End Select
                Dim errMsg As String = ""
                ' The template depends on which bounds are set. Min "10", max "20" and OverToDown
                ' give the parameters "10", "以上", "20" and "未満" in the two-bound template.
                If fldInfo.RangeMinValue.Length <> 0 AndAlso fldInfo.RangeMaxValue.Length <> 0 Then
                    '    3-1.下限・上限両方ある場合
                    errMsg = FieldSettingCtrl.ErrorMsg.ErrMsgRangeW '"$param1$ $param2$ $param3$ $param4$ 入力値を入力してください。"
                    errMsg = errMsg.Replace("$param1$", fldInfo.RangeMinValue)
                    errMsg = errMsg.Replace("$param2$", errTextS)
                    errMsg = errMsg.Replace("$param3$", fldInfo.RangeMaxValue)
                    errMsg = errMsg.Replace("$param4$", errTextW)
                ElseIf fldInfo.RangeMinValue.Length <> 0 AndAlso fldInfo.RangeMaxValue.Length = 0 Then
                    '   3-2.下限のみ上限なし
                    errMsg = FieldSettingCtrl.ErrorMsg.ErrMsgRangeS '"$param1$ $param2$入力値を入力してください。" 
                    errMsg = errMsg.Replace("$param1$", fldInfo.RangeMinValue)
                    errMsg = errMsg.Replace("$param2$", errTextS)
                ElseIf fldInfo.RangeMinValue.Length = 0 AndAlso fldInfo.RangeMaxValue.Length <> 0 Then
                    '  3-3.下限なしで上限のみある場合
                    errMsg = FieldSettingCtrl.ErrorMsg.ErrMsgRangeS '"$param1$$param2$入力値を入力してください。" 
                    ' Only an upper bound is set, so the single-bound template receives the
                    ' maximum and the upper word, for example "100" and "以下".
                    errMsg = errMsg.Replace("$param1$", fldInfo.RangeMaxValue)
                    errMsg = errMsg.Replace("$param2$", errTextW)
                End If
                'エラーを設定
                SetErrorField(errMsg, fldInfo.FieldName, row)
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' 入力値範囲に関するエラーチェックを行います(CheckRangeの内部処理)
        ''' </summary>
        ''' <param name="src">チェック対象となる値</param>
        ''' <param name="fldInfo">チェック対象となる列定義情報を表す[ ImportDataField ]オブジェクト</param>
        ''' <returns>エラーが発生した場合 [ False ]を返します</returns>
        ''' <remarks></remarks>
        Private Function CheckRangeBase(ByVal src As String, ByVal fldInfo As ImportDataField) As Boolean
            ' チェック
            ' 範囲チェック有か否か
            If fldInfo.RangeMinValue.Length = 0 AndAlso fldInfo.RangeMaxValue.Length = 0 Then
                '範囲チェックがない定義ならばチェックなし
                Return True
            End If
            ' Numeric fields are compared as Decimal values; every other type is compared as a
            ' string, which gives different results for digit strings.
            If fldInfo.ErrorCheckType = ImportDataField.ErrorCheckTypeList.Numeric Then
                ' Datatypeがnumericの場合<- 数値比較
                Dim cmpMin As Decimal = 0D
                Dim cmpMax As Decimal = 0D
                ' An absent bound stays at 0, but the branches below test which bounds are
                ' present, so that 0 is never compared.
                If fldInfo.RangeMinValue.Length <> 0 Then cmpMin = Decimal.Parse(fldInfo.RangeMinValue)
                If fldInfo.RangeMaxValue.Length <> 0 Then cmpMax = Decimal.Parse(fldInfo.RangeMaxValue)
                Dim cmpVle As Decimal = Decimal.Parse(src)
                If fldInfo.RangeMinValue.Length <> 0 And fldInfo.RangeMaxValue.Length <> 0 Then
                    Select Case fldInfo.RangeCheckType
                        ' Example: min 0, max 100, value 0. OverToUnder passes (0 <= 0), while
                        ' UpToUnder fails because 0 < 0 is false.
                        Case ImportDataField.RangeCheckTypeList.OverToUnder
                            ' 2-1. 両方ありの時、 以上～以下の時 指定以上以下でない場合
                            If cmpMin <= cmpVle And cmpVle <= cmpMax Then
                            Else
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.OverToDown
                            ' 2-2. 両方ありの時、 以上～未満の時 指定以上未満でない場合
                            If cmpMin <= cmpVle And cmpVle < cmpMax Then
                            Else
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.UpToUnder
                            ' 2-3. 両方ありの時、 より上～以下の時 指定より上以下でない場合
                            If cmpMin < cmpVle And cmpVle <= cmpMax Then
                            Else
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.UpToDown
                            ' 2-4. 両方ありの時、 より上～未満の時 指定より上未満でない場合
                            If cmpMin < cmpVle And cmpVle < cmpMax Then
                            Else
                                Return False
                            End If
                        ' An unrecognized RangeCheckType passes here, so CheckRange raises no
                        ' error for it.
                        Case Else
                            'Nothing
                    End Select
                ElseIf fldInfo.RangeMinValue.Length <> 0 AndAlso fldInfo.RangeMaxValue.Length = 0 Then
                    ' 2-5.最小値のみ上限なし
                    Select Case fldInfo.RangeCheckType
                        ' With only a lower bound, only the Over or Up half of the type matters,
                        ' so both OverTo types share one test.
                        Case ImportDataField.RangeCheckTypeList.OverToUnder, ImportDataField.RangeCheckTypeList.OverToDown
                            '「OverTo」の時<- 2-5-1
                            If cmpMin <= cmpVle Then
                            Else
                                '2-5-1. 最小値のみ上限なしの時、「OverTo」の時、指定以上でない時
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.UpToUnder, ImportDataField.RangeCheckTypeList.UpToDown
                            '「UpTo」の時<-2-5-2
                            If cmpMin < cmpVle Then
                            Else
                                '2-5-2. 最小値のみ上限なしの時、「UpTo」の時、指定より上でない時
                                Return False
                            End If
                        Case Else
                            'Nothing
                    End Select
                ElseIf fldInfo.RangeMinValue.Length = 0 AndAlso fldInfo.RangeMaxValue.Length <> 0 Then
                    ' 2-6.最大値のみ下限なし
                    Select Case fldInfo.RangeCheckType
                        Case ImportDataField.RangeCheckTypeList.OverToUnder, ImportDataField.RangeCheckTypeList.UpToUnder
                            '「ToUnder」の時<- 2-6-1
                            If cmpVle <= cmpMax Then
                            Else
                                '2-6-1. 最大値のみ下限なしの時、「ToUnder」の時、指定以下でない時
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.OverToDown, ImportDataField.RangeCheckTypeList.UpToDown
                            '「ToDown」の時<- 2-6-2
                            If cmpVle < cmpMax Then
                            Else
                                '2-6-2. 最大値のみ下限なしの時、「ToDown」の時、指定未満でない時
                                Return False
                            End If
                        Case Else
                            'Nothing
                    End Select
                End If
            Else
                'Datatype がNumeric以外の場合<-文字比較
                If fldInfo.RangeMinValue.Length <> 0 And fldInfo.RangeMaxValue.Length <> 0 Then
                    ' Uses VB string operators, which follow the project's Option Compare setting.
                    ' With min "100" and max "200", the value "1500" passes because "1500" sorts
                    ' between them, unlike with the numeric comparison.
                    Select Case fldInfo.RangeCheckType
                        Case ImportDataField.RangeCheckTypeList.OverToUnder
                            ' 2-1. 両方ありの時、 以上～以下の時 指定以上以下でない場合
                            If fldInfo.RangeMinValue <= src And src <= fldInfo.RangeMaxValue Then
                            Else
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.OverToDown
                            ' 2-2. 両方ありの時、 以上～未満の時 指定以上未満でない場合
                            If fldInfo.RangeMinValue <= src And src < fldInfo.RangeMaxValue Then
                            Else
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.UpToUnder
                            ' 2-3. 両方ありの時、 より上～以下の時 指定より上以下でない場合
                            If fldInfo.RangeMinValue < src And src <= fldInfo.RangeMaxValue Then
                            Else
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.UpToDown
                            ' 2-4. 両方ありの時、 より上～未満の時 指定より上未満でない場合
                            If fldInfo.RangeMinValue < src And src < fldInfo.RangeMaxValue Then
                            Else
                                Return False
                            End If
                        Case Else
                            'Nothing
                    End Select
                ElseIf fldInfo.RangeMinValue.Length <> 0 AndAlso fldInfo.RangeMaxValue.Length = 0 Then
                    ' 2-5.最小値のみ上限なし
                    Select Case fldInfo.RangeCheckType
                        Case ImportDataField.RangeCheckTypeList.OverToUnder, ImportDataField.RangeCheckTypeList.OverToDown
                            ' 「OverTo」の時<- 2-5-1
                            If fldInfo.RangeMinValue <= src Then
                            Else
                                '2-5-1. 最小値のみ上限なしの時、「OverTo」の時、指定以上でない時
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.UpToUnder, ImportDataField.RangeCheckTypeList.UpToDown
                            '「UpTo」の時<-2-5-2
                            If fldInfo.RangeMinValue < src Then
                            Else
                                '2-5-2. 最小値のみ上限なしの時、「UpTo」の時、指定より上でない時
                                Return False
                            End If
                        Case Else
                            'Nothing
                    End Select
                ElseIf fldInfo.RangeMinValue.Length = 0 AndAlso fldInfo.RangeMaxValue.Length <> 0 Then
                    ' 2-6.最大値のみ下限なし
                    Select Case fldInfo.RangeCheckType
                        Case ImportDataField.RangeCheckTypeList.OverToUnder, ImportDataField.RangeCheckTypeList.UpToUnder
                            ' 「ToUnder」の時<- 2-6-1
                            If src <= fldInfo.RangeMaxValue Then
                            Else
                                '2-6-1. 最大値のみ下限なしの時、「ToUnder」の時、指定以下でない時
                                Return False
                            End If
                        Case ImportDataField.RangeCheckTypeList.OverToDown, ImportDataField.RangeCheckTypeList.UpToDown
                            '「ToDown」の時<- 2-6-2
                            If src < fldInfo.RangeMaxValue Then
                            Else
                                '2-6-2. 最大値のみ下限なしの時、「ToDown」の時、指定未満でない時
                                Return False
                            End If
                        Case Else
                            'Nothing
                    End Select
                End If
            End If
            ' Reached when no branch rejected the value, including when the range type matched no
            ' Case.
            Return True
        End Function
#Region " '[読込・書込Base]<- Readerのかわりにでも利用 "
        ''' <summary>
        ''' 指定された行番号に読込み対象のDATAがある場合、[ True ]を返します 
        ''' </summary>
        ''' <param name="rowNo">行番号（１からの通番)</param>
        ''' <returns>DATAが存在する場合[ True ]を返します</returns>
        ''' <remarks></remarks>
        Public Function ContainsRowEntityListForImport(ByVal rowNo As Integer) As Boolean
            ' Converts the row to a 0-based index. With three rows, rows 1 to 3 return True and
            ' rows 0 and 4 return False.
            rowNo -= 1

            If rowNo < 0 OrElse rowNo > _entityListForImport.Count - 1 Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' 指定された行番号に読込み対象のDATAがある場合、[ True ]を返します 
        ''' </summary>
        ''' <param name="rowNo">行番号（１からの通番)</param>
        ''' <returns>DATAが存在する場合[ True ]を返します</returns>
        ''' <remarks></remarks>
        Public Function ContainsRowEntityListForEdit(ByVal rowNo As Integer) As Boolean
            ' Same range rule applied to the edit list, which InitRecord keeps the same length as
            ' the import list.
            rowNo -= 1

            If rowNo < 0 OrElse rowNo > _entityListForEdit.Count - 1 Then
                Return False
            Else
                Return True
            End If
        End Function

#End Region


#Region " Error設定　Base "
        ''' <summary>
        ''' 対象行の対象Fieldでエラーがある場合[ True ]を返します
        ''' </summary>
        ''' <param name="row">行番号（１からの通番）</param>
        ''' <param name="name">列名称（[ IsFiller ]=[ True ]の場合は「Filler{列Index}」で設定）</param>
        ''' <returns>行番号のFieldにエラーがある場合[ True ]を返します</returns>
        ''' <remarks></remarks>
        Public Function IsErrorField(ByVal row As Integer, ByVal name As String) As Boolean
            ' Only Field-type entries for this row and key count, so row-level and table-level
            ' errors never make a field report True. Filler columns must be named "Filler{index}".
            Dim w As IEnumerable(Of InputErrorInfoImport) = _importErrorList.Where(Function(x) x.ErrorRowNo = row And x.ErrorFieldKey = name And x.ErrorType = InputErrorInfoImport.ErrorTypeList.Field)
            If w.Count <= 0 Then
                Return False
            Else
                ' True only if a matching entry has IsError set; an entry without it does not
                ' count.
                For Each err As InputErrorInfoImport In w
                    If err.IsError Then Return True
                Next
                Return False
            End If
        End Function

        ''' <summary>
        ''' 行番号にエラーがある場合[ True ]を返します
        ''' </summary>
        ''' <param name="row">行番号（１からの通番）</param>
        ''' <returns>行番号にエラーがある場合[ True ]を返します</returns>
        ''' <remarks></remarks>
        Public Function IsErrorRow(ByVal row As Integer) As Boolean
            ' Indexes the flag list directly, so a row outside 1 to ReadRows throws. Only
            ' SetErrorField and SetErrorRow set a flag; table errors leave every row False.
            Return _isErrorRow(row - 1)
        End Function

        ''' <summary>
        ''' エラーがある場合[ True ]を返します
        ''' </summary>
        ''' <returns>エラーがある場合[ True ]を返します</returns>
        ''' <remarks></remarks>
        Public Function IsError() As Boolean
            ' Any entry counts, table-level ones included, so this can be True while IsErrorRow is
            ' False for every row.
            If _importErrorList.Count = 0 Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' エラー一覧情報を取得します
        ''' </summary>
        ''' <returns>ErrorList形式のエラー情報の配列</returns>
        ''' <remarks></remarks>
        Public Function GetErrorList() As List(Of InputErrorInfoImport)
            If _importErrorList.Count = 0 Then
                ' Returns a new empty list rather than Nothing, so callers can enumerate the
                ' result without a check.
                Return New List(Of InputErrorInfoImport)
            Else
                '行番号、エラータイプ、FieldIndex順に並べ替え
                Dim w As List(Of InputErrorInfoImport) = _importErrorList.OrderBy(Function(x) x.ErrorRowNo).ThenBy(Function(x) x.ErrorType).ThenBy(Function(x) x.ErrorFieldIndex).ToList
                ' The sorted copy is a new list, so changing it does not alter the internal list.
                ' Table errors carry row Integer.MaxValue and sort last; within a row and error
                ' type, field errors follow column order.
                Return w
            End If
        End Function

#End Region


#Region " エラー発生時の設定 "

        ''' <summary>
        ''' 読込み発生エラーを設定します
        ''' </summary>
        ''' <param name="msg">エラーメッセージ</param>
        ''' <param name="colName">エラー設定先の対象となる列名称（IsFiller = Trueの場合はFiller{列Index}）</param>
        ''' <param name="rowNo">エラー設定先の対象となる行番号（１からの通番）</param>
        ''' <remarks></remarks>
        Public Sub SetErrorField(ByVal msg As String, ByVal colName As String, ByVal rowNo As Integer)
            ' Flags both entities of the row before the error entry is recorded; rows outside the
            ' stored range are ignored at this step.
            Me.SetErrorEntity(rowNo)
            'EntityListにエラーを設定する
            With Me.InitImportErrorList(rowNo, colName, InputErrorInfoImport.ErrorTypeList.Field)
                Dim errMessage As New StringBuilder
                ' When IsAppendErrorFiledName is set, the column's ViewName is prefixed, so a
                ' ViewName of 金額 gives "( 金額 ) " followed by the message.
                If Me._fieldSettingCtrl.IsAppendErrorFiledName Then errMessage.Append("( ").Append(Me.FieldSetting(colName).ViewName).Append(" ) ")
                ' VB strings have no escape sequences, so "\n" is the two characters backslash and
                ' n; every such pair is removed from the message.
                errMessage.Append(msg.Replace("\n", ""))
                ' The entry comes from InitImportErrorList, which reuses an existing Field entry
                ' for the same row and key, so repeated errors on one field are added to one
                ' entry.
                .AddError(errMessage.ToString, Me._fieldSetting(colName).ViewName)
            End With
            ' Requires the row to have been registered by InitRecord; otherwise the list indexer
            ' throws ArgumentOutOfRangeException.
            Me._isErrorRow(rowNo - 1) = True

        End Sub

        ''' <summary>
        ''' 読込み発生エラーを設定します
        ''' </summary>
        ''' <param name="msg">エラーメッセージ</param>
        ''' <param name="rowNo">エラー設定先の対象となる行番号（１からの通番）</param>
        ''' <remarks></remarks>
        Public Sub SetErrorRow(ByVal msg As String, ByVal rowNo As Integer)
            Me.SetErrorEntity(rowNo)
            'EntityListにエラーを設定する
            Dim wTitle As String = Me._fieldSettingCtrl.RowErrorTitle
            ' Row errors use RowErrorTitle as the prefix and title because no single column
            ' applies.
            Dim errMessage As New StringBuilder
            If Me._fieldSettingCtrl.IsAppendErrorFiledName Then errMessage.Append("( ").Append(wTitle).Append(" ) ")
            errMessage.Append(msg.Replace("\n", ""))
            ' InitImportErrorList reuses entries only for the Field type, so each row error gets
            ' its own entry with an empty field key.
            Me.InitImportErrorList(rowNo, "", InputErrorInfoImport.ErrorTypeList.Row).AddError(errMessage.ToString, wTitle, InputErrorInfoImport.ErrorTypeList.Row)
            ' Marks the row so IsErrorRow reports it; the same registration rule as SetErrorField
            ' applies.
            Me._isErrorRow(rowNo - 1) = True

        End Sub

        ''' <summary>
        ''' 読込み発生エラーを設定します
        ''' </summary>
        ''' <param name="msg">エラーメッセージ</param>
        ''' <remarks></remarks>
        Public Sub SetErrorTable(ByVal msg As String)
            ' Table errors belong to no row: they use row Integer.MaxValue, leave _isErrorRow and
            ' the entities unchanged, and are seen only through IsError and GetErrorList.
            Dim wTitle As String = Me._fieldSettingCtrl.TableErrorTitle
            Dim errMessage As New StringBuilder
            If Me._fieldSettingCtrl.IsAppendErrorFiledName Then errMessage.Append("( ").Append(wTitle).Append(" ) ")
            errMessage.Append(msg.Replace("\n", ""))
            Me.InitImportErrorList(Integer.MaxValue, "", InputErrorInfoImport.ErrorTypeList.Table).AddError(errMessage.ToString, wTitle, InputErrorInfoImport.ErrorTypeList.Table)
        End Sub

        ''' <summary>
        ''' 行の状態にエラー発生をセットします
        ''' </summary>
        ''' <param name="rowNo">行番号</param>
        ''' <remarks></remarks>
        Private Sub SetErrorEntity(ByVal rowNo As Integer)
            ' Rows outside 1 to the stored count are skipped silently, which is what lets
            ' SetErrorTable's Integer.MaxValue pass through this path unharmed.
            If 1 <= rowNo AndAlso rowNo <= Me._entityListForImport.Count Then
                ' Sets IsErrorRow on both the import entity and the edit entity of the row.
                For Each e As readEntity In Me.GetEntityList(rowNo)
                    e.IsErrorRow = True
                Next
            End If
        End Sub

        ''' <summary>
        ''' ErrorList型に変換後、返却します
        ''' </summary>
        ''' <param name="rowNo">行番号</param>
        ''' <param name="colName">列名称</param>
        ''' <param name="eType">エラータイプ</param>
        ''' <returns>ErrorList型に変換された行インスタンス</returns>
        ''' <remarks></remarks>
        Private Function InitImportErrorList(ByVal rowNo As Integer, ByVal colName As String, _
                                       ByVal eType As InputErrorInfoImport.ErrorTypeList) As InputErrorInfoImport
            ' Only field errors are merged by row and key; row and table errors always create a
            ' new entry.
            If eType = InputErrorInfoImport.ErrorTypeList.Field Then
                Dim w As IEnumerable(Of InputErrorInfoImport) = _
                Me._importErrorList.Where(Function(x) x.ErrorRowNo = rowNo And x.ErrorFieldKey = colName _
                                         And x.ErrorType = eType)
                If w.Count >= 1 Then
                    Return w.First
                End If
            End If

            Dim tempErrorInfo As New InputErrorInfoImport
            ' ErrorSeq numbers entries from 1 in insertion order, so the third entry added gets 3.
            tempErrorInfo.ErrorSeq = Me._importErrorList.Count + 1
            tempErrorInfo.ErrorRowNo = rowNo
            tempErrorInfo.ErrorFieldKey = colName
            ' Row and table errors keep Integer.MaxValue, so they sort after field errors of the
            ' same type when GetErrorList orders by field index.
            tempErrorInfo.ErrorFieldIndex = Integer.MaxValue
            tempErrorInfo.ErrorType = eType

            If eType = InputErrorInfoImport.ErrorTypeList.Field Then
                ' FieldSetting throws for an unknown key, so a field error must name a valid
                ' column key.
                tempErrorInfo.ErrorFieldIndex = Me.FieldSetting(colName).ColIndex
            End If

            Me._importErrorList.Add(tempErrorInfo)

            Return tempErrorInfo

        End Function

        ''' <summary>
        ''' FieldsTrim定義があればTrimを実行します
        ''' </summary>
        ''' <param name="iValue">読込み用の値</param>
        ''' <param name="eValue">編集用として使われる値</param>
        ''' <param name="fldInfo">対象のフィールド定義</param>
        ''' <remarks></remarks>
        Protected Sub FieldTrim(ByRef iValue As String, ByRef eValue As String, ByVal fldInfo As ImportDataField)
            ' The setting-wide trim runs first and the field trim second, so both can apply. With
            ' FieldsTrim EditTrimEntityOnly and field AllTrimStartEntity, the edit value is
            ' trimmed at both ends and the import value only at the start.
            Me.FieldTrim(Me.FieldSettingCtrl.FieldsTrim, iValue, eValue)
            Me.FieldTrim(fldInfo.FieldTrim, iValue, eValue)
        End Sub

        ''' <summary>
        ''' FieldsTrim定義があればTrimを実行します
        ''' </summary>
        ''' <param name="trimType">対象のTrim定義</param>
        ''' <param name="iValue">読込み用の値</param>
        ''' <param name="eValue">編集用として使われる値</param>
        ''' <remarks></remarks>
        Protected Sub FieldTrim(ByVal trimType As ImportDataSetting.FieldTrimType, ByRef iValue As String, ByRef eValue As String)
            Select Case trimType
                Case ImportDataSetting.FieldTrimType.AllTrimEntity
                    ' Only half-width and full-width spaces are removed; tabs and other whitespace
                    ' remain.
                    iValue = iValue.Trim(" "c, "　"c)
                    eValue = eValue.Trim(" "c, "　"c)
                Case ImportDataSetting.FieldTrimType.AllTrimStartEntity
                    iValue = iValue.TrimStart(" "c, "　"c)
                    eValue = eValue.TrimStart(" "c, "　"c)
                Case ImportDataSetting.FieldTrimType.AllTrimEndEntity
                    iValue = iValue.TrimEnd(" "c, "　"c)
                    eValue = eValue.TrimEnd(" "c, "　"c)
                ' The EditTrim types change only the edit value, so the import value keeps the raw
                ' text while checks, which read the edit value, see the trimmed one.
                Case ImportDataSetting.FieldTrimType.EditTrimEntityOnly
                    eValue = eValue.Trim(" "c, "　"c)
                Case ImportDataSetting.FieldTrimType.EditTrimStartEntityOnly
                    eValue = eValue.TrimStart(" "c, "　"c)
                Case ImportDataSetting.FieldTrimType.EditTrimEndEntityOnly
                    eValue = eValue.TrimEnd(" "c, "　"c)
                Case Else
                    'Nothing
            End Select
        End Sub

#End Region

        ''' <summary>
        ''' ImportDataReader内のオブジェクトを解放します
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Sub Dispose() Implements System.IDisposable.Dispose
            ' Drops the references to the definitions, lists and errors. Afterwards, members that
            ' use these fields throw NullReferenceException, so the reader cannot be used again.
            _fieldSetting = Nothing
            _fieldSettingCtrl = Nothing
            _entityListForImport = Nothing
            _entityListForEdit = Nothing
            _importErrorList = Nothing
        End Sub

        Private Function GetEntityList(ByVal rowNo As Integer) As List(Of readEntity)
            ' Returns a new two-element list holding the import and edit entities of the row. The
            ' caller must keep the row in range, as SetErrorEntity does.
            Return New List(Of readEntity) From {Me._entityListForImport(rowNo - 1), Me._entityListForEdit(rowNo - 1)}
        End Function
    End Class
End Namespace
