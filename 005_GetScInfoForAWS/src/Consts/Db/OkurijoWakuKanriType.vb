' Defines two frame-management type codes, "0" and "1", as strings.
Namespace Consts.Db
Public Class OkurijoWakuKanriType
    '送り状枠管理区分

    Public Const SHARE As String = "0"

    Public Const EACH_ONE As String = "1"


#Region "String"                    '名前

#End Region

End Class
End Namespace
