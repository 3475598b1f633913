Imports DravaLia.Errors

Namespace Entity

    ''' <summary>
    ''' Importデータのレイアウト（列定義）とエラー設定を保持するコンポーネントです。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ImportDataSetting
        Inherits System.ComponentModel.Component

        ''' <summary>Trimの種別（[ EditOnly ]は編集用Entityの値のみTrimします）</summary>
        Public Enum FieldTrimType
            None = 0
            AllTrimEntity
            AllTrimStartEntity
            AllTrimEndEntity
            EditTrimEntityOnly
            EditTrimStartEntityOnly
            EditTrimEndEntityOnly
        End Enum

        ''' <summary>列定義（ファイルの列順）</summary>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Fields As New List(Of ImportDataField)

        ''' <summary>全列に共通のTrim定義（各列の[ FieldTrim ]より先に実行します）</summary>
        Public Property FieldsTrim As FieldTrimType = FieldTrimType.None

        ''' <summary>エラーメッセージ</summary>
        <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ErrorMsg As New InputErrorMessageImport

        ''' <summary>各行の読込み後に列定義に従ったエラーチェックを自動で行う場合[ True ]</summary>
        Public Property IsAutoFieldsCheck As Boolean = True

        ''' <summary>エラーメッセージの先頭に項目名称を付加する場合[ True ]</summary>
        Public Property IsAppendErrorFiledName As Boolean = True

        ''' <summary>行エラーの項目名称</summary>
        Public Property RowErrorTitle As String = "行"

        ''' <summary>ファイル全体のエラーの項目名称</summary>
        Public Property TableErrorTitle As String = "ファイル"

    End Class

End Namespace
