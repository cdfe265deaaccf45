' Reads and writes a CRFileStructureMetaData object as "<folder>\<name>.xml" with XmlSerializer,
' and records the last failure as an error code, message and state. It also reflects over a list
' of assemblies to collect distinct public type names and namespaces. Each namespace is then
' broken into sorted trigger/value pairs, where the trigger is a dotted prefix and the value is
' the segment that follows it. The remaining types are a serializable assembly record and a typed
' collection of those records with name lookup. Every serializable type writes and reads the same
' string keys in GetObjectData and in its deserialization constructor.
Imports System.Xml.Serialization

Namespace CRAdmin

''' <summary>
''' The error fields are set on each failure but only m_ErrorState is reset on success, so
''' CurrentErrorCode and CurrentErrorMsg keep describing the most recent failure.
''' </summary>
Public Class Server_FileStructureMetaDataFunctions

#Region "Class Level Vars"
    Private m_CurrentVersion As System.Version
    ''' <summary>
    ''' Set True only while a save is writing its file; a save that finds it True returns False at
    ''' once. Being per instance, it only guards saves made through the same object.
    ''' </summary>
    Private m_IsLocked As Boolean
    Private m_ErrorState As ErrorState
    Private m_CurrentErrorCode As ErrorCodes
    Private m_CurrentErrorMsg As String
    Private m_AppDomain As String
    ''' <summary>
    ''' Filled from Server_ApplicationDomainFunctions.GetAppDomain in the constructor.
    ''' </summary>
    Private m_AppDomainStruct As CRApplicationDomain
    ''' <summary>
    ''' Stays Nothing until GetFileStructureMetaData succeeds, and a later failed load leaves the
    ''' previously loaded object in place.
    ''' </summary>
    Private m_FsMD As CRFileStructureMetaData
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Resolves the named application domain, caches the running assembly's version for the Version
    ''' property, and starts unlocked so the first save can proceed.
    ''' </summary>
    Public Sub New(ByVal AppDomain As String)
        Dim appDomainFunctions As New Server_ApplicationDomainFunctions
        m_AppDomainStruct = appDomainFunctions.GetAppDomain(AppDomain)
        m_AppDomain = AppDomain
        appDomainFunctions = Nothing
        GetVersion()
        IsLocked = False
    End Sub
#End Region

#Region "Properties"

    Private Property IsLocked() As Boolean
        Get
            Return m_IsLocked
        End Get
        Set(ByVal Value As Boolean)
            m_IsLocked = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing before the first successful load.
    ''' </summary>
    Public ReadOnly Property FileStructureMetaData() As CRFileStructureMetaData
        Get
            Return m_FsMD
        End Get
    End Property

    ''' <summary>
    ''' Depends on GetVersion having run in the constructor; the text is the four-part
    ''' System.Version form.
    ''' </summary>
    Public ReadOnly Property Version() As String
        Get
            Return m_CurrentVersion.ToString()
        End Get
    End Property

    Public ReadOnly Property CurrentErrorMsg() As String
        Get
            Return m_CurrentErrorMsg
        End Get
    End Property

    Public ReadOnly Property CurrentErrorCode() As Server_FileStructureMetaDataFunctions.ErrorCodes
        Get
            Return m_CurrentErrorCode
        End Get
    End Property

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' GetExecutingAssembly is the assembly containing this class, not the calling program.
    ''' </summary>
    Private Sub GetVersion()
        Dim ass As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        m_CurrentVersion = ass.GetName().Version()
    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' File.Exists returns False rather than throwing for Nothing, empty or invalid paths and for
    ''' files the caller cannot access.
    ''' </summary>
    Public Function DoesFileExist(ByVal sFilename As String) As Boolean
        If Not (System.IO.File.Exists(sFilename)) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True and fills FileStructureMetaData on success; on failure it returns False with
    ''' code SystemException and state ReadError.
    ''' </summary>
    Public Function GetFileStructureMetaData(ByVal sName As String, ByVal sFilePath As String) As Boolean
        Dim bGood As Boolean = True
        Dim myFileStream As IO.FileStream

        ' Makes sure a separator is present, so "C:\Data" and "C:\Data\" with name "Proj" both
        ' give "C:\Data\Proj.xml". An empty sFilePath throws here, before the Try, so that
        ' exception reaches the caller instead of the error fields.
        If sFilePath.Chars(sFilePath.Length - 1) <> "\" Then
            sFilePath += "\"
        End If

        Dim sFullfilename As String = sFilePath & sName & ".xml"

        Dim x As System.Xml.Serialization.XmlSerializer = Nothing
        myFileStream = Nothing
        Try
            x = New System.Xml.Serialization.XmlSerializer(GetType(CRFileStructureMetaData))
            ' FileMode.Open throws when the file is missing; the Catch turns that into the error
            ' fields.
            myFileStream = New System.IO.FileStream(sFullfilename, IO.FileMode.Open)

            m_FsMD = CType(x.Deserialize(myFileStream), CRFileStructureMetaData)

        Catch ex As Exception
            m_CurrentErrorCode = ErrorCodes.SystemException
            m_CurrentErrorMsg = ex.Message
            m_ErrorState = ErrorState.ReadError
            bGood = False
        Finally
            ' Runs on success and failure, so the file handle is released even when
            ' deserialization throws.
            If (myFileStream Is Nothing) = False Then
                myFileStream.Close()
            End If
        End Try

        If bGood Then
            ' Only runs after deserialization succeeded and sits outside the Try, so an exception
            ' from BuildFsCollection propagates to the caller, and ErrorState is not set to
            ' NoError.
            m_FsMD.BuildFsCollection()
            m_ErrorState = ErrorState.NoError
        End If

        Return bGood
    End Function

    ''' <summary>
    ''' Saves to the object's own FilePath. Exceptions that escape the two-argument overload, such
    ''' as a Nothing FsMD or an empty path, are recorded here with state SystemException rather than
    ''' WriteError.
    ''' </summary>
    Public Function SaveFileStructureMetaData(ByVal FsMD As CRFileStructureMetaData) As Boolean
        Dim bGood As Boolean = True

        Try
            bGood = SaveFileStructureMetaData(FsMD, FsMD.FilePath)
        Catch ex As Exception
            m_CurrentErrorCode = ErrorCodes.SystemException
            m_CurrentErrorMsg = ex.Message
            m_ErrorState = ErrorState.SystemException
            bGood = False
        End Try

        Return bGood
    End Function

    ''' <summary>
    ''' Writes FsMD to "&lt;sSaveToPath&gt;\&lt;FsMD.Name&gt;.xml", returning False with code
    ''' IsLocked if another save on this instance is in progress.
    ''' </summary>
    Public Function SaveFileStructureMetaData(ByVal FsMD As CRFileStructureMetaData, ByVal sSaveToPath As String) As Boolean
        Dim bGood As Boolean = True
        Dim myFileStream As IO.FileStream

        If Me.IsLocked Then
            m_CurrentErrorCode = ErrorCodes.IsLocked
            m_CurrentErrorMsg = "Project File is currently locked, please wait a moment and try your request again"
            m_ErrorState = ErrorState.WriteError
            Return False
        Else
            ' Runs before the lock is taken and outside the Try, so its exceptions leave the lock
            ' untouched and propagate to the caller.
            FsMD.BuildFsArray()

            If sSaveToPath.Chars(sSaveToPath.Length - 1) <> "\" Then
                sSaveToPath += "\"
            End If

            Dim sFullFileName As String = sSaveToPath & FsMD.Name & ".xml"
            Dim x As System.Xml.Serialization.XmlSerializer = Nothing
            myFileStream = Nothing
            ' Taken immediately before the Try so that the Finally block is guaranteed to release
            ' it.
            Me.IsLocked = True
            Try

                x = New System.Xml.Serialization.XmlSerializer(GetType(CRFileStructureMetaData))
                ' FileMode.Create overwrites any existing file of the same name.
                myFileStream = New System.IO.FileStream(sFullFileName, IO.FileMode.Create)
                x.Serialize(myFileStream, FsMD)

            Catch ex As Exception
                m_CurrentErrorCode = ErrorCodes.SystemException
                m_CurrentErrorMsg = ex.Message
                m_ErrorState = ErrorState.WriteError
                bGood = False
            Finally
                If (myFileStream Is Nothing) = False Then
                    myFileStream.Close()
                End If

                ' Released in Finally so that a failed write does not leave this instance refusing
                ' all later saves.
                Me.IsLocked = False
            End Try
        End If

        Return bGood
    End Function

