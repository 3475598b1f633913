' Reads a delimited text file line by line into pairs of readEntity objects: one receives each
' value as read and the other the edit copy, both after FieldTrim. Each line is parsed on its own
' with TextFieldParser, checked for parse errors and field count, and offered to CsvDataReading
' handlers that may mark it skipped. It is then mapped by position onto the properties from
' GetEntityPropertyInfoIndex and passed to OnReadDataEvents. Row state travels on the entities
' themselves through ReadRowNo, IsSkipRow and RecordReadStatus, and all reading happens inside
' Open.
Imports System.Collections.Generic
Imports System.IO
Imports System.Reflection
Imports System.Text

Imports Microsoft.VisualBasic.FileIO

Imports DravaLia.Entity
Imports DravaLia.Errors
Imports DravaLia.Forms

Namespace IO


''' <summary>
''' CSVファイル読み込み用クラス
''' </summary>
''' <remarks></remarks>
Public Class ImportCsvReader(Of readEntity As ImportDataCsvEntityBase)
    Inherits ImportDataReader(Of readEntity)

    ''' <summary>
    ''' CSVデータ読み込み時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Delegate Sub CsvDataReadingEventHandler(ByVal sender As Object, ByVal e As CsvDataReadingEventArgs)

    ''' <summary>
    ''' Raised once for each non-empty line that TextFieldParser split without error, before the
    ''' fields are mapped. Empty and malformed lines never reach it.
    ''' </summary>
    Public Event CsvDataReading As CsvDataReadingEventHandler

#Region " メンバー定数定義 "

#End Region

#Region " メンバー変数定義 "


#End Region

#Region " コンストラクタ "

    Public Sub New(ByVal setting As ImportDataSetting)
        MyBase.New(setting)
    End Sub

#End Region

#Region " プロパティ "


    ''' <summary>
    ''' デリミタ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Delimiters() As String
        Get
            Return Me._delimiters
        End Get
        Set(ByVal value As String)
            Me._delimiters = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to TextFieldParser.SetDelimiters as one delimiter string for each line, so it must be
    ''' set before Open.
    ''' </summary>
    Private _delimiters As String = ","

#End Region

