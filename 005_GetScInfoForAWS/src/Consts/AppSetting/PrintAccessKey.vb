' Declares an empty class; it holds no constants or methods.
Namespace Consts.AppSetting
Public Class PrintAccessKey

    '帳票複数行取得キー定数定義
End Class
End Namespace
