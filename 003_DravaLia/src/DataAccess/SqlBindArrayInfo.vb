' Holds one named bind variable for array binding: its name, a database type and a list of values,
' one per array element. AbstractDataBaseManager chooses the DbType from the first value's type
' and appends later values to BindParamValue.
Imports System.Collections
Imports System.Data

Namespace DataAccess
    Public Class SqlBindArrayInfo
        Private _bindParamName As String
        ''' <summary>
        ''' Created empty for each instance, so values can be appended without assigning a list
        ''' first.
        ''' </summary>
        Private _bindParamValue As New ArrayList
        Private _bindDbType As DbType

        Public Property BindParamName() As String
            Get
                Return _bindParamName
            End Get
            Set(ByVal Value As String)
                _bindParamName = Value
            End Set
        End Property

        Public Property BindParamValue() As ArrayList
            Get
                Return _bindParamValue
            End Get
            Set(ByVal Value As ArrayList)
                _bindParamValue = Value
            End Set
        End Property

        Public Property BindDbType() As DbType
            Get
                Return _bindDbType
            End Get
            Set(ByVal Value As DbType)
                _bindDbType = Value
            End Set
        End Property
    End Class
End Namespace
