Option Compare Text

Imports System.Security.Cryptography
Imports System.Text

Namespace MySecurity
    ''' <summary>
    ''' TripleDES string encryption with a key and IV derived by hashing the given key text.
    ''' EncryptData returns Base64 text; DecryptData throws CryptographicException on bad data.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public NotInheritable Class Simple3Des
        Implements IDisposable

        Private ReadOnly tripleDes As TripleDES = TripleDES.Create()

        Public Sub New(ByVal key As String)
            Using sha As SHA256 = SHA256.Create()
                ' A null key is hashed like empty text. SHA-256 gives 32 bytes: bytes 0–23 become
                ' the key and 24–31 the IV, so the same key text always yields the same key and
                ' IV.
                Dim hash As Byte() = sha.ComputeHash(Encoding.Unicode.GetBytes(If(key, "")))
                tripleDes.Key = hash.Take(24).ToArray()
                tripleDes.IV = hash.Skip(24).Take(8).ToArray()
            End Using
        End Sub

        Public Function EncryptData(ByVal plaintext As String) As String
            Dim data As Byte() = Encoding.Unicode.GetBytes(plaintext)
            Using encryptor As ICryptoTransform = tripleDes.CreateEncryptor()
                ' TripleDES.Create defaults to CBC with PKCS7 padding. Example: "abc" is 6 UTF-16
                ' bytes, padded to one 8-byte block and returned as 12 Base64 characters.
                Return Convert.ToBase64String(encryptor.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Function

        Public Function DecryptData(ByVal encryptedtext As String) As String
            Dim data As Byte()
            Try
                data = Convert.FromBase64String(encryptedtext)
            Catch ex As FormatException
                ' Bad Base64 is reported as CryptographicException, so callers handle a single
                ' exception type.
                Throw New CryptographicException("The data is not valid encrypted text.", ex)
            End Try
            ' Whole 8-byte blocks only; Mono reports other lengths as ArgumentException.
            If data.Length = 0 OrElse data.Length Mod 8 <> 0 Then Throw New CryptographicException("The encrypted text has an invalid length.")
            Using decryptor As ICryptoTransform = tripleDes.CreateDecryptor()
                Return Encoding.Unicode.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            tripleDes.Dispose()
        End Sub
    End Class
End Namespace
