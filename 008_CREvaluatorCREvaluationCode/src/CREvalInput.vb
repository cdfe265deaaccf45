' Typed lists hold evaluator parameters, sets of those parameters, and stored evaluator function
' definitions, and a serializable container pairs one definition with its parameter sets.
' CRCodeStoreFunctions persists the function definitions as an XML file that it opens with
' FileShare.None. Its create, replace and remove calls each run in the same order:
' LoadCodeStoreItems deserializes the file into m_CodeStoreItems, the change is made in memory,
' and WriteCodeStoreItems reopens the file with FileMode.Create and serializes the list back. The
' open stream sits in infile_stream, which all of these methods share, and Cleanup closes it
' before each new open and at the end of each operation.
#Region "Imports statements"
Imports System.Runtime.Serialization
#End Region


#Region "ParameterCollection Class"
<Serializable()> _
Public Class CREvalParamCollection
    Inherits System.Collections.CollectionBase

#Region "Private member variables"
    ''' <summary>
    ''' Holds a value kept on the collection itself, separate from its elements; it is only stored
    ''' and returned here.
    ''' </summary>
    Private m_ReturnValue As Object
#End Region

#Region "Public member variables"
#End Region


#Region "Property Returns The Full Param Class"
    ''' <summary>
    ''' Reads and writes go straight to InnerList, so an index outside 0 to Count-1 throws
    ''' ArgumentOutOfRangeException, and a getter cast fails on an element of another type.
    ''' </summary>
    Public Default Property Item(ByVal idx As Integer) As CREvalParam
        Get
            Return CType(InnerList(idx), CREvalParam)
        End Get
        Set(ByVal Value As CREvalParam)
            InnerList(idx) = Value
        End Set
    End Property
#End Region

#Region "Return a single parameter based on the parameter name"
    ''' <summary>
    ''' Scans the whole list without stopping at a match, so when names repeat, the last matching
    ''' parameter is returned; an unknown name returns Nothing.
    ''' </summary>
    Public Function ItemData(ByVal Index As String) As CREvalParam
        Dim idx As Integer = -1
        Dim tpar As CREvalParam

        For Each tpar In InnerList
            If tpar.ParameterName = Index Then
                idx = InnerList.IndexOf(tpar)
            End If
        Next
        If idx < 0 Then
            Return Nothing
        End If
        tpar = CType(InnerList(idx), CREvalParam)
        Return tpar

    End Function
#End Region

#Region "Overload Removals by Index (int) or by Name (string)"
    ''' <summary>
    ''' An element not in the list gives index -1, and indexing with -1 throws
    ''' ArgumentOutOfRangeException, so this only returns for an element already present.
    ''' </summary>
    Public Function ItemData(ByVal parm As CREvalParam) As CREvalParam
        Dim idx As Integer

        idx = InnerList.IndexOf(parm)
        Return CType(InnerList(idx), CREvalParam)
    End Function

    ''' <summary>
    ''' Sets TestValue on every parameter with this name, not just the first. It returns True if at
    ''' least one matched and False if none did.
    ''' </summary>
    Public Function SetValue(ByVal Index As String, ByVal obj As Object) As Boolean
        Dim v_retval As Boolean = False
        Dim tpar As CREvalParam

        For Each tpar In InnerList
            If tpar.ParameterName = Index Then
                tpar.TestValue = obj
                v_retval = True
            End If
        Next
        Return v_retval
    End Function

    Public Function IndexOf(ByVal parm As CREvalParam) As Integer
        Dim idx As Integer

        idx = InnerList.IndexOf(parm)
        Return idx

    End Function

    ''' <summary>
    ''' Like the name lookup above, this returns the index of the last parameter with the given
    ''' name, or -1 when no name matches.
    ''' </summary>
    Public Function IndexOf(ByVal Index As String) As Integer
        Dim idx As Integer = -1
        Dim tpar As CREvalParam

        For Each tpar In InnerList
            If tpar.ParameterName = Index Then
                idx = InnerList.IndexOf(tpar)
            End If
        Next

        Return idx

    End Function

    Public Sub Remove(ByVal parm As CREvalParam)
        InnerList.Remove(parm)
    End Sub

    ''' <summary>
    ''' Removes the last parameter with the given name, if any. The result is Nothing in every case,
    ''' so callers cannot tell from it whether anything was removed.
    ''' </summary>
    Public Function Remove(ByVal Index As String) As CREvalParam
        Dim idx As Integer = -1
        Dim tpar As CREvalParam

        For Each tpar In InnerList
            If tpar.ParameterName = Index Then
                idx = InnerList.IndexOf(tpar)
            End If
        Next

        If idx < 0 Then
            Return Nothing
        End If
        tpar = CType(InnerList(idx), CREvalParam)
        If Not tpar Is Nothing Then
            InnerList.Remove(tpar)
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' The element is fetched by position but removed by value, and ArrayList.Remove drops the
    ''' first element equal to it. That can be an earlier slot when the same object appears twice.
    ''' An out-of-range index throws.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim tpar As CREvalParam

        tpar = CType(InnerList(Index), CREvalParam)
        If Not tpar Is Nothing Then
            InnerList.Remove(tpar)
        End If
    End Sub
