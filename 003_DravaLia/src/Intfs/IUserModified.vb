Namespace Intfs
    ''' <summary>
    ''' ユーザーによる変更を検出するコントロール
    ''' </summary>
    Public Interface IUserModified
        ReadOnly Property UserModified As Boolean
        Sub UserModifiedReset()
    End Interface
End Namespace
