Namespace Intfs
    ''' <summary>
    ''' 簡易検索ウィンドウの表示項目と戻り値の項目を返す行（エンティティ）
    ''' </summary>
    Public Interface IEasySearchWindowParamsReader
        Function ReadEasySearchWindowParams() As Forms.EasySearchWindowCallParams
    End Interface
End Namespace