#End Region

#Region "Nested Enums"
    ''' <summary>
    ''' Within this class only IsLocked and SystemException are assigned.
    ''' </summary>
    Public Enum ErrorCodes
        IsLocked
        FileExists
        FileNotExists
        ErrorCreatingFile
        FileIsReadOnly
        FileIsOffline
        SystemException
    End Enum

    ''' <summary>
    ''' This class sets NoError after a successful load, ReadError for load failures, WriteError for
    ''' lock and write failures, and SystemException for failures caught by the one-argument save.
    ''' </summary>
    Public Enum ErrorState
        NoError = 0
        ReadError = 1
        WriteError = 2
        OtherError = 3
        SystemException = 4
    End Enum
#End Region

End Class

<Serializable()> Public Class CRAssemblyInfo
    Implements System.Runtime.Serialization.ISerializable

#Region "Class Level Variable Declarations"
    ''' <summary>
    ''' This is the caller's list, not a copy, so the framework names appended by the constructor
    ''' also appear in it. Entries may be file paths or assembly names.
    ''' </summary>
    Public FileNames As ArrayList
    Public Fullname As String
    Public TypesArray As ArrayList
    Public NamespaceArray As ArrayList
    Public NamespaceTriggers As ArrayList
    ''' <summary>
    ''' Holds only the latest message; ReflectOnAssembly resets it at the start of each run.
    ''' </summary>
    Public LastError As String

