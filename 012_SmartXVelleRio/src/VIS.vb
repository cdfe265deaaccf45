' Stores license-scheme records (key name, key ID and an on/off integer) and one license record as
' binary-serialized files next to the application, encrypting string fields on write and
' decrypting them on read. LicenseSchemeFunctions keeps a working VISSchemes collection in
' m_Schemes. Each changing call reloads it from disk through LoadSchemes, edits it, and persists
' it through WriteSchemes, so the file rather than memory carries state between calls. Files are
' opened through a retry loop that sleeps one second after each failed open, so contention from
' another process delays an operation instead of failing it at once. VISLicFile loads and saves
' its own seven string fields to a fixed file in the same way, and VISScheme and VISSchemes are
' the serializable record and its list, with lookups by key name and key ID.
Imports System
Imports System.IO
Imports System.Collections
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Public Class LicenseSchemeFunctions
    ''' <summary>
    ''' Path of the binary scheme store, fixed at construction and used by every load and write.
    ''' </summary>
    Dim m_Filename As String
    ''' <summary>
    ''' Working collection. It is replaced by each LoadSchemes and set to Nothing when a load fails,
    ''' so callers should not expect it to survive unchanged between calls.
    ''' </summary>
    Dim m_Schemes As VISSchemes
    ''' <summary>
    ''' Upper bound on the one-second retries GetLockedFileHandle makes before giving up. Both
    ''' constructors keep it at 10 or more.
    ''' </summary>
    Private m_FileTimeout As Integer
    ''' <summary>
    ''' Stream shared by LoadSchemes and WriteSchemes. Both call Cleanup before opening it again, so
    ''' at most one handle is held through this field.
    ''' </summary>
    Private infile_stream As FileStream

    Sub New()
        Dim s As String

        ' BaseDirectory may or may not end in a backslash, so one is appended when missing before
        ' the file name is joined.
        s = System.AppDomain.CurrentDomain.BaseDirectory

        If Not s.Chars(s.Length - 1) = "\" Then s = s + "\"

        m_Filename = s + "VISScheme.dll"
        m_Schemes = Nothing
        m_FileTimeout = 10
    End Sub

    Sub New(ByVal filename As String, ByVal FileTimeout As Integer)
        m_Filename = filename

        m_Schemes = Nothing

        ' Values below 10 are raised to 10 (3 becomes 10, 25 stays 25), so a failed open always
        ' waits about ten seconds or more before giving up.
        If FileTimeout < 10 Then
            m_FileTimeout = 10
        Else
            m_FileTimeout = FileTimeout
        End If
    End Sub

    ''' <summary>
    ''' Closes the shared stream if one is open. Calling it with no open stream does nothing, which
    ''' is why the other methods call it freely before and after file work.
    ''' </summary>
    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
            infile_stream.Close()
            infile_stream = Nothing
        End If
    End Sub

    Public ReadOnly Property Filename() As String
        Get
            Return m_Filename
        End Get
    End Property

    Public ReadOnly Property FileTimeout() As Integer
        Get
            Return m_FileTimeout
        End Get
    End Property

    ''' <summary>
    ''' Setting this only replaces the in-memory collection; nothing is written until a create or
    ''' remove method runs WriteSchemes.
    ''' </summary>
    Public Property Schemes() As VISSchemes

        Get
            Return m_Schemes
        End Get
        Set(ByVal Value As VISSchemes)
            m_Schemes = Value
        End Set
    End Property

    ''' <summary>
    ''' Imports a tab-separated text file with one record per line: key name, key ID, on/off. Each
    ''' accepted line goes through CreateOrReplaceScheme, which reloads and rewrites the whole store
    ''' once per line.
    ''' </summary>
    Public Sub UpdateFromFile(ByVal ThePath As String)
        Dim lockedfs As FileStream = Nothing
        Dim sr As StreamReader = Nothing

        Try
            Dim s As String
            Dim KeyName As String
            Dim KeyID As String
            Dim OnOff As String
            Dim m_datastring() As String
            Dim vs As VISScheme

            ' If the file cannot be opened within the retry limit, nothing is imported and no
            ' error is raised.
            If GetLockedFileHandle(lockedfs, ThePath, FileMode.Open, FileAccess.Read) Then
                If Not lockedfs Is Nothing Then
                    sr = New StreamReader(lockedfs)
                    ' Peek returns -1 at end of stream, which ends the loop.
                    While sr.Peek > -1
                        s = sr.ReadLine()
                        m_datastring = s.Split(vbTab)

                        ' An upper bound of 2 means exactly three fields. For example,
                        ' "ODBC<tab>K1<tab>1" gives name ODBC, ID K1 and OnOff 1, while a line
                        ' with a fourth tab has bound 3 and is skipped.
                        If m_datastring.GetUpperBound(0) = 2 Then
                            KeyName = m_datastring(0)
                            KeyID = m_datastring(1)
                            OnOff = m_datastring(2)

                            vs = New VISScheme

                            vs.KeyName = KeyName
                            vs.KeyID = KeyID

                            ' A blank on/off field becomes 0. A non-numeric value makes CInt
                            ' throw, which ends the import after earlier lines have already been
                            ' saved.
                            If OnOff.Trim = "" Then OnOff = CStr(0)
                            vs.OnOff = CInt(OnOff)

                            CreateOrReplaceScheme(vs)
                        End If
                    End While
                End If
            End If

        Catch ex As Exception
            ' The error goes to the caller only after the Finally block below has closed the
            ' reader and the stream.
            Throw ex
        Finally
            ' The reader is closed before the stream under it. Close errors are swallowed so both
            ' releases are always attempted.
            If Not sr Is Nothing Then
                Try
                    sr.Close()
                Catch ex As Exception
                Finally
                    sr = Nothing
                End Try
            End If

            If Not lockedfs Is Nothing Then
                Try
                    lockedfs.Close()
                Catch ex As Exception
                Finally
                    lockedfs = Nothing
                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Removes every record carrying the key ID. It loads the store (or starts an empty one), takes
    ''' copies from GetSchemes, then removes each through RemoveScheme. It returns True whether or
    ''' not anything was removed.
    ''' </summary>
    Public Function RemoveSchemeKeyIDSet(ByVal KeyID As String) As Boolean


        ' A missing or unreadable file leaves an empty collection, so the loop below has nothing
        ' to remove.
        If System.IO.File.Exists(m_Filename) Then
            If LoadSchemes() = False Then
                m_Schemes = New VISSchemes
            End If
        Else
            m_Schemes = New VISSchemes
        End If


        ' GetSchemes hands back copies, so RemoveScheme replacing m_Schemes on each pass does not
        ' disturb this loop.
        For Each vs As VISScheme In m_Schemes.GetSchemes(KeyID)
            RemoveScheme(vs.KeyName, vs.KeyID)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns False when the file is missing, cannot be loaded, or holds no record matching both
    ''' name and ID. The file is rewritten only when a record was actually removed.
    ''' </summary>
    Public Function RemoveScheme(ByVal KeyName As String, ByVal KeyID As String) As Boolean
        Dim lg As Boolean = True

        If System.IO.File.Exists(m_Filename) Then
            If LoadSchemes() = False Then Return False
        Else
            Return False
        End If

        lg = m_Schemes.Remove(KeyName, KeyID)

        If lg Then WriteSchemes()

        Return lg
    End Function

    ''' <summary>
    ''' Seeds a new key ID with one record per scheme name listed below, all with OnOff 0. It
    ''' returns an error text instead of "OK" when any record already uses the ID.
    ''' </summary>
    Public Function CreateNewKeyIdSet(ByVal KeyID As String) As String
        Dim arrSchemes() As String
        Dim s As String
        Dim vs As VISScheme

        If System.IO.File.Exists(m_Filename) Then
            If LoadSchemes() = False Then
                m_Schemes = New VISSchemes
            End If
        Else
            m_Schemes = New VISSchemes
        End If

        If m_Schemes.DoesKeyIDExist(KeyID) Then
            Return "ERROR: Key ID already exists"
        End If

        ' These 26 comma-separated names form the set a new key ID receives. Changing the list
        ' affects only key IDs created afterwards; existing records are left as they are.
        s = "BEACON,ODBC,OLEDB,MSSQL,GENPROV,ACCESS,EXCEL,TEXT,HASH,JOIN,FTP,EMAIL,EXEC,BATCH,ORCL,EDI,BATCHSQL,COMMENT,CODESTORE,PERSSERV,METADATA,EXECCOMP,DLLCOMP,SOURCE,ENTERPRISE,SCHEDULING"
        arrSchemes = s.Split(","c)

        ' Each CreateOrReplaceScheme call reloads and rewrites the whole file, so seeding one key
        ' ID costs 26 load/write cycles.
        For Each s In arrSchemes
            vs = New VISScheme
            vs.KeyID = KeyID
            vs.KeyName = s.Trim
            vs.OnOff = 0
            CreateOrReplaceScheme(vs)
        Next

        Return "OK"
    End Function

    ''' <summary>
    ''' Duplicates every record of KeyID under AsKeyID, keeping names and OnOff values. It reports
    ''' failure through the returned text rather than a Boolean: an error message when the source is
    ''' absent or the target is already in use, otherwise "OK".
    ''' </summary>
    Public Function CopySchemeIDSet(ByVal KeyID As String, ByVal AsKeyID As String) As String
        If System.IO.File.Exists(m_Filename) Then
            If LoadSchemes() = False Then
                m_Schemes = New VISSchemes
            End If
        Else
            m_Schemes = New VISSchemes
        End If

        If Not m_Schemes.DoesKeyIDExist(KeyID) Then
            Return "ERROR: Key ID " & KeyID & " does not exist"
        End If

        If m_Schemes.DoesKeyIDExist(AsKeyID) Then
            Return "ERROR: Key ID " & AsKeyID & " already exists"
        End If

        Dim vs As VISScheme

        ' The loop walks copies from GetSchemes, while new records go into the reloaded m_Schemes,
        ' so adding does not change the list being walked.
        For Each vs In m_Schemes.GetSchemes(KeyID)
            Dim vsNew As New VISScheme

            vsNew.KeyID = AsKeyID
            vsNew.KeyName = vs.KeyName
            vsNew.OnOff = vs.OnOff

            CreateOrReplaceScheme(vsNew)
        Next

        Return "OK"
    End Function


    ''' <summary>
    ''' Inserts or updates by the pair (KeyName, KeyID): a matching record has its fields
    ''' overwritten, otherwise obj is appended, and then the whole collection is written. Nothing as
    ''' input returns True with no change. It returns False only when an existing file cannot be
    ''' loaded; the result of WriteSchemes is not checked.
    ''' </summary>
    Public Function CreateOrReplaceScheme(ByVal obj As VISScheme) As Boolean
        Dim INDEX As Integer = -1

        If obj Is Nothing Then Return True

        ' An existing file that fails to load gives False instead of being overwritten by a fresh
        ' collection. Only a missing file starts a new one.
        If System.IO.File.Exists(m_Filename) Then
            If LoadSchemes() = False Then Return False
        Else
            m_Schemes = New VISSchemes
        End If


        If Not m_Schemes Is Nothing Then
            INDEX = m_Schemes.IndexOf(obj.KeyName, obj.KeyID)

            If INDEX >= 0 Then
                ' The match already required equal name and ID, so in effect only OnOff changes
                ' here.
                m_Schemes.Item(INDEX).KeyName = obj.KeyName
                m_Schemes.Item(INDEX).KeyID = obj.KeyID
                m_Schemes.Item(INDEX).OnOff = obj.OnOff
            Else
                m_Schemes.Add(obj)
            End If

            WriteSchemes()
        End If

        ' Releases any handle still open from the load or write above.
        Cleanup()

        Return True
    End Function

    ''' <summary>
    ''' Replaces m_Schemes with the deserialized file contents, then decrypts each key ID and name
    ''' in place so the collection holds plain text. It returns True only when a non-Nothing
    ''' collection results. On success infile_stream stays open until the next Cleanup.
    ''' </summary>
    Public Function LoadSchemes() As Boolean
        Dim formatter As BinaryFormatter = Nothing
        Dim vs As VISScheme


        Dim lg As Boolean = True

        ' Clearing first means a failed load leaves Nothing rather than stale records from an
        ' earlier call.
        m_Schemes = Nothing
        Cleanup()

        Try
            ' If the open times out, neither branch below runs, and the Finally block reports
            ' False because m_Schemes is still Nothing.
            If GetLockedFileHandle(infile_stream, m_Filename, FileMode.Open, FileAccess.Read) Then
                If Not infile_stream Is Nothing Then
                    formatter = New BinaryFormatter
                    m_Schemes = CType(formatter.Deserialize(infile_stream), VISSchemes)

                    If Not m_Schemes Is Nothing Then
                        For Each vs In m_Schemes
                            ' Fields are stored encrypted. DecryptIt also strips NUL and space
                            ' padding from both ends.
                            vs.KeyID = DecryptIt("YOUR_PASSCODE_HERE", vs.KeyID)
                            vs.KeyName = DecryptIt("YOUR_PASSCODE_HERE", vs.KeyName)
                        Next
                    End If

                    lg = True
                Else
                    lg = False
                End If
            End If
        Catch ex As Exception
            ' Any deserialization or decryption error discards the partly loaded collection.
            lg = False
            m_Schemes = Nothing
            Cleanup()
        Finally
            If Not formatter Is Nothing Then
                formatter = Nothing
            End If

            If m_Schemes Is Nothing Then
                lg = False
                Cleanup()
            Else
                lg = True
            End If
        End Try

        Return lg
    End Function

    ''' <summary>
    ''' Encrypts the string fields in place, serializes the whole collection, then decrypts them
    ''' back so m_Schemes holds plain text again for later calls. FileMode.Create truncates the file
    ''' before writing.
    ''' </summary>
    Private Function WriteSchemes() As Boolean
        Dim formatter As BinaryFormatter = Nothing

        Dim vs As VISScheme

        Dim lg As Boolean = False


        Try
            Cleanup()
            If GetLockedFileHandle(infile_stream, m_Filename, FileMode.Create, FileAccess.Write) Then
                If Not m_Schemes Is Nothing Then
                    For Each vs In m_Schemes
                        ' Encryption changes the live objects themselves. Between this loop and
                        ' the decrypt loop below, m_Schemes holds cipher text.
                        vs.KeyID = EncryptIt("YOUR_PASSCODE_HERE", vs.KeyID)
                        vs.KeyName = EncryptIt("YOUR_PASSCODE_HERE", vs.KeyName)
                    Next
                End If

                formatter = New BinaryFormatter
                formatter.Serialize(infile_stream, m_Schemes)

                If Not m_Schemes Is Nothing Then
                    For Each vs In m_Schemes
                        vs.KeyID = DecryptIt("YOUR_PASSCODE_HERE", vs.KeyID)
                        vs.KeyName = DecryptIt("YOUR_PASSCODE_HERE", vs.KeyName)
                    Next
                End If

                lg = True
            Else
                lg = False
            End If

        Catch ex As Exception
            lg = False
        Finally
            Cleanup()
            If Not formatter Is Nothing Then
                formatter = Nothing
            End If
        End Try

        Return lg

    End Function

    ''' <summary>
    ''' Opens the file with FileShare.ReadWrite and hands the stream back through fs, retrying after
    ''' one-second sleeps. With m_FileTimeout at 10, failures 1 to 10 sleep and retry, and the 11th
    ''' failure makes counter 11, which exceeds 10 and stops the loop. That allows at most 11
    ''' attempts and about 11 seconds of sleep.
    ''' </summary>
    Private Function GetLockedFileHandle(ByRef fs As FileStream, ByVal ThePath As String, _
    ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim cycle As Boolean = True
        Dim counter As Integer
        Dim lg As Boolean = False

        counter = 0
        While cycle
            Try
                ' FileShare.ReadWrite lets other handles keep reading and writing the same file
                ' while this one is open.
                fs = New FileStream(ThePath, fm, fa, FileShare.ReadWrite)
                lg = True
                cycle = False
            Catch ex As Exception
                fs = Nothing
                cycle = True

            Finally
                If Not lg Then
                    counter += 1
                    System.Threading.Thread.Sleep(1000)
                    If counter > m_FileTimeout Then cycle = False
                Else
                    cycle = False
                End If
            End Try
        End While

        ' After a final failed attempt fs is Nothing, so the method returns False.
        If fs Is Nothing Then lg = False
        Return lg
    End Function


    ''' <summary>
    ''' A new Crypto object is built from the pass code on every call, and the same fixed pass code
    ''' is used for every field in this class.
    ''' </summary>
    Private Function EncryptIt(ByVal PassCode As String, ByVal ToBeEncrypted As String) As String
        Dim objCrypt As New CREncryption.CRCryptographyServices.Crypto(PassCode)
        Dim s As String

        s = objCrypt.EncryptString(ToBeEncrypted)
        objCrypt = Nothing

        Return s
    End Function

    Private Function DecryptIt(ByVal PassCode As String, ByVal ToBeDecrypted As String) As String
        Dim objCrypt As New CREncryption.CRCryptographyServices.Crypto(PassCode)
        Dim s As String
        s = objCrypt.DecryptString(ToBeDecrypted)
        ' Decrypted text can carry NUL or space padding. Trimming both ends removes it, but a
        ' value that really begins or ends with spaces loses them as well.
        s = s.Trim(Chr(0), " "c)
        objCrypt = Nothing

        Return s
    End Function
End Class

''' <summary>
''' Serializable record of seven strings persisted to VIS.DLL in the base directory. Its fields hold
''' cipher text on disk and plain text in memory after Load.
''' </summary>
<Serializable()> _
Public Class VISLicFile
    Implements System.Runtime.Serialization.ISerializable

    Public ma As String
    Public sn As String
    Public un As String
    Public co As String
    Public de As String
    Public di As String
    Public kod As String


    ''' <summary>
    ''' Every field starts as an empty string, so a fresh instance has no Nothing fields to encrypt.
    ''' </summary>
    Public Sub New()
        ma = ""
        sn = ""
        un = ""
        co = ""
        de = ""
        di = ""
        kod = ""
    End Sub

    ''' <summary>
    ''' Deserialization constructor used by BinaryFormatter. Each field is read in its own Try, so a
    ''' missing entry becomes "" instead of failing the whole load.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal Context As StreamingContext)

        Try
            Me.ma = CType(info.GetValue("ma", GetType(String)), String)
        Catch ex As Exception
            Me.ma = ""
        End Try

        Try
            Me.sn = CType(info.GetValue("sn", GetType(String)), String)
        Catch ex As Exception
            Me.sn = ""
        End Try

        Try
            Me.un = CType(info.GetValue("un", GetType(String)), String)
        Catch ex As Exception
            Me.un = ""
        End Try

        Try
            Me.co = CType(info.GetValue("co", GetType(String)), String)
        Catch ex As Exception
            Me.co = ""
        End Try

        Try
            Me.de = CType(info.GetValue("de", GetType(String)), String)
        Catch ex As Exception
            Me.de = ""
        End Try

        Try
            Me.di = CType(info.GetValue("di", GetType(String)), String)
        Catch ex As Exception
            Me.di = ""
        End Try

        Try
            Me.kod = CType(info.GetValue("kod", GetType(String)), String)
        Catch ex As Exception
            Me.kod = ""
        End Try
    End Sub

    ''' <summary>
    ''' The entry names here must match those read by the deserialization constructor for a round
    ''' trip to work.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("ma", Me.ma)
        info.AddValue("sn", Me.sn)
        info.AddValue("un", Me.un)
        info.AddValue("co", Me.co)
        info.AddValue("de", Me.de)
        info.AddValue("di", Me.di)
        info.AddValue("kod", Me.kod)
    End Sub

    ''' <summary>
    ''' Deserializes VIS.DLL into a temporary instance and copies its decrypted values into this
    ''' one. Fields are decrypted one after another, so an error part way through leaves the earlier
    ''' fields already replaced.
    ''' </summary>
    Public Function Load() As Boolean
        Dim formatter As BinaryFormatter = Nothing

        Dim lic As VISLicFile
        Dim lockedfs As FileStream = Nothing
        Dim s As String

        lic = Nothing

        s = System.AppDomain.CurrentDomain.BaseDirectory
        If Not s.Chars(s.Length - 1) = "\" Then s = s + "\"

        Load = True

        Try
            ' Uses a fixed file name and this class's own retry loop, which has a fixed limit of
            ' 10.
            If GetLockedFileHandle(lockedfs, s + "VIS.DLL", FileMode.Open, FileAccess.Read) Then
                If Not lockedfs Is Nothing Then
                    formatter = New BinaryFormatter
                    ' The cast fails if the file holds anything other than a VISLicFile, and the
                    ' Catch block then makes Load return False.
                    lic = CType(formatter.Deserialize(lockedfs), VISLicFile)

                    If Not lic Is Nothing Then
                        ma = DecryptIt("YOUR_PASSCODE_HERE", lic.ma)
                        sn = DecryptIt("YOUR_PASSCODE_HERE", lic.sn)
                        un = DecryptIt("YOUR_PASSCODE_HERE", lic.un)
                        co = DecryptIt("YOUR_PASSCODE_HERE", lic.co)
                        de = DecryptIt("YOUR_PASSCODE_HERE", lic.de)
                        di = DecryptIt("YOUR_PASSCODE_HERE", lic.di)
                        kod = DecryptIt("YOUR_PASSCODE_HERE", lic.kod)
                    End If

                    Load = True

                Else
                    Load = False
                End If
            End If

        Catch ex As Exception
            Load = False
            lic = Nothing
        Finally
            If Not formatter Is Nothing Then
                formatter = Nothing
            End If

            If Not lockedfs Is Nothing Then
                Try
                    lockedfs.Close()
                Catch ex As Exception
                Finally
                    lockedfs = Nothing
                End Try
            End If

            If lic Is Nothing Then
                lic = Nothing
            Else
                Load = True
            End If
        End Try

        Return Load

    End Function

    ''' <summary>
    ''' Encrypts each field into a fresh instance, leaving this instance in plain text, then
    ''' serializes that copy over VIS.DLL. It returns True only after Serialize completes.
    ''' </summary>
    Public Function Save() As Boolean
        Dim formatter As BinaryFormatter = Nothing
        Dim lic As VISLicFile
        Dim lockedfs As FileStream = Nothing
        Dim s As String

        s = System.AppDomain.CurrentDomain.BaseDirectory
        If Not s.Chars(s.Length - 1) = "\" Then s = s + "\"

        Save = False

        Try
            ' FileMode.Create truncates any existing VIS.DLL as soon as the file is opened.
            If GetLockedFileHandle(lockedfs, s + "VIS.DLL", FileMode.Create, FileAccess.Write) Then
                lic = New VISLicFile
                If Not lic Is Nothing Then
                    lic.ma = EncryptIt("YOUR_PASSCODE_HERE", ma)
                    lic.sn = EncryptIt("YOUR_PASSCODE_HERE", sn)
                    lic.un = EncryptIt("YOUR_PASSCODE_HERE", un)
                    lic.co = EncryptIt("YOUR_PASSCODE_HERE", co)
                    lic.de = EncryptIt("YOUR_PASSCODE_HERE", de)
                    lic.di = EncryptIt("YOUR_PASSCODE_HERE", di)
                    lic.kod = EncryptIt("YOUR_PASSCODE_HERE", kod)
                End If

                formatter = New BinaryFormatter
                formatter.Serialize(lockedfs, lic)
                Save = True
            Else
                Save = False
            End If

        Catch ex As Exception
            Save = False
        Finally
            If Not formatter Is Nothing Then
                formatter = Nothing
            End If

            If Not lockedfs Is Nothing Then
                Try
                    lockedfs.Close()
                Catch ex As Exception
                Finally
                    lockedfs = Nothing
                End Try
            End If
        End Try

        Return Save

    End Function

    ''' <summary>
    ''' Same retry loop as in LicenseSchemeFunctions, but with a fixed limit of 10, meaning at most
    ''' 11 attempts about a second apart.
    ''' </summary>
    Private Function GetLockedFileHandle(ByRef fs As FileStream, ByVal ThePath As String, _
    ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim cycle As Boolean = True
        Dim counter As Integer
        Dim lg As Boolean = False

        counter = 0
        While cycle
            Try
                fs = New FileStream(ThePath, fm, fa, FileShare.ReadWrite)
                lg = True
                cycle = False
            Catch ex As Exception
                fs = Nothing
                cycle = True

            Finally
                If Not lg Then
                    counter += 1
                    System.Threading.Thread.Sleep(1000)
                    If counter > 10 Then cycle = False
                Else
                    cycle = False
                End If
            End Try
        End While

        If fs Is Nothing Then lg = False
        Return lg
    End Function

    Private Function EncryptIt(ByVal PassCode As String, ByVal ToBeEncrypted As String) As String
        Dim objCrypt As New CREncryption.CRCryptographyServices.Crypto(PassCode)
        Dim s As String

        s = objCrypt.EncryptString(ToBeEncrypted)
        objCrypt = Nothing

        Return s
    End Function

    ''' <summary>
    ''' Same decryption and NUL/space trimming as LicenseSchemeFunctions.DecryptIt, applied to each
    ''' license field during Load.
    ''' </summary>
    Private Function DecryptIt(ByVal PassCode As String, ByVal ToBeDecrypted As String) As String
        Dim objCrypt As New CREncryption.CRCryptographyServices.Crypto(PassCode)
        Dim s As String
        s = objCrypt.DecryptString(ToBeDecrypted)
        s = s.Trim(Chr(0), " "c)
        objCrypt = Nothing

        Return s
    End Function

End Class


''' <summary>
''' One switch record: a scheme name, the key ID that owns it, and an integer on/off value.
''' </summary>
<Serializable()> _
Public Class VISScheme
    Implements System.Runtime.Serialization.ISerializable

    Public KeyName As String
    Public KeyID As String
    ''' <summary>
    ''' The enum below names only 0 as off. Any other integer is stored and written back unchanged.
    ''' </summary>
    Public OnOff As Integer

    ' The values of OnOff that the callers compare with.
    Public Enum OnOffTypes
        VO_OFF = 0
    End Enum

    Public Sub New()
        KeyName = ""
        KeyID = ""
        OnOff = 0
    End Sub

    ''' <summary>
    ''' Missing entries default to "" or 0, so files lacking a field still deserialize.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal Context As StreamingContext)
        Try
            Me.KeyName = CType(info.GetValue("KeyName", GetType(String)), String)
        Catch ex As Exception
            Me.KeyName = ""
        End Try

        Try
            Me.KeyID = CType(info.GetValue("KeyID", GetType(String)), String)
        Catch ex As Exception
            Me.KeyID = ""
        End Try

        Try
            Me.OnOff = CType(info.GetValue("OnOff", GetType(Integer)), Integer)
        Catch ex As Exception
            Me.OnOff = 0
        End Try
    End Sub

    ''' <summary>
    ''' Entry names must match those read by the deserialization constructor above.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("KeyName", Me.KeyName)
        info.AddValue("KeyID", Me.KeyID)
        info.AddValue("OnOff", Me.OnOff)
    End Sub