#End Region

#Region "Provide Add methods that can be overloaded"
    ''' <summary>
    ''' The cast makes a non-CREvalParam argument throw InvalidCastException before anything is
    ''' added.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        InnerList.Add(CType(Value, CREvalParam))
    End Sub

    Public Function Add(ByVal Value As CREvalParam) As CREvalParam
        InnerList.Add(Value)
        Return (Value)
    End Function
#End Region

#Region "Return the number of parameters"
    Public Function ParameterCount() As Integer
        ParameterCount = InnerList.Count
    End Function
#End Region

#Region "Property returns the CR Evaluator Return Value"
    Public Property ReturnValue() As Object
        Get
            Return m_ReturnValue
        End Get
        Set(ByVal Value As Object)
            m_ReturnValue = Value
        End Set
    End Property
#End Region

End Class
#End Region

#Region "TestDataCollection Class"
<Serializable()> _
Public Class CREvalTestDataCollection
    Inherits System.Collections.CollectionBase

#Region "Private member variables"
#End Region

#Region "Property Returns The Full Param Class"
    ''' <summary>
    ''' Each element of this list is a whole CREvalParamCollection, so one entry carries a complete
    ''' set of named parameters.
    ''' </summary>
    Public Default Property Item(ByVal idx As Integer) As CREvalParamCollection
        Get
            Return CType(InnerList(idx), CREvalParamCollection)
        End Get
        Set(ByVal Value As CREvalParamCollection)
            InnerList(idx) = Value
        End Set
    End Property
#End Region

#Region "Overload Removals by Parameter Class or by Index (int)"
    Public Function IndexOf(ByVal parm As CREvalParamCollection) As Integer
        Dim idx As Integer

        idx = InnerList.IndexOf(parm)
        Return idx

    End Function

    Public Sub Remove(ByVal parm As CREvalParamCollection)
        InnerList.Remove(parm)
    End Sub

    ''' <summary>
    ''' As in the parameter collection, the element is found by position but removed by value, so
    ''' ArrayList drops the first element equal to it.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim tpar As CREvalParamCollection

        tpar = CType(InnerList(Index), CREvalParamCollection)
        If Not tpar Is Nothing Then
            InnerList.Remove(tpar)
        End If
    End Sub
#End Region