#End Region

#Region "Constructors"
    ''' <summary>
    ''' A Nothing Files argument throws on the first Add. Names the caller already listed get
    ''' appended again, but AddType and AddNamespace ignore the repeats.
    ''' </summary>
    Public Sub New(ByVal Files As ArrayList)
        FileNames = Files
        Fullname = ""
        TypesArray = New ArrayList
        NamespaceArray = New ArrayList
        NamespaceTriggers = New ArrayList
        FileNames.Add("System")
        FileNames.Add("System.Windows.Forms")
        FileNames.Add("System.Drawing")
        FileNames.Add("System.Data")
        FileNames.Add("System.Xml")
        FileNames.Add("System.Web")
        FileNames.Add("Microsoft.VisualBasic")
    End Sub

    ''' <summary>
    ''' Each field is read in its own Try, so a missing key leaves just that field Nothing and the
    ''' remaining fields still load.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            FileNames = New ArrayList
            FileNames = CType(info.GetValue("FileNames", GetType(System.Collections.ArrayList)), ArrayList)
        Catch ex As Exception
            FileNames = Nothing
        End Try
        Try
            Fullname = info.GetValue("Fullname", GetType(String))
        Catch ex As Exception
            Fullname = Nothing
        End Try
        Try
            TypesArray = New ArrayList
            TypesArray = CType(info.GetValue("TypesArray", GetType(System.Collections.ArrayList)), System.Collections.ArrayList)
        Catch ex As Exception
            TypesArray = Nothing
        End Try
        Try
            NamespaceArray = New System.Collections.ArrayList
            NamespaceArray = CType(info.GetValue("NamespaceArray", GetType(ArrayList)), ArrayList)
        Catch ex As Exception
            NamespaceArray = Nothing
        End Try
        Try
            NamespaceTriggers = New System.Collections.ArrayList
            NamespaceTriggers = CType(info.GetValue("NamespaceTriggers", GetType(System.Collections.ArrayList)), ArrayList)
        Catch ex As Exception
            NamespaceTriggers = Nothing
        End Try
        Try
            LastError = info.GetValue("LastError", GetType(String))
        Catch ex As Exception
            LastError = Nothing
        End Try
    End Sub

#End Region

#Region "Serialization"

    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("FileNames", FileNames)
        info.AddValue("Fullname", Fullname)
        info.AddValue("TypesArray", TypesArray)
        info.AddValue("NamespaceArray", NamespaceArray)
        info.AddValue("NamespaceTriggers", NamespaceTriggers)
        info.AddValue("LastError", LastError)
    End Sub

#End Region

#Region "Reflection"

    ''' <summary>
    ''' Entries that are Nothing or blank are skipped, and a load failure only records LastError
    ''' before moving on. The function returns True if any assembly had its types read. Fullname
    ''' ends up holding the last loaded assembly, and TypesArray and NamespaceArray are not cleared,
    ''' so repeated calls accumulate entries.
    ''' </summary>
    Public Function ReflectOnAssembly() As Boolean
        Dim Success As Boolean = False
        LastError = ""

        For Each File As String In FileNames
            If File Is Nothing = False Then
                If File.Trim() <> "" Then
                    Dim myAss As Reflection.Assembly
                    Try
                    ' An existing path is loaded from disk; any other entry is treated as an
                    ' assembly name.
                    If System.IO.File.Exists(File) Then
                        myAss = Reflection.Assembly.LoadFrom(File)
                    Else
                        ' The listed names are loaded by a fixed full display name. Any other name
                        ' goes through partial-name lookup, which returns Nothing when it finds
                        ' nothing, and that entry is then skipped.
                        Select Case File
                            Case "mscorlib"
                                myAss = Reflection.Assembly.Load("mscorlib, Version=2.0.0.0, Culture=Neutral, PublicKeyToken=b77a5c561934e089")
                            Case "System"
                                myAss = Reflection.Assembly.Load("System, Version=2.0.0.0, Culture=Neutral, PublicKeyToken=b77a5c561934e089")
                            Case "System.Data"
                                myAss = Reflection.Assembly.Load("System.Data, Version=2.0.0.0, Culture=Neutral, PublicKeyToken=b77a5c561934e089")
                            Case "System.Xml"
                                myAss = Reflection.Assembly.Load("System.Xml, Version=2.0.0.0, Culture=Neutral, PublicKeyToken=b77a5c561934e089")
                            Case "System.Web"
                                myAss = Reflection.Assembly.Load("System.Web, Version=2.0.0.0, Culture=Neutral, PublicKeyToken=b03f5f7f11d50a3a")
                            Case "System.Windows.Forms"
                                myAss = Reflection.Assembly.Load("System.Windows.Forms, Version=2.0.0.0, Culture=Neutral, PublicKeyToken=b77a5c561934e089")
                            Case "Microsoft.VisualBasic"
                                myAss = Reflection.Assembly.Load("Microsoft.VisualBasic, Version=8.0.0.0, Culture=Neutral, PublicKeyToken=b03f5f7f11d50a3a")
                            Case "System.Drawing"
                                myAss = Reflection.Assembly.Load("System.Drawing, Version=2.0.0.0, Culture=Neutral, PublicKeyToken=b03f5f7f11d50a3a")
                            Case Else
                                myAss = Reflection.Assembly.LoadWithPartialName(File)
                        End Select
                    End If
                    Catch Ex As Exception
                        LastError = Ex.Message()
                        myAss = Nothing
                    End Try
                    If Not myAss Is Nothing Then
                        Try
                            ' Set before GetTypes, so Fullname changes even when reading the types
                            ' fails.
                            Fullname = myAss.FullName()
                            Dim myTypes As Type() = myAss.GetTypes()
                            For Each t As Type In myTypes
                                ' IsPublic is False for nested types, so only top-level public
                                ' types are kept. Storing t.Name without its namespace merges
                                ' same-named types from different namespaces into one entry.
                                If t.IsPublic Then
                                    Me.AddType(t.Name)
                                    ' Types in the global namespace pass Nothing, which is stored
                                    ' once and later skipped by BuildNamespaceTriggers.
                                    Me.AddNamespace(t.Namespace)
                                End If
                            Next
                            Success = True
                        Catch Ex As Exception
                            LastError = Ex.Message()
                        Finally
                            myAss = Nothing
                        End Try
                    End If
                End If
            End If
        Next
        Me.BuildNamespaceTriggers()
        Return Success
    End Function

    ''' <summary>
    ''' Linear, case-sensitive scan, so building the list grows quadratically with the number of
    ''' types.
    ''' </summary>
    Private Sub AddType(ByVal TypeName As String)
        Dim TypeExists As Boolean = False
        For Each t As String In TypesArray
            If t = TypeName Then
                TypeExists = True
            End If
        Next
        If TypeExists = False Then
            TypesArray.Add(TypeName)
        End If
    End Sub

    Private Sub AddNamespace(ByVal Name As String)
        Dim NamespaceExists As Boolean = False

        For Each ns As String In NamespaceArray
            If ns = Name Then
                NamespaceExists = True
            End If
        Next

        If NamespaceExists = False Then
            NamespaceArray.Add(Name)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds NamespaceTriggers from NamespaceArray as sorted, de-duplicated trigger/value pairs.
    ''' </summary>
    Private Sub BuildNamespaceTriggers()
        Dim TestArray As ArrayList
        Dim TempNSTriggerItem As NamespaceTriggerItem

        Dim TempNSArray As String()
        Dim i As Integer
        Dim count As Integer
        Dim bFailed As Boolean
        Dim temp As New Hashtable
        Dim TempString As String
        Dim TempValue As String
        Dim c(0) As Char
        c(0) = "."
        Dim split As Char() = c

        'Clear Out Namespace Triggers
        If Me.NamespaceTriggers Is Nothing = False Then
            ' A new list replaces the old one, which is also emptied, so anyone still holding the
            ' old list sees it empty.
            NamespaceTriggers.Clear()
            NamespaceTriggers = Nothing
            NamespaceTriggers = New ArrayList()
        Else
            NamespaceTriggers = New ArrayList()
        End If

        For Each CurrentNamespace As String In Me.NamespaceArray
            TestArray = New ArrayList
            ' TestArray is created first, so a skipped namespace contributes nothing to the loop
            ' at the end.
            If CurrentNamespace Is Nothing Then Continue For
            TempNSArray = CurrentNamespace.Split(split)
            If CurrentNamespace.Trim() <> "" Then
                ' For each segment after the first, the segments before it are joined into the
                ' trigger. For example, "System.Windows.Forms" gives ("System.Windows.", "Forms")
                ' at i=2 and ("System.", "Windows") at i=1, while i=0 yields an empty prefix that
                ' is dropped.
                For i = TempNSArray.GetUpperBound(0) To 0 Step -1
                    TempString = ""
                    For count = 0 To i - 1
                        If count > 0 Then
                            ' Doubled dots are avoided when a segment is empty, as with "A..B".
                            If TempString.Chars(TempString.Length - 1) <> "." Then
                                TempString += "."
                            End If
                            TempString += TempNSArray(count)
                        Else
                            TempString = TempNSArray(count) & "."
                        End If
                    Next
                    TempValue = TempNSArray(i)

                    If TempString.Trim() <> "" Then
                        ' Every trigger ends with a dot, because the prefix loop leaves the last
                        ' joined segment without one.
                        If TempString.Chars(TempString.Length - 1) <> "." Then
                            TempString += "."
                        End If
                        TestArray.Add(New NamespaceTriggerItem(TempString, TempValue))
                    End If
                Next i
            End If
            For Each NSTrigger As NamespaceTriggerItem In TestArray
                bFailed = False
                Try
                    ' Hashtable.Add throws on an existing key, which is how pairs shared between
                    ' namespaces are kept once. "System.Windows.Forms" and
                    ' "System.Windows.Controls" both produce ("System.", "Windows"), and only the
                    ' first one is kept.
                    temp.Add(NSTrigger.Trigger & NSTrigger.Value, "")
                Catch
                    bFailed = True
                End Try
                If bFailed = False Then
                    Me.NamespaceTriggers.Add(NSTrigger)
                End If
            Next
        Next


        temp.Clear()
        temp = Nothing
        If Me.NamespaceTriggers Is Nothing = False Then
            If Me.NamespaceTriggers.Count > 0 Then
                ' Sorting uses NamespaceTriggerItem.CompareTo, which ignores Value, and
                ' ArrayList.Sort is not stable, so pairs with the same trigger come out in no
                ' fixed order.
                Me.NamespaceTriggers.Sort()
            End If
        End If
    End Sub

