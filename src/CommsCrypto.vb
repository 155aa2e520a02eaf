Option Compare Text

Imports System.Security.Cryptography

''' <summary>
''' Reversible encryption of the add-in's own texts kept in slide tags (the library item name in
''' QUAVEVAN_GALLERY_NAME), with the same product-name key as CommonBL.Encrypt.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class CommsCrypto

    ''' <param name="urlSafe">Use the URL-safe Base64 alphabet without padding.</param>
    ''' <param name="keyVersion">0 for the product-name key; other values are appended to it.</param>
    Public Function Encrypt(plainText As String, Optional urlSafe As Boolean = False, Optional keyVersion As Integer = 0) As String
        If String.IsNullOrEmpty(plainText) Then Return ""
        Using des As New MySecurity.Simple3Des(CryptoKey(keyVersion))
            Dim cipherText As String = des.EncryptData(plainText)
            If urlSafe Then cipherText = cipherText.TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
            Return cipherText
        End Using
    End Function

    ''' <summary>
    ''' Reverses Encrypt. Text that was not encrypted (e.g. a name renamed in place) is returned as it
    ''' is, unless throwOnError.
    ''' </summary>
    Public Function Decrypt(cipherText As String, Optional urlSafe As Boolean = False, Optional keyVersion As Integer = 0, Optional throwOnError As Boolean = False) As String
        If String.IsNullOrEmpty(cipherText) Then Return ""
        Try
            Dim text As String = cipherText
            If urlSafe Then
                text = text.Replace("-"c, "+"c).Replace("_"c, "/"c)
                text = text.PadRight(text.Length + (4 - text.Length Mod 4) Mod 4, "="c)
            End If
            Using des As New MySecurity.Simple3Des(CryptoKey(keyVersion))
                Return des.DecryptData(text)
            End Using
        Catch ex As CryptographicException When Not throwOnError
            Return cipherText
        End Try
    End Function

    Private Shared Function CryptoKey(keyVersion As Integer) As String
        Return CStr(CommonBL.MyProductName) & If(keyVersion = 0, "", CStr(keyVersion))
    End Function

End Class
