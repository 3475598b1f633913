' Holds four common string columns of a record, each also exposed through IMHanyoHDbEntity. Two
' copy methods differ in the type of object they return.
Namespace Entity.DatabaseEntityBase

    ''' <summary>
    ''' 汎用Mｶｰｿﾙ（共通項目）
    ''' </summary>
    Public Class MHanyoHDbEntityBase
        Inherits DbEntityBase
        Implements ICloneable, Intfs.DatabaseEntity.IMHanyoHDbEntity

        ''' <summary>
        ''' 汎用コード
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property HanyoCode As String Implements Intfs.DatabaseEntity.IMHanyoHDbEntity.HanyoCode
        ''' <summary>
        ''' 追加宣言時間
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property AddDateTime As String Implements Intfs.DatabaseEntity.IMHanyoHDbEntity.AddDateTime
        ''' <summary>
        ''' 更新宣言時間
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property UpdDateTime As String Implements Intfs.DatabaseEntity.IMHanyoHDbEntity.UpdDateTime
        ''' <summary>
        ''' 汎用名称
        ''' </summary>
        ''' <returns></returns>
        Public Overridable Property HanyoName As String Implements Intfs.DatabaseEntity.IMHanyoHDbEntity.HanyoName

        ''' <summary>
        ''' MemberwiseClone makes a shallow copy that keeps the runtime type, so a derived instance
        ''' clones with its extra fields. The strings are shared, which is harmless because strings
        ''' are immutable.
        ''' </summary>
        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone
        End Function

        ''' <summary>
        ''' Always builds an exact MHanyoHDbEntityBase, even when called on a derived instance. It
        ''' copies only these four values, read through their overridable getters, so any
        ''' derived-class state is dropped.
        ''' </summary>
        Public Function CloneDbEntityBase() As MHanyoHDbEntityBase
            Dim entity As New MHanyoHDbEntityBase With
            {
                .HanyoCode = HanyoCode,
                .AddDateTime = AddDateTime,
                .UpdDateTime = UpdDateTime,
                .HanyoName = HanyoName
            }
            Return entity
        End Function

    End Class

End Namespace
