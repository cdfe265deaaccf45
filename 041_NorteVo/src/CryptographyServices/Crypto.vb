Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Security.Cryptography


Namespace CryptographyServices
Public Class Crypto
    Private Const mciPassPhraseMinLength As Integer = 0
    Private m_sPassPhrase As String
    Private mbytKey() As Byte
    Private mbytIV() As Byte
    Private mbKeyIsSet As Boolean = False
    Private mksKeyNotSetException As String = "Crypto passphrase is not set."
    Private mksPassphraseTooSmall As String = "PassPhrase length must be at least {0} characters."

    Public Sub New()

    End Sub

    Public Sub New(ByVal CryptoPassPhrase As String)

        ' validates and sets the passphrase
        Me.PassPhrase = CryptoPassPhrase

    End Sub

    Public Property PassPhrase() As String

        'called when code calls this.PassPhrase
        Get
            Return m_sPassPhrase
        End Get

        'called when code sets this.PassPhrase = "new passphrase"
        Set(ByVal Value As String)

            ' we'll always trim the passphrase
            m_sPassPhrase = Value.Trim

            ' validate passphrase length
            Dim bProceed As Boolean = (Value.Length > -1 Or True)

            If bProceed Then
                ' passphrase is valid, so create a key based on that passphrase...
                Dim oScrambler As SHA256Managed

                oScrambler = New SHA256Managed()

                mbytKey = oScrambler.ComputeHash(BytesFromString(m_sPassPhrase))

                ' ...and an initialization vector based on that key
                Dim sScrambledPassPhrase As String = Convert.ToBase64String(mbytKey)
                mbytIV = Encoding.ASCII.GetBytes(sScrambledPassPhrase.Remove(0, sScrambledPassPhrase.Length - 16))

                ' key has been set
                mbKeyIsSet = True

                ' release hashing algorithm
                oScrambler = Nothing

            Else
                ' passphrase is invalid; key not set
                mbKeyIsSet = False

                Throw New Exception(String.Format(mksPassphraseTooSmall, mciPassPhraseMinLength.ToString))
            End If

        End Set

    End Property

    Public Function DecryptFile(ByVal TargetFile As String) As Boolean
        ' decrypts a file
        ' overwrites file with decrypted information
        ' returns True if successful; False if not

        If mbKeyIsSet = True Then
            Return _DecryptFile(TargetFile, TargetFile)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function

    Public Function DecryptFile(ByVal EncryptedFile As String, _
                                 ByVal PlainFile As String) As Boolean
        ' decrypts a file to a specified path
        ' returns True if successful; False if not
        If mbKeyIsSet = True Then
            Return _DecryptFile(EncryptedFile, PlainFile)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function

    Public Function DecryptStream(ByVal EncryptedStream As MemoryStream) As MemoryStream
        If mbKeyIsSet = True Then
            Try
                Dim objAlg As New RijndaelManaged()
                objAlg.Key = mbytKey
                objAlg.IV = mbytIV

                Dim ict As ICryptoTransform = objAlg.CreateDecryptor()

                Dim css As New CryptoStream(EncryptedStream, ict, CryptoStreamMode.Read)

                Dim bytBytes(CInt(EncryptedStream.Length - 1)) As Byte
                Dim intNumOfBytesRead As Integer

                intNumOfBytesRead = css.Read(bytBytes, 0, CInt(EncryptedStream.Length))

                css.Close()

                Dim msReturn As New MemoryStream
                msReturn.Write(bytBytes, 0, intNumOfBytesRead)

                Return msReturn

            Catch
                Return New MemoryStream()
            End Try
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function

    Public Function DecryptString(ByVal EncryptedString As String) As String
        ' decrypts an input string based on an input passphrase
        ' returns the decrypted string
        ' assumption: incoming string is base64 string
        If mbKeyIsSet = True Then
            Return _DecryptString(EncryptedString, True)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function


    Public Function DecryptString(ByVal EncryptedString As String, ByVal Base64 As Boolean) As String
        ' decrypts an input string based on an input passphrase
        ' returns the decrypted string

        If mbKeyIsSet = True Then
            Return _DecryptString(EncryptedString, Base64)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function

    Public Function EncryptFile(ByVal TargetFile As String) As Boolean
        ' encrypts a file
        ' overwrites file with encrypted information
        ' returns True if successful; False if not

        If mbKeyIsSet = True Then
            Return _EncryptFile(TargetFile, TargetFile)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function

    Public Function EncryptFile(ByVal PlainFile As String, _
                                ByVal EncryptedFile As String) As Boolean
        ' encrypts a file to a specified path
        ' returns True if successful; False if not

        If mbKeyIsSet = True Then
            Return _EncryptFile(PlainFile, EncryptedFile)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function

    Public Function EncryptStream(ByVal PlainStream As MemoryStream) As MemoryStream
        If mbKeyIsSet = True Then
            Try
                Dim msReturn As New MemoryStream
                Dim objAlg As New RijndaelManaged()
                objAlg.Key = mbytKey
                objAlg.IV = mbytIV

                Dim cte As ICryptoTransform = objAlg.CreateEncryptor

                Dim cs As New CryptoStream(msReturn, cte, CryptoStreamMode.Write)

                Dim bytBytes() As Byte = PlainStream.ToArray
                cs.Write(bytBytes, 0, CInt(PlainStream.Length))
                cs.FlushFinalBlock()
                cs.Close()

                Return msReturn

            Catch
                Return New MemoryStream()
            End Try
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function

    Public Function EncryptString(ByVal PlainText As String) As String
        ' Function to encrypt the input string based on an input passphrase
        ' and returns a Base64-encoded string
        ' returns a string

        If mbKeyIsSet = True Then
            Return _EncryptString(PlainText, True)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function

    Public Function EncryptString(ByVal PlainText As String, ByVal Base64 As Boolean) As String
        ' Function to encrypt the input string based on an input passphrase
        ' and returns a string
        ' returns a string

        If mbKeyIsSet = True Then
            Return _EncryptString(PlainText, Base64)
        Else
            Throw New Exception(mksKeyNotSetException)
        End If

    End Function

    Public Function GetHashString(ByVal InputValue As String) As String
        ' returns the SHA1 hash of the specified string
        Try
            Dim bytDataToHash() As Byte = BytesFromString(InputValue)
            Dim oSHA1 As New SHA1Managed()

            Dim bytHashValue() As Byte = oSHA1.ComputeHash(bytDataToHash)

            Return BytesToHexString(bytHashValue)

        Catch
            Return String.Empty
        End Try

    End Function

    Public Function ValidPassword(ByVal Passphrase As String, ByVal HashValue As String) As Boolean
        ' returns True if specified passphrase is valid against the incoming hash value,
        ' false if not
        Return (GetHashString(Passphrase) = HashValue)

    End Function

    '++++ private methods go here +++++++++++
    Private Function _DecryptFile(ByVal EncryptedFile As String, _
                          ByVal PlainFile As String) As Boolean
        Try
            Dim bytInputFile() As Byte
            Dim fsInputFile As FileStream
            Dim css As CryptoStream
            Dim ict As ICryptoTransform

            Dim bReplacingInputFile As Boolean = (EncryptedFile.ToLower.Trim = PlainFile.ToLower.Trim)
            Dim objAlg As RijndaelManaged
            Dim intNumOfBytesRead As Integer
            Dim sTempFile As String
            Dim fsTempFile As FileStream

            fsInputFile = File.OpenRead((EncryptedFile))

            objAlg = New RijndaelManaged

            objAlg.Key = mbytKey
            objAlg.IV = mbytIV

            ict = objAlg.CreateDecryptor()

            css = New CryptoStream(fsInputFile, ict, CryptoStreamMode.Read)

            ReDim bytInputFile(CInt(fsInputFile.Length - 1))

            Try
                intNumOfBytesRead = css.Read(bytInputFile, 0, CInt(fsInputFile.Length))
                css.Close()
            Finally
                fsInputFile.Close()
            End Try

            If bReplacingInputFile Then
                ' target and source file name are the same;
                ' use the the temp file, as we can't write
                ' to the source file

                sTempFile = Path.GetTempFileName
            Else
                ' target and source file name are different;
                ' just write to the target file directly

                sTempFile = PlainFile
            End If

            ' open the temp file for writing
            fsTempFile = File.Create(sTempFile)
            ' write to the temp file
            fsTempFile.Write(bytInputFile, 0, intNumOfBytesRead)
            ' close the temp file
            fsTempFile.Close()

            If bReplacingInputFile Then
                ' we now want to replace the source file w/ the temp file
                Return ReplaceFile(sTempFile, EncryptedFile)
            Else
                Return True
            End If

        Catch
            Return False
        End Try

    End Function

    Private Function _DecryptString(ByVal EncryptedString As String, ByVal Base64 As Boolean) As String
        ' decrypts an input string based on an input passphrase
        ' returns the decrypted string
        Dim bytUnescapedBase64String As Byte()
        Dim sReturn As String = ""

        Try
            If Base64 = True Then
                bytUnescapedBase64String = Convert.FromBase64String(EncryptedString)
            Else
                bytUnescapedBase64String = BytesFromString(EncryptedString)
            End If

            Dim msDecrypted As MemoryStream = New MemoryStream(bytUnescapedBase64String)

            Dim msUncrypted As MemoryStream = Me.DecryptStream(msDecrypted)
            sReturn = BytesToString(msUncrypted.GetBuffer)
            sReturn = sReturn.Trim(vbNullChar)

            Return sReturn

        Catch e As Exception
            Return String.Empty

        End Try
    End Function

    Private Function _EncryptFile(ByVal PlainFile As String, _
                          ByVal EncryptedFile As String) As Boolean
        Dim fsInputFile As FileStream = Nothing
        Dim fsOutputFile As FileStream = Nothing
        Try
            Dim bReplacingInputFile As Boolean = (EncryptedFile.ToLower.Trim = PlainFile.ToLower.Trim)
            Dim sTempFile As String
            Dim bytInputFile() As Byte
            Dim ict As ICryptoTransform
            Dim css As CryptoStream
            Dim objAlg As RijndaelManaged

            fsInputFile = File.OpenRead(PlainFile)

            If bReplacingInputFile Then
                ' input and output file name are the same;
                ' if we tried to write the encrypted file stream to the input
                ' file w/o destroying our read stream,
                ' we'd get an ArgumentException error indicating
                ' that we're trying to write outside the bounds of the file.
                ' therefore, create another temp file for the encrypted stream to go
                ' in, and then write that temp file into the target file
                sTempFile = Path.GetTempFileName
            Else
                ' input and output file names are different;
                ' just write the encrypted stream directly to the target file
                sTempFile = EncryptedFile
            End If

            ' create a new temporary file for our output file stream
            fsOutputFile = File.Create(sTempFile)

            objAlg = New RijndaelManaged

            objAlg.Key = mbytKey
            objAlg.IV = mbytIV

            ' create an encryptor based on the initialization vector and key
            ict = objAlg.CreateEncryptor()

            ' wrap the output file stream w/ a cryptostream to perform the encryption
            css = New CryptoStream(fsOutputFile, ict, CryptoStreamMode.Write)

            ' convert the input file to a byte array
            ReDim bytInputFile(CInt(fsInputFile.Length - 1))
            fsInputFile.Read(bytInputFile, 0, CInt(fsInputFile.Length))

            ' use the crypto stream to encrypt and write the stream to the testfile to disk
            css.Write(bytInputFile, 0, CInt(fsInputFile.Length))
            css.FlushFinalBlock()
            css.Close()
            fsInputFile.Close()
            fsOutputFile.Close()

            If bReplacingInputFile Then
                ' target and source file name are the same;
                ' we now want to replace the input file with the temporary output file
                Return ReplaceFile(sTempFile, PlainFile)
            Else
                ' we have an entirely separate output file which is now encrypted;
                ' no need to replace the input file
                Return True
            End If

        Catch e As Exception
            If fsInputFile IsNot Nothing Then fsInputFile.Close()
            If fsOutputFile IsNot Nothing Then fsOutputFile.Close()
            Return False
        End Try

    End Function


    Private Function _EncryptString(ByVal PlainText As String, ByVal Base64 As Boolean) As String
        ' encrypts an input string
        ' returns a base64 string
        Try
            Dim bytToEncrypt() As Byte = BytesFromString(PlainText)
            Dim msToEncrypt As MemoryStream = New MemoryStream(bytToEncrypt)
            Dim msEncrypted As MemoryStream = Me.EncryptStream(msToEncrypt)

            If Base64 Then
                Return Convert.ToBase64String(msEncrypted.ToArray)
            Else
                Return BytesToString(msEncrypted.ToArray)
            End If

        Catch e As Exception
            Return String.Empty
        End Try
    End Function

    Private Function BytesFromString(ByVal StringValue As String) As Byte()
        ' returns a Unicode (UTF-16) encoding of a .NET string
        Dim bytEncode() As Byte
        Dim oUnicode As New UnicodeEncoding()
        bytEncode = oUnicode.GetBytes(StringValue)
        Return bytEncode

    End Function

    Private Function BytesToHexString(ByVal byteArray() As Byte) As String

        Dim hexString As New System.Text.StringBuilder(40)

        For Each b As Byte In byteArray
            hexString.AppendFormat(b.ToString("x2").ToUpper)
        Next

        Return hexString.ToString()

    End Function

    Private Function BytesToString(ByVal byteArray() As Byte) As String
        Dim oUnicode As New UnicodeEncoding()
        Dim sString As String = oUnicode.GetString(byteArray)
        Return sString
    End Function

    Private Function ReplaceFile(ByVal TempFile As String, ByVal TargetFile As String) As Boolean
        Dim bReplaced As Boolean = False
        If CheckWriteAccess(TargetFile) Then
            File.Copy(TempFile, TargetFile, True)
            bReplaced = True
        End If
        File.Delete(TempFile)
        Return bReplaced


    End Function

    Private Function CheckWriteAccess(ByVal FileName As String) As Boolean
        Dim iCount As Integer = 0
        While (iCount < 10)
            Try
                Dim writeCheck As New FileStream(FileName, FileMode.Append, FileAccess.Write, FileShare.None)
                writeCheck.Close()
                Return True
            Catch e As Exception
                Thread.Sleep(200)
            Finally
                iCount += 1
            End Try
        End While
        Return False

    End Function


End Class
End Namespace
