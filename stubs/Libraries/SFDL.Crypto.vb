' Stand-in for the maker's SFDL.Crypto library (AES decryption of container fields).
'
' Scheme: key = SHA-256 of the UTF-8 bytes of the password (AES-256), CBC mode, PKCS7 padding.
' A field is Base64 of (16-byte random IV followed by the ciphertext); the plaintext is UTF-8.
' A Nothing or empty field is returned unchanged. A wrong password throws (padding or UTF-8 error).
' Encrypt a field with openssl (bash):
'   K=$(printf %s "$PASS" | sha256sum | cut -c1-64); IV=$(openssl rand -hex 16); { echo $IV | xxd -r -p; printf %s "$TEXT" | openssl enc -aes-256-cbc -K $K -iv $IV; } | base64 -w0

Imports System.Security.Cryptography
Imports System.Text

Namespace SFDL.Crypto

    Public Class AES

        Public Function DecryptString(ByVal text As String, ByVal password As String) As String
            If String.IsNullOrEmpty(text) Then Return text

            Dim data As Byte() = Convert.FromBase64String(text)
            If data.Length < 32 OrElse data.Length Mod 16 <> 0 Then
                Throw New CryptographicException("Field is not an IV followed by AES ciphertext.")
            End If

            Using sha As SHA256 = SHA256.Create(), aesAlg As System.Security.Cryptography.Aes = System.Security.Cryptography.Aes.Create()
                aesAlg.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(If(password, "")))
                aesAlg.Mode = CipherMode.CBC
                aesAlg.Padding = PaddingMode.PKCS7
                Dim iv(15) As Byte
                Array.Copy(data, iv, 16)
                aesAlg.IV = iv
                Using dec As ICryptoTransform = aesAlg.CreateDecryptor()
                    Dim plain As Byte() = dec.TransformFinalBlock(data, 16, data.Length - 16)
                    Return New UTF8Encoding(False, True).GetString(plain)
                End Using
            End Using
        End Function

    End Class

End Namespace
