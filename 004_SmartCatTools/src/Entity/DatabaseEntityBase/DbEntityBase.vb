' Empty subclass of DravaLia.Entity.DatabaseEntityBase that the program's database entity types
' derive from.
Namespace Entity.DatabaseEntityBase

Public Class DbEntityBase
    Inherits DravaLia.Entity.DatabaseEntityBase

End Class

End Namespace
