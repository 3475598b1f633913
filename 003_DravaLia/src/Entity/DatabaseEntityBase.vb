Namespace Entity
    ''' <summary>
    ''' データベースの行を表すエンティティの基底クラス
    ''' </summary>
    Public MustInherit Class DatabaseEntityBase
    End Class
End Namespace
