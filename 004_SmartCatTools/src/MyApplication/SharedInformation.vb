' Part of the shared information class that owns one WkEntityConfigFile, created together with the
' instance, and an overridable Init that rethrows any error it catches.
Imports SmartCatTools.Entity.WorkEntity

Namespace MyApplication
Partial Public Class SharedInformation
#Region " プロパティ（業務アプリケーション固有の情報を追加する）"

#Region "WorkEntity"
    Private _configInf As New WkEntityConfigFile

#End Region
#End Region

#Region "初期処理"
    Public Overridable Sub Init()

        Try

            '初期処理

        Catch ex As Exception
            Throw
        End Try

    End Sub
#End Region

End Class


End Namespace
