' Holds the settings for a table copy run (parallel process count, rows per transaction, SQL
' timeout, source and destination identifier quote strings, and whether indexes are created) and
' persists them through custom serialization. GetObjectData writes each field under a key equal to
' its field name, and the deserialization constructor reads the same keys back. Each key is read
' inside its own Try, so a stream missing one entry or holding an unconvertible value still
' restores the others, with only the failed field set to its fallback.
Imports System.Runtime.Serialization

<Serializable()> _
Public Class CopyTablesOptions
    Implements ISerializable

    ''' <summary>
    ''' The same 5 is used as the fallback when the deserialization constructor cannot read this
    ''' key.
    ''' </summary>
    Private m_MaxNumberOfParallelProcesses As Integer = 5
    Private m_RowsPerTransaction As Integer = 1000
    Private m_SQLTimeoutSeconds As Integer = 180
    ''' <summary>
    ''' All four quote fields start as empty strings, and the deserialization constructor falls back
    ''' to empty strings for them too.
    ''' </summary>
    Private m_SourceBeginQuotedIdentifier As String = ""
    Private m_SourceEndQuotedIdentifier As String = ""
    Private m_DestBeginQuotedIdentifier As String = ""
    Private m_DestEndQuotedIdentifier As String = ""
    Private m_CreateIndexes As Boolean = True

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The formatter calls this during deserialization. Field initializers have already run, but
    ''' each Catch still assigns its fallback explicitly.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            m_MaxNumberOfParallelProcesses = CType(info.GetValue("m_MaxNumberOfParallelProcesses", GetType(Integer)), Integer)
        Catch ex As Exception
            m_MaxNumberOfParallelProcesses = 5
        End Try

        Try
            m_RowsPerTransaction = CType(info.GetValue("m_RowsPerTransaction", GetType(Integer)), Integer)
        Catch ex As Exception
            m_RowsPerTransaction = 1000
        End Try

        Try
            m_SQLTimeoutSeconds = CType(info.GetValue("m_SQLTimeoutSeconds", GetType(Integer)), Integer)
        Catch ex As Exception
            ' A stream without this entry yields 1800 seconds, whereas an instance built with
            ' New() starts at 180.
            m_SQLTimeoutSeconds = 1800
        End Try

        Try
            m_SourceBeginQuotedIdentifier = CType(info.GetValue("m_SourceBeginQuotedIdentifier", GetType(String)), String)
        Catch ex As Exception
            m_SourceBeginQuotedIdentifier = ""
        End Try

        Try
            m_SourceEndQuotedIdentifier = CType(info.GetValue("m_SourceEndQuotedIdentifier", GetType(String)), String)
        Catch ex As Exception
            m_SourceEndQuotedIdentifier = ""
        End Try

        Try
            m_DestBeginQuotedIdentifier = CType(info.GetValue("m_DestBeginQuotedIdentifier", GetType(String)), String)
        Catch ex As Exception
            m_DestBeginQuotedIdentifier = ""
        End Try

        Try
            m_DestEndQuotedIdentifier = CType(info.GetValue("m_DestEndQuotedIdentifier", GetType(String)), String)
        Catch ex As Exception
            m_DestEndQuotedIdentifier = ""
        End Try

        Try
            m_CreateIndexes = CType(info.GetValue("m_CreateIndexes", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_CreateIndexes = True
        End Try
    End Sub

    ''' <summary>
    ''' These key strings must match the ones read in the deserialization constructor exactly. If a
    ''' key is renamed here, later reads land in the Catch and the field silently takes its
    ''' fallback.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("m_MaxNumberOfParallelProcesses", m_MaxNumberOfParallelProcesses)
        info.AddValue("m_RowsPerTransaction", m_RowsPerTransaction)
        info.AddValue("m_SQLTimeoutSeconds", m_SQLTimeoutSeconds)
        info.AddValue("m_SourceBeginQuotedIdentifier", m_SourceBeginQuotedIdentifier)
        info.AddValue("m_SourceEndQuotedIdentifier", m_SourceEndQuotedIdentifier)
        info.AddValue("m_DestBeginQuotedIdentifier", m_DestBeginQuotedIdentifier)
        info.AddValue("m_DestEndQuotedIdentifier", m_DestEndQuotedIdentifier)
        info.AddValue("m_CreateIndexes", m_CreateIndexes)
    End Sub

    ''' <summary>
    ''' The setter does no range check, so zero or negative values are stored and serialized
    ''' unchanged.
    ''' </summary>
    Public Property MaxNumberOfParallelProcesses() As Integer
        Get
            Return m_MaxNumberOfParallelProcesses
        End Get
        Set(ByVal value As Integer)
            m_MaxNumberOfParallelProcesses = value
        End Set
    End Property

    Public Property RowsPerTransaction() As Integer
        Get
            Return m_RowsPerTransaction
        End Get
        Set(ByVal value As Integer)
            m_RowsPerTransaction = value
        End Set
    End Property

    Public Property SQLTimeoutSeconds() As Integer
        Get
            Return m_SQLTimeoutSeconds
        End Get
        Set(ByVal value As Integer)
            m_SQLTimeoutSeconds = value
        End Set
    End Property

    ''' <summary>
    ''' A Nothing assigned here is written out by GetObjectData. Reading it back does not throw, so
    ''' it is restored as Nothing rather than replaced by the empty-string fallback.
    ''' </summary>
    Public Property SourceBeginQuotedIdentifier() As String
        Get
            Return m_SourceBeginQuotedIdentifier
        End Get
        Set(ByVal value As String)
            m_SourceBeginQuotedIdentifier = value
        End Set
    End Property

    Public Property SourceEndQuotedIdentifier() As String
        Get
            Return m_SourceEndQuotedIdentifier
        End Get
        Set(ByVal value As String)
            m_SourceEndQuotedIdentifier = value
        End Set
    End Property

    Public Property DestBeginQuotedIdentifier() As String
        Get
            Return m_DestBeginQuotedIdentifier
        End Get
        Set(ByVal value As String)
            m_DestBeginQuotedIdentifier = value
        End Set
    End Property

    Public Property DestEndQuotedIdentifier() As String
        Get
            Return m_DestEndQuotedIdentifier
        End Get
        Set(ByVal value As String)
            m_DestEndQuotedIdentifier = value
        End Set
    End Property

    Public Property CreateIndexes() As Boolean
        Get
            Return m_CreateIndexes
        End Get
        Set(ByVal value As Boolean)
            m_CreateIndexes = value
        End Set
    End Property
End Class
