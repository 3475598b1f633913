' Open-file dialog whose constructor sets FilePathSaveDir to a fixed folder path. Otherwise it
' passes that property straight through to OpenFileDialogExBase in both directions. The override
' only attaches designer attributes, including a DefaultValue equal to the constructor's value. As
' a result, the designer writes the property out only when a form sets a different folder.
Imports DravaLia.Forms
Imports System.ComponentModel

Namespace Forms
    Public Class OpenFileDialogEx

        Inherits OpenFileDialogExBase

#Region "初期化イベント"
        ''' <summary>コンストラクタ</summary>
        ''' <remarks>共通設定をセットする</remarks>
        Public Sub New()
            '起動時フォルダパス
            FilePathSaveDir = "\WelteVio\ScVersionUpForAWS\UserSetting"
        End Sub
#End Region  '初期化イベント

#Region "Class property"
        ''' <summary>起動時フォルダパス</summary>
        ''' <value>String</value>
        ''' <returns>String</returns>
        ''' <remarks></remarks>
        <DefaultValue("\WelteVio\ScVersionUpForAWS\UserSetting")>
        <Browsable(True)>
        <Category("Extend - 保存設定")>
        <Description("ファイルパスの保存先フォルダのパス(ファイル名含まず)を設定します。相対パスでの設定も可能です。Ex.[ .\Sample ]と指定するとカレント直下のSampleフォルダが保存先となります。")>
        Public Overrides Property FilePathSaveDir As String
            Get
                Return MyBase.FilePathSaveDir
            End Get
            Set(value As String)
                MyBase.FilePathSaveDir = value
            End Set
        End Property

#End Region  'Class property

    End Class
End Namespace
