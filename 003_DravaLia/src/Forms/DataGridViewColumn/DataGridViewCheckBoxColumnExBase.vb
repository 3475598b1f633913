Imports System.ComponentModel
Imports DravaLia.Intfs

Namespace Forms.DataGridViewColumn
    ''' <summary>
    ''' DataGridViewExBase用のチェックボックス列。必須チェックとチェック状態による背景色の設定を持ちます。
    ''' </summary>
    <ToolboxBitmap(GetType(DataGridViewCheckBoxColumn))>
    Public Class DataGridViewCheckBoxColumnExBase
        Inherits DataGridViewCheckBoxColumn
        Implements IDeleteEmptyRows, IInputGridColumn

        <DefaultValue(False), Category("Extend - 表示")>
        Public Property IsChangeCheckColor As Boolean = False
        <Category("Extend - 表示")>
        Public Property CheckColorON As Color = Color.LightPink
        <Category("Extend - 表示")>
        Public Property CheckColorOFF As Color = Color.White
        <DefaultValue(False), Category("Extend - チェック")>
        Public Property IsMustCheck As Boolean = False
        <DefaultValue(True), Category("Extend - 動作")>
        Public Property CellTabStop As Boolean = True Implements IInputGridColumn.CellTabStop

        ''' <summary>未チェック(またはTrueValue以外)の値を空とみなします。</summary>
        Public Function IsEmptyValue(value As Object) As Boolean Implements IDeleteEmptyRows.IsEmptyValue
            If value Is Nothing OrElse IsDBNull(value) Then Return True
            If TrueValue IsNot Nothing Then Return Not value.Equals(TrueValue)
            Return Not (TypeOf value Is Boolean AndAlso CBool(value))
        End Function
    End Class
End Namespace
