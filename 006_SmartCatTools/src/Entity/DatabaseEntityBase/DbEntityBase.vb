' Empty project-level base class over the DravaLia database entity base.
Namespace Entity.DatabaseEntityBase

    Public Class DbEntityBase
        Inherits DravaLia.Entity.DatabaseEntityBase

    End Class

End Namespace
