Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Symmetric encryption of short texts (web service user and password): AES with a key derived from
''' the program's constant pass phrase; the random IV goes in front of the cipher text, all as Base64.
''' Used by 006 WebServiceCredentialsForm and 001 CLS_ProductsProcess.
''' </summary>
Public Class CLS_Encryption

    Private Const PassPhrase As String = "Zalrevik.CLS_Encryption"
    Private Shared ReadOnly Salt As Byte() = Encoding.UTF8.GetBytes("LORVAVEX.MINETRA")

    ''' <summary>
    ''' The key is derived with PBKDF2 (Rfc2898DeriveBytes) from the fixed pass phrase and salt over
    ''' 1000 iterations. The same inputs give the same key every time, which is what lets Decrypt
    ''' read what Encrypt wrote.
    ''' </summary>
    Private Shared Function CreateAes() As Aes
        Dim AesAlg As Aes = Aes.Create()
        Using KeyBytes As New Rfc2898DeriveBytes(PassPhrase, Salt, 1000)
            ' 32 bytes select AES-256.
            AesAlg.Key = KeyBytes.GetBytes(32)
        End Using
        Return AesAlg
    End Function

    Public Shared Function Encrypt(ByVal Text As String) As String
        ' An empty or Nothing text gives an empty string, which Decrypt also returns for an empty
        ' input.
        If String.IsNullOrEmpty(Text) Then Return String.Empty
        Using AesAlg As Aes = CreateAes()
            ' A new random IV is made on each call, so the same text encrypts differently each
            ' time.
            AesAlg.GenerateIV()
            Using Output As New MemoryStream()
                Output.Write(AesAlg.IV, 0, AesAlg.IV.Length)
                Using Crypto As New CryptoStream(Output, AesAlg.CreateEncryptor(), CryptoStreamMode.Write)
                    Dim Data As Byte() = Encoding.UTF8.GetBytes(Text)
                    Crypto.Write(Data, 0, Data.Length)
                    ' Writes the final padded block. Without it, Output would lack the last block
                    ' and Decrypt would fail.
                    Crypto.FlushFinalBlock()
                    Return Convert.ToBase64String(Output.ToArray())
                End Using
            End Using
        End Using
    End Function

    Public Shared Function Decrypt(ByVal Text As String) As String
        If String.IsNullOrEmpty(Text) Then Return String.Empty
        Dim Data As Byte() = Convert.FromBase64String(Text)
        Using AesAlg As Aes = CreateAes()
            ' BlockSize is 128 bits, so the first 16 bytes are read back as the IV. An input
            ' shorter than that makes Array.Copy throw.
            Dim IV(AesAlg.BlockSize \ 8 - 1) As Byte
            Array.Copy(Data, IV, IV.Length)
            AesAlg.IV = IV
            ' The cipher text is the rest of the bytes after the IV.
            Using Input As New MemoryStream(Data, IV.Length, Data.Length - IV.Length)
                Using Crypto As New CryptoStream(Input, AesAlg.CreateDecryptor(), CryptoStreamMode.Read)
                    Using Reader As New StreamReader(Crypto, Encoding.UTF8)
                        Return Reader.ReadToEnd()
                    End Using
                End Using
            End Using
        End Using
    End Function

End Class