End Class

''' <summary>
''' Typed list over CollectionBase's InnerList. Lookups scan the list linearly and compare name and
''' key ID with =.
''' </summary>
<Serializable()> _
Public Class VISSchemes
    Inherits CollectionBase


    Public Sub Add(ByVal Value As Object)
        ' The cast makes adding anything other than a VISScheme throw.
        Me.InnerList.Add(CType(Value, VISScheme))
    End Sub


    ''' <summary>
    ''' Returns the same instance that was added, not a copy.
    ''' </summary>
    Public Function Add(ByVal Value As VISScheme) As VISScheme
        Me.InnerList.Add(Value)
        Return Value
    End Function


    Public Function GetCount() As Integer
        Return InnerList.Count
    End Function


    Default Public Property Item(ByVal idx As Integer) As VISScheme
        Get
            Return CType(Me.InnerList.Item(idx), VISScheme)
        End Get

        Set(ByVal Value As VISScheme)
            Me.InnerList.Item(idx) = Value
        End Set
    End Property


    ''' <summary>
    ''' Scans the whole list and keeps the index of the last record matching both name and key ID.
    ''' </summary>
    Public Function ItemData(ByVal KeyName As String, ByVal KeyID As String) As VISScheme
        Dim index As Integer
        Dim filti As VISScheme

        For Each filti In Me.InnerList
            If filti.KeyName = KeyName And filti.KeyID = KeyID Then
                index = Me.InnerList.IndexOf(filti)
            End If
        Next

        filti = CType(Me.InnerList.Item(index), VISScheme)

        Return filti

    End Function

    ''' <summary>
    ''' Stops at the first record carrying the ID. Any exception during the scan is swallowed and
    ''' yields False.
    ''' </summary>
    Public Function DoesKeyIDExist(ByVal KeyID As String) As Boolean
        Dim vs As VISScheme
        Dim lg As Boolean = False

        Try
            For Each vs In Me.InnerList
                If vs.KeyID = KeyID Then
                    lg = True
                    Exit For
                End If
            Next

        Catch ex As Exception
        End Try

        Return lg
    End Function


    ''' <summary>
    ''' Returns new VISScheme copies of every record with the ID, in list order, so editing the
    ''' result leaves this collection untouched. It returns an empty collection when nothing
    ''' matches.
    ''' </summary>
    Public Function GetSchemes(ByVal KeyID As String) As VISSchemes
        Dim index As Integer
        Dim getti As VISScheme
        Dim filti As VISScheme

        Dim lstSchemeGroup As New VISSchemes

        Try
            For Each filti In Me.InnerList
                If filti.KeyID = KeyID Then
                    index = Me.InnerList.IndexOf(filti)
                    getti = Nothing

                    getti = New VISScheme

                    getti.KeyName = filti.KeyName
                    getti.KeyID = filti.KeyID
                    getti.OnOff = filti.OnOff

                    lstSchemeGroup.Add(getti)
                End If
            Next

        Catch ex As Exception
        End Try

        Return lstSchemeGroup
    End Function


    ''' <summary>
    ''' Returns a copy of the first record with the name, under any key ID, or Nothing when none
    ''' matches.
    ''' </summary>
    Public Function GetScheme(ByVal KeyName As String) As VISScheme
        Dim index As Integer
        Dim getti As VISScheme
        Dim filti As VISScheme


        getti = Nothing

        Try
            For Each filti In Me.InnerList
                If filti.KeyName = KeyName Then
                    index = Me.InnerList.IndexOf(filti)

                    getti = Nothing

                    getti = New VISScheme

                    getti.KeyName = filti.KeyName
                    getti.KeyID = filti.KeyID
                    getti.OnOff = filti.OnOff

                    Exit For
                End If
            Next

        Catch ex As Exception
        End Try

        Return getti
    End Function

    ''' <summary>
    ''' Finds obj by reference, since VISScheme does not override Equals, and returns the stored
    ''' entry.
    ''' </summary>
    Public Function ItemData(ByVal obj As VISScheme) As VISScheme
        Dim index As Integer
        Dim filti As VISScheme

        index = Me.InnerList.IndexOf(obj)

        filti = CType(Me.InnerList.Item(index), VISScheme)

        Return filti
    End Function


    ''' <summary>
    ''' Reference lookup; returns -1 when obj is not in the list.
    ''' </summary>
    Public Function IndexOf(ByVal obj As VISScheme) As Integer
        Dim index As Integer

        index = Me.InnerList.IndexOf(obj)

        Return index
    End Function

    ''' <summary>
    ''' Returns the index of the last record matching both name and ID, or -1. CreateOrReplaceScheme
    ''' keeps each pair unique, so normally at most one record matches.
    ''' </summary>
    Public Function IndexOf(ByVal KeyName As String, ByVal KeyID As String) As Integer
        Dim index As Integer = -1
        Dim filti As VISScheme

        For Each filti In Me.InnerList
            If filti.KeyName = KeyName And filti.KeyID = KeyID Then
                index = Me.InnerList.IndexOf(filti)
            End If
        Next

        Return index
    End Function


    Public Overloads Sub Remove(ByVal obj As VISScheme)
        Me.InnerList.Remove(obj)
    End Sub

    ''' <summary>
    ''' Removes the last record matching both name and ID. It returns True if one was removed and
    ''' False if none matched.
    ''' </summary>
    Public Overloads Function Remove(ByVal KeyName As String, ByVal KeyID As String) As Boolean
        Dim chg As Boolean = True
        Dim index As Integer = -1
        Dim getti As VISScheme
        Dim filti As VISScheme

        For Each filti In Me.InnerList
            If filti.KeyName = KeyName And filti.KeyID = KeyID Then
                index = Me.InnerList.IndexOf(filti)
            End If
        Next

        getti = Nothing

        If Not index < 0 Then
            getti = CType(Me.InnerList.Item(index), VISScheme)

            If Not getti Is Nothing Then
                Me.InnerList.Remove(getti)
            End If

        Else
            chg = False
        End If

        Return chg

    End Function

    ''' <summary>
    ''' An index outside the list makes InnerList.Item throw before anything is removed.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Index As Integer)
        Dim getti As VISScheme

        getti = CType(Me.InnerList.Item(Index), VISScheme)

        If Not getti Is Nothing Then
            Me.InnerList.Remove(getti)
        End If

    End Sub


End Class
