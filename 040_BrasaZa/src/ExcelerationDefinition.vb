' Loads and saves one ExcelerationDefinition as XML at a caller-given path, and creates the file
' with defaults when it does not exist. ExcelerationDefinitionFile opens a FileStream through
' GetLockedFileHandle only for the length of a read or write, runs XmlSerializer over it and
' closes it with Cleanup. Its Definition holds an object after construction or ReadFile.
' ExcelerationDefinition holds the name, description, Excel file path, prompt flags, connection,
' tables, last run time, query text and spreadsheet updates. It is serialized through its public
' properties for XML, and through its ISerializable members for formatters that use them.
Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
''' <summary>
''' use the classes  ExcelerationDefinitionFile and ExcelerationDefinition
''' </summary>
''' <remarks></remarks>
Public Class ExcelerationDefinitionFile

    Private m_Definition As ExcelerationDefinition

    ''' <summary>
    ''' Open only between GetLockedFileHandle and the following Cleanup.
    ''' </summary>
    Private infile_stream As FileStream
    Private m_Filename As String
    Private m_Filetimeout As Integer


    Sub New(ByVal FileName As String)
        m_Filename = FileName
        m_Filetimeout = 30       ' Hardcode timeout to 30 secs
        ' The constructor does not report whether WriteFile or ReadFile succeeded; Definition
        ' holds an object either way.
        If File.Exists(m_Filename) = False Then
            m_Definition = New ExcelerationDefinition
            WriteFile()
        Else
            ReadFile()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing without an open stream, swallows Close and Dispose errors, and always clears
    ''' the field, so it can be called before and after every file operation.
    ''' </summary>
    Public Sub Cleanup()
        If (Not infile_stream Is Nothing) Then
            Try
                ' Release the file lock
                infile_stream.Close()
                infile_stream.Dispose()
            Catch Connex As Exception
            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub

    Public Property Definition() As ExcelerationDefinition
        Get
            Return m_Definition
        End Get
        Set(ByVal value As ExcelerationDefinition)
            m_Definition = value
        End Set
    End Property

    Public Function ReadFile() As Boolean
        ' Cleanup the member variable and close any open file before starting
        Dim status As Boolean = True
        ' Clearing first lets the Finally block tell whether deserialization produced an object.
        m_Definition = Nothing
        Cleanup()
        Try
            ' Call a function to get a file handle for the file stream.
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) = True Then
                If (Not infile_stream Is Nothing) Then
                    Dim s As XmlSerializer = New XmlSerializer(GetType(ExcelerationDefinition))
                    ' XmlSerializer builds the object with the parameterless constructor and then
                    ' sets the public read/write properties found in the XML, so absent elements
                    ' keep the constructor defaults. ConnectionObject, ExcelerationTables and
                    ' UpdateSpreadsheets must also be handled by XmlSerializer; otherwise the
                    ' exception lands in the Catch.
                    m_Definition = CType(s.Deserialize(infile_stream), ExcelerationDefinition)
                    status = True
                Else
                    status = False
                End If
            End If
        Catch ex As Exception
            status = False
            ' Leaving m_Definition Nothing after a failure makes the Finally block substitute
            ' defaults and return False.
            m_Definition = Nothing
            Cleanup()
        Finally
            If m_Definition Is Nothing Then
                m_Definition = New ExcelerationDefinition
                status = False
                Cleanup()
            Else
                status = True
            End If
        End Try
        Return status
    End Function
    Public Function WriteFile() As Boolean
        Dim Status As Boolean = False

        Try
            Cleanup()
            ' FileMode.Create truncates an existing file, so the whole definition is rewritten
            ' each time.
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) = True Then
                Dim s As XmlSerializer = New XmlSerializer(GetType(ExcelerationDefinition))
                s.Serialize(infile_stream, m_Definition)
                Status = True
            Else
                Status = False
            End If

        Catch ex As Exception
            Status = False
        Finally
            Cleanup()
        End Try

        Return Status
    End Function
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        'Allow file reading/writing while locked
        Dim Retry As Boolean = True
        Dim RetryCtr As Integer
        Dim filestreamdefined As Boolean = False
        RetryCtr = 0
        ' Based on FileTimeOut (seconds), try to obtain a file handle for the file stream.
        Do While Retry = True
            Try
                ' FileShare.ReadWrite lets other handles read and write the file meanwhile, so an
                ' open here fails mainly when another handle refuses sharing or the path cannot be
                ' opened.
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.ReadWrite)
                filestreamdefined = True
                Retry = False
            Catch ex As Exception
                infile_stream = Nothing
                Retry = True
            Finally
                If filestreamdefined = False Then
                    RetryCtr += 1
                    Thread.Sleep(1000)                      ' Sleep for 1 second
                    ' With m_Filetimeout at 30, a file that stays unavailable is tried 31 times
                    ' with a one-second sleep after each failure, about 31 seconds in all, before
                    ' False is returned.
                    If RetryCtr > m_Filetimeout Then
                        Retry = False
                    End If
                Else
                    Retry = False
                End If
            End Try
        Loop
        If infile_stream Is Nothing Then filestreamdefined = False
        Return filestreamdefined
    End Function
End Class
#Region "Main Definition Classes"

<System.Serializable()> _
Public Class ExcelerationDefinition
    Implements ISerializable

    Private m_Name As String
    Private m_Description As String
    Private m_ExcelFile As String
    Private m_PromptForFile As Boolean
    Private m_PromptForCellUpdates As Boolean
    Private m_ConnectionObject As ConnectionObject
    Private m_Tables As ExcelerationTables
    Private m_LastRan As Date
    Private m_AutofitColumns As Boolean
    Private m_OverwriteFile As Boolean
    Private m_QueryOrTables As String
    Private m_SQLStatement As String
    Private m_UpdateSpreadsheets As UpdateSpreadsheets

    ''' <summary>
    ''' m_LastRan, m_QueryOrTables and m_SQLStatement are left at their defaults: Date.MinValue,
    ''' Nothing and Nothing.
    ''' </summary>
    Public Sub New()
        m_Name = ""
        m_Description = ""
        m_ExcelFile = ""
        m_PromptForFile = True
        m_PromptForCellUpdates = False
        m_OverwriteFile = True
        m_ConnectionObject = New ConnectionObject
        m_Tables = New ExcelerationTables
        m_AutofitColumns = False
        m_UpdateSpreadsheets = New UpdateSpreadsheets
    End Sub
    ''' <summary>
    ''' Each value is read in its own Try, so a missing or mistyped entry falls back only for that
    ''' field, using the same default as the parameterless constructor. A stream lacking
    ''' m_UpdateSpreadsheets still loads, with a new UpdateSpreadsheets.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            m_Name = CStr(info.GetValue("m_Name", GetType(String)))
        Catch ex As Exception
            m_Name = ""
        End Try
        Try
            m_Description = CStr(info.GetValue("m_Description", GetType(String)))
        Catch ex As Exception
            m_Description = ""
        End Try
        Try
            m_ExcelFile = CStr(info.GetValue("m_ExcelFile", GetType(String)))
        Catch ex As Exception
            m_ExcelFile = ""
        End Try
        Try
            m_PromptForFile = CBool(info.GetValue("m_PromptForFile", GetType(Boolean)))
        Catch ex As Exception
            m_PromptForFile = True
        End Try
        Try
            m_PromptForCellUpdates = CBool(info.GetValue("m_PromptForCellUpdates", GetType(Boolean)))
        Catch ex As Exception
            m_PromptForCellUpdates = False
        End Try
        Try
            m_ConnectionObject = DirectCast(info.GetValue("m_ConnectionObject", GetType(ConnectionObject)), ConnectionObject)
        Catch ex As Exception
            m_ConnectionObject = New ConnectionObject
        End Try
        Try
            m_Tables = DirectCast(info.GetValue("m_Tables", GetType(ExcelerationTables)), ExcelerationTables)
        Catch ex As Exception
            m_Tables = New ExcelerationTables
        End Try
        Try
            m_LastRan = CDate(info.GetValue("m_LastRan", GetType(Date)))
        Catch ex As Exception
            ' Assigning Nothing to a Date gives Date.MinValue.
            m_LastRan = Nothing
        End Try
        Try
            m_AutofitColumns = CBool(info.GetValue("m_AutofitColumns", GetType(Boolean)))
        Catch ex As Exception
            m_AutofitColumns = False
        End Try
        Try
            m_OverwriteFile = CBool(info.GetValue("m_OverwriteFile", GetType(Boolean)))
        Catch ex As Exception
            m_OverwriteFile = True
        End Try
        Try
            m_QueryOrTables = CStr(info.GetValue("m_QueryOrTables", GetType(String)))
        Catch ex As Exception
            m_QueryOrTables = Nothing
        End Try
        Try
            m_SQLStatement = CStr(info.GetValue("m_SQLStatement", GetType(String)))
        Catch ex As Exception
            m_SQLStatement = Nothing
        End Try
        Try
            m_UpdateSpreadsheets = DirectCast(info.GetValue("m_UpdateSpreadsheets", GetType(UpdateSpreadsheets)), UpdateSpreadsheets)
        Catch ex As Exception
            m_UpdateSpreadsheets = New UpdateSpreadsheets
        End Try
    End Sub
    ''' <summary>
    ''' The key strings here must match those read by the serialization constructor; a key renamed
    ''' on one side silently yields that field's default on load.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("m_Name", m_Name)
        info.AddValue("m_Description", m_Description)
        info.AddValue("m_ExcelFile", m_ExcelFile)
        info.AddValue("m_PromptForFile", m_PromptForFile)
        info.AddValue("m_PromptForCellUpdates", m_PromptForCellUpdates)
        info.AddValue("m_ConnectionObject", m_ConnectionObject)
        info.AddValue("m_Tables", m_Tables)
        info.AddValue("m_LastRan", m_LastRan)
        info.AddValue("m_AutofitColumns", m_AutofitColumns)
        info.AddValue("m_OverwriteFile", m_OverwriteFile)
        info.AddValue("m_QueryOrTables", m_QueryOrTables)
        info.AddValue("m_SQLStatement", m_SQLStatement)
        info.AddValue("m_UpdateSpreadsheets", m_UpdateSpreadsheets)
    End Sub

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property
    Public Property ExcelFile() As String
        Get
            Return m_ExcelFile
        End Get
        Set(ByVal value As String)
            m_ExcelFile = value
        End Set
    End Property
    Public Property PromptForFile() As Boolean
        Get
            Return m_PromptForFile
        End Get
        Set(ByVal value As Boolean)
            m_PromptForFile = value
        End Set
    End Property
    Public Property PromptForCellUpdates() As Boolean
        Get
            Return m_PromptForCellUpdates
        End Get
        Set(ByVal value As Boolean)
            m_PromptForCellUpdates = value
        End Set
    End Property
    Public Property AutofitColumns() As Boolean
        Get
            Return m_AutofitColumns
        End Get
        Set(ByVal value As Boolean)
            m_AutofitColumns = value
        End Set
    End Property
    Public Property OverwriteFile() As Boolean
        Get
            Return m_OverwriteFile
        End Get
        Set(ByVal value As Boolean)
            m_OverwriteFile = value
        End Set
    End Property
    Public Property ConnectionObject() As ConnectionObject
        Get
            Return m_ConnectionObject
        End Get
        Set(ByVal value As ConnectionObject)
            m_ConnectionObject = value
        End Set
    End Property
    Public Property Tables() As ExcelerationTables
        Get
            Return m_Tables
        End Get
        Set(ByVal value As ExcelerationTables)
            m_Tables = value
        End Set
    End Property
    ''' <summary>
    ''' Holds Date.MinValue until a run time is stored or loaded.
    ''' </summary>
    Public Property LastRan() As Date
        Get
            Return m_LastRan
        End Get
        Set(ByVal value As Date)
            m_LastRan = value
        End Set
    End Property
    ''' <summary>
    ''' This property and SQLStatement start as Nothing and stay so unless set or loaded.
    ''' </summary>
    Public Property QueryOrTables() As String
        Get
            Return m_QueryOrTables
        End Get
        Set(ByVal value As String)
            m_QueryOrTables = value
        End Set
    End Property
    Public Property SQLStatement() As String
        Get
            Return m_SQLStatement
        End Get
        Set(ByVal value As String)
            m_SQLStatement = value
        End Set
    End Property
    Public Property UpdateSpreadsheets() As UpdateSpreadsheets
        Get
            Return m_UpdateSpreadsheets
        End Get
        Set(ByVal value As UpdateSpreadsheets)
            m_UpdateSpreadsheets = value
        End Set
    End Property
End Class

#End Region
