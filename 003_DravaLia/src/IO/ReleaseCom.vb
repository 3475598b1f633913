Namespace IO

    ''' <summary>
    ''' COMオブジェクトを保持し、[ Dispose ]で解放します（COMオブジェクト以外は解放しません）。
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ReleaseCom
        Implements IDisposable

        Public Sub New(ByVal com As Object)
            _com = com
        End Sub

        ''' <summary>保持しているCOMオブジェクト</summary>
        Public ReadOnly Property Com As Object

        Public Sub Dispose() Implements IDisposable.Dispose
            If _com IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(_com) Then
                Do While System.Runtime.InteropServices.Marshal.ReleaseComObject(_com) > 0
                Loop
            End If
            _com = Nothing
        End Sub

    End Class

End Namespace