#End Region

End Class

''' <summary>
''' Orders by Trigger alone, so sorted lists group every value under its prefix.
''' </summary>
<Serializable()> Public Class NamespaceTriggerItem
    Implements IComparable
    Implements System.Runtime.Serialization.ISerializable

#Region "Class Level Variable Declarations"
    Public Trigger As String
    Public Value As String

#End Region

#Region "Constructors"
    Public Sub New(ByVal sTrigger As String, ByVal sValue As String)
        Trigger = sTrigger
        Value = sValue
    End Sub

    ''' <summary>
    ''' A missing key leaves that field Nothing instead of failing the whole object.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            Trigger = info.GetValue("Trigger", GetType(String))
        Catch ex As Exception
            Trigger = Nothing
        End Try
        Try
            Value = info.GetValue("Value", GetType(String))
        Catch ex As Exception
            Value = Nothing
        End Try
    End Sub

#End Region

#Region "Serialization"

    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("Trigger", Trigger)
        info.AddValue("Value", Value)
    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns 1 when the other item's trigger sorts lower, giving ascending order. The comparison
    ''' uses the VB = and &lt; string operators, so it follows the project's Option Compare setting.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        If TypeOf (obj) Is NamespaceTriggerItem Then
            Dim testNamespaceTrigger As NamespaceTriggerItem = CType(obj, NamespaceTriggerItem)
            If testNamespaceTrigger.Trigger = Me.Trigger Then
                Return 0
            ElseIf testNamespaceTrigger.Trigger < Me.Trigger Then
                Return 1
            Else
                Return -1
            End If
        Else
            Throw New System.ArgumentException("NamespaceTriggerItems can only be compared against other NamespaceTriggerItems. The object being passed in was a " & obj.GetType().ToString())
        End If

    End Function
