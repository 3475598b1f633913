' Holds four string settings as plain overridable properties over backing fields: a user-setting
' path, two paths prefixed Sc, and a next-confirm date.
Namespace Entity.WorkEntity
    Public Class WkEntityAppConfigFile

        ''' <summary>
        ''' All four backing fields start as String.Empty, so a new instance reports empty strings
        ''' rather than Nothing until a setter runs.
        ''' </summary>
        Private _pathUserSetting As String = String.Empty
        Private _pathScAplication As String = String.Empty
        Private _pathScUserSetting As String = String.Empty
        ''' <summary>
        ''' 次回確認日付
        ''' </summary>
        Private _nextConfirmDate As String = String.Empty

        Public Overridable Property PathUserSetting As String
            Get
                Return _pathUserSetting
            End Get
            Set(value As String)
                _pathUserSetting = value
            End Set
        End Property

        Public Overridable Property PathScAplication As String
            Get
                Return _pathScAplication
            End Get
            Set(value As String)
                _pathScAplication = value
            End Set
        End Property

        Public Overridable Property PathScUserSetting As String
            Get
                Return _pathScUserSetting
            End Get
            Set(value As String)
                _pathScUserSetting = value
            End Set
        End Property

        Public Overridable Property NextConfirmDate As String
            Get
                Return _nextConfirmDate
            End Get
            Set(value As String)
                _nextConfirmDate = value
            End Set
        End Property

    End Class
End Namespace
