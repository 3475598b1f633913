' Work entities describing a definition: a main file name held in ファイル名称 plus a list of detail
' entries, each giving an implementation file name, a target, an interval Kbn, an interval day
' count and an update time. Every value is a plain string stored exactly as assigned, with no
' parsing or checks.
Namespace Entity.WorkEntity
''' <summary>
''' Property names differ from their backing fields, for example TargetToBeAcquired stores into
''' _target and NewUpdateTime into _updateTime.
''' </summary>
Public Class WkEntityGetInfoDefinitionDetai
    Private _fileName As String
    Private _target As String
    Private _IntervalKbn As String
    Private _IntervalDay As String
    Private _updateTime As String
    Property ImplementationFileName() As String
        Get
            Return _fileName
        End Get
        Set(ByVal Value As String)
            _fileName = Value
        End Set
    End Property
    Property TargetToBeAcquired() As String
        Get
            Return _target
        End Get
        Set(ByVal Value As String)
            _target = Value
        End Set
    End Property
    Property IntervalKbn() As String
        Get
            Return _IntervalKbn
        End Get
        Set(ByVal Value As String)
            _IntervalKbn = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as a string, so a day count such as "7" has to be converted by whoever reads it; blank
    ''' or non-numeric text is stored as given.
    ''' </summary>
    Property IntervalNumberOfDays() As String
        Get
            Return _IntervalDay
        End Get
        Set(ByVal Value As String)
            _IntervalDay = Value
        End Set
    End Property
    Property NewUpdateTime() As String
        Get
            Return _updateTime
        End Get
        Set(ByVal Value As String)
            _updateTime = Value
        End Set
    End Property
End Class
Public Class WkEntityGetInfoDefinition
    Private _mainFileName As String
    ''' <summary>
    ''' No list is created here, so InfoDefinition stays Nothing until a caller assigns one, and the
    ''' assigned list is held by reference.
    ''' </summary>
    Private _DefinitionDetail As List(Of WkEntityGetInfoDefinitionDetai)
    Property ファイル名称() As String
        Get
            Return _mainFileName
        End Get
        Set(ByVal Value As String)
            _mainFileName = Value
        End Set
    End Property
    Property InfoDefinition() As List(Of WkEntityGetInfoDefinitionDetai)
        Get
            Return _DefinitionDetail
        End Get
        Set(ByVal Value As List(Of WkEntityGetInfoDefinitionDetai))
            _DefinitionDetail = Value
        End Set
    End Property
End Class
End Namespace
