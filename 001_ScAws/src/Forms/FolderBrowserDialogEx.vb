' A folder dialog whose remembered-path storage folder is fixed by its constructor.
Option Strict On
Option Explicit On

Namespace Forms
    <System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.FolderBrowserDialog))> _
    Public Class FolderBrowserDialogEx
        Inherits DravaLia.Forms.FolderBrowserDialogExBase

        Public Sub New()
            MyBase.FolderPathSaveDir = "\QuaneMex\SmartCat3\UserSetting"
        End Sub
    End Class
End Namespace
