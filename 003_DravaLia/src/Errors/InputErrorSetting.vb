Imports DravaLia.EnumType

Namespace Errors
    ''' <summary>
    ''' コントロールの自動エラーチェックの設定（デザイナでは Content としてシリアライズされます）
    ''' </summary>
    <System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))>
    Public Class InputErrorSetting

        ''' <summary>自動エラーチェックの実行モード</summary>
        <System.ComponentModel.DefaultValue(GetType(ControlErrorCheckMode), "AllCheck")>
        Public Property RunErrorCheck As ControlErrorCheckMode = ControlErrorCheckMode.AllCheck

        ''' <summary>非表示のコントロールもチェックする場合 True</summary>
        <System.ComponentModel.DefaultValue(False)>
        Public Property IsErrorCheckForHide As Boolean

        ''' <summary>使用不可のコントロールもチェックする場合 True</summary>
        <System.ComponentModel.DefaultValue(False)>
        Public Property IsErrorCheckForDisabled As Boolean

        ''' <summary>読み取り専用のコントロールもチェックする場合 True</summary>
        <System.ComponentModel.DefaultValue(False)>
        Public Property IsErrorCheckForReadOnly As Boolean

    End Class
End Namespace
