' Work entities describing an implementation: a main file name held in ファイル名称 and a list of detail
' entries, each giving an operation mode, a target system and an output file, all kept as strings
' exactly as assigned.
Namespace Entity.WorkEntity
Public Class WkEntityGetInfoImplementationDetai
    Private _operationMode As String
    Private _target As String
    Private _Output As String
    ''' <summary>
    ''' OperationMode stores into _operationMode, TargetSystem into _target and OutputFile into
    ''' _Output.
    ''' </summary>
    Property OperationMode() As String
        Get
            Return _operationMode
        End Get
        Set(ByVal Value As String)
            _operationMode = Value
        End Set
    End Property
    Property TargetSystem() As String
        Get
            Return _target
        End Get
        Set(ByVal Value As String)
            _target = Value
        End Set
    End Property
    Property OutputFile() As String
        Get
            Return _Output
        End Get
        Set(ByVal Value As String)
            _Output = Value
        End Set
    End Property

End Class
Public Class WkEntityGetInfoImplementation
    Private _mainFileName As String
    ''' <summary>
    ''' No list is created here, so ImplementationDetail returns Nothing until a caller assigns one,
    ''' and the list it returns is the same instance that was assigned.
    ''' </summary>
    Private _implementationDetail As List(Of WkEntityGetInfoImplementationDetai)
    
    Property ファイル名称() As String
        Get
            Return _mainFileName
        End Get
        Set(ByVal Value As String)
            _mainFileName = Value
        End Set
    End Property
    
    Property ImplementationDetail() As List(Of WkEntityGetInfoImplementationDetai)
        Get
            Return _implementationDetail
        End Get
        Set(ByVal Value As List(Of WkEntityGetInfoImplementationDetai))
            _implementationDetail = Value
        End Set
    End Property
    
End Class
End Namespace