#Region " パブリック関数 "

    ''' <summary>
    ''' レコードの初期化
    ''' </summary>
    ''' <param name="entityImp"></param>
    ''' <param name="entityEdit"></param>
    ''' <remarks></remarks>
    Protected Friend Overrides Sub InitRecord(ByVal entityImp As readEntity, ByVal entityEdit As readEntity)

    End Sub

    ''' <summary>
    ''' レコードの初期化
    ''' </summary>
    ''' <param name="entityImp"></param>
    ''' <param name="entityEdit"></param>
    ''' <remarks></remarks>
    Protected Friend Sub PreInitRecord(ByVal entityImp As readEntity, ByVal entityEdit As readEntity)
        ' The InitRecord override is empty, so Open calls this helper to reach the base
        ' implementation. Any other call to InitRecord on this reader performs no initialization.
        MyBase.InitRecord(entityImp, entityEdit)
    End Sub

    ''' <summary>
    ''' 文字列読み込み（デフォルトコード(shift_jis)で読み込む場合）
    ''' </summary>
    ''' <param name="fpath">読み込むファイル名称</param>
    ''' <remarks></remarks>
    Public Overloads Sub Open(ByVal fpath As String)
        Me.Open(fpath, "shift_jis")
    End Sub

    ''' <summary>
    ''' 文字列読み込み（任意のコードで読み込む場合）
    ''' </summary>
    ''' <param name="fpath">読み込むファイル名称</param>
    ''' <remarks></remarks>
    Public Overloads Sub Open(ByVal fpath As String, ByVal enc As String)

        Me.InitRead()

        ' The reader is disposed when Open returns or throws, so the file is held only during this
        ' call.
        Using sReader As New StreamReader(fpath, System.Text.Encoding.GetEncoding(enc))


            ' The loop below indexes this list with the same i as FieldSettingCtrl.Fields, so the
            ' two must correspond position by position.
            Dim properties As List(Of PropertyInfo) = Me.GetEntityPropertyInfoIndex

            ' Counts every physical line, empty ones included, so the first line is row 1.
            Dim rowCount As Integer = 0     ' 読込行カウンタ
            Dim fLine As String             ' 読み込み行の文字列バッファ

            ' 以下の処理を行内のデータがなくなるまで繰り返す
            Do While (sReader.Peek <> -1)

                ' 行内からデータを1データ分読み込む
                fLine = sReader.ReadLine()

                ' 読み込み行Indexをカウント
                rowCount += 1

                ' 取込用エンティティの生成
                Dim entity As readEntity = CType(Activator.CreateInstance(GetType(readEntity)), readEntity)
                ' 編集用エンティティの生成
                Dim editEntity As readEntity = CType(Activator.CreateInstance(GetType(readEntity)), readEntity)

                ' エンティティの初期化
                Me.PreInitRecord(entity, editEntity)


                ' 読み込み行が空の場合は、エラーとしエラーメッセージを設定後、読み込み後の処理をスキップする

                If fLine = "" Then
                    ' An empty line is recorded as an error row and given its row number. No event
                    ' is raised, no RecordReadStatus is set, and nothing reaches OnReadDataEvents.
                    Me.SetErrorRow(FieldSettingCtrl.ErrorMsg.ErrMsgEmptyLine, rowCount)

                    entity.ReadRowNo = rowCount
                    editEntity.ReadRowNo = rowCount

                Else

                    ' Because each line gets its own parser, a quoted field cannot continue onto
                    ' the next line. An unclosed quote raises MalformedLineException instead.
                    Using textParser As New Microsoft.VisualBasic.FileIO.TextFieldParser(New StringReader(fLine))

                        ' 区切り形式の設定
                        textParser.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited
                        ' 区切り文字を設定
                        textParser.SetDelimiters(Delimiters)

                        ' Leading and trailing spaces are kept so the raw entity receives exactly
                        ' what was in the file, and trimming is left to FieldTrim.
                        textParser.TrimWhiteSpace = False

                        Dim fieldParseSuccess As Boolean = True

                        Dim values As String() = Nothing
                        Try
                            values = textParser.ReadFields()

                        Catch ex As MalformedLineException
                            ' A malformed line leaves values as Nothing, and SetRecordReadStatus
                            ' then records it as UnParse.
                            fieldParseSuccess = False

                        End Try


                        ' エンティティ読込イベント
                        Dim readEntityEventArgs As New CsvDataReadingEventArgs
                        readEntityEventArgs.ReadRowNo = rowCount
                        readEntityEventArgs.ReadFields = values

                        If fieldParseSuccess Then
                            ' For a malformed line the handlers are not called, so IsSkipRow stays
                            ' False on the args.
                            RaiseEvent CsvDataReading(Me, readEntityEventArgs)
                        End If

                        ' 行スキップの判定
                        entity.IsSkipRow = readEntityEventArgs.IsSkipRow
                        ' Both entities take the handler's decision, so downstream code sees the
                        ' same skip state on either one.
                        editEntity.IsSkipRow = readEntityEventArgs.IsSkipRow

                        ' エンティティへ分割された情報行を設定
                        Dim entityList As New List(Of Object) From {
                                entity,
                                editEntity
                            }
                        ' The status is computed once and stamped on both entities along with the
                        ' row number.
                        Dim recordReadStatus As ImportDataCsvEntityBase.RecordReadStatusList = Me.SetRecordReadStatus(values, rowCount, fieldParseSuccess)
                        For Each eimp As ImportDataCsvEntityBase In entityList
                            eimp.ReadRowNo = rowCount
                            eimp.RecordReadStatus = recordReadStatus
                        Next

                        ' 行単位でエラーのある場合
                        If entity.IsErrorRow Then
                            ' A row flagged as an error on the import entity stops here, before
                            ' property mapping and before OnReadDataEvents.
                            Continue Do
                        End If
                        ' 読み込み行のスキップが設定されている場合
                        If entity.IsSkipRow Then
                            ' Skipped rows also stop before mapping, but only after their status
                            ' and row number have been set.
                            Continue Do
                        End If

                        For i As Integer = 0 To Me.FieldSettingCtrl.Fields.Count - 1
                            Dim field As ImportDataField = Me.FieldSettingCtrl.Fields(i)
                            ' A filler field is not mapped but still takes its position, so the
                            ' next real field reads values(i + 1).
                            If field.IsFiller Then Continue For
                            Dim readField As String = values(i)
                            ' The raw and edit copies start identical and FieldTrim receives both
                            ' with the field setting. The import entity then gets readField and
                            ' the edit entity gets editField.
                            Dim editField As String = readField

                            ' 項目のTrim処理
                            Me.FieldTrim(readField, editField, field)

                            ' エンティティへ値を設定
                            properties.Item(i).SetValue(entity, readField, Nothing)
                            properties.Item(i).SetValue(editEntity, editField, Nothing)
                        Next i

                        ' This is the only point where a fully mapped row leaves Open, carrying
                        ' its row number and both finished entities.
                        Dim readEventArgs As New ReadDataEntityWroteEventArgs(Of readEntity)
                        readEventArgs.ReadRowNo = rowCount
                        readEventArgs.EntityForImport = entity
                        readEventArgs.EntityForEdit = editEntity

                        ' イベント発火
                        Me.OnReadDataEvents(Me, readEventArgs)

                    End Using        '' Using textParser As New Microsoft.VisualBasic.FileIO.TextFieldParser

                End If

            Loop        ' 読み込み行のデータを分割し、エンティティへ設定

        End Using       ' 読み込み処理

        Return

    End Sub

