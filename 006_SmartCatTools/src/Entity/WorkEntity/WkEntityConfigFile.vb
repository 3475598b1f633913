Imports SmartCatTools.Utility

Namespace Entity.WorkEntity
    ''' <summary>
    ''' Settings read from the config file. Every value is kept as a string and none is parsed or
    ''' checked here, so flags, intervals and folder paths must be converted and validated by the
    ''' reader.
    ''' </summary>
    Public Class WkEntityConfigFile

        ''' <summary>
        ''' Each of these String fields is written only by its own property setter and read only by
        ''' its getter. No member touches two fields, so the settings can be assigned in any order
        ''' without one changing another.
        ''' </summary>
        Private _autoLogin As String
        Private _syukaKyotenCode As String
        ''' <summary>
        ''' After assignment this field holds the decrypted password, not the stored form.
        ''' </summary>
        Private _syukaKyotenPasswd As String
        ''' <summary>
        ''' _atImport and _atPrint hold flag text exactly as assigned. Comparing them with a value
        ''' such as "1" is left to the reader, and a Nothing value compares equal to "" under VB
        ''' string comparison.
        ''' </summary>
        Private _atImport As String
        Private _atPrint As String
        ''' <summary>
        ''' Converting this text with Integer.Parse throws on non-numeric input or on Nothing, so
        ''' the caller that turns it into a timer interval has to handle that case.
        ''' </summary>
        Private _atTimerInterval As String
        ''' <summary>
        ''' The working, backup and error folders are stored as given. This class neither creates
        ''' them nor adds or strips a trailing path separator, so code combining them with file
        ''' names must allow for either form.
        ''' </summary>
        Private _atImpDir As String
        Private _atImpWorkDir As String
        Private _atBkDir As String
        Private _atErrDir As String
        Private _atImpPat As String
        Private _atFileForm As String
        ''' <summary>
        ''' The trigger name and the two extension fields are kept verbatim, whether or not the
        ''' extension text includes a leading dot. Matching files against them depends entirely on
        ''' how the reader compares them.
        ''' </summary>
        Private _atTriggerName As String
        Private _atTriggerExt As String
        Private _atTargetExt As String
        Private _atUnchinSksCode As String
        Private _atUnchinSksCodeEda As String
        Private _atUnchinKanriBango As String
        Private _atFileChk As String
        Private _atErrOut As String
        ''' <summary>
        ''' _atDltDate and _impHisDate are not parsed as dates or numbers here, so malformed text
        ''' surfaces only where a caller converts it.
        ''' </summary>
        Private _atDltDate As String
        Private _atWarningImp As String
        Private _atImpUnit As String
        Private _impHisDate As String
        Private _atWritelogFlg As String
        Private _pathUserSetting As String
        Private _atExportFolder As String
        Private _skExportFolder As String
        ''' <summary>
        ''' Only AtHimodukeFlg (default "0") and AtHimodukeFileMode (default "1") have start values.
        ''' All other fields start as Nothing until they are assigned.
        ''' </summary>
        Private _atHimodukeFlg As String = "0"
        Private _atHimodukeFile As String
        Private _atHimodukeDMFile As String
        Private _atHimodukeFileMode As String = "1"

        Public Property AutoLogin() As String
            Get
                Return _autoLogin
            End Get
            Set(ByVal value As String)
                ' Assignment is a plain store with no trimming, so spaces read from the file stay
                ' part of the value. The same holds for every setter in the class except
                ' SyukaKyotenPasswd.
                _autoLogin = value
            End Set
        End Property

        Public Property SyukaKyotenCode() As String
            Get
                ' The code is returned exactly as stored. Unlike the password beside it, it goes
                ' through no decryption step.
                Return _syukaKyotenCode
            End Get
            Set(ByVal value As String)
                _syukaKyotenCode = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other settings, the setter decrypts what it is given. Assign the encrypted
        ''' text and read back plain text. Empty input, Nothing, or text that fails to decrypt all
        ''' store an empty string, so after any assignment the getter never returns Nothing.
        ''' </summary>
        Public Property SyukaKyotenPasswd() As String
            Get
                ' Until the setter has run once, this returns Nothing, because the backing field
                ' has no initializer.
                Return _syukaKyotenPasswd
            End Get
            Set(ByVal Value As String)
                ' A VB string comparison treats Nothing as equal to "", so Nothing also takes the
                ' else branch and is never passed to DecryptString.
                If (Not (Value) = "") Then
                    ' Any System.Exception thrown by DecryptString is caught here, so a stored
                    ' value that cannot be decrypted does not stop the settings from loading.
                    ' Afterwards it cannot be told apart from an empty password.
                    Try
                        ' Nothing is passed for the second and third arguments. What DecryptString
                        ' uses in their place is decided inside TripleDes, not in this class.
                        _syukaKyotenPasswd = TripleDes.DecryptString(Value, Nothing, Nothing)
                    Catch Exception As System.Exception
                        ' The caught exception is discarded without being logged or rethrown. An
                        ' empty password is the only trace left of a failed decryption.
                        _syukaKyotenPasswd = ""
                    End Try
                Else
                    _syukaKyotenPasswd = ""
                End If
            End Set
        End Property

        Public Property AtImport() As String
            Get
                Return _atImport
            End Get
            Set(ByVal value As String)
                _atImport = value
            End Set
        End Property

        Public Property AtPrint() As String
            Get
                Return _atPrint
            End Get
            Set(ByVal value As String)
                _atPrint = value
            End Set
        End Property

        ''' <summary>
        ''' The interval is kept as text. Nothing here checks that it is numeric or positive.
        ''' </summary>
        Public Property AtTimerInterval() As String
            Get
                Return _atTimerInterval
            End Get
            Set(ByVal value As String)
                _atTimerInterval = value
            End Set
        End Property

        Public Property AtImpDir() As String
            Get
                Return _atImpDir
            End Get
            Set(ByVal value As String)
                ' Read back exactly as assigned. An empty string or Nothing is not replaced by any
                ' default folder.
                _atImpDir = value
            End Set
        End Property

        Public Property AtImpWorkDir() As String
            Get
                Return _atImpWorkDir
            End Get
            Set(ByVal value As String)
                _atImpWorkDir = value
            End Set
        End Property

        Public Property AtBkDir() As String
            Get
                Return _atBkDir
            End Get
            Set(ByVal value As String)
                _atBkDir = value
            End Set
        End Property

        Public Property AtErrDir() As String
            Get
                Return _atErrDir
            End Get
            Set(ByVal value As String)
                _atErrDir = value
            End Set
        End Property

        Public Property AtImpPat() As String
            Get
                Return _atImpPat
            End Get
            Set(ByVal value As String)
                _atImpPat = value
            End Set
        End Property

        Public Property AtFileForm() As String
            Get
                Return _atFileForm
            End Get
            Set(ByVal value As String)
                _atFileForm = value
            End Set
        End Property

        Public Property AtTriggerName() As String
            Get
                Return _atTriggerName
            End Get
            Set(ByVal value As String)
                ' Plain store. An empty trigger name is kept as empty and not treated as missing.
                _atTriggerName = value
            End Set
        End Property

        Public Property AtTriggerExt() As String
            Get
                Return _atTriggerExt
            End Get
            Set(ByVal value As String)
                _atTriggerExt = value
            End Set
        End Property

        Public Property AtTargetExt() As String
            Get
                Return _atTargetExt
            End Get
            Set(ByVal value As String)
                _atTargetExt = value
            End Set
        End Property

        Public Property AtUnchinSksCode() As String
            Get
                Return _atUnchinSksCode
            End Get
            Set(ByVal value As String)
                _atUnchinSksCode = value
            End Set
        End Property

        Public Property AtUnchinSksCodeEda() As String
            Get
                Return _atUnchinSksCodeEda
            End Get
            Set(ByVal value As String)
                _atUnchinSksCodeEda = value
            End Set
        End Property

        Public Property AtUnchinKanriBango() As String
            Get
                Return _atUnchinKanriBango
            End Get
            Set(ByVal value As String)
                ' The three fields beginning with AtUnchin are independent strings. This class
                ' does not join them or check that they agree with each other.
                _atUnchinKanriBango = value
            End Set
        End Property

        Public Property AtFileChk() As String
            Get
                Return _atFileChk
            End Get
            Set(ByVal value As String)
                _atFileChk = value
            End Set
        End Property

        Public Property AtErrOut() As String
            Get
                Return _atErrOut
            End Get
            Set(ByVal value As String)
                _atErrOut = value
            End Set
        End Property

        Public Property AtDltDate() As String
            Get
                ' Returned as raw text. A numeric reading of it, such as a day count, is up to the
                ' caller.
                Return _atDltDate
            End Get
            Set(ByVal value As String)
                _atDltDate = value
            End Set
        End Property

        Public Property AtWarningImp() As String
            Get
                Return _atWarningImp
            End Get
            Set(ByVal value As String)
                _atWarningImp = value
            End Set
        End Property

        Public Property AtImpUnit() As String
            Get
                ' The unit is kept as text with no allowed set of values checked here.
                Return _atImpUnit
            End Get
            Set(ByVal value As String)
                _atImpUnit = value
            End Set
        End Property

        Public Property ImpHisDate() As String
            Get
                Return _impHisDate
            End Get
            Set(ByVal value As String)
                _impHisDate = value
            End Set
        End Property

        Public Property AtWritelogFlg() As String
            Get
                Return _atWritelogFlg
            End Get
            Set(ByVal value As String)
                _atWritelogFlg = value
            End Set
        End Property

        Public Property PathUserSetting() As String
            Get
                ' Returned as stored. A relative path is not resolved against any base folder in
                ' this class.
                Return _pathUserSetting
            End Get
            Set(ByVal value As String)
                _pathUserSetting = value
            End Set
        End Property

        Public Property AtExportFolder() As String
            Get
                Return _atExportFolder
            End Get
            Set(ByVal value As String)
                ' AtExportFolder and SkExportFolder are separate fields, so setting one leaves the
                ' other unchanged.
                _atExportFolder = value
            End Set
        End Property

        Public Property SkExportFolder() As String
            Get
                Return _skExportFolder
            End Get
            Set(ByVal value As String)
                _skExportFolder = value
            End Set
        End Property

        ''' <summary>
        ''' Flag text. The default is "0" when the file does not set it.
        ''' </summary>
        Public Property AtHimodukeFlg() As String
            Get
                Return _atHimodukeFlg
            End Get
            Set(ByVal value As String)
                ' Any assignment, including Nothing, replaces the "0" default. For example, a
                ' loader that writes Nothing for a missing key leaves the getter returning
                ' Nothing, not "0", so the default holds only if the setter is never called.
                _atHimodukeFlg = value
            End Set
        End Property

        Public Property AtHimodukeFile() As String
            Get
                Return _atHimodukeFile
            End Get
            Set(ByVal value As String)
                ' No default, so this stays Nothing unless assigned. AtHimodukeFlg is not
                ' consulted before storing it.
                _atHimodukeFile = value
            End Set
        End Property

        Public Property AtHimodukeDMFile() As String
            Get
                Return _atHimodukeDMFile
            End Get
            Set(ByVal value As String)
                ' Stored independently of AtHimodukeFile. Setting one file value does not clear or
                ' fill the other.
                _atHimodukeDMFile = value
            End Set
        End Property

        ''' <summary>
        ''' Mode text. The default is "1" when the file does not set it.
        ''' </summary>
        Public Property AtHimodukeFileMode() As String
            Get
                Return _atHimodukeFileMode
            End Get
            Set(ByVal value As String)
                ' As with the flag, any assignment overwrites the "1" default. Assigning "" makes
                ' the getter return "", so a caller that needs the default back must assign "1"
                ' again.
                _atHimodukeFileMode = value
            End Set
        End Property

    End Class
End Namespace