#End Region
End Class

''' <summary>
''' Unlike the other serializable types, failed reads fall back to "" and False rather than Nothing.
''' </summary>
<Serializable()> Public Class CRAssembly
    Implements System.Runtime.Serialization.ISerializable

#Region "Class Level Variables"

    Public AssemblyName As String
    Public AssemblyVersion As String
    Public AssemblyFullName As String
    Public FromGAC As Boolean

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Starts every string as "", so the ToUpper calls in CRAssemblyCollection lookups do not meet
    ''' Nothing on new items.
    ''' </summary>
    Public Sub New()
        AssemblyName = ""
        AssemblyVersion = ""
        AssemblyFullName = ""
        FromGAC = False
    End Sub

    Public Sub New(ByVal assName As String, ByVal assVersion As String, ByVal assFullName As String, ByVal bFromGAC As Boolean)
        AssemblyName = assName
        AssemblyVersion = assVersion
        AssemblyFullName = assFullName
        FromGAC = bFromGAC
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            AssemblyName = info.GetValue("AssemblyName", GetType(String))
        Catch ex As Exception
            AssemblyName = ""
        End Try
        Try
            AssemblyVersion = info.GetValue("AssemblyVersion", GetType(String))
        Catch ex As Exception
            AssemblyVersion = ""
        End Try
        Try
            AssemblyFullName = info.GetValue("AssemblyFullName", GetType(String))
        Catch ex As Exception
            AssemblyFullName = ""
        End Try
        Try
            FromGAC = info.GetValue("FromGAC", GetType(Boolean))
        Catch ex As Exception
            FromGAC = False
        End Try
    End Sub

#End Region

#Region "Serialization"

    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("AssemblyName", AssemblyName)
        info.AddValue("AssemblyVersion", AssemblyVersion)
        info.AddValue("AssemblyFullName", AssemblyFullName)
        info.AddValue("FromGAC", FromGAC)
    End Sub

#End Region

End Class

''' <summary>
''' XmlInclude lets XmlSerializer handle the CRAssembly items held in this untyped collection.
''' </summary>
<Serializable(), XmlInclude(GetType(CRAssembly))> Public Class CRAssemblyCollection
    Inherits System.Collections.CollectionBase

