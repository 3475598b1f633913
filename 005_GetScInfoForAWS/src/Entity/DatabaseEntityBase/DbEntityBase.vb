' Intermediate base class for this program's database entities; it adds no members to the DravaLia
' DatabaseEntityBase it inherits.
Namespace Entity.DatabaseEntityBase
Public Class DbEntityBase
    Inherits DravaLia.Entity.DatabaseEntityBase
End Class
End Namespace