#Region "Provide Add methods that can be overloaded"
    ''' <summary>
    ''' Rejects anything that is not a CREvalParamCollection with InvalidCastException before it
    ''' reaches the list.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        InnerList.Add(CType(Value, CREvalParamCollection))
    End Sub

    Public Function Add(ByVal Value As CREvalParamCollection) As CREvalParamCollection
        InnerList.Add(Value)
        Return (Value)
    End Function
#End Region

#Region "Return the number of parameters"
    Public Function ListCount() As Integer
        Return InnerList.Count
    End Function
#End Region
End Class
#End Region

#Region "CRCodeStoreFunctions class"
''' <summary>
''' The caller owns the lifetime of the file stream. Any public call that loads the file can leave
''' it open with an exclusive lock until Cleanup runs.
''' </summary>
Public Class CRCodeStoreFunctions
#Region "Private member variables"
    Private m_Filename As String
    Private m_CodeStoreItems As CRCodeStoreItems
    Private m_FileTimeout As Integer
    ''' <summary>
    ''' The one stream shared by load, write and locking. It stays open between a successful load
    ''' and the next Cleanup, holding the lock for that time.
    ''' </summary>
    Private infile_stream As System.IO.FileStream
#End Region

#Region "Constructors"
    Public Sub New(ByVal filename As String, ByVal FileTimeout As Integer)
        m_Filename = filename
        m_CodeStoreItems = Nothing
        ' Timeouts below 30 are raised to 30, so 10 becomes 30 and 45 stays 45. The lock retry
        ' loop therefore always waits at least about 30 seconds before giving up.
        If FileTimeout < 30 Then
            m_FileTimeout = 30
        Else
            m_FileTimeout = FileTimeout
        End If
    End Sub

    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
            infile_stream.Close()
            infile_stream = Nothing
        End If
    End Sub
#End Region

#Region "Properties Returns Codestore XML Filename"
    Public ReadOnly Property Filename() As String
        Get
            Return m_Filename
        End Get
    End Property
#End Region

#Region "Properties Returns or Sets Codestore Timeout"
    Public ReadOnly Property FileTimeout() As Integer
        Get
            Return m_FileTimeout
        End Get
    End Property

    Public Property CodeStoreItems() As CRCodeStoreItems
        Get
            Return m_CodeStoreItems
        End Get
        Set(ByVal Value As CRCodeStoreItems)
            m_CodeStoreItems = Value
        End Set
    End Property
#End Region

#Region "Function removes a code store item from the list"
    ''' <summary>
    ''' Returns False when the file is missing, cannot be loaded, or has no function of that name.
    ''' In those cases the file is not rewritten. The loaded list stays in CodeStoreItems
    ''' afterwards.
    ''' </summary>
    Public Function RemoveCodeStoreItem(ByVal FunctionName As String) As Boolean
        Dim res As Boolean = True
        If System.IO.File.Exists(m_Filename) Then
            res = LoadCodeStoreItems()
            If res = False Then
                Return res
            End If
        Else
            'The file doesn't exist, this should be an error, so return false.
            Return False
        End If

        'Remove this function name
        res = m_CodeStoreItems.Remove(FunctionName)

        'If successful function remove, then write CodeStore items back to file
        If (res = True) Then
            res = WriteCodeStoreItems()
        End If
        ' Closes the stream that a successful load left open, for example when the name was not
        ' found and nothing was written.
        Me.Cleanup()

        Return res
    End Function
#End Region