#Region "Collection Functions"

    Public Sub Add(ByVal Value As Object)
        ' Using InnerList bypasses the CollectionBase OnInsert and OnValidate hooks. A value that
        ' is not a CRAssembly throws InvalidCastException here.
        InnerList.Add(CType(Value, CRAssembly))
    End Sub

    Public Function Add(ByVal Value As CRAssembly) As CRAssembly
        InnerList.Add(Value)
        Return Value
    End Function

    ''' <summary>
    ''' Same value as the inherited Count.
    ''' </summary>
    Public Function AssemblyCount() As Integer
        Return InnerList.Count()
    End Function

    ''' <summary>
    ''' An index outside 0 to Count-1 throws ArgumentOutOfRangeException.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As CRAssembly
        Get
            Return CType(InnerList.Item(idx), CRAssembly)
        End Get
        Set(ByVal Value As CRAssembly)
            InnerList.Item(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Case-insensitive match: "system.data" finds "System.Data". The whole list is scanned, so
    ''' with duplicate names the last match wins. Returns Nothing when there is no match, and a
    ''' Nothing Index throws.
    ''' </summary>
    Public Function ItemData(ByVal Index As String) As CRAssembly
        Dim ss As CRAssembly
        Dim IndexFound As Integer = -1
        For Each ss In InnerList
            If ss.AssemblyName.ToUpper() = Index.ToUpper() Then
                IndexFound = InnerList.IndexOf(ss)
            End If
        Next
        If IndexFound >= 0 Then
            ss = CType(InnerList.Item(IndexFound), CRAssembly)
        Else
            ss = Nothing
        End If
        Return ss
    End Function

    ''' <summary>
    ''' Nothing is treated as "", and exceptions during the scan are swallowed, so the result
    ''' reflects only matches found before the failure.
    ''' </summary>
    Public Function DoesAssemblyExist(ByVal AssemblyName As String) As Boolean
        Dim ss As CRAssembly
        Dim IndexFound As Integer = -1
        Dim bExists As Boolean = False

        Try
            If AssemblyName Is Nothing Then
                AssemblyName = ""
            End If
            For Each ss In InnerList
                If ss.AssemblyName.ToUpper() = AssemblyName.ToUpper() Then
                    IndexFound = InnerList.IndexOf(ss)
                End If
            Next
        Catch ex As Exception

        End Try

        If IndexFound >= 0 Then
            bExists = True
        End If

        Return bExists

    End Function

    ''' <summary>
    ''' Returns the same instance when it is present. When it is absent, IndexOf gives -1 and
    ''' Item(-1) throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal ass As CRAssembly) As CRAssembly
        Dim Index As Integer = Me.InnerList.IndexOf(ass)

        Return CType(InnerList.Item(Index), CRAssembly)
    End Function

    Public Function IndexOf(ByVal ass As CRAssembly) As Integer
        Return Me.InnerList.IndexOf(ass)
    End Function

    ''' <summary>
    ''' ArrayList.Remove does nothing when the item is not in the list.
    ''' </summary>
    Public Sub Remove(ByVal ass As CRAssembly)
        InnerList.Remove(ass)
    End Sub

    ''' <summary>
    ''' Matches exactly and case-sensitively, unlike ItemData, and removes the last entry with that
    ''' name. It returns Nothing in every case.
    ''' </summary>
    Public Function Remove(ByVal Index As String) As CRAssembly
        Dim ss As CRAssembly
        Dim IndexFound As Integer = -1
        For Each ss In InnerList
            If ss.AssemblyName = Index Then
                IndexFound = InnerList.IndexOf(ss)
            End If
        Next
        If IndexFound >= 0 Then
            ss = CType(InnerList.Item(IndexFound), CRAssembly)
            If Not ss Is Nothing Then
                InnerList.Remove(ss)
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' An out-of-range Index throws. Removal is by reference, so it removes the first occurrence of
    ''' that same object.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim ss As CRAssembly = CType(InnerList.Item(Index), CRAssembly)
        If Not ss Is Nothing Then
            InnerList.Remove(ss)
        End If
    End Sub

#End Region

#Region "Constructors"

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to create the collection while
    ''' reading XML.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

End Class

End Namespace
