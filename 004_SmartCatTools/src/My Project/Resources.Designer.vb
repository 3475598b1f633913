Namespace My.Resources

    ''' <summary>
    ''' 厳密に型指定されたリソース クラス（Resources.resx）
    ''' </summary>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("SmartCatTools.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Key() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Key"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
