' Holds the outcome of a deliverability check: a result code, a time-slot entity of type
' entitytype, a deliverable date string and an error message. The setters are Protected Friend, so
' only code in this assembly or a derived class fills these values, and callers just read them.
' DeliverySTime is not stored; it is derived each time from the time entity's DeliveryTimes code.
Imports Norroto.SCat.DlvCo.Galdenex.Intfs

Namespace Entity
Public Class CanDeliveryResultEntity(Of entitytype As IYPackTimeEntity)

    ''' <summary>
    ''' 配達可能結果リスト
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ResultCode() As EnumType.CanDeliveryResultList
        Get
            Return _resultCode
        End Get
        Protected Friend Set(ByVal value As EnumType.CanDeliveryResultList)
            _resultCode = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as OK, so a result reports OK unless code in this assembly or a subclass assigns
    ''' another value.
    ''' </summary>
    Dim _resultCode As EnumType.CanDeliveryResultList = EnumType.CanDeliveryResultList.OK

    ''' <summary>
    ''' 時間帯情報
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TimeEntity() As entitytype
        Get
            Return _timeEntity
        End Get
        Protected Friend Set(ByVal value As entitytype)
            _timeEntity = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing until assigned, and DeliverySTime then returns an empty string.
    ''' </summary>
    Dim _timeEntity As entitytype

    ''' <summary>
    ''' 配達可能日付
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DeliverySDate() As String
        Get
            Return _deliverySDate
        End Get
        Protected Friend Set(ByVal value As String)
            _deliverySDate = value
        End Set
    End Property
    Dim _deliverySDate As String = ""

    ''' <summary>
    ''' 配達可能時間
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DeliverySTime() As String
        Get
            ' Maps the DeliveryTimes code to display text: "" means every time slot can be chosen,
            ' "08" means morning onward, "12" through "20" mean from that hour onward, and "99"
            ' means no slot can be chosen. For example, "14" gives 14時以降.
            If _timeEntity Is Nothing Then
                Return ""
            ElseIf _timeEntity.DeliveryTimes = "" Then
                Return "時間帯は全選択可能"
            ElseIf _timeEntity.DeliveryTimes = "08" Then
                Return "午前中以降"
            ElseIf _timeEntity.DeliveryTimes = "12" Then
                Return "12時以降"
            ElseIf _timeEntity.DeliveryTimes = "14" Then
                Return "14時以降"
            ElseIf _timeEntity.DeliveryTimes = "16" Then
                Return "16時以降"
            ElseIf _timeEntity.DeliveryTimes = "18" Then
                Return "18時以降"
            ElseIf _timeEntity.DeliveryTimes = "20" Then
                Return "20時以降"
            ElseIf _timeEntity.DeliveryTimes = "99" Then
                Return "時間帯選択不可"
            End If
            ' Any other code, such as "10", falls through to an empty string, the same result as a
            ' missing time entity.
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' エラーメッセージ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ErrorMessage() As String
        Get
            Return _errorMessage
        End Get
        Protected Friend Set(ByVal value As String)
            _errorMessage = value
        End Set
    End Property
    Dim _errorMessage As String = ""
End Class
End Namespace
