' Reports which single modifier key is held, reading the live state from My.Computer.Keyboard at
' the moment of each call. Each function returns True only when its own key is down and the other
' two are up. A combination such as Ctrl+Shift makes all three return False.
Namespace Utility

    ''' <summary>
    ''' キーボード一括操作関係の共有マスターユーティリティ
    ''' </summary>
    Public Class SharedKeyboard

#Region "  パブリックメソッド"

        ''' <summary>
        ''' 'CTRL'キーが押されているか？
        ''' </summary>
        ''' <returns>True:押されている</returns>
        Public Shared Function CtrlKeyDown() As Boolean

            With My.Computer.Keyboard
                ' Plain And evaluates all three properties, which have no side effects. Ctrl alone
                ' passes; Ctrl with Alt or Shift does not.
                If .CtrlKeyDown = True And
                    .AltKeyDown = False And
                    .ShiftKeyDown = False Then

                    Return True
                End If
            End With

            Return False

        End Function

        ''' <summary>
        ''' 'ALT'キーが押されているか？
        ''' </summary>
        ''' <returns>True:押されている</returns>
        Public Shared Function AltKeyDown() As Boolean

            With My.Computer.Keyboard
                If .CtrlKeyDown = False And
                    .AltKeyDown = True And
                    .ShiftKeyDown = False Then

                    Return True
                End If
            End With

            Return False

        End Function

        ''' <summary>
        ''' 'SHIFT'キーが押されているか？
        ''' </summary>
        ''' <returns>True:押されている</returns>
        Public Shared Function ShiftKeyDown() As Boolean

            With My.Computer.Keyboard
                If .CtrlKeyDown = False And
                    .AltKeyDown = False And
                    .ShiftKeyDown = True Then

                    Return True
                End If
            End With

            Return False

        End Function

#End Region

    End Class

End Namespace
