' STAND-IN: replaces the carrier's 32-bit SCatDES32 DES library, which is not to be had here (and a
' 32-bit native DLL would not load under 64-bit Mono). Own code, written from its one caller,
' Galdenex's DES.CallSCatDES32Utility: real DES (ECB, no padding) over hex-encoded data, the result
' hex-encoded at the input's length. The 8-byte key is the setting "SCatDES32.Key" (16 hex digits)
' in the appSettings of the calling program's .config file; no key is written in the code.
Imports System.Configuration
Imports System.Security.Cryptography

Public Class Des32

    Public Const KeySetting As String = "SCatDES32.Key"

    ''' <summary>
    ''' mode "0" encrypts, any other mode decrypts. The hex length must be a multiple of 16 (8-byte
    ''' blocks).
    ''' </summary>
    Public Shared Function DesProcess(ByVal hexData As String, ByVal mode As String) As String
        Dim key As String = ConfigurationManager.AppSettings(KeySetting)
        If String.IsNullOrEmpty(key) Then
            Throw New ConfigurationErrorsException("appSettings """ & KeySetting & """ (DES key, 16 hex digits) is not set.")
        End If

        Using cipher As DES = DES.Create()
            cipher.Mode = CipherMode.ECB
            cipher.Padding = PaddingMode.None
            cipher.Key = FromHex(key)
            Using transform As ICryptoTransform = If(mode = "0", cipher.CreateEncryptor(), cipher.CreateDecryptor())
                Dim data As Byte() = FromHex(hexData)
                Return BitConverter.ToString(transform.TransformFinalBlock(data, 0, data.Length)).Replace("-", "")
            End Using
        End Using
    End Function

    Private Shared Function FromHex(ByVal hex As String) As Byte()
        Dim bytes(hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
        Next
        Return bytes
    End Function

End Class
