' Stand-in for PSC.Framework.Security.Cryptography.RijndaelManager (the maker's framework, not to be
' had): AES encryption with a key derived from the password; what Encrypt writes, Decrypt reads.
Imports System.IO
Imports System.Security.Cryptography

Namespace Security.Cryptography

    Public Class RijndaelManager

        Private Shared ReadOnly Salt As Byte() = System.Text.Encoding.ASCII.GetBytes("PSC.Framework.RijndaelManager")

        Public Sub Encrypt(ByVal output As Stream, ByVal data As Byte(), ByVal password As String)
            Using algorithm As Aes = CreateAlgorithm(password)
                Using crypto As New CryptoStream(output, algorithm.CreateEncryptor(), CryptoStreamMode.Write, True)
                    crypto.Write(data, 0, data.Length)
                    crypto.FlushFinalBlock()
                End Using
            End Using
        End Sub

        Public Sub Decrypt(ByVal output As Stream, ByVal data As Byte(), ByVal password As String)
            Using algorithm As Aes = CreateAlgorithm(password)
                Using crypto As New CryptoStream(New MemoryStream(data), algorithm.CreateDecryptor(), CryptoStreamMode.Read)
                    crypto.CopyTo(output)
                End Using
            End Using
        End Sub

        Private Shared Function CreateAlgorithm(ByVal password As String) As Aes
            Dim algorithm As Aes = Aes.Create()
            Using derive As New Rfc2898DeriveBytes(password, Salt, 1000)
                algorithm.Key = derive.GetBytes(32)
                algorithm.IV = derive.GetBytes(16)
            End Using
            Return algorithm
        End Function

    End Class

End Namespace
