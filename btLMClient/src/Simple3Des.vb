Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

' TripleDES with key and IV derived from a passphrase by SHA-256; the cipher text is Base64.
Public NotInheritable Class Simple3Des
    ''' <summary>
    ''' The key and IV are set once in the constructor and then shared by every EncryptData and
    ''' DecryptData call on this instance.
    ''' </summary>
    Private TripleDes As New TripleDESCryptoServiceProvider

    Public Sub New(ByVal key As String)
        ' SHA-256 gives 32 bytes. The first 24 become the key, and the last 8 become the IV, which
        ' matches the TripleDES block size. The same passphrase therefore always yields the same
        ' key and IV.
        Dim Hash() As Byte = New SHA256Managed().ComputeHash(Encoding.Unicode.GetBytes(key))
        TripleDes.Key = Hash.Take(24).ToArray
        TripleDes.IV = Hash.Skip(24).Take(8).ToArray
    End Sub

    Public Function EncryptData(ByVal plaintext As String) As String
        Dim ms As New MemoryStream
        ' Both directions use UTF-16. DecryptData decodes with Encoding.Unicode too.
        Dim plaintextBytes() As Byte = Encoding.Unicode.GetBytes(plaintext)
        Using encStream As New CryptoStream(ms, TripleDes.CreateEncryptor(), CryptoStreamMode.Write)
            encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        End Using
        ' The final padded block is written only when the Using ends, so ms is read after it.
        Return Convert.ToBase64String(ms.ToArray)
    End Function

    ' Bad data, Base64 errors included, throws CryptographicException.
    Public Function DecryptData(ByVal encryptedtext As String) As String
        Dim encryptedBytes() As Byte
        Try
            ' Wrapping FormatException lets callers handle all bad input through a single
            ' exception type.
            encryptedBytes = Convert.FromBase64String(encryptedtext)
        Catch ex As FormatException
            Throw New CryptographicException(ex.Message, ex)
        End Try
        Dim ms As New MemoryStream
        Using decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)
            decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        End Using
        Return Encoding.Unicode.GetString(ms.ToArray)
    End Function
End Class
