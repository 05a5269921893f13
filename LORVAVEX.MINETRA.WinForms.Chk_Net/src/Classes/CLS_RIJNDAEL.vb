' Encrypts a string with Rijndael in CBC mode and returns the ciphertext as Base64. The key is
' derived from the passphrase and salt by PasswordDeriveBytes, using the named hash and iteration
' count. The salt and IV are read as ASCII and the plaintext as UTF-8.
Imports System
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO

Namespace Classes
Public Class CLS_RIJNDAEL

#Region "Declare"
    Public Shared Function Encrypt(ByVal PlainText As String, ByVal PassPhrase As String,
    ByVal SaltValue As String, ByVal HashAlgorithm As String, ByVal PasswordIterations As Integer,
    ByVal InitVector As String, ByVal KeySize As Integer) As String
        Dim InitVectorBytes As Byte()
        Dim SaltValueBytes As Byte()
        Dim PlainTextBytes As Byte()
        InitVectorBytes = Encoding.ASCII.GetBytes(InitVector)
        SaltValueBytes = Encoding.ASCII.GetBytes(SaltValue)
        PlainTextBytes = Encoding.UTF8.GetBytes(PlainText)
        Dim Password As New PasswordDeriveBytes(PassPhrase,
        SaltValueBytes, HashAlgorithm, PasswordIterations)
        Dim KeyBytes As Byte()

        ' KeySize is in bits and is divided by 8 to get bytes, so 256 asks for 32 key bytes. CInt
        ' rounds a size that is not a multiple of 8.
        KeyBytes = Password.GetBytes(CInt(KeySize / 8))
        Dim SymmetricKey As New RijndaelManaged()

        SymmetricKey.Mode = CipherMode.CBC
        Dim Encryptor As ICryptoTransform
        ' The IV bytes must match the block size (16 bytes by default), or this call throws.
        Encryptor = SymmetricKey.CreateEncryptor(KeyBytes, InitVectorBytes)

        Dim MemoryStream As New MemoryStream()
        Dim CryptoStream As New CryptoStream(MemoryStream,
 Encryptor, CryptoStreamMode.Write)

        CryptoStream.Write(PlainTextBytes, 0, PlainTextBytes.Length)
        ' FlushFinalBlock writes the padded last block, so it must run before ToArray or the
        ' output is cut short.
        CryptoStream.FlushFinalBlock()
        Dim CipherTextBytes As Byte()
        CipherTextBytes = MemoryStream.ToArray()
        MemoryStream.Close()
        CryptoStream.Close()
        Dim CipherText As String
        CipherText = Convert.ToBase64String(CipherTextBytes)
        Return CipherText
    End Function

#End Region

End Class
End Namespace
