' Stand-in for the maker's string encryption used by the masterfile cache's disk store:
' AES with a key derived from the key text, Base64 text out; Nothing when a text can't be read.
Imports System.Security.Cryptography
Imports System.Text

Namespace TELTANORSystem.TELTANORNetBase
    Public Class CryptoZ
        Private Shared Function CreateAes(key As String) As Aes
            Dim aes As Aes = Aes.Create()
            Using derive As New Rfc2898DeriveBytes(key, Encoding.UTF8.GetBytes("CryptoZ-salt"), 1000)
                aes.Key = derive.GetBytes(32)
                aes.IV = derive.GetBytes(16)
            End Using
            Return aes
        End Function

        Public Shared Function Encrypt(text As String, key As String) As String
            Using aes As Aes = CreateAes(key), enc As ICryptoTransform = aes.CreateEncryptor()
                Dim bytes() As Byte = Encoding.UTF8.GetBytes(text)
                Return Convert.ToBase64String(enc.TransformFinalBlock(bytes, 0, bytes.Length))
            End Using
        End Function

        Public Shared Function Decrypt(text As String, key As String) As String
            Try
                Using aes As Aes = CreateAes(key), dec As ICryptoTransform = aes.CreateDecryptor()
                    Dim bytes() As Byte = Convert.FromBase64String(text)
                    Return Encoding.UTF8.GetString(dec.TransformFinalBlock(bytes, 0, bytes.Length))
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
