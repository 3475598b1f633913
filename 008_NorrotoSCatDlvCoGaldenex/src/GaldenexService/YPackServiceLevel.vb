' Wraps a dictionary that maps service-level keys to day counts of type dayType, filled through
' AddServiceLevel, which throws on a duplicate key as Dictionary.Add does.
Namespace GaldenexService
    Public Class YPackServiceLevel(Of dayType)

        Private _serviceLevels As Dictionary(Of String, dayType)

        Public Sub New()
            MyBase.New()
            _serviceLevels = New Dictionary(Of String, dayType)
        End Sub
        Public Sub AddServiceLevel(ByVal key As String, ByVal day As dayType)
            _serviceLevels.Add(key, day)
        End Sub
        ''' <summary>
        ''' Throws BaseException naming the key when it is absent; the overload below returns
        ''' defValue instead, and IsDay lets callers test first.
        ''' </summary>
        Public Function GetDay(ByVal key As String) As dayType
            If Me.IsDay(key) = False Then
                Throw New Core.Exceptions.BaseException(String.Format("指定されたサービスレベルキー{0}に該当する配達可能日数が取得できませんでした", key), False)
            End If
            Return _serviceLevels.Item(key)
        End Function

        Public Function GetDay(ByVal key As String, ByVal defValue As dayType) As dayType
            If Me.IsDay(key) = False Then
                Return defValue
            End If
            Return _serviceLevels.Item(key)
        End Function

        Public Function IsDay(ByVal key As String) As Boolean
            Return _serviceLevels.ContainsKey(key)
        End Function

    End Class
End Namespace
