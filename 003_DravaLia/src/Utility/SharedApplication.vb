Namespace Utility
    ''' <summary>
    ''' アプリケーション情報（特殊フォルダ・バージョン）の共有ユーティリティ
    ''' </summary>
    Public Class SharedApplication

        ''' <summary>ApplicationData フォルダ（末尾に区切り文字なし）</summary>
        Public Shared Function GetSpFolderApplicationData() As String
            Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData).TrimEnd(System.IO.Path.DirectorySeparatorChar)
        End Function

        ''' <summary>LocalApplicationData フォルダ（末尾に区切り文字なし）</summary>
        Public Shared Function GetSpFolderLocalApplicationData() As String
            Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData).TrimEnd(System.IO.Path.DirectorySeparatorChar)
        End Function

        ''' <summary>実行中のプログラム（エントリアセンブリ）のバージョン</summary>
        Public Shared Function GetVersionForAssembly() As String
            Dim asm As System.Reflection.Assembly = If(System.Reflection.Assembly.GetEntryAssembly(), System.Reflection.Assembly.GetExecutingAssembly())
            Return asm.GetName().Version.ToString()
        End Function

    End Class
End Namespace
