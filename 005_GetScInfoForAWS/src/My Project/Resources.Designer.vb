Option Strict On
Option Explicit On

Namespace My.Resources
    ''' <summary>
    ''' GetScInfoForAWSのリソース(My Project\Resources.resx)への型付きアクセス。
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("GetScInfoForAWS.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        ''' <summary>鍵アイコン(パスワード入力画面)。</summary>
        Friend ReadOnly Property Key() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Key"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
