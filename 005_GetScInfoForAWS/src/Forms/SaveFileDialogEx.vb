' Save-file dialog built on SaveFileDialogExBase that only changes the default folder where the
' chosen file path is saved. The constructor assigns the same folder that DefaultValue names, so
' the designer sees the initial value as the default, and the property simply forwards to the
' base.
Imports System.ComponentModel
Imports DravaLia.Forms

Namespace Forms

    Public Class SaveFileDialogEx
        Inherits SaveFileDialogExBase

        Public Sub New()
            '初期値設定
            FilePathSaveDir = "\QuaneMex\SmartCat3\UserSetting"
        End Sub


        ''' <summary>プロジェクト名を拡張する場合にオーバーライドする。</summary>
        <Browsable(True)> _
    <DefaultValue("\QuaneMex\SmartCat3\UserSetting")> _
    <Description("ファイルパスの保存先フォルダのパス(ファイル名含まず)を設定します。相対パスでの設定も可能です。Ex.[ .\Sample ]と指定するとカレント直下のSampleフォルダが保存先となります。")> _
    <Category("Extend - 保存設定")> _
        Public Overrides Property FilePathSaveDir As String
            Get
                Return MyBase.FilePathSaveDir
            End Get
            Set(value As String)
                MyBase.FilePathSaveDir = value
            End Set
        End Property

    End Class

End Namespace