#Region "Function attempts to create/replace the code store item"
    Public Function CreateOrReplaceCodeStoreItem(ByVal cs As CREvaluatorInterface) As Boolean
        Dim idx As Integer = -1
        Dim res As Boolean = True

        ' A Nothing argument counts as success and leaves the file untouched.
        If cs Is Nothing Then
            Return True
        End If

        'If the codestore file exists, make sure it can be updated first
        If (System.IO.File.Exists(m_Filename)) Then
            'Load any codestore items
            If (LoadCodeStoreItems() = False) Then
                ' A failed load has already closed the stream and cleared the list inside
                ' LoadCodeStoreItems, so returning here leaves nothing open.
                Return False
            End If
        Else
            'Create a codestore items class if it does not exist
            m_CodeStoreItems = New CRCodeStoreItems()

        End If

        'If m_CodeStoreItems is valid (codestore file exists and relevent components can be locked)
        If Not m_CodeStoreItems Is Nothing Then
            ' Name lookup returns the last match, so with duplicate names only the last stored
            ' entry is replaced.
            idx = m_CodeStoreItems.IndexOf(cs.FunctionName)

            'replace existing code store item, or add a new one
            If (idx >= 0) Then

                ' Fields are copied onto the stored object rather than swapping in cs, so the
                ' stored object's identity stays the same.
                m_CodeStoreItems(idx).FunctionName = cs.FunctionName
                m_CodeStoreItems(idx).Code = cs.Code

                m_CodeStoreItems(idx).Imports = cs.Imports
                m_CodeStoreItems(idx).LastError = cs.LastError
                m_CodeStoreItems(idx).Params = cs.Params
                m_CodeStoreItems(idx).ReturnType = cs.ReturnType
                m_CodeStoreItems(idx).ReturnValue = cs.ReturnValue
                m_CodeStoreItems(idx).IsValid = cs.IsValid
                m_CodeStoreItems(idx).GroupName = cs.GroupName

                ' A stored GroupName that is Nothing, empty or only spaces is saved as "Default".
                ' A newly added item gets no such default and keeps whatever GroupName it has.
                If m_CodeStoreItems(idx).GroupName Is Nothing Then
                    m_CodeStoreItems(idx).GroupName = "Default"
                End If

                If (m_CodeStoreItems(idx).GroupName.Trim() = "") Then
                    m_CodeStoreItems(idx).GroupName = "Default"
                End If


            Else
                ' A new item is stored by reference, so later changes the caller makes to cs also
                ' affect this list until it is cleared.
                m_CodeStoreItems.Add(cs)
            End If

            'Write the new code store item into the code store file
            res = Me.WriteCodeStoreItems()

            'Cleanup.
            m_CodeStoreItems = Nothing
        End If

        Me.Cleanup()

        Return res
    End Function
#End Region

#Region "Attempts to read the codestore items list from xml file"
    ''' <summary>
    ''' Clears the list and closes any stream before opening, so a failed load never leaves stale
    ''' items behind. On success the file stays open and locked for reading until Cleanup runs.
    ''' </summary>
    Public Function LoadCodeStoreItems() As Boolean

        Dim res As Boolean = True

        m_CodeStoreItems = Nothing

        Me.Cleanup()

        Try
            ' When the lock cannot be taken within the timeout, this branch is skipped. The list
            ' is then still Nothing, so the Finally block turns the result into False.
            If GetLockedFileHandle(System.IO.FileMode.Open, System.IO.FileAccess.Read) Then
                If Not infile_stream Is Nothing Then

                    Dim reader As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(CRCodeStoreItems))

                    ' Malformed or incompatible XML makes Deserialize throw, which the Catch turns
                    ' into a False result with no list.
                    m_CodeStoreItems = DirectCast(reader.Deserialize(infile_stream), CRCodeStoreItems)

                    res = True
                Else
                    res = False
                End If
            End If
        Catch ex As System.Exception
            res = False
            m_CodeStoreItems = Nothing
            Me.Cleanup()
        Finally
            ' The result is decided here only by whether a list was produced. That covers a lock
            ' timeout, an exception and a null stream alike.
            If m_CodeStoreItems Is Nothing Then
                res = False
                Me.Cleanup()
            Else
                res = True
            End If
        End Try

        Return res
    End Function
#End Region

#Region "Attempts to write the codestore items xml file to disk"
    ''' <summary>
    ''' Closes the stream still open from the load before reopening the file. The read lock is
    ''' therefore released for a moment before the write lock is taken.
    ''' </summary>
    Private Function WriteCodeStoreItems() As Boolean
        Dim res As Boolean = False

        Try
            Me.Cleanup()

            'If the file is writable
            If Me.GetLockedFileHandle(System.IO.FileMode.Create, System.IO.FileAccess.Write) Then
                Dim writer As System.Xml.Serialization.XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(CRCodeStoreItems))
                writer.Serialize(infile_stream, m_CodeStoreItems)
                res = True
            Else
                res = False
            End If
        Catch ex As System.Exception
            res = False
        Finally
            ' The stream is always closed here, whether the write succeeded or threw.
            Me.Cleanup()
        End Try

        Return res
    End Function
