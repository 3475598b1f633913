' Dialog subclass whose constructor sets the base's FolderPathSaveDir to a fixed path before any
' use.
Namespace Forms
    <Drawing.ToolboxBitmap(GetType(FolderBrowserDialog))> _
    Public Class FolderBrowserDialogEx
        Inherits DravaLia.Forms.FolderBrowserDialogExBase

        Public Sub New()
            MyBase.FolderPathSaveDir = "\WelteVio\ScVersionUpForAWS\UserSetting"
        End Sub
    End Class
End Namespace
