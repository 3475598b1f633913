Namespace DES
''' <summary>
''' SCatDES32 呼出 (the carrier's DES library; here the stand-in under stubs/SCatDES32).
''' </summary>
Public Class CallSCatDES32Utility

    ''' <summary>
    ''' DES処理
    ''' </summary>
    ''' <param name="data">16進文字列のリスト</param>
    ''' <param name="mode">"0":暗号化</param>
    ''' <returns>入力と同じ順・同じ長さの16進文字列</returns>
    Public Shared Function DesProcess(ByVal data As List(Of String), ByVal mode As String) As List(Of String)
        Return data.Select(Function(x) SCatDES32.Des32.DesProcess(x, mode)).ToList()
    End Function

End Class
End Namespace
