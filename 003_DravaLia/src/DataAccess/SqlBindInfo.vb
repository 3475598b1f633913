' Pairs a bind variable name with a single value. AbstractDataBaseManager takes a list of these
' through AddBindInfo and replaces it with an empty list after each execution.
Namespace DataAccess
    Public Class SqlBindInfo
        Private _bindParamName As String
        Private _bindParamValue As Object

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ' Chains to the parameterless constructor before setting both fields.
            Me.New
            _bindParamName = name
            _bindParamValue = value
        End Sub

        Public Property BindParamName() As String
            Get
                Return _bindParamName
            End Get
            Set(ByVal Value As String)
                _bindParamName = Value
            End Set
        End Property

        Public Property BindParamValue() As Object
            Get
                Return _bindParamValue
            End Get
            Set(ByVal Value As Object)
                _bindParamValue = Value
            End Set
        End Property

        ''' <summary>
        ''' Shallow copy: the clone shares the same value reference, so changes to a mutable
        ''' reference-type value show through both objects.
        ''' </summary>
        Public Function Clone() As SqlBindInfo
            Dim cloneInfo As New SqlBindInfo
            cloneInfo.BindParamName = Me.BindParamName
            cloneInfo.BindParamValue = Me.BindParamValue

            Return cloneInfo
        End Function
    End Class
End Namespace