#End Region

#Region "Synchronizes file access through exclusive file locking"
    ''' <summary>
    ''' Tries to open the file exclusively once per second. Each failed attempt adds one to
    ''' seconds_elapsed and sleeps 1000 ms. The loop stops after the attempt that pushes the count
    ''' past m_FileTimeout, so a timeout of 30 allows 31 failed attempts and about 31 seconds.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As System.IO.FileMode, ByVal fa As System.IO.FileAccess) As Boolean

        Dim Retry As Boolean = True
        Dim file_open As Boolean = False
        Dim seconds_elapsed As Integer = 0

        While Retry

            Try
                ' FileShare.None makes the open fail while any other handle, in this process or
                ' another, has the file open. That failure is what the retry loop waits out.
                infile_stream = New System.IO.FileStream(m_Filename, fm, fa, System.IO.FileShare.None)
                file_open = True
                Retry = False

            Catch ex As Exception
                infile_stream = Nothing
                Retry = True

            Finally
                ' This runs after both success and failure. A success ends the loop without
                ' sleeping, while each failure, including the last one, sleeps one second first.
                If (file_open = False) Then
                    seconds_elapsed += 1
                    System.Threading.Thread.Sleep(1000)

                    If (seconds_elapsed > m_FileTimeout) Then
                        Retry = False
                    End If
                Else
                    Retry = False
                End If
            End Try

        End While

        ' A stream of Nothing is treated as not open, whatever file_open says.
        If infile_stream Is Nothing Then
            file_open = False
        End If

        Return file_open

    End Function
#End Region


End Class

#End Region


#Region "CodeStoreItems class"
<Serializable()> _
Public Class CRCodeStoreItems
    Inherits System.Collections.CollectionBase

#Region "Private member variables"
#End Region


#Region "Property Returns The Full Param Class"
    Public Default Property Item(ByVal idx As Integer) As CREvaluatorInterface
        Get
            Return CType(InnerList(idx), CREvaluatorInterface)
        End Get
        Set(ByVal Value As CREvaluatorInterface)
            InnerList(idx) = Value
        End Set
    End Property
#End Region

#Region "Return a single parameter based on the parameter name"
    ''' <summary>
    ''' Scans the whole list and returns the last function whose FunctionName matches, or Nothing if
    ''' none does.
    ''' </summary>
    Public Function ItemData(ByVal Index As String) As CREvaluatorInterface
        Dim cs As CREvaluatorInterface
        Dim idx As Integer = -1

        For Each cs In InnerList
            If cs.FunctionName = Index Then
                idx = InnerList.IndexOf(cs)
            End If
        Next
        If idx < 0 Then
            Return Nothing
        End If
        cs = CType(InnerList(idx), CREvaluatorInterface)
        Return cs

    End Function
#End Region

