Option Strict On
Option Explicit On

Namespace My.Resources
    ''' <summary>
    ''' DravaLiaのリソース(My Project\Resources.resx)への型付きアクセス。
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DravaLia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>検索アイコン(16x16)。取得のたびに新しいBitmapを返します。</summary>
        Friend ReadOnly Property search16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("search16"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
