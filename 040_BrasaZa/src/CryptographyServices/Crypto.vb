' Encrypts and decrypts strings, memory streams and files with Rijndael, using a key and IV both
' derived from a pass phrase, and makes SHA-1 hex hashes for password checks. PassPhrase must be
' set, through the property or the constructor, before any encrypt or decrypt call; every one of
' those methods checks the flag and throws if it is not set. String methods turn text into UTF-16
' bytes, run them through EncryptStream or DecryptStream, and can Base64-encode the result. File
' methods read the whole file into memory, and when source and destination are the same path they
' write to a temp file that ReplaceFile copies back. Most failures come back as False or an empty
' string rather than an exception, except from DecryptStream, which rethrows.
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.IO

Namespace CryptographyServices
Public Class Crypto
    Private m_sPassPhrase As String     ' stores the pass phrase
    ''' <summary>
    ''' SHA-256 of the trimmed pass phrase, 32 bytes, so the cipher runs with a 256-bit key.
    ''' </summary>
    Private mbytKey() As Byte           ' stores the key
    ''' <summary>
    ''' 16 ASCII bytes taken from the Base64 text of the key, matching Rijndael's default 128-bit
    ''' block size.
    ''' </summary>
    Private mbytIV() As Byte            ' stores initialization vector (IV)
    ''' <summary>
    ''' Only the PassPhrase setter sets this flag, and every encrypt and decrypt method checks it
    ''' before doing any work.
    ''' </summary>
    Private mbKeyIsSet As Boolean = False   ' stores if the PassPhrase value has been set
    Private ReadOnly mksKeyNotSetException As String = "Crypto passphrase is not set."
    ''' <summary>
    ''' Format string; {0} is filled with the minimum length.
    ''' </summary>
    Private ReadOnly mksPassphraseTooSmall As String = "PassPhrase length must be at least {0} characters."

    ''' <summary>
    ''' Leaves no key, so PassPhrase must be assigned before encrypting or decrypting, or those
    ''' calls throw.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal CryptoPassPhrase As System.String)
        PassPhrase = CryptoPassPhrase
    End Sub

    Public Property PassPhrase() As System.String
        Get
            PassPhrase = m_sPassPhrase
        End Get
        Set(ByVal Value As System.String)
            ' The trimmed value is what gets hashed, so " abc " and "abc" give the same key; a
            ' Nothing value throws here before any state changes.
            m_sPassPhrase = Value.Trim
            If Value.Length > -1 Or True Then
                Dim HashTool As New SHA256Managed
                mbytKey = HashTool.ComputeHash(BytesFromString(m_sPassPhrase))
                ' Worked numbers: the 32-byte hash gives 44 Base64 characters, Remove(0, 28) keeps
                ' the last 16, and ASCII turns them into the 16-byte IV.
                Dim sBase64 As String = Convert.ToBase64String(mbytKey)
                ' get a 16-byte IV from base 64 representation of the PassPhrase hash
                mbytIV = ASCIIEncoding.ASCII.GetBytes(sBase64.Remove(0, sBase64.Length - 16))
                ' The same phrase always yields the same key and IV, so data encrypted by one
                ' instance decrypts in any other instance given that phrase.
                mbKeyIsSet = True
                HashTool = Nothing
            Else
                mbKeyIsSet = False
                Throw New Exception(String.Format(mksPassphraseTooSmall, (0).ToString()))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Decrypts in place: passing the same path makes _DecryptFile go through a temp file and
    ''' ReplaceFile.
    ''' </summary>
    Public Function DecryptFile(ByVal TargetFile As System.String) As System.Boolean
        If mbKeyIsSet Then
            Return _DecryptFile(TargetFile, TargetFile)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    ''' <summary>
    ''' Returns False instead of throwing when reading, decrypting or writing fails.
    ''' </summary>
    Public Function DecryptFile(ByVal EncryptedFile As System.String, ByVal PlainFile As System.String) As System.Boolean
        If mbKeyIsSet Then
            Return _DecryptFile(EncryptedFile, PlainFile)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    ''' <summary>
    ''' Reads the plaintext in one Read into a buffer the size of the ciphertext; plaintext is never
    ''' longer once padding is removed. Closing DStream also closes the stream passed in, and the
    ''' returned stream is left positioned at its end.
    ''' </summary>
    Public Function DecryptStream(ByVal EncryptedStream As System.IO.MemoryStream) As System.IO.MemoryStream
        If mbKeyIsSet Then
            Try
                Dim EncryptedBytes() As Byte
                Dim DStream As CryptoStream
                Dim ICT As ICryptoTransform
                Dim RM As New System.Security.Cryptography.RijndaelManaged()
                RM.Key = mbytKey
                RM.IV = mbytIV
                ICT = RM.CreateDecryptor()
                DStream = New CryptoStream(EncryptedStream, ICT, CryptoStreamMode.Read)
                ReDim EncryptedBytes(CInt(EncryptedStream.Length - 1))
                Dim iBytes As Int32 = DStream.Read(EncryptedBytes, 0, CInt(EncryptedStream.Length))
                DStream.Close()
                Dim PS As New MemoryStream()
                PS.Write(EncryptedBytes, 0, iBytes)
                Return PS
            Catch ex As Exception
                ' Errors reach the caller here, unlike EncryptStream, which swallows them.
                Throw
            End Try
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    ''' <summary>
    ''' Expects the Base64 text that EncryptString(PlainText) produces.
    ''' </summary>
    Public Function DecryptString(ByVal EncryptedString As System.String) As System.String
        If mbKeyIsSet Then
            Return _DecryptString(EncryptedString, True)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    ''' <summary>
    ''' With Base64 False, the input must be the raw UTF-16 text produced by EncryptString with
    ''' Base64 False.
    ''' </summary>
    Public Function DecryptString(ByVal EncryptedString As System.String, ByVal Base64 As System.Boolean) As System.String
        If mbKeyIsSet Then
            Return _DecryptString(EncryptedString, Base64)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    ''' <summary>
    ''' Encrypts in place, through a temp file.
    ''' </summary>
    Public Function EncryptFile(ByVal TargetFile As System.String) As System.Boolean
        If mbKeyIsSet Then
            Return _EncryptFile(TargetFile, TargetFile)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    Public Function EncryptFile(ByVal PlainFile As System.String, ByVal EncryptedFile As System.String) As System.Boolean
        If mbKeyIsSet Then
            Return _EncryptFile(PlainFile, EncryptedFile)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    ''' <summary>
    ''' ToArray takes the whole content regardless of Position. With default PKCS7 padding, output
    ''' is rounded up to the next whole 16-byte block: 6 bytes give 16, and 16 bytes give 32.
    ''' </summary>
    Public Function EncryptStream(ByVal PlainStream As System.IO.MemoryStream) As System.IO.MemoryStream
        If mbKeyIsSet Then
            Try
                Dim CS As CryptoStream
                Dim ICT As ICryptoTransform
                Dim EncryptedStream As New System.IO.MemoryStream()
                Dim RM As New System.Security.Cryptography.RijndaelManaged()
                RM.Key = mbytKey
                RM.IV = mbytIV
                ICT = RM.CreateEncryptor()
                CS = New CryptoStream(EncryptedStream, ICT, CryptoStreamMode.Write)
                Dim PlainBytes() As Byte = PlainStream.ToArray()
                CS.Write(PlainBytes, 0, CInt(PlainStream.Length))
                ' The final padded block is written only by FlushFinalBlock. Closing CS also
                ' closes EncryptedStream, but ToArray still works on a closed MemoryStream.
                CS.FlushFinalBlock()
                CS.Close()
                Return EncryptedStream
            Catch ex As Exception
                ' Failures yield an empty stream, so _EncryptString then returns an empty string.
                Return New System.IO.MemoryStream()
            End Try
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    Public Function EncryptString(ByVal PlainText As System.String) As System.String
        If mbKeyIsSet Then
            Return _EncryptString(PlainText, True)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    Public Function EncryptString(ByVal PlainText As System.String, ByVal Base64 As System.Boolean) As System.String
        If mbKeyIsSet Then
            Return _EncryptString(PlainText, Base64)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If
    End Function

    ''' <summary>
    ''' Hashes the UTF-16 bytes with SHA-1 into 40 uppercase hex characters and needs no pass
    ''' phrase; a Nothing input fails in GetBytes and returns an empty string.
    ''' </summary>
    Public Function GetHashString(ByVal InputValue As System.String) As System.String
        Try
            Dim StrBytes() As Byte = BytesFromString(InputValue)
            Dim hash As New SHA1Managed
            Dim hashvalue() As Byte = hash.ComputeHash(StrBytes)
            Return BytesToHexString(hashvalue)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Compares strings exactly, so a stored hash in lowercase hex never matches.
    ''' </summary>
    Public Function ValidPassword(ByVal Passphrase As System.String, ByVal HashValue As System.String) As System.Boolean
        Return (Me.GetHashString(Passphrase) = HashValue)
    End Function

    Private Function _DecryptFile(ByVal EncryptedFile As System.String, ByVal PlainFile As System.String) As System.Boolean
        Try
            ' The in-place test ignores case and surrounding spaces, so "C:\A.dat" and "c:\a.dat "
            ' count as the same file.
            Dim bInPlace As Boolean = (EncryptedFile.ToLower().Trim() = PlainFile.ToLower().Trim())
            Dim aBytes() As Byte
            Dim CStream As CryptoStream
            Dim ICT As ICryptoTransform
            ' Opened outside the inner Try, so a missing or locked file goes straight to the outer
            ' Catch and returns False.
            Dim SOF As FileStream = File.OpenRead(EncryptedFile)
            Dim SIF As FileStream
            Dim Count As Int32 = 0
            Try
                Dim RM As New System.Security.Cryptography.RijndaelManaged()
                RM.Key = mbytKey
                RM.IV = mbytIV
                ICT = RM.CreateDecryptor
                CStream = New CryptoStream(SOF, ICT, CryptoStreamMode.Read)
                ' Sized to the ciphertext; only Count bytes, the actual plaintext, are written out
                ' below.
                ReDim aBytes(CInt(SOF.Length - 1))
                Count = CStream.Read(aBytes, 0, CInt(SOF.Length))
                CStream.Close()
            Finally
                SOF.Close()
            End Try
            Dim OutFile As String
            ' For in-place decryption the plaintext goes to a temp file first, which ReplaceFile
            ' then copies over the encrypted file and deletes.
            If bInPlace Then
                OutFile = System.IO.Path.GetTempFileName()
            Else
                OutFile = PlainFile
            End If
            SIF = File.Create(OutFile)
            SIF.Write(aBytes, 0, Count)
            SIF.Close()
            If bInPlace Then
                Return ReplaceFile(OutFile, EncryptedFile)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function _DecryptString(ByVal EncryptedString As System.String, ByVal Base64 As System.Boolean) As System.String
        Try
            Dim sTemp As String = ""
            Dim EncryptedBytes() As Byte
            ' Without Base64, each pair of bytes is the UTF-16 code unit of one character of the
            ' input.
            If Base64 Then
                EncryptedBytes = Convert.FromBase64String(EncryptedString)
            Else
                EncryptedBytes = BytesFromString(EncryptedString)
            End If
            ' create a stream from the encrypted byte array
            Dim CryptoStream As New MemoryStream(EncryptedBytes)
            ' create a stream for the decrypted byte array
            Dim PlainStream As MemoryStream = DecryptStream(CryptoStream)
            ' get decrypted string from stream buffer
            sTemp = BytesToString(PlainStream.GetBuffer())
            ' cleanup trailing characters
            sTemp = sTemp.TrimEnd(ControlChars.NullChar)
            ' GetBuffer returns the stream's whole internal array, which can be longer than the
            ' bytes written, so trailing zero bytes appear as null characters and are trimmed off;
            ' a plaintext that itself ended in nulls loses them.
            Return sTemp
        Catch ex As Exception
            ' Bad Base64 or a decryption failure such as invalid padding ends here, and cannot be
            ' told apart from an empty plaintext.
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' The output file is created before the cipher is set up, and the Finally closes both files
    ''' even when encryption fails.
    ''' </summary>
    Private Function _EncryptFile(ByVal PlainFile As System.String, ByVal EncryptedFile As System.String) As System.Boolean
        Try
            Dim bInPlace As Boolean = (EncryptedFile.ToLower().Trim() = PlainFile.ToLower().Trim())
            Dim aBytes() As Byte
            Dim CStream As CryptoStream
            Dim ICT As ICryptoTransform
            Dim SIF As FileStream = File.OpenRead(PlainFile)
            Dim SOF As FileStream = Nothing
            Dim OutFile As String
            Try
                If bInPlace Then
                    OutFile = System.IO.Path.GetTempFileName()
                Else
                    OutFile = EncryptedFile
                End If
                SOF = File.Create(OutFile)
                Dim RM As New System.Security.Cryptography.RijndaelManaged()
                RM.Key = mbytKey
                RM.IV = mbytIV
                ICT = RM.CreateEncryptor
                CStream = New CryptoStream(SOF, ICT, CryptoStreamMode.Write)
                ' The whole file is held in memory; a length beyond Int32 overflows in CInt and
                ' the method returns False.
                ReDim aBytes(CInt(SIF.Length - 1))
                SIF.Read(aBytes, 0, CInt(SIF.Length))
                CStream.Write(aBytes, 0, CInt(SIF.Length))
                CStream.FlushFinalBlock()
                CStream.Close()
            Finally
                SIF.Close()
                If SOF IsNot Nothing Then SOF.Close()
            End Try
            ' For in-place encryption, the ciphertext sits in a temp file until ReplaceFile copies
            ' it over the source.
            If bInPlace Then
                Return ReplaceFile(OutFile, PlainFile)
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Example: "abc" gives 6 UTF-16 bytes, then a 16-byte ciphertext, then 24 Base64 characters.
    ''' </summary>
    Private Function _EncryptString(ByVal PlainText As System.String, ByVal Base64 As System.Boolean) As System.String
        Try
            Dim PlainBytes() As Byte = BytesFromString(PlainText)
            ' create a stream from the plain byte array
            Dim PlainStream As New MemoryStream(PlainBytes)
            ' create a stream for the encrypted byte array
            Dim CryptoStream As MemoryStream = EncryptStream(PlainStream)
            ' get encrypted string from stream
            If Base64 Then
                Return Convert.ToBase64String(CryptoStream.ToArray())
            Else
                ' Each pair of cipher bytes becomes one character, so 16 bytes give 8 characters;
                ' DecryptString with Base64 False turns them back into bytes.
                Return BytesToString(CryptoStream.ToArray())
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' UTF-16 little-endian with no byte-order mark, two bytes per character; all string hashing
    ''' and encryption in this class depends on it.
    ''' </summary>
    Private Function BytesFromString(ByVal StringValue As System.String) As System.Byte()
        Return (New UnicodeEncoding).GetBytes(StringValue)
    End Function


    ''' <summary>
    ''' Each byte becomes two uppercase hex digits, for example 0x0A becomes "0A"; capacity 40 fits
    ''' a 20-byte SHA-1 hash.
    ''' </summary>
    Private Function BytesToHexString(ByVal byteArray As System.Byte()) As System.String
        Dim StrBuff As New System.Text.StringBuilder(40)
        Dim b As Byte
        For Each b In byteArray
            StrBuff.AppendFormat(b.ToString("x2").ToUpper())
        Next
        Return StrBuff.ToString()
    End Function

    Private Function BytesToString(ByVal byteArray As System.Byte()) As System.String
        Return (New UnicodeEncoding).GetString(byteArray)
    End Function

    ''' <summary>
    ''' The temp file is deleted whether or not the copy happens; False means the target never
    ''' became writable and was left unchanged.
    ''' </summary>
    Private Function ReplaceFile(ByVal TempFile As System.String, ByVal TargetFile As System.String) As System.Boolean
        Dim bOK As Boolean = False
        If CheckWriteAccess(TargetFile) = True Then
            File.Copy(TempFile, TargetFile, True)
            bOK = True
        End If
        File.Delete(TempFile)
        Return bOK
    End Function

    ''' <summary>
    ''' Tries up to 10 times to open the file for exclusive append, which also creates it if
    ''' missing, and sleeps 200 ms after each failure, so it waits about 2 seconds before returning
    ''' False.
    ''' </summary>
    Private Function CheckWriteAccess(ByVal FileName As System.String) As System.Boolean
        Dim Count As Int32 = 0
        Do While Count < 10
            Try
                Dim fs As New FileStream(FileName, FileMode.Append, FileAccess.Write, FileShare.None)
                fs.Close()
                Return True
            Catch ex As Exception
                System.Threading.Thread.Sleep(200)
            Finally
                Count += 1
            End Try
        Loop
        Return False
    End Function

End Class
End Namespace
