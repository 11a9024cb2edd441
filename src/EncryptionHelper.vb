Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Friend NotInheritable Class EncryptionHelper

    ''' <summary>
    ''' Derives a 128-bit symmetric encryption key using an MD5 message digest.
    ''' </summary>
    ''' <param name="password">The client-side <see cref="Zalnevel.User.Password">password</see>.</param>
    ''' <returns>A 128-bit <see cref="Byte">byte</see> array.</returns>
    Private Shared Function DeriveKey(ByVal password As Integer) As Byte()

        ' Validate input.
        If password <= 0 Then

            Throw New ArgumentOutOfRangeException("password")

        Else
            ' This pre-defined salt aids in the security and strength of the derived key.
            Dim salt As Byte() = Encoding.ASCII.GetBytes("KEY_DERIVATION_SALT")

            ' Digest (convert to bytes) the password and salt together.
            Dim digest As Byte() = BitConverter.GetBytes(password)
            Dim saltedDigest As Byte() = New Byte(digest.Length + salt.Length) {}
            Array.Copy(digest, saltedDigest, digest.Length)
            Array.Copy(salt, 0, saltedDigest, digest.Length, salt.Length)

            ' Once consumed clear the salt from memory.
            EncryptionHelper.ClearBytes(salt)

            ' Return the 128-bit hashed digest (encryption key).
            Return New MD5CryptoServiceProvider().ComputeHash(saltedDigest)
        End If

    End Function

    ''' <summary>
    ''' Encrypts the specified plain-text data.
    ''' </summary>
    ''' <param name="plainTextData">The plain-text data.</param>
    ''' <param name="key">The symmetric key used to encrypt the data.</param>
    ''' <returns>The encrypted data.</returns>
    Friend Shared Function Encrypt(ByVal plainTextData As Byte(), _
                       ByVal key As Integer) As Byte()

        ' Validate parameters.
        If plainTextData Is Nothing OrElse plainTextData.Length = 0 Then

            Throw New ArgumentNullException("plainTextData")

        ElseIf key <= 0 Then

            Throw New ArgumentOutOfRangeException("key")

        Else
            ' Declare local references.
            Dim encryptedBytes As Byte() = Nothing
            Dim derivedKey As Byte() = Nothing

            ' Use Rijndael, as advertised.
            Dim rijndael As New RijndaelManaged()
            Try

                ' Setup a streams for encryption and initialize variables.
                Using encryptStream As MemoryStream = New MemoryStream()

                    ' Derive the key.
                    derivedKey = EncryptionHelper.DeriveKey(key)

                    ' Create a encryptor and setup the initialization vector.
                    Using encryptor As ICryptoTransform = rijndael.CreateEncryptor( _
                        derivedKey, _
                        New Byte() {0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0})

                        Using cryptoStream As CryptoStream = New CryptoStream(encryptStream, _
                                                                                       encryptor, _
                                                                                       CryptoStreamMode.Write)
                            Using writer As StreamWriter = New StreamWriter(cryptoStream)
                                writer.Write(Convert.ToBase64String(plainTextData))
                                writer.Close()
                            End Using
                            cryptoStream.Close()
                        End Using
                    End Using

                    encryptStream.Close()
                    encryptedBytes = encryptStream.ToArray()

                End Using

            Catch ex As Exception
                Throw New CryptographicException("An unexpected error occurred encrypting data.", ex)
            Finally
                ' Clean-up.
                If derivedKey IsNot Nothing Then
                    EncryptionHelper.ClearBytes(derivedKey)
                End If
                If rijndael IsNot Nothing Then
                    rijndael.Clear()
                End If
            End Try

            ' Return the encrypted data.
            Return encryptedBytes
        End If
    End Function

    ''' <summary>
    ''' Decrypts the specified encrypted data.
    ''' </summary>
    ''' <param name="encryptedData">The encrypted data.</param>
    ''' <param name="key">The client-side <see cref="Zalnevel.User.Password">password</see>.</param>
    ''' <returns>The de-crypted data.</returns>
    Friend Shared Function Decrypt(ByVal encryptedData As Byte(), _
                       ByVal key As Integer) As String
        ' Validate parameters.
        If encryptedData Is Nothing OrElse encryptedData.Length = 0 Then

            Throw New ArgumentNullException("encryptedData")

        ElseIf key <= 0 Then

            Throw New ArgumentOutOfRangeException("key")

        Else
            ' Declare local reference.
            Dim decryptedBytes As Byte() = Nothing
            Dim derivedKey As Byte() = Nothing

            ' Use Rijndael, as advertised.
            Dim rijndael As New RijndaelManaged()
            Try

                ' Setup a streams for decryption and initialize variables.
                Using decryptStream As MemoryStream = New MemoryStream(encryptedData)

                    ' Derive the key.
                    derivedKey = EncryptionHelper.DeriveKey(key)

                    ' Create a decryptor and setup the initialization vector.
                    Using decryptor As ICryptoTransform = rijndael.CreateDecryptor( _
                        derivedKey, _
                        New Byte() {0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0, _
                                    0})

                        Using cryptoStream As CryptoStream = New CryptoStream(decryptStream, _
                                                                                       decryptor, _
                                                                                       CryptoStreamMode.Read)
                            Using reader As StreamReader = New StreamReader(cryptoStream)
                                decryptedBytes = Convert.FromBase64String(reader.ReadToEnd())
                                reader.Close()
                            End Using
                            cryptoStream.Close()
                        End Using
                    End Using

                    decryptStream.Close()
                End Using

            Catch ex As Exception
                Throw New CryptographicException("An unexpected error occurred decrypting data.", ex)
            Finally
                ' Clean-up.
                If derivedKey IsNot Nothing Then
                    EncryptionHelper.ClearBytes(derivedKey)
                End If
                If rijndael IsNot Nothing Then
                    rijndael.Clear()
                End If
            End Try

            ' Return the raw (decrypted) bytes as a string.
            Return Encoding.ASCII.GetString(decryptedBytes)
        End If
    End Function

    ''' <summary>
    ''' Clears the sensitive data from the specified buffer.
    ''' </summary>
    ''' <param name="buffer">The data buffer to erase.</param>
    Friend Shared Sub ClearBytes(ByVal buffer As Byte())

        If buffer Is Nothing Then
            Return
        End If

        For i As Integer = 0 To buffer.Length - 1
            buffer(i) = 0
        Next
    End Sub

End Class
