Imports System.Security.Cryptography
Imports System.Text

Namespace EncryptDataStr
    ''' <summary>
    ''' TripleDES over a key string: EncryptData gives Base64 text that DecryptData, built from the same
    ''' key, turns back into the original string. Str_EncryptData / Str_DecryptData keep settings with it.
    ''' </summary>
    Public NotInheritable Class Simple3Des
        Private ReadOnly TripleDes As New TripleDESCryptoServiceProvider

        Public Sub New(ByVal key As String)
            TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
            TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
        End Sub

        ' The key's SHA1 hash, cut or padded with zeros to the length asked for.
        Private Function TruncateHash(ByVal key As String, ByVal length As Integer) As Byte()
            Using sha1 As New SHA1CryptoServiceProvider
                Dim hash() As Byte = sha1.ComputeHash(Encoding.Unicode.GetBytes(key))
                ReDim Preserve hash(length - 1)
                Return hash
            End Using
        End Function

        Public Function EncryptData(ByVal plaintext As String) As String
            Dim plaintextBytes() As Byte = Encoding.Unicode.GetBytes(plaintext)
            Using ms As New IO.MemoryStream
                Using encStream As New CryptoStream(ms, TripleDes.CreateEncryptor(), CryptoStreamMode.Write)
                    encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
                    encStream.FlushFinalBlock()
                    Return Convert.ToBase64String(ms.ToArray)
                End Using
            End Using
        End Function

        Public Function DecryptData(ByVal encryptedtext As String) As String
            Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)
            Using ms As New IO.MemoryStream
                Using decStream As New CryptoStream(ms, TripleDes.CreateDecryptor(), CryptoStreamMode.Write)
                    decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
                    decStream.FlushFinalBlock()
                    Return Encoding.Unicode.GetString(ms.ToArray)
                End Using
            End Using
        End Function
    End Class
End Namespace
