Namespace Forms
    ''' <summary>フォームに配置して印刷設定を保持するコンポーネントの基底クラス。</summary>
    Public Class PrintManager
        Inherits System.ComponentModel.Component
    End Class
End Namespace