#Region "Overload Removals by Index (int) or by Name (string)"
    ''' <summary>
    ''' A function not in the list gives index -1, and indexing with -1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal parm As CREvaluatorInterface) As CREvaluatorInterface
        Dim idx As Integer

        idx = InnerList.IndexOf(parm)
        Return CType(InnerList(idx), CREvaluatorInterface)
    End Function

    Public Function IndexOf(ByVal func As CREvaluatorInterface) As Integer
        Dim idx As Integer

        idx = InnerList.IndexOf(func)
        Return idx
    End Function

    ''' <summary>
    ''' Returns the index of the last function with this name, or -1. The create-or-replace path
    ''' relies on this value to choose between replacing and adding.
    ''' </summary>
    Public Function IndexOf(ByVal Index As String) As Integer
        Dim cs As CREvaluatorInterface
        Dim idx As Integer = -1

        For Each cs In InnerList
            If cs.FunctionName = Index Then
                idx = InnerList.IndexOf(cs)
            End If
        Next

        Return idx

    End Function

    Public Sub Remove(ByVal func As CREvaluatorInterface)
        InnerList.Remove(func)
    End Sub

    ''' <summary>
    ''' Removes only the last function with this name. It returns False when no name matches, and
    ''' RemoveCodeStoreItem uses that result to decide whether to rewrite the file.
    ''' </summary>
    Public Function Remove(ByVal Index As String) As Boolean
        Dim cs As CREvaluatorInterface
        Dim idx As Integer = -1
        Dim res As Boolean = True

        For Each cs In InnerList
            If cs.FunctionName = Index Then
                idx = InnerList.IndexOf(cs)
            End If
        Next

        If (idx >= 0) Then

            cs = CType(InnerList(idx), CREvaluatorInterface)
            If Not cs Is Nothing Then
                InnerList.Remove(cs)
            End If
        Else
            res = False
        End If

        Return res
    End Function

    ''' <summary>
    ''' Fetches by position but removes by value, so ArrayList drops the first element equal to it.
    ''' An out-of-range index throws.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim cs As CREvaluatorInterface

        cs = CType(InnerList(Index), CREvaluatorInterface)
        If Not cs Is Nothing Then
            InnerList.Remove(cs)
        End If
    End Sub
#End Region

#Region "Provide Add methods that can be overloaded"
    ''' <summary>
    ''' Throws InvalidCastException for anything that is not a CREvaluatorInterface, before the list
    ''' changes.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        InnerList.Add(CType(Value, CREvaluatorInterface))
    End Sub

    Public Function Add(ByVal Value As CREvaluatorInterface) As CREvaluatorInterface
        InnerList.Add(Value)
        Return (Value)
    End Function
#End Region

#Region "Return the number of functions"
    Public Function FunctionCount() As Integer
        Return InnerList.Count
    End Function
#End Region

End Class

#End Region

#Region "CREvalInputs Class"
''' <summary>
''' Serialization is custom. GetObjectData writes two named entries, and the matching constructor
''' reads them back under the same names.
''' </summary>
<Serializable()> _
Public Class CREvalInputs
    Implements ISerializable

#Region "Private member variables"
    Private m_EvalInterface As CREvaluatorInterface
    Private m_TestCollection As CREvalTestDataCollection
#End Region

#Region "Constructors"
    Public Sub New()
        m_EvalInterface = Nothing
        m_TestCollection = Nothing
    End Sub

    ''' <summary>
    ''' Each field is restored on its own. If an entry is missing or cannot be converted, GetValue
    ''' throws and only that field ends up Nothing, so a partly readable stream still yields an
    ''' object.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            m_EvalInterface = New CREvaluatorInterface()
            m_EvalInterface = CType(info.GetValue("m_EvalInterface", GetType(CREvaluatorInterface)), CREvaluatorInterface)
        Catch ex As Exception
            m_EvalInterface = Nothing
        End Try

        Try
            m_TestCollection = New CREvalTestDataCollection()
            m_TestCollection = CType(info.GetValue("m_TestCollection", GetType(CREvalTestDataCollection)), CREvalTestDataCollection)
        Catch ex As Exception
            m_TestCollection = Nothing
        End Try
    End Sub
#End Region

#Region "Function adds stream data for serialization"
    ''' <summary>
    ''' These entry names must match the ones the deserialization constructor reads, or the fields
    ''' come back as Nothing.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("m_EvalInterface", m_EvalInterface)
        info.AddValue("m_TestCollection", m_TestCollection)
    End Sub
#End Region

#Region "Returns or sets the evaluator interface"
    Public Property EvalInterface() As CREvaluatorInterface
        Get
            Return m_EvalInterface
        End Get
        Set(ByVal Value As CREvaluatorInterface)
            m_EvalInterface = Value
        End Set
    End Property
#End Region

#Region "Returns or sets the evaluator testdatacollection"
    Public Property TestCollection() As CREvalTestDataCollection
        Get
            Return m_TestCollection
        End Get
        Set(ByVal Value As CREvalTestDataCollection)
            m_TestCollection = Value
        End Set
    End Property
#End Region

End Class
#End Region
