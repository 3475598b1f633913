''' <summary>
''' Declares an empty class with no members and no explicit base type.
''' </summary>
Class LinkLabelEx

End Class
