' Describes one file in an update: the patch release it belongs to, its version, its placement
' sequence, a path, a SHA-256 value, two kind codes and a relative folder path. Both sequence
' numbers can be set as a Decimal or as text. The text setters store the text and update the
' number only when it parses. Two read-only properties render the sequences zero-padded, to nine
' digits for the release and three for the placement.
Namespace Entity.WorkEntity
    Public Class WkEntityUpdateFile

        Private _releaseSeq As Decimal
        ''' <summary>
        ''' Keeps the raw text last given to ReleaseSeqToString, which may not match _releaseSeq if
        ''' parsing failed.
        ''' </summary>
        Private _releaseSeqToString As String
        Private _version As String
        Private _detailSeq As Decimal
        Private _detailSeqToString As String
        Private _refKubun As String
        ''' <summary>
        ''' The path text is stored without checks or normalisation.
        ''' </summary>
        Private _filePath As String
        ''' <summary>
        ''' The hash is stored as given; nothing here computes or compares it.
        ''' </summary>
        Private _sha256 As String
        Private _updateKubun As String
        Private _updFolderPath As String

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
                ' Nothing resets the sequence to 0, and text such as "7" sets it to 7. Text that
                ' does not parse leaves the old number in place, while the new text is still kept.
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

        ''' <summary>ファイル配置Seq</summary>
        Public Overridable Property DetailSeq() As Decimal
            Get
                Return _detailSeq
            End Get
            Set(ByVal Value As Decimal)
                _detailSeq = Value
            End Set
        End Property

        ''' <summary>ファイル配置Seq(文字列)</summary>
        Public Overridable Property DetailSeqToString() As String
            Get
                Return _detailSeqToString
            End Get
            Set(ByVal Value As String)
                ' Follows the same rules as ReleaseSeqToString for the placement sequence: Nothing
                ' gives 0, and unparsable text keeps the previous value.
                _detailSeqToString = Value
                If (Value Is Nothing) Then
                    _detailSeq = Nothing
                Else
                    Dim ValumeDecimal As Decimal
                    If (Decimal.TryParse(Value, ValumeDecimal)) Then _detailSeq = ValumeDecimal
                End If
            End Set
        End Property

        ''' <summary>汎用区分(アップデート対象の扱い)</summary>
        Public Overridable Property RefKubun() As String
            Get
                Return _refKubun
            End Get
            Set(ByVal _RefKubunValue As String)
                _refKubun = _RefKubunValue
            End Set
        End Property

        ''' <summary>パス(ファイル)</summary>
        Public Overridable Property FilePath() As String
            Get
                Return _filePath
            End Get
            Set(ByVal _PathValue As String)
                _filePath = _PathValue
            End Set
        End Property

        ''' <summary>sha256の内容</summary>
        Public Overridable Property Sha256() As String
            Get
                Return _sha256
            End Get
            Set(ByVal _Value As String)
                _sha256 = _Value
            End Set
        End Property

        ''' <summary>更新区分</summary>
        Public Overridable Property UpdateKubun() As String
            Get
                Return _updateKubun
            End Get
            Set(ByVal _ReleaseCommentValue As String)
                ' Only stores the value; no check is made against allowed kind codes.
                _updateKubun = _ReleaseCommentValue
            End Set
        End Property

        ''' <summary>ファイル元パッケージ上の格納先の相対パス</summary>
        Public Overridable Property UpdFolderPath() As String
            Get
                Return _updFolderPath
            End Get
            Set(ByVal _ReleaseCommentValue As String)
                _updFolderPath = _ReleaseCommentValue
            End Set
        End Property

        ''' <summary>
        ''' パッチ連番(フォーマット)
        ''' </summary>
        Public ReadOnly Property ReleaseSeqFormat() As String
            Get
                ' 42 gives "000000042", while zero or a negative value gives an empty string.
                If _releaseSeq > 0 Then
                    Return _releaseSeq.ToString().PadLeft(9, "0")
                Else
                    Return ""
                End If
            End Get
        End Property

        ''' <summary>
        ''' ファイル配置Seq(フォーマット)
        ''' </summary>
        Public ReadOnly Property DetailSeqFormat() As String
            Get
                ' Pads to three digits, so 5 gives "005". 1234 stays "1234" because PadLeft never
                ' shortens, and zero or a negative value gives an empty string.
                If _detailSeq > 0 Then
                    Return _detailSeq.ToString().PadLeft(3, "0")
                Else
                    Return ""
                End If
            End Get
        End Property

    End Class
End Namespace
