Imports System.IO
Imports System.Xml.Serialization

Namespace CRAdmin
''' <summary>
''' The folders the job queue may run jobs from (ExecLocations.xml beside the server). A job run
''' at a location is copied into a folder under its Cache\ folder, so the location with the fewest
''' such folders is the least busy.
''' </summary>
Public Class JobExecutionLocationFunctions
    Private m_Filename As String
    Private m_Locations As JobExecutionLocations

    Public Sub New()
        Dim sPath As String = AppDomain.CurrentDomain.BaseDirectory
        If sPath.Chars(sPath.Length - 1) <> "\" Then sPath &= "\"
        m_Filename = sPath & "ExecLocations.xml"
    End Sub

    Public Property Locations() As JobExecutionLocations
        Get
            Return m_Locations
        End Get
        Set(ByVal Value As JobExecutionLocations)
            m_Locations = Value
        End Set
    End Property

    ''' <summary>
    ''' Writes a file with no locations: jobs then run where they stand.
    ''' </summary>
    Public Sub CreateNew()
        m_Locations = New JobExecutionLocations
        WriteLocationsFile()
    End Sub

    Public Function LoadLocations() As Boolean
        m_Locations = Nothing
        If Not File.Exists(m_Filename) Then Return False
        Using fs As New FileStream(m_Filename, FileMode.Open, FileAccess.Read, FileShare.Read)
            m_Locations = CType(New XmlSerializer(GetType(JobExecutionLocations)).Deserialize(fs), JobExecutionLocations)
        End Using
        Return True
    End Function

    Public Sub WriteLocationsFile()
        Using fs As New FileStream(m_Filename, FileMode.Create, FileAccess.Write, FileShare.None)
            Dim xs As New XmlSerializer(GetType(JobExecutionLocations))
            xs.Serialize(fs, m_Locations)
        End Using
    End Sub

    ''' <summary>
    ''' Returns the location with the fewest job folders under its Cache\ folder and puts its name in
    ''' LocationName; Nothing when there are no locations.
    ''' </summary>
    Public Function GetLeastBusyLocation(ByRef LocationName As String) As String
        Dim best As JobExecutionLocation = Nothing
        Dim bestCount As Integer = Integer.MaxValue
        Dim count As Integer
        For Each loc As JobExecutionLocation In m_Locations
            count = 0
            If Directory.Exists(loc.Location & "Cache\") Then count = Directory.GetDirectories(loc.Location & "Cache\").Length
            If count < bestCount Then
                best = loc
                bestCount = count
            End If
        Next
        If best Is Nothing Then Return Nothing
        LocationName = best.Name
        Return best.Location
    End Function

    Public Sub Cleanup()
        m_Locations = Nothing
    End Sub
End Class

<XmlInclude(GetType(JobExecutionLocation))> _
Public Class JobExecutionLocations
    Inherits CollectionBase

    Public Function Add(ByVal Value As JobExecutionLocation) As JobExecutionLocation
        InnerList.Add(Value)
        Return Value
    End Function

    Default Public ReadOnly Property Item(ByVal idx As Integer) As JobExecutionLocation
        Get
            Return CType(InnerList.Item(idx), JobExecutionLocation)
        End Get
    End Property
End Class

Public Class JobExecutionLocation
    Public Location As String = ""
    Public Name As String = ""

    Public Sub New()
    End Sub

    Public Sub New(ByVal Location As String, ByVal Name As String)
        Me.Location = Location
        Me.Name = Name
    End Sub
End Class
End Namespace
