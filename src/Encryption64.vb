Imports System.Security.Cryptography
Imports System.IO
Imports System.Text

''' <summary>
''' Encrypts and decrypts strings with DES. Encrypt turns UTF-8 text into Base64 ciphertext, and
''' Decrypt reverses it; both write through a CryptoStream into a MemoryStream using the key and IV
''' fields. Each call overwrites the key field with the UTF-8 bytes of the first eight characters of
''' the supplied key string, so both methods must get the same key string. DES needs those bytes to
''' total exactly eight, or creating the transform fails. Encrypt rethrows errors, while Decrypt
''' turns any failure, including bad Base64 or bad padding, into the marker string ?!?.
''' </summary>
Public Class Encryption64
    Private key() As Byte = {}
    Private IV() As Byte = New Byte() {&H0, &H0, &H0, &H0, &H0, &H0, _
    &H0, &H0}

    Public Function Decrypt(ByVal stringToDecrypt As String, _
    ByVal sEncryptionKey As String) As String
        Dim inputByteArray(stringToDecrypt.Length) As Byte
        Try
            key = System.Text.Encoding.UTF8.GetBytes(Left(sEncryptionKey, 8))
            Dim des As New DESCryptoServiceProvider()
            inputByteArray = Convert.FromBase64String( _
                stringToDecrypt)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateDecryptor(key, _
                IV), CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Dim encoding As System.Text.Encoding = _
                System.Text.Encoding.UTF8
            Return encoding.GetString(ms.ToArray)
        Catch e As Exception
            Return "?!?"
        End Try

    End Function

    Public Function Encrypt(ByVal stringToEncrypt As String, _
    ByVal SEncryptionKey As String) As String
        Try
            key = System.Text.Encoding.UTF8.GetBytes(Left(SEncryptionKey, 8))
            Dim des As DESCryptoServiceProvider = New DESCryptoServiceProvider()
            Dim inputByteArray() As Byte
            inputByteArray = Encoding.UTF8.GetBytes(stringToEncrypt)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, des.CreateEncryptor(key, IV), _
                CryptoStreamMode.Write)
            cs.Write(inputByteArray, 0, inputByteArray.Length)
            cs.FlushFinalBlock()
            Return Convert.ToBase64String(ms.ToArray)
        Catch e As Exception
            Throw
        End Try
    End Function
End Class
