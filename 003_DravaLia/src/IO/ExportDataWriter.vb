' Abstract base for the export writers. It owns the WriteRows counter that subclasses increment
' once per record. InitWrite and Dispose are overridable hooks, and each subclass extends them by
' calling the base version.
Namespace IO

''' <summary>
''' データ編集・出力用クラス
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ExportDataWriter
    Implements IDisposable


#Region " メンバー定数定義 "

#End Region

#Region " メンバー変数定義 "

#End Region

#Region " コンストラクタ "

    '**********************************************************************
    '* デフォルトコンストラクタ
    '**********************************************************************
    Protected Sub New()
        Return
    End Sub

#End Region

#Region " プロパティ定義 "

    '**********************************************************************
    '* 書込済行数
    '**********************************************************************
    Public Property WriteRows() As Integer
        Get
            Return Me._writeRows
        End Get
        Protected Friend Set(ByVal Value As Integer)
            ' Settable only by derived classes and by code in the same assembly, so callers can
            ' read the count but not change it.
            Me._writeRows = Value
        End Set
    End Property
    Private _writeRows As Integer = 0

#End Region

#Region " パブリック関数 "

#End Region

#Region " プロテクト関数 "

    '**********************************************************************
    '* 出力レコードのクリア（※ 使用しないメソッドなので非公開としている）
    '**********************************************************************
    Protected Friend Overridable Sub InitWrite()
        ' Each subclass's Open reaches this through its InitWrite override, so the count restarts
        ' at 0 for every file opened.
        Me._writeRows = 0
    End Sub

#End Region

#Region " プライベート関数 "


#End Region

#Region " Interface実装 "

    '**********************************************************************
    '* IDisposable.Dispose()　破棄処理
    '**********************************************************************
    Public Overridable Sub Dispose() Implements System.IDisposable.Dispose
    End Sub

#End Region

#Region " プロパティ "

#End Region

End Class

End Namespace
