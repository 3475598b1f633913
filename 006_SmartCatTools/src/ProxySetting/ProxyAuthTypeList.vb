Namespace ProxySetting
    ''' <summary>
    ''' ProxySetting.Config.xml のプロキシ認証種別（値は Consts.Status.ProxyAuthType と同じ）
    ''' </summary>
    Public Class ProxyAuthTypeList

        ''' <summary>アプリケーションで保有する認証情報（ユーザー名・パスワード）を利用</summary>
        Public Const TYPE_BASIC_AUTH As Integer = Consts.Status.ProxyAuthType.Application

    End Class
End Namespace
