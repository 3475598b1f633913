' Holds one notice entry with a key, a URL and basic-authentication credentials, and derives three
' strings from the URL: its directory part, its file name, and a "_read" variant of that name.
' Each derived property returns an empty string when the URL is null or empty.
Namespace Entity.WorkEntity

''' <summary>
''' お知らせＵＲＬ・ＣＳＶファイル項目クラス
''' </summary>
''' <remarks></remarks>
Public Class WkEntityNoticeURL

    ''' <summary>
    ''' Starts every field as an empty string, so the getters return "" rather than Nothing until a
    ''' value is assigned.
    ''' </summary>
    Public Sub New()
        Me._Key = String.Empty
        Me._uRL = String.Empty
        Me._basicUser = String.Empty
        Me._basicPassWord = String.Empty
    End Sub

    Private _Key As String
    ''' <summary>
    ''' キー
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property

    Private _uRL As String
    ''' <summary>
    ''' URL
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property URL() As String
        Get
            Return _uRL
        End Get
        Set(ByVal value As String)
            _uRL = value
        End Set
    End Property

    Private _basicUser As String
    ''' <summary>
    ''' ベーシック認証ユーザ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property BasicUser() As String
        Get
            Return _basicUser
        End Get
        Set(ByVal value As String)
            _basicUser = value
        End Set
    End Property

    Private _basicPassWord As String
    ''' <summary>
    ''' ベーシック認証パスワード
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property BasicPassWord() As String
        Get
            Return _basicPassWord
        End Get
        Set(ByVal value As String)
            _basicPassWord = value
        End Set
    End Property

    ''' <summary>
    ''' URLディレクトリ部分
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UrlDir() As String
        Get
            Dim ret As String = ""
            If String.IsNullOrEmpty(_uRL) Then
                Return ret
            End If

            ' Cuts at the last slash; for "a/b/c.txt" the result is "a/b".
            ret = Me.GetCurrentURlDir(_uRL)

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' ファイル名部分
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FileName() As String
        Get
            Dim ret As String = ""
            If String.IsNullOrEmpty(_uRL) Then
                Return ret
            End If

            ' Path.GetFileName accepts '/' as a separator, so "a/b/c.txt" gives "c.txt".
            ret = System.IO.Path.GetFileName(_uRL)

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' 既読ファイル名
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ReadFileName() As String
        Get
            Dim ret As String = ""
            If String.IsNullOrEmpty(_uRL) Then
                Return ret
            End If

            ' Inserts "_read" before the extension: "a/b/c.txt" gives "c_read.txt", and "a/b/c"
            ' gives "c_read".
            ret = System.IO.Path.GetFileNameWithoutExtension(_uRL) & "_read" & System.IO.Path.GetExtension(_uRL)

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' 現在のWebサイトホストの/で最初の検索文字まで返却する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCurrentURlDir(ByVal url As String) As String
        Dim ret As String = ""
        ' Tests the field _uRL rather than the parameter; UrlDir only ever passes _uRL.
        If String.IsNullOrEmpty(_uRL) Then
            Return ret
        End If

        Dim length As Integer = url.Length - 1

        ' Scans backward from the last character, so the cut falls at the final slash; with no
        ' slash the loop ends and the input is returned unchanged.
        For idx As Integer = length To 0 Step -1
            If url.Substring(idx, 1) = "/" Then
                ' Drops the slash itself, so "a/b/" gives "a/b".
                url = url.Substring(0, idx)
                Exit For
            End If
        Next

        ret = url

        Return ret
    End Function

End Class

End Namespace
