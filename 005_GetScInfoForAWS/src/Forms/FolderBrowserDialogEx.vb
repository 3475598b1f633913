' Folder dialog type that, on construction, points the base class's FolderPathSaveDir at a fixed
' relative user-setting folder path.
Imports DravaLia.Forms
Imports GetScInfoForAWS.Consts
Imports GetScInfoForAWS.Utility
Imports GetScInfoForAWS.MyApplication

Namespace Forms
<ToolboxBitmap(GetType(System.Windows.Forms.FolderBrowserDialog))>
Public Class FolderBrowserDialogEx
    Inherits FolderBrowserDialogExBase

    Public Sub New()
        MyBase.New()
        Me.FolderPathSaveDir = "\GaldenexSystem\SmartCat3\UserSetting"
    End Sub
End Class
End Namespace
