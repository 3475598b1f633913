Imports System.ComponentModel
Imports System.IO
Imports DravaLia.Entity

Namespace Forms
    ''' <summary>
    ''' FolderBrowserDialogをコントロールとして操作するためのクラスです。OpenFileDialogExBaseと同じく、
    ''' 最後に選択したフォルダをXMLファイルに保存し、連携コントロールに表示します。
    ''' </summary>
    <ToolboxBitmap(GetType(FolderBrowserDialog))>
    Public Class FolderBrowserDialogExBase
        Inherits Component

        ''' <summary>
        ''' Windows: FolderPathSaveDirをローカルアプリケーションデータフォルダ配下のフォルダとして扱います。
        ''' File: FolderPathSaveDirをそのまま保存先フォルダとして扱います。
        ''' </summary>
        Public Enum FolderPathSaveDirModeList
            Windows
            File
        End Enum

        Private ReadOnly _myFolderBrowserDialog As New FolderBrowserDialog
        Private _folderPathLinkControl As Control = Nothing
        Private _folderPathSaveDir As String = ""

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _myFolderBrowserDialog.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        <Category("連携"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property MyFolderBrowserDialog As FolderBrowserDialog
            Get
                Return _myFolderBrowserDialog
            End Get
        End Property

        <Category("連携"), DefaultValue(GetType(Control), "Nothing")>
        Public Property FolderPathLinkControl As Control
            Get
                Return _folderPathLinkControl
            End Get
            Set(value As Control)
                _folderPathLinkControl = value
            End Set
        End Property

        <Category("Extend - 保存設定"), DefaultValue("")>
        Public Property FolderPathAccessKey As String = ""

        <Category("Extend - 保存設定"), DefaultValue(GetType(FolderPathSaveDirModeList), "Windows")>
        Public Property FolderPathSaveDirMode As FolderPathSaveDirModeList = FolderPathSaveDirModeList.Windows

        <Category("Extend - 保存設定"), DefaultValue("")>
        Public Overridable Property FolderPathSaveDir As String
            Get
                Return _folderPathSaveDir
            End Get
            Set(value As String)
                _folderPathSaveDir = value
            End Set
        End Property

        <Category("Extend - 保存設定"), DefaultValue("FPath")>
        Public Property FolderPathSaveFilePf As String = "FPath"

        ''' <summary>連携コントロール(なければダイアログ)のフォルダパスを保存します。</summary>
        Public Sub SaveFolderSetting()
            Dim dir As String = MyFPathDirPath()
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Dim mySave As New OpenFileDialogSaveEntity
            mySave.FilePath = If(_folderPathLinkControl IsNot Nothing, _folderPathLinkControl.Text, _myFolderBrowserDialog.SelectedPath)
            Utility.SharedIO.XmlSerialize(MyFPathFullPath(), GetType(OpenFileDialogSaveEntity), mySave)
        End Sub

        ''' <summary>保存されたフォルダパスを連携コントロールに読み込みます。</summary>
        Public Sub ReadFileSetting()
            If _folderPathLinkControl Is Nothing Then Exit Sub
            If Not System.IO.File.Exists(MyFPathFullPath()) Then
                _folderPathLinkControl.Text = ""
                Exit Sub
            End If
            Dim myRead As OpenFileDialogSaveEntity = DirectCast(
                Utility.SharedIO.XmlDeSerialize(MyFPathFullPath(), GetType(OpenFileDialogSaveEntity)), OpenFileDialogSaveEntity)
            _folderPathLinkControl.Text = myRead.FilePath
        End Sub

        Public Overloads Function ShowDialog(isSave As Boolean) As DialogResult
            Return ShowDialog(isSave, Nothing)
        End Function

        Public Overloads Function ShowDialog(isSave As Boolean, owner As IWin32Window) As DialogResult
            If _folderPathLinkControl IsNot Nothing AndAlso Directory.Exists(_folderPathLinkControl.Text) Then
                _myFolderBrowserDialog.SelectedPath = _folderPathLinkControl.Text
            End If

            Dim myResult As DialogResult = If(owner Is Nothing, _myFolderBrowserDialog.ShowDialog(), _myFolderBrowserDialog.ShowDialog(owner))
            If myResult <> DialogResult.OK Then Return myResult

            If _folderPathLinkControl IsNot Nothing Then _folderPathLinkControl.Text = _myFolderBrowserDialog.SelectedPath
            If isSave Then SaveFolderSetting()
            Return myResult
        End Function

        Private Function MyFPathDirPath() As String
            If FolderPathSaveDirMode = FolderPathSaveDirModeList.File Then Return FolderPathSaveDir
            Return Path.GetFullPath(Utility.SharedApplication.GetSpFolderLocalApplicationData() & "\" & FolderPathSaveDir)
        End Function

        Private Function MyFPathFullPath() As String
            Return MyFPathDirPath().TrimEnd("\"c) & "\" & FolderPathSaveFilePf & FolderPathAccessKey &
                If(_folderPathLinkControl Is Nothing, "", _folderPathLinkControl.Name) & ".xml"
        End Function
    End Class
End Namespace
