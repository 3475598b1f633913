Option Strict On
Option Explicit On

Namespace Forms
    ''' <summary>
    ''' コントロールの検索前イベントの引数（検索元データやダイアログを指定できます）
    ''' </summary>
    Public Class ControlSearchingEventArgs
        Inherits EventArgs

        Private _useSearchDataSource As Object
        Private _openFileSearchDialog As OpenFileDialog
        Private _saveFileSearchDialog As SaveFileDialog
        Private _folderBrowserSearchDialog As FolderBrowserDialog

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property UseSearchDataSource As Object
            Get
                Return _useSearchDataSource
            End Get
            Set(value As Object)
                _useSearchDataSource = value
            End Set
        End Property
        Public Property OpenFileSearchDialog As OpenFileDialog
            Get
                Return _openFileSearchDialog
            End Get
            Set(value As OpenFileDialog)
                _openFileSearchDialog = value
            End Set
        End Property
        Public Property SaveFileSearchDialog As SaveFileDialog
            Get
                Return _saveFileSearchDialog
            End Get
            Set(value As SaveFileDialog)
                _saveFileSearchDialog = value
            End Set
        End Property
        Public Property FolderBrowserSearchDialog As FolderBrowserDialog
            Get
                Return _folderBrowserSearchDialog
            End Get
            Set(value As FolderBrowserDialog)
                _folderBrowserSearchDialog = value
            End Set
        End Property
    End Class
End Namespace
