' Describes one patch release: a sequence number, a version string, a key, a release date and a
' comment. The sequence can be set as a Decimal or as text, and the text setter keeps both fields
' in step when the text parses. Read-only properties build display forms: a nine-digit zero-padded
' sequence, and a dotted version padded to three digits per part. The version form is assembled
' from four accessors, each of which splits the version string on dots.
Namespace Entity.WorkEntity
    Public Class WkEntityPatch

        ''' <summary>
        ''' パッチ連番
        ''' </summary>
        Private _releaseSeq As Decimal
        ''' <summary>
        ''' パッチ連番(数値チェック付き文字列プロパティ)
        ''' </summary>
        Private _releaseSeqToString As String
        ''' <summary>
        ''' バージョン(文字列: 0～255.0.0.0)
        ''' </summary>
        Private _version As String
        ''' <summary>
        ''' パッチキー
        ''' </summary>
        Private _patchKey As String
        ''' <summary>
        ''' リリース日
        ''' </summary>
        Private _releaseDate As String
        ''' <summary>
        ''' コメント
        ''' </summary>
        Private _comment As String

        ''' <summary>パッチ連番</summary>
        Public Overridable Property ReleaseSeq() As Decimal
            Get
                Return _releaseSeq
            End Get
            Set(ByVal Value As Decimal)
                _releaseSeq = Value
            End Set
        End Property

        ''' <summary>パッチ連番(文字列)</summary>
        Public Overridable Property ReleaseSeqToString() As String
            Get
                Return _releaseSeqToString
            End Get
            Set(ByVal Value As String)
                ' The text is stored first. Nothing then resets the number to 0, which is the
                ' Decimal default. Parsable text such as "42" sets it to 42, while unparsable text
                ' such as "abc" leaves the previous number in place.
                _releaseSeqToString = Value
                If (Value Is Nothing) Then
                    _releaseSeq = Nothing
                Else
                    Dim ValumeInt32 As Decimal
                    If (Decimal.TryParse(Value, ValumeInt32)) Then _releaseSeq = ValumeInt32
                End If
            End Set
        End Property

        ''' <summary>バージョン(文字列: 0～255.0.0.0)</summary>
        Public Overridable Property Version() As String
            Get
                Return _version
            End Get
            Set(ByVal _VersionValue As String)
                _version = _VersionValue
            End Set
        End Property

        ''' <summary>パッチキー</summary>
        Public Overridable Property PatchKey() As String
            Get
                Return _patchKey
            End Get
            Set(ByVal _PatchKeyValue As String)
                _patchKey = _PatchKeyValue
            End Set
        End Property

        ''' <summary>リリース日</summary>
        Public Overridable Property ReleaseDate() As String
            Get
                Return _releaseDate
            End Get
            Set(ByVal _ReleaseDateValue As String)
                _releaseDate = _ReleaseDateValue
            End Set
        End Property

        ''' <summary>コメント</summary>
        Public Overridable Property Comment() As String
            Get
                Return _comment
            End Get
            Set(ByVal _ReleaseCommentValue As String)
                _comment = _ReleaseCommentValue
            End Set
        End Property

        ''' <summary>
        ''' パッチ連番(フォーマット)
        ''' </summary>
        Public ReadOnly Property ReleaseSeqFormat() As String
            Get
                ' Only positive sequences are formatted: 42 gives "000000042", while 0 or a
                ' negative value gives an empty string. Longer numbers are not cut, and decimals
                ' are kept, so 1.5 gives "0000001.5".
                If _releaseSeq > 0 Then
                    Return _releaseSeq.ToString().PadLeft(9, "0")
                Else
                    Return ""
                End If
            End Get
        End Property

        ''' <summary>
        ''' バージョン(フォーマット: 0～255.0.0.0)
        ''' </summary>
        Public ReadOnly Property VersionFormat() As String
            Get
                If (Not String.IsNullOrEmpty(_version)) Then
                    Return MajorVersion.ToString().PadLeft(3, "0") & "." _
                    & MinorVersion.ToString().PadLeft(3, "0") & "." _
                    & BuildNo.ToString().PadLeft(3, "0") & "." _
                    & RevisonNo.ToString().PadLeft(3, "0")
                Else
                    Return "000.000.000.000"
                End If
            End Get
        End Property

        ''' <summary>
        ''' メジャーバージョン
        ''' </summary>
        Public ReadOnly Property MajorVersion() As Integer
            Get
                If (Not String.IsNullOrEmpty(_version)) Then
                    ' Any non-empty string splits into at least one element, so the count test
                    ' only matters for the later parts. A part such as "x" in "x.2" fails
                    ' IsNumeric and falls through to 0.
                    Dim VersionPaternCol As String() = _version.Split(".")
                    If (VersionPaternCol.Count() > 0) Then
                        If (IsNumeric(VersionPaternCol(0))) Then
                            Return CType(VersionPaternCol(0), Integer)
                        End If
                    End If
                End If
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' マイナーバージョン
        ''' </summary>
        Public ReadOnly Property MinorVersion() As Integer
            Get
                If (Not String.IsNullOrEmpty(_version)) Then
                    Dim VersionPaternCol As String() = _version.Split(".")
                    ' Uses the same split as MajorVersion but reads the second part. "5" alone has
                    ' only one part, so the count check returns 0 here.
                    If (VersionPaternCol.Count() > 1) Then
                        If (IsNumeric(VersionPaternCol(1))) Then
                            Return CType(VersionPaternCol(1), Integer)
                        End If
                    End If
                End If
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' ビルドNo
        ''' </summary>
        Public ReadOnly Property BuildNo() As Integer
            Get
                If (Not String.IsNullOrEmpty(_version)) Then
                    Dim VersionPaternCol As String() = _version.Split(".")
                    ' Reads the third part. Every accessor splits the string again on each call
                    ' instead of caching the parts.
                    If (VersionPaternCol.Count() > 2) Then
                        If (IsNumeric(VersionPaternCol(2))) Then
                            Return CType(VersionPaternCol(2), Integer)
                        End If
                    End If
                End If
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' リビジョンNo
        ''' </summary>
        Public ReadOnly Property RevisonNo() As Integer
            Get
                If (Not String.IsNullOrEmpty(_version)) Then
                    Dim VersionPaternCol As String() = _version.Split(".")
                    ' Reads the fourth part and ignores anything after a fourth dot, so
                    ' "1.2.3.4.5" still gives 4.
                    If (VersionPaternCol.Count() > 3) Then
                        If (IsNumeric(VersionPaternCol(3))) Then
                            Return CType(VersionPaternCol(3), Integer)
                        End If
                    End If
                End If
                Return 0
            End Get
        End Property

    End Class
End Namespace
