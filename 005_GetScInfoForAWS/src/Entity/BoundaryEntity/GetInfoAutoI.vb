' Holds a single overridable Comment string for one user's parameters.
Namespace Entity.BoundaryEntity
''' <summary>
''' 1ユーザ分のパラメタ情報
''' </summary>
Public Class GetInfoAutoI
    Public Overridable Property Comment As String
End Class
End Namespace
