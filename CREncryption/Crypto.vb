Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Namespace CRCryptographyServices

    ''' <summary>
    ''' Encrypts and decrypts strings with a pass phrase: the key is the SHA-256 of the trimmed
    ''' phrase (UTF-16), the IV the last 16 characters of that key in Base64, Rijndael over the
    ''' UTF-16 text, Base64 out. The same scheme as the Crypto class of the BI clients.
    ''' </summary>
    Public Class Crypto
        Private mbytKey() As Byte
        Private mbytIV() As Byte

        Public Sub New(ByVal CryptoPassPhrase As String)
            mbytKey = New SHA256Managed().ComputeHash(Encoding.Unicode.GetBytes(CryptoPassPhrase.Trim))
            Dim sKey As String = Convert.ToBase64String(mbytKey)
            mbytIV = Encoding.ASCII.GetBytes(sKey.Substring(sKey.Length - 16))
        End Sub

        Public Function EncryptString(ByVal PlainText As String) As String
            Try
                Dim bytPlain() As Byte = Encoding.Unicode.GetBytes(PlainText)
                Using alg As New RijndaelManaged(), ms As New MemoryStream
                    Using cs As New CryptoStream(ms, alg.CreateEncryptor(mbytKey, mbytIV), CryptoStreamMode.Write)
                        cs.Write(bytPlain, 0, bytPlain.Length)
                        cs.FlushFinalBlock()
                    End Using
                    Return Convert.ToBase64String(ms.ToArray)
                End Using
            Catch
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' Returns an empty string when the text is not Base64 or the pass phrase is wrong.
        ''' </summary>
        Public Function DecryptString(ByVal EncryptedString As String) As String
            Try
                Dim bytCipher() As Byte = Convert.FromBase64String(EncryptedString)
                Using alg As New RijndaelManaged(), ms As New MemoryStream
                    Using cs As New CryptoStream(ms, alg.CreateDecryptor(mbytKey, mbytIV), CryptoStreamMode.Write)
                        cs.Write(bytCipher, 0, bytCipher.Length)
                        cs.FlushFinalBlock()
                    End Using
                    Return Encoding.Unicode.GetString(ms.ToArray)
                End Using
            Catch
                Return String.Empty
            End Try
        End Function

    End Class

End Namespace
