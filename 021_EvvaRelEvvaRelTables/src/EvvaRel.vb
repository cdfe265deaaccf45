' Keeps a table of EvvaRelRow objects keyed by string in a Hashtable, whose keys may be
' case-sensitive or not, and saves and loads the whole table as one binary file. Rows are keyed by
' the key they build from the EvvaRelFileStructure column list, and GetDataTable copies them into
' a DataTable with one column per structure entry. Write and Read open the file through
' GetLockedFileHandle, which retries about once a second until FileTimeout runs out.
' EvvaRelTableBinder maps stored type names to types loaded now, matching on the last part of the
' name.
Option Explicit On

Imports System
Imports System.IO
Imports System.Data
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Collections
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization

<Serializable()> Public Class EvvaRelTable : Implements ISerializable

    ''' <summary>
    ''' Chooses how keys compare; with CaseInSensitive, keys that differ only in letter case count
    ''' as the same key.
    ''' </summary>
    Public Enum HashTypes
        CaseSensitive
        CaseInSensitive
    End Enum

    Private ht As Hashtable
    Private htType As EvvaRelTable.HashTypes
    Private fs As EvvaRelFileStructure
    Private m_FilePath As String
    ''' <summary>
    ''' Cursor kept between calls for InitEnumerator and GetNext.
    ''' </summary>
    Private myEnumerator As IDictionaryEnumerator
    Private m_FileTimeout As Integer
    Private m_LastError As String

    ''' <summary>
    ''' Leaves the hashtable Nothing, so Initialize must run before Add, Count or any other call
    ''' that touches it.
    ''' </summary>
    Public Sub New()
        ht = Nothing
        fs = Nothing
        m_FilePath = ""
        htType = EvvaRelTable.HashTypes.CaseSensitive
    End Sub

    Public Sub New(ByVal HashType As EvvaRelTable.HashTypes, _
                      ByVal iFs As EvvaRelFileStructure)

        htType = HashType
        Initialize(htType)
        fs = iFs
    End Sub

    ''' <summary>
    ''' Deserialization constructor; each field is read in its own Try, so a missing or unreadable
    ''' entry takes a default (Nothing or 0) instead of stopping the load.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Try
            If htType = EvvaRelTable.HashTypes.CaseInSensitive Then
                ht = System.Collections.Specialized.CollectionsUtil.CreateCaseInsensitiveHashtable
            Else
                ht = New Hashtable()
            End If
            ' The hashtable read from the stream replaces the one just created, keeping the
            ' comparison it was saved with.
            ht = info.GetValue("ht", GetType(Hashtable))
        Catch e As Exception
            ht = Nothing
        End Try
        Try
            htType = info.GetValue("htType", GetType(EvvaRelTable.HashTypes))
        Catch e As Exception
            htType = EvvaRelTable.HashTypes.CaseSensitive
        End Try

        Try
            fs = New EvvaRelFileStructure
            fs = info.GetValue("fs", GetType(EvvaRelFileStructure))
        Catch e As Exception
            fs = Nothing
        End Try
        Try
            m_FilePath = info.GetValue("m_FilePath", GetType(System.String))
        Catch e As Exception
            m_FilePath = Nothing
        End Try
        Try
            m_FileTimeout = info.GetValue("m_FileTimeout", GetType(System.Int32))
        Catch e As Exception
            m_FileTimeout = 0
        End Try

    End Sub

    ''' <summary>
    ''' The names written here must match the names the deserialization constructor reads; LastError
    ''' and the enumerator are not saved.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

        info.AddValue("ht", ht)
        info.AddValue("htType", htType)
        info.AddValue("fs", fs)
        info.AddValue("m_FilePath", m_FilePath)
        info.AddValue("m_FileTimeout", m_FileTimeout)

    End Sub

    ''' <summary>
    ''' After this, ht is Nothing, so Initialize must run again before the table is used.
    ''' </summary>
    Public Sub Cleanup()

        ht = Nothing
        fs = Nothing
        myEnumerator = Nothing

    End Sub

    Private Sub CleanupFileStream(ByVal fs As FileStream)
        If Not (fs Is Nothing) Then
            fs.Close()
            fs = Nothing
        End If
    End Sub

    Public Property FilePath() As String
        Get
            Return m_FilePath
        End Get
        Set(ByVal Value As String)
            m_FilePath = Value
        End Set
    End Property

    Public Property FileTimeout() As Integer
        Get
            Return m_FileTimeout
        End Get
        Set(ByVal Value As Integer)
            m_FileTimeout = Value
        End Set
    End Property

    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property

    Public Property FileStructure() As EvvaRelFileStructure
        Get
            Return fs
        End Get
        Set(ByVal Value As EvvaRelFileStructure)
            fs = Value
        End Set
    End Property

    ''' <summary>
    ''' Throws if ht is Nothing, as after the default constructor or Cleanup.
    ''' </summary>
    Public ReadOnly Property Count() As Long
        Get
            Return ht.Count
        End Get
    End Property

    Public Sub Initialize(ByVal HashType As EvvaRelTable.HashTypes)

        htType = HashType
        If htType = EvvaRelTable.HashTypes.CaseInSensitive Then
            ht = System.Collections.Specialized.CollectionsUtil.CreateCaseInsensitiveHashtable
        Else
            ht = New Hashtable()
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing if there is no file structure or if any step fails; in the second case
    ''' LastError holds the message.
    ''' </summary>
    Public Function GetDataTable() As DataTable

        Dim grd As DataTable = Nothing
        Dim dc As DataColumn
        Dim enumer As System.Collections.IDictionaryEnumerator
        Dim r As EvvaRelRow
        Dim dr As DataRow
        Dim hfs As HashFileStructure

        Try
            If Not (fs Is Nothing) Then
                grd = New DataTable
                For Each hfs In fs
                    ' Column names are upper-cased here, while row values are read by the alias as
                    ' written, so EvvaRelRow.Column gets the original spelling.
                    dc = New DataColumn(hfs.AliasColumnName.ToUpper())
                    dc.DataType = GetDataGridType(hfs.Datatype)
                    grd.Columns.Add(dc)
                Next hfs
                enumer = ht.GetEnumerator
                ' A dummy row only makes the While test true on the first pass; it is replaced at
                ' once by the first table value, or by Nothing if the table is empty.
                r = New EvvaRelRow(Nothing)
                While (Not r Is Nothing)
                    If Not enumer Is Nothing Then
                        If enumer.MoveNext Then
                            r = enumer.Value
                        Else
                            r = Nothing
                        End If
                    End If
                    If Not r Is Nothing Then
                        dr = grd.NewRow()
                        For Each hfs In fs
                            dr.Item(hfs.AliasColumnName.ToUpper()) = r.Column(hfs.AliasColumnName)
                        Next hfs
                        grd.Rows.Add(dr)
                    End If
                End While
            End If
        Catch ex As Exception
            m_LastError = ex.Message
            grd = Nothing
        Finally
            enumer = Nothing
            dr = Nothing
            dc = Nothing
            hfs = Nothing
        End Try

        Return grd

    End Function

    ''' <summary>
    ''' Maps the structure's type names to DataTable column types; DateTime, Char and any unknown
    ''' name give String, and both Decimal and Number give Decimal.
    ''' </summary>
    Private Function GetDataGridType(ByVal s As String) As System.Type
        Dim s1 As System.Type

        Select Case s
            Case "BigInt"
                s1 = GetType(Long)
            Case "Boolean"
                s1 = GetType(Boolean)
            Case "Char"
                s1 = GetType(String)
            Case "String"
                s1 = GetType(String)
            Case "DateTime"
                s1 = GetType(String)
            Case "Decimal"
                s1 = GetType(Decimal)
            Case "Double"
                s1 = GetType(Double)
            Case "Integer"
                s1 = GetType(Integer)
            Case "Number"
                s1 = GetType(Decimal)
            Case "SmallInt"
                s1 = GetType(Short)
            Case "Varchar"
                s1 = GetType(String)
            Case Else
                s1 = GetType(String)
        End Select

        Return s1
    End Function
    ''' <summary>
    ''' Keys the row by what it builds from the current structure; an empty or Nothing key, or one
    ''' already in the table, returns False and adds nothing.
    ''' </summary>
    Public Function Add(ByVal hr As EvvaRelRow) As Boolean
        Dim b As Boolean = True
        Dim key As String

        key = hr.BuildKey(fs)


        If Not key Is Nothing And key <> "" Then
            ' Add is done under the table's SyncRoot lock, so concurrent Add calls don't
            ' interleave.
            SyncLock ht.SyncRoot
                Try
                    ht.Add(key, hr)
                Catch e As System.ArgumentException
                    b = False
                End Try
            End SyncLock
        Else
            b = False
        End If

        Return b

    End Function

    ''' <summary>
    ''' Uses the caller's key as is, without building one from the structure; a duplicate key
    ''' returns False instead of throwing.
    ''' </summary>
    Public Function Add(ByVal Key As Object, ByVal Value As EvvaRelRow) As Boolean

        Dim b As Boolean = True

        SyncLock ht.SyncRoot
            Try
                SyncLock ht.SyncRoot
                    Try
                        ht.Add(Key, Value)
                    Catch e As System.ArgumentException
                        b = False
                    End Try
                End SyncLock
            Catch e As Exception
                b = False
            End Try
        End SyncLock
        Return b

    End Function


    Public Sub Clear()
        SyncLock ht.SyncRoot
            ht.Clear()
        End SyncLock
    End Sub

    Public Function DoesKeyExist(ByVal Key As Object) As Boolean
        Return ht.Contains(Key)
    End Function

    ''' <summary>
    ''' Returns Nothing when the key is absent, as the Hashtable indexer does.
    ''' </summary>
    Public Function KeyRow(ByVal Key As Object) As EvvaRelRow
        Return ht(Key)
    End Function

    Public Function Insert(ByVal Key As Object, ByVal Value As EvvaRelRow) As Boolean
        Return Add(Key, Value)
    End Function

    ''' <summary>
    ''' Replaces the row only when the key already exists; it never adds one.
    ''' </summary>
    Public Function UpdateOnly(ByVal Key As Object, ByVal Value As EvvaRelRow) As Boolean

        If ht.Contains(Key) Then
            ht(Key) = Value
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Overwrites an existing key, and otherwise adds the row through Add.
    ''' </summary>
    Public Function UpdateOrInsert(ByVal Key As Object, ByVal Value As EvvaRelRow) As Boolean

        If ht.Contains(Key) Then
            ht(Key) = Value
            Return True
        Else
            Add(Key, Value)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Removal goes by key alone; Value is not consulted.
    ''' </summary>
    Public Function DeleteOnKeyMatch(ByVal Key As Object, ByVal Value As EvvaRelRow) As Boolean

        If ht.Contains(Key) Then
            ht.Remove(Key)
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' The new row gets this table's structure but is not added; call Add to store it.
    ''' </summary>
    Public Function GetNewRow() As EvvaRelRow
        Return New EvvaRelRow(fs)
    End Function

    ''' <summary>
    ''' Must be called before GetNext; changing the table afterwards makes the next MoveNext throw,
    ''' as Hashtable enumerators do.
    ''' </summary>
    Public Sub InitEnumerator()
        myEnumerator = ht.GetEnumerator()
    End Sub

    ''' <summary>
    ''' Returns rows in hashtable order, not insertion order, and Nothing at the end or if
    ''' InitEnumerator was never called.
    ''' </summary>
    Public Function GetNext() As EvvaRelRow

        Dim r As EvvaRelRow = Nothing

        If Not myEnumerator Is Nothing Then
            If myEnumerator.MoveNext Then
                r = myEnumerator.Value
            Else
                r = Nothing
            End If
        End If

        Return r

    End Function

    ''' <summary>
    ''' Serializes this whole object to FilePath, truncating any existing file; returns False with
    ''' LastError left empty when no lock could be had within the timeout.
    ''' </summary>
    Public Function Write() As Boolean

        Dim frmtr As BinaryFormatter
        Dim fs As FileStream = Nothing

        m_LastError = ""
        Write = True
        Try
            Dim v As EvvaRelTable = Me
            fs = GetLockedFileHandle(FileMode.Create, FileAccess.Write)
            If Not (fs Is Nothing) Then
                frmtr = New BinaryFormatter()
                frmtr.Serialize(fs, v)
            Else
                Write = False
            End If
        Catch ex As Exception
            Write = False
            m_LastError = ex.Message
            Dim strInner As String = ""
            Dim strStack As String = ""
            If Not (ex.InnerException Is Nothing) Then
                If Not (ex.InnerException.Message Is Nothing) Then
                    strInner = ex.InnerException.Message
                End If
            End If
            If Not (ex.StackTrace Is Nothing) Then
                strStack = ex.StackTrace
            End If
            ' LastError becomes the message, the inner exception's message and the stack trace, on
            ' separate lines.
            m_LastError += vbCrLf + strInner + vbCrLf + strStack
        Finally
            CleanupFileStream(fs)
        End Try

        Return Write

    End Function

    Public Function Write(ByVal sFilePath As String) As Boolean
        m_FilePath = sFilePath
        Return Write()
    End Function

    ''' <summary>
    ''' Returns a new table loaded from the file and leaves this instance unchanged, so the caller
    ''' must use the returned object.
    ''' </summary>
    Public Function Read() As EvvaRelTable

        Dim frmtr As BinaryFormatter
        Dim fs As FileStream = Nothing

        m_LastError = ""
        Try
            Dim v As EvvaRelTable
            If File.Exists(m_FilePath) Then
                fs = GetLockedFileHandle(FileMode.Open, FileAccess.Read)
                If Not (fs Is Nothing) Then
                    frmtr = New BinaryFormatter()
                    ' The binder lets a stored type name resolve against the types loaded now.
                    frmtr.Binder = New EvvaRelTableBinder
                    v = frmtr.Deserialize(fs)
                    Read = v
                Else
                    Read = Nothing
                End If
            Else
                ' A missing file gives Nothing with this message, without trying to open it.
                m_LastError = "HashTable File does not exist"
                Read = Nothing
            End If
        Catch ex As Exception
            Read = Nothing
            m_LastError = ex.Message
            Dim strInner As String = ""
            Dim strStack As String = ""
            If Not (ex.InnerException Is Nothing) Then
                If Not (ex.InnerException.Message Is Nothing) Then
                    strInner = ex.InnerException.Message
                End If
            End If
            If Not (ex.StackTrace Is Nothing) Then
                strStack = ex.StackTrace
            End If
            m_LastError += vbCrLf + strInner + vbCrLf + strStack
        Finally
            CleanupFileStream(fs)
        End Try

        Return Read
    End Function

    Public Function Read(ByVal sFilePath As String) As EvvaRelTable
        m_FilePath = sFilePath
        Return Read()
    End Function

    ''' <summary>
    ''' Opens FilePath with FileShare.None, so no other stream can hold the file while Write or Read
    ''' runs. After each failed open it sleeps one second and counts; it stops once the count
    ''' exceeds FileTimeout. With FileTimeout = 2 it tries three times, sleeps three seconds in all
    ''' and returns Nothing; with 0 or less it tries once.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As System.IO.FileMode, _
                                       ByVal fa As System.IO.FileAccess) As FileStream

        Dim tryAgain As Boolean = True
        Dim fs As FileStream = Nothing
        Dim b As Boolean = False

        Dim iCount As Integer = 0

        While (tryAgain)
            Try
                fs = New FileStream(m_FilePath, fm, fa, System.IO.FileShare.None)
                b = True
                tryAgain = False
            Catch e As Exception
                fs = Nothing
                tryAgain = True
            Finally
                If Not b Then
                    iCount = iCount + 1
                    System.Threading.Thread.Sleep(1000)
                    If iCount > m_FileTimeout Then
                        tryAgain = False
                    End If
                Else
                    tryAgain = False
                End If
            End Try
        End While

        If fs Is Nothing Then b = False

        Return fs

    End Function

End Class

''' <summary>
''' Resolves stored type names by their last name part, so a row type can be found even if its
''' namespace or assembly name differs from when it was saved.
''' </summary>
Public NotInheritable Class EvvaRelTableBinder
    Inherits SerializationBinder

    ''' <summary>
    ''' Hashtable and ArrayList resolve directly. Any other name is cut to its last part after '.'
    ''' and then '+': "Foo.Bar+Row" splits on '.' into "Bar+Row", then on '+' into "Row". Returning
    ''' Nothing leaves the formatter to its default binding.
    ''' </summary>
    Public Overloads Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As System.Type

        Dim an As String = ""
        Dim tn As String = ""
        Dim sLike As String = ""

        Dim assmname As String = System.AppDomain.CurrentDomain.FriendlyName
        If InStr(assmname, ".") > 0 Then an = assmname.Substring(0, InStr(assmname, ".") - 1) Else an = assmname

        ' An exact name match for these two collection types skips the assembly scan.
        If typeName = "System.Collections.Hashtable" Then
            Return System.Type.GetType("System.Collections.Hashtable")
        ElseIf typeName = "System.Collections.ArrayList" Then
            Return System.Type.GetType("System.Collections.ArrayList")
        ElseIf InStr(typeName, ".") > 0 Then
            Dim d() As String = typeName.Split(CChar("."))
            sLike = d(d.GetUpperBound(0))
        ElseIf InStr(typeName, "+") > 0 Then
            Dim d() As String = typeName.Split(CChar("+"))
            sLike = d(d.GetUpperBound(0))
        End If
        If InStr(sLike, ".") > 0 Then
            Dim d() As String = sLike.Split(CChar("."))
            sLike = d(d.GetUpperBound(0))
        ElseIf InStr(sLike, "+") > 0 Then
            Dim d() As String = sLike.Split(CChar("+"))
            sLike = d(d.GetUpperBound(0))
        End If

        tn = Nothing
        tn = GetEvvaRelType(sLike)
        If Not tn Is Nothing Then
            ' Type.GetType is given the bare full name, with no assembly part.
            Return System.Type.GetType(tn)
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Scans every type in every loaded assembly for a full name with sLike as a whole part between
    ''' '.' or '+'. The scan does not stop at a match: a later type matched by the '.' split
    ''' replaces an earlier result, and the '+' split is tried only while nothing has matched.
    ''' Returns Nothing if no type matches.
    ''' </summary>
    Private Function GetEvvaRelType(ByVal sLike As String) As String

        Dim a As System.Reflection.Assembly
        Dim assList As System.Reflection.Assembly()

        assList = System.AppDomain.CurrentDomain.GetAssemblies()
        Dim nms As String() = Nothing
        Dim nms1 As String() = Nothing
        Dim nm As String = Nothing
        Dim ty As System.Type
        Dim tn As String = Nothing

        For Each a In assList

            For Each ty In a.GetTypes()
                ' InStr only screens out unrelated names; the whole-part comparisons below stop
                ' "Row" from matching a type named "RowSet".
                If InStr(ty.FullName, sLike) > 0 Then
                    nms = ty.FullName.Split(CChar("."))
                    nms1 = ty.FullName.Split(CChar("+"))
                    For Each nm In nms
                        If nm = sLike Then
                            tn = ty.FullName
                            Exit For
                        End If
                    Next nm
                    If tn Is Nothing Then
                        For Each nm In nms1
                            If nm = sLike Then
                                tn = ty.FullName
                                Exit For
                            End If
                        Next nm
                    End If
                End If
            Next

        Next

        Return tn

    End Function

End Class
