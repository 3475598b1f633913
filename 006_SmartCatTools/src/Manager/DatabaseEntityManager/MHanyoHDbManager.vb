' Gives M_HANYO_H entity types database access by passing the shared information, and optionally a
' separate database manager, to the generic base class; it adds no members of its own.
Option Explicit On


Imports SmartCatTools.DataAccess

Namespace Manager.DatabaseEntityManager
''' <summary>
''' M_HANYO_H用DBアクセスクラス
''' </summary>
Public Class MHanyoHDbManager(Of entityType As {New, Intfs.DatabaseEntity.IMHanyoHDbEntity})

    Inherits SmartCatTools.Manager.DatabaseEntityManagerBase.MHanyoHDbManagerBase(Of entityType)

    Public Sub New(ByVal sInfo As SmartCatTools.MyApplication.SharedInformation)
        MyBase.New(sInfo)
    End Sub

    Public Sub New(ByVal sInfo As SmartCatTools.MyApplication.SharedInformation, ByVal db As MyDataBaseManager)
        MyBase.New(sInfo, db)
    End Sub

End Class
End Namespace
