Imports DravaLia.Forms
Imports DravaLia.Errors

Namespace Intfs
    ''' <summary>
    ''' 入力エラーチェックを行うコントロール
    ''' </summary>
    Public Interface IInputError
        Delegate Sub ErrorCheckingEventHandler(sender As Object, e As ErrorCheckingEventArgs)
        Delegate Sub ErrorCheckedEventHandler(sender As Object, e As ErrorCheckedEventArgs)
        Delegate Sub ErrorCheckResultEventHandler(sender As Object, e As ErrorCheckResultEventArgs)

        Event ErrorChecking As ErrorCheckingEventHandler
        Event ErrorChecked As ErrorCheckedEventHandler
        Event ErrorCheckResult As ErrorCheckResultEventHandler

        ReadOnly Property ErrorInfo As InputErrorInfo
        ReadOnly Property ErrorSetting As InputErrorSetting
        ReadOnly Property ErrorProviderSetting As InputErrorProviderSetting

        ''' <summary>エラーチェックを行います。エラーがない場合 True を返します。</summary>
        Function ErrorCheck() As Boolean
        ''' <summary>エラー情報とエラー表示をクリアします。</summary>
        Sub ClearErrorItem()
    End Interface
End Namespace
