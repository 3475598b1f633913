Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace Utility
Public Class TripleDes

    ''' <summary>
    ''' 文字コードを変更して３重DES暗号化
    ''' </summary>
    ''' <param name="inName">入力ファイル</param>
    ''' <param name="outName">出力ファイル</param>
    ''' <param name="tdesKey">共通鍵</param>
    ''' <param name="tdesIV">初期化ベクタ</param>
    ''' <remarks>ただし、inName=illustrated.pdf、tdesKey=TDesGetKey で作成したファイル、tdesIV=TDesGenerateIV で作成したファイルにそれぞれ固定する事</remarks>
    Public Shared Sub EncryptData(ByVal inName As String, ByVal outName As String, ByVal tdesKey() As Byte, ByVal tdesIV() As Byte)

        'Create the file streams to handle the input and output files.
        Using fin As New FileStream(inName, FileMode.Open, FileAccess.Read)
        Using fout As New FileStream(outName, FileMode.OpenOrCreate, FileAccess.Write)
        fout.SetLength(0)

        'Create variables to help with read and write.
        Dim bin(100) As Byte 'This is intermediate storage for the encryption.
        Dim rdlen As Long = 0 'This is the total number of bytes written.
        Dim totlen As Long = fin.Length 'This is the total length of the input file.
        Dim len As Integer 'This is the number of bytes to be written at a time.

        Dim tdes As New TripleDESCryptoServiceProvider

        'Create a CryptoStream using the FileStream and the passed key and initialization vector (IV).
        Using encStream As New CryptoStream(fout, tdes.CreateEncryptor(tdesKey, tdesIV), CryptoStreamMode.Write)

        'Read from the input file, then encrypt and write to the output file.
        Console.WriteLine("Encrypting...")
        While rdlen < totlen
            len = fin.Read(bin, 0, 100)
            encStream.Write(bin, 0, len)
            rdlen = rdlen + len
            Console.WriteLine("{0} bytes processed", rdlen)
        End While

        encStream.Close()
        fin.Close()
        fout.Close()
        End Using
        End Using
        End Using

    End Sub

    ''' <summary>
    ''' 文字コードを変更して３重DES復号化
    ''' </summary>
    ''' <param name="inName">入力ファイル</param>
    ''' <param name="outName">出力ファイル</param>
    ''' <param name="tdesKey">共通鍵</param>
    ''' <param name="tdesIV">初期化ベクタ</param>
    ''' <remarks>ただし、inName=ciphertext.tdesencrypted、tdesKey=inFileKey を指定したツールで作成したもの、tdesIV=inFileIV を指定したツールで作成したもの を使用する事</remarks>
    Public Shared Sub DecryptData(ByVal inName As String, ByVal outName As String, ByVal tdesKey() As Byte, ByVal tdesIV() As Byte)
        'Create the file streams to handle the input and output files.
        Using fin As New FileStream(inName, FileMode.Open, FileAccess.Read)
        Using fout As New FileStream(outName, FileMode.OpenOrCreate, FileAccess.Write)
        fout.SetLength(0)

        'Create variables to help with read and write.
        Dim bin(100) As Byte 'This is intermediate storage for the decryption.
        Dim rdlen As Long = 0 'This is the total number of bytes written.
        Dim totlen As Long = fin.Length() 'This is the total length of the input file.
        Dim len As Integer 'This is the number of bytes to be written at a time.

        Dim tdes As New TripleDESCryptoServiceProvider

        'Create a CryptoStream using the FileStream and the passed key and initialization vector (IV).
        Using encStream As New CryptoStream(fout, tdes.CreateDecryptor(tdesKey, tdesIV), CryptoStreamMode.Write)

        'Read from the input file, then decrypt and write to the output file.
        Console.WriteLine("Decrypting...")
        While rdlen < totlen
            len = fin.Read(bin, 0, 100)
            encStream.Write(bin, 0, len)
            rdlen = rdlen + len
            Console.WriteLine("{0} bytes processed", rdlen)
        End While

        encStream.Close()
        fin.Close()
        fout.Close()
        End Using
        End Using
        End Using
    End Sub

    ''' <summary>
    ''' 暗号用のKey
    ''' </summary>
    ''' <returns>TripleDES.Key</returns>
    Public Shared Function GetTDesKey() As Byte()
        Return New Byte() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 22, 23, 24}
    End Function

    ''' <summary>
    ''' 暗号用のIV
    ''' </summary>
    ''' <returns>TripleDES.IV</returns>
    Public Shared Function GetTDesIV() As Byte()
        Return New Byte() {1, 2, 3, 4, 5, 6, 7, 8}
    End Function

    ''' <summary>
    ''' ファイル鍵を取得する
    ''' </summary>
    ''' <param name="inName">ファイル名</param>
    ''' <returns>暗号鍵・・・16byte</returns>
    Public Shared Function GetKeyByFile(ByVal inName As String) As Byte()
        Dim ret As Byte()
        Using fs As New FileStream(inName, FileMode.Open, FileAccess.Read)
            Dim tdesKey(fs.Length - 1) As Byte
            'fsからバイト配列に読み込む
            fs.Read(tdesKey, 0, tdesKey.Length)

            fs.Close()

            ret = tdesKey
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' 文字列を暗号化する
    ''' </summary>
    ''' <param name="inValue">暗号化したい値</param>
    ''' <returns>暗号化された値</returns>
    Public Shared Function EncryptString(ByVal inValue As String, Optional ByVal tdesKey() As Byte = Nothing, Optional ByVal tdesIV() As Byte = Nothing) As String
        Dim result As String = ""

        tdesKey = If(tdesKey, GetTDesKey())
        tdesIV = If(tdesIV, GetTDesIV())

        Dim sourceBytes As Byte() = Encoding.UTF8.GetBytes(inValue)

        Using tdes As New TripleDESCryptoServiceProvider

            tdes.Mode = CipherMode.CBC
            tdes.Padding = PaddingMode.PKCS7
            tdes.BlockSize = 64
            tdes.FeedbackSize = 8
            tdes.KeySize = 192

            Using Stream As New MemoryStream

                Using encStream As New CryptoStream(Stream, tdes.CreateEncryptor(tdesKey, tdesIV), CryptoStreamMode.Write)

                    encStream.Write(sourceBytes, 0, sourceBytes.Length)
                    encStream.Close()

                End Using

                result = BitConverter.ToString(Stream.ToArray)

                Stream.Close()

            End Using

        End Using

        Return result.Replace("-", "")
    End Function

    ''' <summary>
    ''' 文字列の復号化
    ''' </summary>
    ''' <param name="inValue">復号化したい値</param>
    ''' <returns>復号化された値</returns>
    Public Shared Function DecryptString(ByVal inValue As String, Optional ByVal tdesKey() As Byte = Nothing, Optional ByVal tdesIV() As Byte = Nothing) As String
        Dim result As String = ""

        tdesKey = If(tdesKey, GetTDesKey())
        tdesIV = If(tdesIV, GetTDesIV())

        Dim sourceLen As Integer = CInt(inValue.Length / 2)
        Dim sourceBytes(0 To sourceLen - 1) As Byte
        For index As Integer = 0 To sourceLen - 1
            Dim sourceHex As String = inValue.Substring(index * 2, 2)
            sourceBytes(index) = Convert.ToByte(sourceHex, 16)
        Next

        Using tdes As New TripleDESCryptoServiceProvider

            tdes.Mode = CipherMode.CBC
            tdes.Padding = PaddingMode.PKCS7
            tdes.BlockSize = 64
            tdes.FeedbackSize = 8
            tdes.KeySize = 192

            Using Stream As New MemoryStream

                Using decStream As New CryptoStream(Stream, tdes.CreateDecryptor(tdesKey, tdesIV), CryptoStreamMode.Write)

                    decStream.Write(sourceBytes, 0, sourceBytes.Length)
                    decStream.Close()

                End Using

                result = Encoding.UTF8.GetString(Stream.ToArray)

                Stream.Close()

            End Using

        End Using
        Return result
    End Function

End Class
End Namespace
