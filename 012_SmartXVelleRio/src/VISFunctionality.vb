Imports CREncryption.CRCryptographyServices
Public Class VISFunctionality
    ''' <summary>
    ''' Maps the second column followed by the first column of each input line to the text
    ''' "second,first,flag".
    ''' </summary>
    Dim ht As Hashtable
    ''' <summary>
    ''' Passed to the Crypto constructor in both ReadFile and WriteFile, so the file only decrypts
    ''' with the value it was written with.
    ''' </summary>
    Dim ValidationMessage As String = "Unable to locate crsys.dll"
    Dim FileName As String
    Dim ThePath As String


    ''' <summary>
    ''' Builds FileName once from the base directory; the table starts empty.
    ''' </summary>
    Sub New()
        ht = New Hashtable
        ThePath = AppDomain.CurrentDomain.BaseDirectory
        If ThePath.Chars(ThePath.Length - 1) <> "\" Then ThePath &= "\"
        FileName = ThePath & "VISFuncs.dat"

    End Sub
    ''' <summary>
    ''' Looks up KeyID then FunctionID, each trimmed and concatenated. Example: an imported line
    ''' "F1", tab, "K2", tab, "1" is stored under "K2F1" as "K2,F1,1", so IsOn("F1", "K2") finds it
    ''' and returns True because the third part is "1". Any other flag, a missing key, a value
    ''' without exactly three parts or an exception gives False.
    ''' </summary>
    Public Function IsOn(ByVal FunctionID As String, ByVal KeyID As String) As Boolean
        Try
            ' The constructor creates ht and the loaders only replace it, so this branch does not
            ' run after construction; a loader must be called first.
            If ht Is Nothing Then
                ReadFile()
            End If
            Dim key As String = KeyID.Trim & FunctionID.Trim
            Dim thestring As String = ht.Item(key)
            If thestring Is Nothing = False Then
                Dim ar() As String = thestring.Split(",")
                If ar.GetUpperBound(0) = 2 Then
                    Dim _e As String = ar(2)
                    If _e.Trim = "1" Then
                        Return True
                    Else
                        Return False
                    End If

                Else
                    Return False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns one line per entry, ordered by SortedList keys built from the second then first
    ''' comma part of each stored value. Each line holds the first part padded to 20 characters, the
    ''' second padded to 10 and then the flag, separated by tabs and ended with CRLF. Values without
    ''' three parts are skipped.
    ''' </summary>
    Public Function GetFormattedText() As String
        Dim _ret As String = ""
        Dim sl As SortedList
        Dim ss As String
        Try
            If ht Is Nothing Then
                ReadFile()
            End If

            sl = New SortedList

            For Each ss In ht.Values


                Dim ar() As String = ss.Split(",")

                If ar.GetUpperBound(0) = 2 Then
                    Dim _idx As String = ar(0)
                    Dim _ky As String = ar(1)
                    Dim _e As String = ar(2)
                    ' SortedList.Add throws on a duplicate sort key; the catch then shows the
                    ' message and the method returns an empty string.
                    sl.Add(_ky & _idx, ss)
                End If

            Next

            If Not sl Is Nothing Then
                _ret = ""
                ss = ""
                For Each ss In sl.Values


                    Dim ar() As String = ss.Split(",")

                    If ar.GetUpperBound(0) = 2 Then
                        Dim _idx As String = ar(0)
                        Dim _ky As String = ar(1)
                        Dim _e As String = ar(2)
                        _ret &= _idx.PadRight(20) & vbTab & _ky.PadRight(10) & vbTab & _e & vbCrLf

                    End If

                Next



            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            _ret = ""
        End Try
        Return _ret
    End Function

    ''' <summary>
    ''' Replaces the table with entries from a plain-text file at path, one tab-separated index,
    ''' key, flag line each, trimming every part. Lines without exactly three parts, such as a blank
    ''' last line, are skipped. A missing file returns False with the table already emptied; an I/O
    ''' error or a repeated key, which makes Hashtable.Add throw, returns False with only the
    ''' earlier lines loaded.
    ''' </summary>
    Public Function ImportFromFile(ByVal path As String) As Boolean
        Dim _line As String = ""
        Dim fs As System.IO.FileStream = Nothing
        Dim sr As System.IO.StreamReader = Nothing
        Dim p As String = ""
        Dim ret As Boolean = True
        p = AppDomain.CurrentDomain.BaseDirectory
        If p.Chars(p.Length - 1) <> "\" Then p &= "\"
        ht = New Hashtable
        If System.IO.File.Exists(path) Then
            Try
                fs = New System.IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                sr = New System.IO.StreamReader(fs)
                If sr.Peek >= 1 Then
                    _line = sr.ReadToEnd
                End If
                Dim ar() As String = _line.Split(vbCrLf)
                If ar.GetUpperBound(0) >= 0 Then
                    Dim _line1 As String
                    For Each _line1 In ar
                        Dim ar2() As String = _line1.Split(vbTab)
                        If ar2.GetUpperBound(0) = 2 Then
                            Dim _idx As String = ar2(0)
                            Dim _ky As String = ar2(1)
                            Dim _e As String = ar2(2)

                            ht.Add(_ky.Trim & _idx.Trim, _ky.Trim & "," & _idx.Trim & "," & _e.Trim)
                        End If

                    Next
                End If
            Catch ex As Exception
                ret = False
            Finally
                If Not sr Is Nothing Then
                    sr.Close()
                    sr = Nothing
                End If

                If Not fs Is Nothing Then
                    fs.Close()
                    fs = Nothing
                End If
            End Try

            Return ret
        End If
        ret = False

        Return ret

    End Function
    ''' <summary>
    ''' Same parsing as ImportFromFile, but the parts are comma-separated and the whole file is
    ''' first decrypted as one string. The table is emptied before the existence check, so a missing
    ''' file leaves it empty and returns False; decryption failures and duplicate keys also return
    ''' False, keeping whatever was added before the throw.
    ''' </summary>
    Public Function ReadFile() As Boolean
        Dim _line As String = ""
        Dim fs As System.IO.FileStream = Nothing
        Dim sr As System.IO.StreamReader = Nothing
        Dim p As String = ""
        Dim ret As Boolean = True
        p = AppDomain.CurrentDomain.BaseDirectory
        If p.Chars(p.Length - 1) <> "\" Then p &= "\"

        Dim v As String = ValidationMessage
        ht = New Hashtable
        If System.IO.File.Exists(FileName) Then
            Try
                fs = New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite)
                sr = New System.IO.StreamReader(fs)
                ' Peek is -1 on an empty file, so _line stays empty and is still passed to
                ' DecryptString.
                If sr.Peek >= 1 Then
                    _line = sr.ReadToEnd


                End If
                Dim vv As Crypto = New Crypto(v)
                Dim dl As String = vv.DecryptString(_line)
                Dim ar() As String = dl.Split(vbCrLf)
                If ar.GetUpperBound(0) >= 0 Then
                    Dim _line1 As String
                    For Each _line1 In ar
                        Dim ar2() As String = _line1.Split(",")
                        If ar2.GetUpperBound(0) = 2 Then
                            Dim _idx As String = ar2(0)
                            Dim _ky As String = ar2(1)
                            Dim _e As String = ar2(2)
                            ht.Add(_ky.Trim & _idx.Trim, _ky.Trim & "," & _idx.Trim & "," & _e.Trim)
                        End If

                    Next
                End If
            Catch ex As Exception

                ret = False
            Finally
                If Not sr Is Nothing Then
                    sr.Close()
                    sr = Nothing
                End If

                If Not fs Is Nothing Then
                    fs.Close()
                    fs = Nothing
                End If
            End Try

            Return ret
        End If
        ret = False

        Return ret

    End Function
    ''' <summary>
    ''' Writes every table value, each followed by CRLF, as one encrypted string to FileName;
    ''' FileMode.Create truncates an old file even if the delete failed. Hashtable enumeration order
    ''' is not defined, so line order can differ between writes. Errors propagate; True means
    ''' nothing was thrown.
    ''' </summary>
    Public Function WriteFile() As Boolean
        Dim sw As IO.StreamWriter = Nothing
        Dim fs As IO.FileStream = Nothing
        Dim ou As String = ""
        Dim p As String = ""
        p = AppDomain.CurrentDomain.BaseDirectory
        If p.Chars(p.Length - 1) <> "\" Then p &= "\"

        Dim v As String = ValidationMessage
        Try
            If System.IO.File.Exists(FileName) Then
                Try
                    System.IO.File.Delete(FileName)
                Catch ex As Exception

                End Try


            End If
            fs = New System.IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)
            sw = New System.IO.StreamWriter(fs)
            Dim _line As String = ""
            Dim _entry As String
            For Each _entry In ht.Values
                _line = _line & _entry & vbCrLf

            Next
            Dim vv As Crypto = New Crypto(v)
            ou = vv.EncryptString(_line)
            sw.Write(ou)
            sw.Flush()
        Catch ex As Exception
            Throw ex

        Finally
            If Not sw Is Nothing Then
                sw.Close()
                sw = Nothing
            End If


            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If


        End Try

        Return True

    End Function

End Class
