''' <summary>
''' Holds one spreadsheet's file path, its role as an update or dependent sheet, the cell value
''' updates to apply to it and a list of dependent spreadsheets. It serializes these four values by
''' name through GetObjectData. The deserializing constructor reads each value in its own Try, so a
''' missing or unreadable entry falls back to the default that field would get from the other
''' constructors.
''' </summary>
<Serializable()> Public Class UpdateSpreadsheet
    Implements System.Runtime.Serialization.ISerializable
    Private m_FilePath As String = ""
    Private m_Type As SpreadsheetTypes = SpreadsheetTypes.Update
    Private m_CellValueUpdates As CellValueUpdates
    Private m_Dependencies As New UpdateSpreadsheets


    ''' <summary>
    ''' FilePath stays empty and Type stays Update here; only the cell update list is created.
    ''' </summary>
    Public Sub New()
        m_CellValueUpdates = New CellValueUpdates
    End Sub

    Public Enum SpreadsheetTypes
        Update = 0
        Dependent = 1
    End Enum
    Public Sub New(ByVal FilePath As String, ByVal Type As SpreadsheetTypes)
        m_FilePath = FilePath
        m_Type = Type
        m_CellValueUpdates = New CellValueUpdates
    End Sub
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        Try
            m_FilePath = CStr(info.GetValue("m_FilePath", GetType(String)))
        Catch ex As Exception
            m_FilePath = ""
        End Try
        Try
            ' GetObjectData stores the enum as an Int32, so it is read back with GetInt32 rather
            ' than GetValue.
            m_Type = CType(info.GetInt32("m_Type"), UpdateSpreadsheet.SpreadsheetTypes)
        Catch ex As Exception
            m_Type = SpreadsheetTypes.Update
        End Try
        Try
            m_Dependencies = CType(info.GetValue("m_Dependencies", GetType(UpdateSpreadsheets)), UpdateSpreadsheets)
        Catch ex As Exception
            m_Dependencies = New UpdateSpreadsheets
        End Try
        Try
            m_CellValueUpdates = New CellValueUpdates
            m_CellValueUpdates = CType(info.GetValue("m_CellValueUpdates", GetType(CellValueUpdates)), CellValueUpdates)
        Catch ex As Exception
            m_CellValueUpdates = New CellValueUpdates
        End Try
    End Sub
    Public Sub GetObjectData(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("m_FilePath", m_FilePath)
        ' Converting to Integer lets the value pair with the GetInt32 read in the deserializing
        ' constructor.
        info.AddValue("m_Type", CInt(m_Type))
        info.AddValue("m_Dependencies", m_Dependencies)
        info.AddValue("m_CellValueUpdates", m_CellValueUpdates)
    End Sub

    Public Property FilePath() As String
        Get
            Return m_FilePath
        End Get
        Set(ByVal value As String)
            m_FilePath = value
        End Set
    End Property
    Public Property Type() As SpreadsheetTypes
        Get
            Return m_Type
        End Get
        Set(ByVal value As SpreadsheetTypes)
            m_Type = value
        End Set
    End Property
    Public Property Dependencies() As UpdateSpreadsheets
        Get
            Return m_Dependencies
        End Get
        Set(ByVal value As UpdateSpreadsheets)
            m_Dependencies = value
        End Set
    End Property
    Public Sub AddDependency(ByVal FilePath As String)
        ' The Dependencies setter accepts Nothing, so the list is recreated before adding.
        If m_Dependencies Is Nothing Then m_Dependencies = New UpdateSpreadsheets
        ' Each new entry is typed Dependent with an empty update list; paths are not checked for
        ' duplicates, so adding the same path twice gives two entries.
        Dim SS As New UpdateSpreadsheet(FilePath, SpreadsheetTypes.Dependent)
        m_Dependencies.Add(SS)
    End Sub
    Public Property CellValueUpdates() As CellValueUpdates
        Get
            Return m_CellValueUpdates
        End Get
        Set(ByVal value As CellValueUpdates)
            m_CellValueUpdates = value
        End Set
    End Property

End Class
