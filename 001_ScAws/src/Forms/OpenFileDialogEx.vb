' An open-file dialog that sets a fixed default folder for storing remembered file paths. It
' exposes that folder to the designer with the same value as its default.
Option Strict On
Option Explicit On

Namespace Forms
    Public Class OpenFileDialogEx
        Inherits DravaLia.Forms.OpenFileDialogExBase
        Public Sub New()
            MyBase.FilePathSaveDir = "\QuaneMex\SmartCat3\UserSetting"
        End Sub

        ''' <summary>
        ''' The DefaultValue equals the constructor's value, so the designer treats an unchanged
        ''' folder as the default and does not store it.
        ''' </summary>
        <System.ComponentModel.Browsable(True), _
        System.ComponentModel.DefaultValue("\QuaneMex\SmartCat3\UserSetting"), _
        System.ComponentModel.Description("ファイルパスの保存先フォルダのパス(ファイル名含まず)を設定します。相対パスでの設定も可能です。Ex.[ .\Sample ]と指定するとカレント直下のSampleフォルダが保存先となります。"), _
        System.ComponentModel.Category("Extend - 保存設定")> _
        Public Overrides Property FilePathSaveDir() As String
            Get
                Return MyBase.FilePathSaveDir
            End Get
            Set(ByVal value As String)
                MyBase.FilePathSaveDir = value
            End Set
        End Property
    End Class
End Namespace
