' Supplies the EasySearchWindow call settings for the MHanyoM entity through
' IEasySearchWindowParamsReader, and otherwise relies on the inherited base entity.
Namespace Entity.DatabaseEntity
    Public Class MHanyoMDbEntity
        Inherits SmartCatTools.Entity.DatabaseEntityBase.MHanyoMDbEntityBase
        Implements DravaLia.Intfs.IEasySearchWindowParamsReader

        ''' <summary>
        ''' EasySearchWindow用検索パラメータ
        ''' </summary>
        Public Function ReadEasySearchWindowParams() As DravaLia.Forms.EasySearchWindowCallParams Implements DravaLia.Intfs.IEasySearchWindowParamsReader.ReadEasySearchWindowParams

            ' No items are added, so the window gets an empty search item list. A new params
            ' object is built on each call, and its default result member is HanyoCode.
            Dim SearchItems As New List(Of DravaLia.Forms.EasySearchWindowParamItems)
            Dim EasySearchWindowParams As New DravaLia.Forms.EasySearchWindowCallParams With {.DefaultResultMember = "HanyoCode"}
            EasySearchWindowParams.SetSearchItems(SearchItems)
            Return EasySearchWindowParams

        End Function

        ''' <summary>デフォルトコンストラクタ</summary>
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
End Namespace
