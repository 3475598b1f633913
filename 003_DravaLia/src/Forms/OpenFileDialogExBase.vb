' Wraps a WinForms OpenFileDialog in a designer component that can copy the chosen path into a
' linked Label or TextBox and keep that path in an XML file between runs. ShowDialog fills the
' dialog's folder and file name from the linked control's text, shows the dialog, writes the
' chosen name back, and can then call SaveFileSetting. SaveFileSetting and ReadFileSetting build
' the same XML path from the save-folder mode, FilePathSaveDir, the prefix, the access key and the
' linked control's Name. Both show an error box and stop if that folder does not exist. The host
' must call ReadFileSetting itself to bring a saved path back into the control.
Option Explicit On
Option Strict On
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports DravaLia.Entity
Imports DravaLia.Utility

Namespace Forms
    ''' <summary>
    ''' SharedForm.OpenFileDialogExBaseをコントロールとして操作するためのクラスです。
    ''' </summary>
    ''' <remarks></remarks>
    <ToolboxBitmap(GetType(OpenFileDialog))> _
    Public Class OpenFileDialogExBase
        Inherits Component

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Adding itself to the designer container lets the container dispose this component
        ''' together with the form.
        ''' </summary>
        Public Sub New(ByVal container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        ''' <summary>
        ''' Only the inner dialog, which this component creates, is disposed; the linked control is
        ''' merely dropped, not disposed.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing Then
                    If _myOpenFileDialog IsNot Nothing Then
                        _myOpenFileDialog.Dispose()
                    End If
                    _filePathLinkControl = Nothing
                End If
            Finally
                ' Running the base Dispose in Finally keeps the component's own cleanup even if
                ' disposing the inner dialog throws.
                MyBase.Dispose(disposing)
            End Try
        End Sub

#Region "連携するコントロールプロパティ"

        ''' <summary>
        ''' 連携して試用するOpenFileDialogクラス
        ''' </summary>
        ''' <remarks></remarks>
        Dim _myOpenFileDialog As New System.Windows.Forms.OpenFileDialog
        ''' <summary>
        ''' 使用するオープンファイルダイアログコントロールを取得します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Category("連携")> _
        <Browsable(True)> _
        <Description("使用するオープンファイルダイアログコントロールです。")> _
        <DesignerSerializationVisibility( _
   DesignerSerializationVisibility.Content)> _
        Public ReadOnly Property MyOpenFileDialog() As System.Windows.Forms.OpenFileDialog
            Get
                ' Always the same instance; with Content serialization the designer writes this
                ' dialog's properties (such as Filter or Title) into the form code instead of
                ' replacing the object.
                Return _myOpenFileDialog
            End Get
        End Property

#End Region

#Region "プロパティ-ファイルパス"

        ''' <summary>
        ''' ファイルパス表示用コントロール
        ''' </summary>
        ''' <remarks></remarks>
        Dim _filePathLinkControl As Control = Nothing
        ''' <summary>
        ''' ファイルパスの表示、入力に指定されているコントロールを設定、取得します。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Category("連携")> _
        <Browsable(True)> _
        <DefaultValue(GetType(Control), "Nothing")> _
        <Description("ファイルパスの表示、入力に指定されているコントロールを設定します。現在は、TextBox、Labelのみ選択可能です。")> _
        Public Property FilePathLinkControl() As Control
            Get
                Return _filePathLinkControl
            End Get
            Set(ByVal Value As Control)
                'ここにキャスト出来るコントロールのみを指定します。
                If Value Is Nothing Then
                    _filePathLinkControl = Nothing
                ElseIf TypeOf Value Is Label OrElse TypeOf Value Is TextBox Then
                    _filePathLinkControl = Value
                Else
                    MessageBox.Show("このプロパティには、ラベル、テキストボックスしか設定できません。", "確認", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End Set
        End Property

        ''' <summary>
        ''' ファイルパスの保存情報へのアクセスキーです。
        ''' </summary>
        ''' <remarks></remarks>
        Dim _filePathAccessKey As String = ""
        ''' <summary>
        ''' ファイルパスの保存情報へのアクセスキーを設定、取得します。この文字列を使用してファイルパス情報の保存、読込を行います。
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        <Category("Extend - 保存設定")>
        <Browsable(True)>
        <DefaultValue("")>
        <Description("ファイルパスの保存情報へのアクセスキーを設定します。この文字列を使用してファイルパス情報の保存、読込を行います。")>
        Public Property FilePathAccessKey() As String
            Get
                Return _filePathAccessKey
            End Get
            Set(ByVal Value As String)
                ' The key becomes part of the save file name, so two components with the same
                ' prefix and the same linked control name need different keys to keep separate
                ' files.
                _filePathAccessKey = Value
            End Set
        End Property

        ''' <summary>
        ''' ファイルパス保存先フォルダのモードリストです。
        ''' </summary>
        ''' <remarks></remarks>
        Public Enum FilePathSaveDirModeList
            ''' <summary>
            ''' Normal resolves FilePathSaveDir from the startup folder alone; ApplicationData,
            ''' LocalApplicationData and MyProgram put it under that base folder (see
            ''' MyFPathDirPath).
            ''' </summary>
            Normal
            ApplicationData
            LocalApplicationData
            MyProgram
        End Enum

        'ここから---------------------ファイルパス保存パス--------------------------------------

        ''' <summary>
        ''' ファイルパス保存先フォルダのモードを設定します。ここで...UserName\Local Settings\Application Dataなどを保存先として指定できます。
        ''' </summary>
        ''' <remarks></remarks>
        Dim _filePathSaveDirMode As FilePathSaveDirModeList = FilePathSaveDirModeList.LocalApplicationData
        <Category("Extend - 保存設定")> _
        <Browsable(True)> _
        <DefaultValue(GetType(FilePathSaveDirModeList), "LocalApplicationData")> _
        <Description("ファイルパス保存先フォルダのモードを設定します。ここで...UserName\Local Settings\Application Dataなどを保存先として指定できます。")> _
        Public Overridable Property FilePathSaveDirMode() As FilePathSaveDirModeList
            Get
                Return _filePathSaveDirMode
            End Get
            Set(ByVal Value As FilePathSaveDirModeList)
                _filePathSaveDirMode = Value
            End Set
        End Property

        ''' <summary>
        ''' ファイルパスの保存先フォルダのパス(ファイル名含まず)を設定します。
        ''' </summary>
        ''' <remarks></remarks>
        Dim _filePathSaveDir As String = ""
        <Category("Extend - 保存設定")> _
        <Browsable(True)> _
        <DefaultValue("")> _
        <Description("ファイルパスの保存先フォルダのパス(ファイル名含まず)を設定します。" & _
        "相対パスでの設定も可能です。Ex.[ .\Sample ]と指定するとカレント直下のSampleフォルダが保存先となります。")> _
        Public Overridable Property FilePathSaveDir() As String
            Get
                Return _filePathSaveDir
            End Get
            Set(ByVal Value As String)
                _filePathSaveDir = Value
            End Set
        End Property

        ''' <summary>
        ''' ファイルパス保存先のプリフィックス部を設定します。
        ''' </summary>
        ''' <remarks></remarks>
        Dim _filePathSaveFilePf As String = "FPath"
        <Category("Extend - 保存設定")> _
        <Browsable(True)> _
        <DefaultValue("FPath")> _
        <Description("ファイルパスの保存先ファイル名のプリフィックスを指定します。" & _
        "実際に保存されるファイル名は、[ FilePathSaveFilePf ]プロパティ + [ FilePathAccessKey ]プロパティ + [ FilePathLinkControl.Name ]プロパティ + [ .xml ]です。")> _
        Public Property FilePathSaveFilePf() As String
            Get
                Return _filePathSaveFilePf
            End Get
            Set(ByVal Value As String)
                _filePathSaveFilePf = Value
            End Set
        End Property

        ''' <summary>
        ''' 連携コントロールのファイルパス情報をファイルに保存します。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SaveFileSetting()
            'フォルダが存在しない場合保存は行わない
            If ExistsPrintSettingSaveDir() = False Then Exit Sub
            ' The saved entity carries only one value, the file path.
            Dim mySave As New Entity.OpenFileDialogSaveEntity

            ' The linked control's text is saved if a control is linked; otherwise the dialog's
            ' last FileName is saved, which is empty if no file was chosen yet.
            If _filePathLinkControl IsNot Nothing Then
                mySave.FilePath = _filePathLinkControl.Text
            Else
                mySave.FilePath = Me.MyOpenFileDialog.FileName
            End If

            ' Without a linked control the file name has no control part, so every unlinked
            ' component sharing prefix and key writes the same file.
            Utility.SharedIO.XmlSerialize(MyFPathFullPath(), GetType(OpenFileDialogSaveEntity), mySave)

        End Sub

        ''' <summary>
        ''' 連携コントロールのファイルパス情報ををファイルから読み込みます。
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub ReadFileSetting()
            'フォルダが存在しない場合読込は行わない
            If ExistsPrintSettingSaveDir() = False Then Exit Sub
            'ファイルパス読込
            If System.IO.File.Exists(MyFPathFullPath()) = False Then
                ' A missing save file clears the linked text, so the control never shows a path
                ' that was not restored.
                If _filePathLinkControl IsNot Nothing Then _filePathLinkControl.Text = ""
                Exit Sub
            End If

            Dim myRead As OpenFileDialogSaveEntity = Nothing

            ' DirectCast throws if the XML yields an object of another type.
            myRead = DirectCast( _
            Utility.SharedIO.XmlDeSerialize(MyFPathFullPath(), GetType(OpenFileDialogSaveEntity)), OpenFileDialogSaveEntity)

            ' With no linked control the read path is discarded; it is never applied to the dialog
            ' itself.
            If _filePathLinkControl IsNot Nothing Then _filePathLinkControl.Text = myRead.FilePath

        End Sub

        ''' <summary>
        ''' OpenFileDialogのFileNameを設定し、ウィンドウを開きます。
        ''' </summary>
        ''' <param name="isSave">OKボタンが押されたときに保存を行うかを設定します。</param>
        ''' <remarks></remarks>
        Public Overloads Function ShowDialog(ByVal isSave As Boolean) As DialogResult
            Return ShowDialog(isSave, Nothing)
        End Function

        ''' <summary>
        ''' OpenFileDialogのFileNameを設定し、ウィンドウを開きます。
        ''' </summary>
        ''' <param name="isSave">OKボタンが押されたときに保存を行うかを設定します。</param>
        ''' <remarks></remarks>
        Public Overloads Function ShowDialog(ByVal isSave As Boolean, ByVal owner As IWin32Window) As DialogResult
            ' Cleared on every call, so when the linked control is empty the dialog falls back to
            ' its own default folder; FileName is not cleared and keeps the last choice.
            Me.MyOpenFileDialog.InitialDirectory = ""
            If _filePathLinkControl IsNot Nothing AndAlso _filePathLinkControl.Text.Length <> 0 Then
                ' Example: "C:\data\a.csv" gives InitialDirectory "C:\data" and FileName "a.csv";
                ' text that Path cannot parse throws, is swallowed, and leaves InitialDirectory
                ' empty.
                Try
                    Me.MyOpenFileDialog.InitialDirectory = Path.GetDirectoryName(_filePathLinkControl.Text)
                    Me.MyOpenFileDialog.FileName = Path.GetFileName(_filePathLinkControl.Text)
                Catch ex As System.Exception
                End Try
            End If

            Dim myResult As DialogResult
            ' Without an owner the parameterless overload is used, so WinForms picks the active
            ' window as owner.
            If owner Is Nothing Then
                myResult = _myOpenFileDialog.ShowDialog()
            Else
                myResult = _myOpenFileDialog.ShowDialog(owner)
            End If

            ' On Cancel or any result but OK, neither the control text nor the save file changes.
            If myResult <> DialogResult.OK Then Return myResult

            ' The control is updated before saving because SaveFileSetting reads the path from the
            ' control when one is linked.
            If _filePathLinkControl IsNot Nothing Then
                _filePathLinkControl.Text = Me.MyOpenFileDialog.FileName
            End If
            If isSave AndAlso myResult = DialogResult.OK Then SaveFileSetting()

            Return myResult
        End Function

        ''' <summary>
        ''' ファイルパスの保存先ディレクトリを算出します。
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MyFPathDirPath() As String
            Const ROOT As String = ""
            Dim myDir As String = ROOT
            ' This sets the process-wide current directory to the exe folder on every call, so
            ' relative paths such as ".\Sample" resolve there; it also changes relative path use
            ' elsewhere in the process.
            System.Environment.CurrentDirectory = Application.StartupPath

            Select Case Me._filePathSaveDirMode
                Case FilePathSaveDirModeList.Normal
                    ' Example: FilePathSaveDir "" becomes ".", the startup folder itself; "Sample"
                    ' becomes "<startup>\Sample".
                    Return Path.GetFullPath(If(Me.FilePathSaveDir = "", ".", Me.FilePathSaveDir))
                Case FilePathSaveDirModeList.ApplicationData
                    myDir = Utility.SharedApplication.GetSpFolderApplicationData()
                Case FilePathSaveDirModeList.LocalApplicationData
                    myDir = Utility.SharedApplication.GetSpFolderLocalApplicationData()
                Case FilePathSaveDirModeList.MyProgram
                    myDir = Application.StartupPath
            End Select

            ' Example: LocalApplicationData with FilePathSaveDir "Sample" gives "<local app
            ' data>\Sample"; an empty FilePathSaveDir leaves just the base folder with a trailing
            ' backslash.
            Return Path.GetFullPath( _
                    myDir & "\" & _
                    Me.FilePathSaveDir)

        End Function

        ''' <summary>
        ''' ファイルパスの保存先フルパスを取得します
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MyFPathFullPath() As String
            ' Recomputed on every call, so each use re-runs the current-directory reset and picks
            ' up property changes made since.
            Return MyFPathDirPath() & "\" & MyFPathFileName()
        End Function

        ''' <summary>
        ''' ファイルパス保存先のファイル名を取得します
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function MyFPathFileName() As String
            ' Example: prefix "FPath", key "Main" and control "txtInput" give
            ' "FPathMaintxtInput.xml"; renaming the control therefore points to a new file and an
            ' earlier save is no longer found.
            Return Me.FilePathSaveFilePf & _
                  Me.FilePathAccessKey & _
                  If(_filePathLinkControl Is Nothing, "", _filePathLinkControl.Name) & ".xml"
        End Function

        ''' <summary>
        ''' ファイルパスの保存先フォルダの存在チェック
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function ExistsPrintSettingSaveDir() As Boolean
            'フォルダパス指定の場合、必ずチェックをとる。
            If MyFPathDirPath() <> "" AndAlso _
                Not Directory.Exists(MyFPathDirPath()) Then
                ' The folder is never created here; while it is missing every save or read shows
                ' this box with the resolved path and then does nothing.
                Dim myError As New StringBuilder
                myError.Append("ファイルパス等の設定保存先が見つかりません。").Append(vbCrLf)
                myError.Append("保存先のパスが正しいか確認してください。").Append(vbCrLf)
                myError.Append(vbCrLf)
                myError.Append("保存先のパス：").Append(MyFPathDirPath())
                MessageBox.Show(myError.ToString, "エラー", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' False makes SaveFileSetting and ReadFileSetting exit before touching any file or
                ' the linked control.
                Return False
            End If
            Return True
        End Function

        'ここまで---------------------ファイルパス保存パス--------------------------------------

#End Region

    End Class

End Namespace
