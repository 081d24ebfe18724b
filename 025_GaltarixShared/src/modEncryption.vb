Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible encryption of short texts such as the stored service password: AES with a key
''' derived from the caller's key text, and a keyed hash so that a wrong key is refused.
''' </summary>
Public Module modEncryption

    Private ReadOnly m_Salt As Byte() = Encoding.UTF8.GetBytes("Galtarix.Shared.modEncryption")
    Private Const HASH_SIZE As Integer = 32

    ''' <summary>
    ''' Replaces Text by its encrypted form (Base64). The text is padded with random bytes to at
    ''' least MinLength bytes, so that the result does not show the length of a short text.
    ''' On failure Text stays as it was, ErrorText gets the reason and the result is False.
    ''' </summary>
    Public Function Encrypt(ByRef Text As String, ByVal Key As String, ByVal MinLength As Integer, ByRef ErrorText As String) As Boolean
        Try
            Dim Data As Byte() = Encoding.UTF8.GetBytes(Text)
            Dim Plain(3 + Math.Max(Data.Length, MinLength)) As Byte
            Using Rng As New RNGCryptoServiceProvider()
                Rng.GetBytes(Plain)
            End Using
            BitConverter.GetBytes(Data.Length).CopyTo(Plain, 0)
            Data.CopyTo(Plain, 4)

            Dim AesKey As Byte() = Nothing, HashKey As Byte() = Nothing
            DeriveKeys(Key, AesKey, HashKey)
            Using Cipher As Aes = Aes.Create(), Hash As New HMACSHA256(HashKey)
                Cipher.Key = AesKey
                Cipher.GenerateIV()
                Dim Body As Byte() = Cipher.IV.Concat(Cipher.CreateEncryptor().TransformFinalBlock(Plain, 0, Plain.Length)).ToArray()
                Text = Convert.ToBase64String(Hash.ComputeHash(Body).Concat(Body).ToArray())
            End Using
            Return True
        Catch ex As Exception
            ErrorText = Reason(ErrorText, ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces a text made by Encrypt with the same key by the original text. With another key
    ''' or a damaged text, Text stays as it was, ErrorText gets the reason and the result is False.
    ''' </summary>
    Public Function Decrypt(ByRef Text As String, ByVal Key As String, ByRef ErrorText As String) As Boolean
        Try
            Dim Data As Byte() = Convert.FromBase64String(Text)
            Dim AesKey As Byte() = Nothing, HashKey As Byte() = Nothing
            DeriveKeys(Key, AesKey, HashKey)
            Using Cipher As Aes = Aes.Create(), Hash As New HMACSHA256(HashKey)
                Dim Body As Byte() = Data.Skip(HASH_SIZE).ToArray()
                If Data.Length < HASH_SIZE OrElse Not Hash.ComputeHash(Body).SequenceEqual(Data.Take(HASH_SIZE)) Then
                    ErrorText = Reason(ErrorText, "wrong key or damaged text")
                    Return False
                End If
                Cipher.Key = AesKey
                Cipher.IV = Body.Take(Cipher.BlockSize \ 8).ToArray()
                Dim Encrypted As Byte() = Body.Skip(Cipher.IV.Length).ToArray()
                Dim Plain As Byte() = Cipher.CreateDecryptor().TransformFinalBlock(Encrypted, 0, Encrypted.Length)
                Text = Encoding.UTF8.GetString(Plain, 4, BitConverter.ToInt32(Plain, 0))
            End Using
            Return True
        Catch ex As Exception
            ErrorText = Reason(ErrorText, ex.Message)
            Return False
        End Try
    End Function

    Private Sub DeriveKeys(ByVal Key As String, ByRef AesKey As Byte(), ByRef HashKey As Byte())
        Using Derive As New Rfc2898DeriveBytes(Key, m_Salt, 1000)
            AesKey = Derive.GetBytes(32)
            HashKey = Derive.GetBytes(32)
        End Using
    End Sub

    Private Function Reason(ByVal Caption As String, ByVal Detail As String) As String
        If String.IsNullOrEmpty(Caption) Then Return Detail
        Return Caption & ": " & Detail
    End Function

End Module
