' Folder dialog that presets the base's FolderPathSaveDir to a fixed relative folder path.
Namespace Forms
<ToolboxBitmap(GetType(FolderBrowserDialog))> _
Public Class FolderBrowserDialogEx
    Inherits DravaLia.Forms.FolderBrowserDialogExBase

    Public Sub New()
        Me.FolderPathSaveDir = "\WelteVio\NoticeForSmartCat\UserSetting"
    End Sub

End Class
End Namespace