#End Region

#Region " プロテクト関数 "


#End Region
#Region " プライベート関数 "

    ''' <summary>
    ''' Sets the row status from the parse result and field count. An unparsed line gives UnParse,
    ''' an exact count gives Success, and fewer fields than configured give CountUnder, with the
    ''' configured count replacing $param1$ in the error message. Example: with 5 configured fields,
    ''' a 3-field line gets CountUnder and a message containing 5.
    ''' </summary>
    Private Function SetRecordReadStatus(
            ByVal readFields As String(),
            ByVal readRowNo As Integer,
            ByVal isFieldParse As Boolean
        ) As ImportDataCsvEntityBase.RecordReadStatusList

        Dim retStatus As ImportDataCsvEntityBase.RecordReadStatusList
        Dim errMessage As InputErrorMessageImport = Me.FieldSettingCtrl.ErrorMsg

        If Not isFieldParse Then
            Me.SetErrorRow(errMessage.ErrMsgFieldUnParse, readRowNo)
            retStatus = ImportDataCsvEntityBase.RecordReadStatusList.UnParse

        Else

            Dim settingFieldCount As Integer = Me.FieldSettingCtrl.Fields.Count
            Dim readFieldCount As Integer = 0

            If readFields IsNot Nothing Then
                ' A Nothing array counts as zero fields.
                readFieldCount = readFields.Count
            End If

            Select Case readFieldCount
                Case settingFieldCount
                    retStatus = ImportDataCsvEntityBase.RecordReadStatusList.Success

                Case Is < settingFieldCount
                    Me.SetErrorRow(errMessage.ErrMsgFieldCountUnder.Replace("$param1$", settingFieldCount.ToString), readRowNo)
                    retStatus = ImportDataCsvEntityBase.RecordReadStatusList.CountUnder

            End Select

        End If

        Return retStatus

    End Function

#End Region

#Region " Interface実装 "

    ''' <summary>
    ''' IDisposable.Dispose()　破棄処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Dispose()
        Try

        Finally
            ' The Try block is empty, so this only forwards to the base Dispose.
            MyBase.Dispose()
        End Try
    End Sub

#End Region

End Class

End Namespace
