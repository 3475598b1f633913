' Holds application-wide shared resources: up to three database managers, an exception handler,
' and paths that subclasses supply through GetAppDataRoot and GetUserSettingPath. Callers assign
' the managers, and Dispose disposes each one that has been set. The exception handler is not
' disposed here.
Imports DravaLia.Errors

Namespace MyApplication
Public MustInherit Class SharedInformationBase
    Implements IDisposable

    ''' <summary>
    ''' Plain slots filled by callers. Nothing in this class creates a manager.
    ''' </summary>
    Private _myDatabase As DataAccess.AbstractDataBaseManager = Nothing
    Private _myDatabaseSecond As DataAccess.AbstractDataBaseManager = Nothing
    Private _myDatabaseThird As DataAccess.AbstractDataBaseManager = Nothing
    Private _myExHandler As DravaLia.Errors.ExceptionHandler = Nothing

    Public MustOverride Function GetAppDataRoot() As String

    Public MustOverride Function GetUserSettingPath() As String

    Public Property MyDatabase() As DataAccess.AbstractDataBaseManager
        Get
            Return _myDatabase
        End Get
        Set(ByVal Value As DataAccess.AbstractDataBaseManager)
            _myDatabase = Value
        End Set
    End Property
    Public Property MyDatabaseSecond() As DataAccess.AbstractDataBaseManager
        Get
            Return _myDatabaseSecond
        End Get
        Set(ByVal Value As DataAccess.AbstractDataBaseManager)
            _myDatabaseSecond = Value
        End Set
    End Property
    Public Property MyDatabaseThird() As DataAccess.AbstractDataBaseManager
        Get
            Return _myDatabaseThird
        End Get
        Set(ByVal Value As DataAccess.AbstractDataBaseManager)
            _myDatabaseThird = Value
        End Set
    End Property
    Public Property MyExHandler() As DravaLia.Errors.ExceptionHandler
        Get
            Return _myExHandler
        End Get
        Set(ByVal Value As DravaLia.Errors.ExceptionHandler)
            _myExHandler = Value
        End Set
    End Property


    Public ReadOnly Property ControlValueManagementPath As String
        Get
            ' TrimEnd removes any trailing backslashes from the root, so exactly one separator
            ' comes before the file name whether or not the root ends in one.
            Return Me.GetAppDataRoot.TrimEnd("\"c) & "\NorrotoWestCoreControlValues.xml"
        End Get
    End Property

    ''' <summary>
    ''' Each manager is checked on its own, so unset slots are skipped. If one Dispose throws, the
    ''' later managers are not reached.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If _myDatabase IsNot Nothing Then
            _myDatabase.Dispose()
        End If
        If _myDatabaseSecond IsNot Nothing Then
            _myDatabaseSecond.Dispose()
        End If
        If _myDatabaseThird IsNot Nothing Then
            _myDatabaseThird.Dispose()
        End If
    End Sub

End Class
End Namespace
