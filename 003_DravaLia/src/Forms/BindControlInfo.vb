Namespace Forms
    ''' <summary>
    ''' エンティティのプロパティとコントロールのバインド情報
    ''' </summary>
    Public Class BindControlInfo

        ''' <summary>値の受け渡し方向</summary>
        Public Enum BindActionList
            Both
            EntityReadOnly
            EntityWriteOnly
        End Enum

        ''' <summary>ClassBind：このクラスで値を受け渡す　DotNetBind：Binding を使う</summary>
        Public Enum BindTypeList
            ClassBind
            DotNetBind
        End Enum

        Public Property BindType As BindTypeList
        Public Property BindAction As BindActionList
        Public Property BindControl As Control
        Public Property MemberName As String
        Public Property PropertyName As String
        Public Property SysBinding As Binding

    End Class
End Namespace
