Imports System.ComponentModel
Imports System.IO
Imports DravaLia.Entity

Namespace Forms
    ''' <summary>
    ''' SaveFileDialogをコントロールとして操作するためのクラスです。OpenFileDialogExBaseと同じく、
    ''' 最後に選択したファイルパスをXMLファイルに保存し、連携コントロールに表示します。
    ''' </summary>
    <ToolboxBitmap(GetType(SaveFileDialog))>
    Public Class SaveFileDialogExBase
        Inherits Component

        Private ReadOnly _mySaveFileDialog As New SaveFileDialog
        Private _filePathLinkControl As Control = Nothing
        Private _filePathSaveDir As String = ""

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _mySaveFileDialog.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        <Category("連携"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property MySaveFileDialog As SaveFileDialog
            Get
                Return _mySaveFileDialog
            End Get
        End Property

        <Category("連携"), DefaultValue(GetType(Control), "Nothing")>
        Public Property FilePathLinkControl As Control
            Get
                Return _filePathLinkControl
            End Get
            Set(value As Control)
                _filePathLinkControl = value
            End Set
        End Property

        <Category("Extend - 保存設定"), DefaultValue("")>
        Public Property FilePathAccessKey As String = ""

        <Category("Extend - 保存設定"), DefaultValue(GetType(OpenFileDialogExBase.FilePathSaveDirModeList), "LocalApplicationData")>
        Public Property FilePathSaveDirMode As OpenFileDialogExBase.FilePathSaveDirModeList = OpenFileDialogExBase.FilePathSaveDirModeList.LocalApplicationData

        <Category("Extend - 保存設定"), DefaultValue("")>
        Public Overridable Property FilePathSaveDir As String
            Get
                Return _filePathSaveDir
            End Get
            Set(value As String)
                _filePathSaveDir = value
            End Set
        End Property

        <Category("Extend - 保存設定"), DefaultValue("FPath")>
        Public Property FilePathSaveFilePf As String = "FPath"

        ''' <summary>連携コントロール(なければダイアログ)のファイルパスを保存します。</summary>
        Public Sub SaveFileSetting()
            Dim dir As String = MyFPathDirPath()
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Dim mySave As New OpenFileDialogSaveEntity
            mySave.FilePath = If(_filePathLinkControl IsNot Nothing, _filePathLinkControl.Text, _mySaveFileDialog.FileName)
            Utility.SharedIO.XmlSerialize(MyFPathFullPath(), GetType(OpenFileDialogSaveEntity), mySave)
        End Sub

        ''' <summary>保存されたファイルパスを連携コントロールに読み込みます。</summary>
        Public Sub ReadFileSetting()
            If _filePathLinkControl Is Nothing Then Exit Sub
            If Not File.Exists(MyFPathFullPath()) Then
                _filePathLinkControl.Text = ""
                Exit Sub
            End If
            Dim myRead As OpenFileDialogSaveEntity = DirectCast(
                Utility.SharedIO.XmlDeSerialize(MyFPathFullPath(), GetType(OpenFileDialogSaveEntity)), OpenFileDialogSaveEntity)
            _filePathLinkControl.Text = myRead.FilePath
        End Sub

        Public Overloads Function ShowDialog(isSave As Boolean) As DialogResult
            Return ShowDialog(isSave, Nothing)
        End Function

        Public Overloads Function ShowDialog(isSave As Boolean, owner As IWin32Window) As DialogResult
            _mySaveFileDialog.InitialDirectory = ""
            If _filePathLinkControl IsNot Nothing AndAlso _filePathLinkControl.Text.Length <> 0 Then
                Try
                    _mySaveFileDialog.InitialDirectory = Path.GetDirectoryName(_filePathLinkControl.Text)
                    _mySaveFileDialog.FileName = Path.GetFileName(_filePathLinkControl.Text)
                Catch ex As Exception
                End Try
            End If

            Dim myResult As DialogResult = If(owner Is Nothing, _mySaveFileDialog.ShowDialog(), _mySaveFileDialog.ShowDialog(owner))
            If myResult <> DialogResult.OK Then Return myResult

            If _filePathLinkControl IsNot Nothing Then _filePathLinkControl.Text = _mySaveFileDialog.FileName
            If isSave Then SaveFileSetting()
            Return myResult
        End Function

        Private Function MyFPathDirPath() As String
            Dim myDir As String = ""
            Select Case FilePathSaveDirMode
                Case OpenFileDialogExBase.FilePathSaveDirModeList.Normal
                    Return Path.GetFullPath(Path.Combine(Application.StartupPath, FilePathSaveDir))
                Case OpenFileDialogExBase.FilePathSaveDirModeList.ApplicationData
                    myDir = Utility.SharedApplication.GetSpFolderApplicationData()
                Case OpenFileDialogExBase.FilePathSaveDirModeList.LocalApplicationData
                    myDir = Utility.SharedApplication.GetSpFolderLocalApplicationData()
                Case OpenFileDialogExBase.FilePathSaveDirModeList.MyProgram
                    myDir = Application.StartupPath
            End Select
            Return Path.GetFullPath(myDir & "\" & FilePathSaveDir)
        End Function

        Private Function MyFPathFullPath() As String
            Return MyFPathDirPath() & "\" & FilePathSaveFilePf & FilePathAccessKey &
                If(_filePathLinkControl Is Nothing, "", _filePathLinkControl.Name) & ".xml"
        End Function
    End Class
End Namespace
