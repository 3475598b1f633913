Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Namespace Utility
    ''' <summary>
    ''' Encrypts files and strings with Triple DES. The string methods default to the fixed key and
    ''' IV from GetTDesKey and GetTDesIV, and decryption must use the same pair.
    ''' </summary>
    Public Class TripleDes

        Public Shared Sub EncryptData( _
                                ByVal inName As String, _
                                ByVal outName As String, _
                                ByVal tdesKey As Byte(), _
                                ByVal tdesIV As Byte())
            ' The output file is opened with OpenOrCreate and truncated by SetLength(0), so an
            ' existing longer file leaves no stale bytes behind.
            Using fsIn As New FileStream(inName, FileMode.Open, FileAccess.Read), _
                  fsEncrypted As New FileStream(outName, FileMode.OpenOrCreate, FileAccess.Write)
            fsEncrypted.SetLength(0)

            ' Dim bytBuffer(100) allocates 101 bytes, but each read fills at most the first 100.
            Dim bytBuffer(100) As Byte
            Dim lngBytesProcessed As Long = 0
            Dim lngFileLength As Long = fsIn.Length
            Dim intBytesInCurrentBlock As Integer

            ' No mode or padding is set here, so the provider's defaults of CBC and PKCS7 apply.
            Dim tdesProvider As New TripleDESCryptoServiceProvider
            Dim csEncrypt As New CryptoStream(fsEncrypted, tdesProvider.CreateEncryptor(tdesKey, tdesIV), CryptoStreamMode.Write)

            Console.WriteLine("Encrypting...")

            ' The loop runs until the processed count reaches the input length and prints running
            ' progress to the console after each chunk.
            Do While lngBytesProcessed < lngFileLength
                intBytesInCurrentBlock = fsIn.Read(bytBuffer, 0, 100)
                csEncrypt.Write(bytBuffer, 0, intBytesInCurrentBlock)
                lngBytesProcessed = lngBytesProcessed + intBytesInCurrentBlock
                Console.WriteLine("{0} bytes processed", lngBytesProcessed)
            Loop

            ' Closing the CryptoStream first flushes the final padded block; closing the file
            ' before it would lose the tail of the ciphertext.
            csEncrypt.Close()
            fsIn.Close()
            fsEncrypted.Close()
            End Using
        End Sub

        Public Shared Sub DecryptData(
                          ByVal inName As String,
                          ByVal outName As String,
                          ByVal tdesKey As Byte(),
                          ByVal tdesIV As Byte())

            ' This mirrors EncryptData: ciphertext from inName is streamed through a decryptor,
            ' and the plaintext overwrites outName.
            Using fsIn As New FileStream(inName, FileMode.Open, FileAccess.Read),
                  fsDecripted As New FileStream(outName, FileMode.OpenOrCreate, FileAccess.Write)
            fsDecripted.SetLength(0)

            Dim bytBuffer(100) As Byte
            Dim lngBytesProcessed As Long = 0
            Dim lngFileLength As Long = fsIn.Length
            Dim intBytesInCurrentBlock As Integer

            Dim tdesProvider As New TripleDESCryptoServiceProvider
            Dim csDecrypt As New CryptoStream(fsDecripted, tdesProvider.CreateDecryptor(tdesKey, tdesIV), CryptoStreamMode.Write)

            Console.WriteLine("Decrypting...")
            Do While lngBytesProcessed < lngFileLength
                intBytesInCurrentBlock = fsIn.Read(bytBuffer, 0, 100)
                csDecrypt.Write(bytBuffer, 0, intBytesInCurrentBlock)
                lngBytesProcessed = lngBytesProcessed + intBytesInCurrentBlock
                Console.WriteLine("{0} bytes processed", lngBytesProcessed)
            Loop

            ' Closing the stream checks and strips the padding, so a wrong key or IV typically
            ' raises CryptographicException at this point.
            csDecrypt.Close()
            fsIn.Close()
            fsDecripted.Close()
            End Using
        End Sub

        ''' <summary>
        ''' A new 24-byte array is returned on each call, which matches the 192-bit key size that
        ''' the string methods set.
        ''' </summary>
        Public Shared Function GetTDesKey() As Byte()

            Dim arrByte = New Byte(23) {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}

            Return arrByte

        End Function

        ''' <summary>
        ''' The IV is 8 bytes, matching the 64-bit Triple DES block size.
        ''' </summary>
        Public Shared Function GetTDesIV() As Byte()

            Dim arrByte = New Byte(7) {1, 2, 3, 4, 5, 6, 7, 8}

            Return arrByte

        End Function

        Public Shared Function GetKeyByFile(ByVal inName As String) As Byte()

            Dim resultArr As Byte()

            Using fs As New FileStream(inName, FileMode.Open, FileAccess.Read)

                ' The array is sized from the file length. An empty file yields an empty array,
                ' and a file longer than the Integer range fails in CInt.
                Dim arrKey(CInt(fs.Length - 1)) As Byte

                fs.Read(arrKey, 0, arrKey.Length)

                fs.Close()

                resultArr = arrKey
            End Using

            Return resultArr

        End Function

        Public Shared Function EncryptString(ByVal inValue As String,
                                             Optional ByVal tdesKey As Byte() = Nothing,
                                             Optional ByVal tdesIV As Byte() = Nothing) As String

            Dim result As String = ""

            ' A missing key or IV falls back to the built-in defaults, so encryption and
            ' decryption must make the same choice.
            If tdesKey Is Nothing Then tdesKey = GetTDesKey()
            If tdesIV Is Nothing Then tdesIV = GetTDesIV()

            ' The text is encoded as UTF-8, and DecryptString decodes with UTF-8 as well.
            Dim byteData() As Byte = System.Text.Encoding.UTF8.GetBytes(inValue)

            Using triDes As New TripleDESCryptoServiceProvider

                'TripleDESオブジェクトを作成する
                triDes.Mode = CipherMode.CBC
                ' Mode, padding, block size and key size must match DecryptString exactly.
                triDes.Padding = PaddingMode.PKCS7
                triDes.BlockSize = 64
                triDes.FeedbackSize = 8
                triDes.KeySize = 192

                Using outStream As New MemoryStream()

                    Using encStream As New CryptoStream(outStream,
                        triDes.CreateEncryptor(tdesKey, tdesIV),
                        CryptoStreamMode.Write)

                        '暗号化されたデータを書き込む
                        encStream.Write(byteData, 0, byteData.Length)
                        ' Closing the CryptoStream writes the final padded block before outStream
                        ' is read.
                        encStream.Close()
                    End Using

                    result = BitConverter.ToString(outStream.ToArray())
                    outStream.Close()

                End Using
            End Using

            ' BitConverter gives dash-separated uppercase hex, and removing the dashes leaves two
            ' digits per byte. PKCS7 pads to a multiple of 8 bytes, so 'abc' (3 bytes) becomes 8
            ' bytes, or 16 hex digits, and even an empty string gives 16.
            Return result.Replace("-", "")

        End Function

        Public Shared Function DecryptString(ByVal inValue As String,
                                             Optional ByVal tdesKey As Byte() = Nothing,
                                             Optional ByVal tdesIV As Byte() = Nothing) As String

            Dim result As String = ""

            If tdesKey Is Nothing Then tdesKey = GetTDesKey()
            If tdesIV Is Nothing Then tdesIV = GetTDesIV()

            ' Expects the even-length hex that EncryptString produces; for example, 16 digits
            ' become 8 bytes.
            Dim lenInValue = CInt(inValue.Length / 2)
            Dim byteData(lenInValue - 1) As Byte

            For i = 0 To lenInValue - 1

                Dim wsVal = inValue.Substring(i * 2, 2)
                ' The base-16 conversion accepts either upper- or lower-case digits.
                byteData(i) = Convert.ToByte(wsVal, 16)

            Next

            Using triDes As New TripleDESCryptoServiceProvider

                'TripleDESオブジェクトを作成する
                triDes.Mode = CipherMode.CBC
                triDes.Padding = PaddingMode.PKCS7
                triDes.BlockSize = 64
                triDes.FeedbackSize = 8
                triDes.KeySize = 192

                Using outStream As New MemoryStream()

                    Using encStream As New CryptoStream(outStream,
                        triDes.CreateDecryptor(tdesKey, tdesIV),
                        CryptoStreamMode.Write)

                        '復号化されたデータを書き込む
                        encStream.Write(byteData, 0, byteData.Length)
                        encStream.Close()
                    End Using

                    ' The plaintext bytes are decoded as UTF-8, reversing EncryptString.
                    result = System.Text.Encoding.UTF8.GetString(outStream.ToArray())
                    outStream.Close()

                End Using
            End Using

            Return result

        End Function

    End Class

End Namespace
