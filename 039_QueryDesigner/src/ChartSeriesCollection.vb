' Keeps a typed list of ChartSeries on top of CollectionBase's InnerList and issues ids from a
' running counter. Only the string Add overload draws an id from GetNextSequence; the object
' overload and AppendCollection keep whatever Id the items already carry. Lookups and removals by
' Id scan the whole list, and when ids repeat the last match wins. Clone builds new ChartSeries
' instances field by field.
Imports System
Imports System.Collections
Imports System.Xml.Serialization

<Serializable(), XmlInclude(GetType(ChartSeries))> Public Class ChartSeriesCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Last id handed out; setting Sequence to 5 makes the next generated id 6.
    ''' </summary>
    Private m_Sequence As Integer = 0

    'Default constructor
    Public Sub New()
    End Sub

    Public Property Sequence() As Integer
        Get
            Return m_Sequence
        End Get
        Set(ByVal Value As Integer)
            m_Sequence = Value
        End Set
    End Property

    Public Function GetNextSequence() As Integer
        ' Increments before returning, so a fresh collection issues 1 first, not 0.
        m_Sequence = m_Sequence + 1
        Return m_Sequence
    End Function

    'New Object methods
    Public Function Add(ByVal Value As ChartSeries) As ChartSeries
        InnerList.Add(Value)
        Return Value
    End Function
    Public Function Add(ByVal SeriesLabel As String, ByVal ValueColumn As String, ByVal LabelColumn As String) As ChartSeries
        Dim NewObject As New ChartSeries
        NewObject.Id = GetNextSequence()
        NewObject.SeriesLabel = SeriesLabel
        NewObject.LabelColumn = LabelColumn
        NewObject.ValueColumn = ValueColumn
        InnerList.Add(NewObject)
        Return NewObject
    End Function
    Public Sub AppendCollection(ByVal Objects As ChartSeriesCollection)
        ' Adds the same ChartSeries references, so both collections share those objects and their
        ' ids are not renumbered.
        InnerList.AddRange(Objects)
    End Sub

    ''' <summary>
    ''' Edits to the clone's items do not reach the original; the clone's Sequence starts at 0
    ''' because it is not copied.
    ''' </summary>
    Public Function Clone() As ChartSeriesCollection
        Dim Collection2 As New ChartSeriesCollection
        Try
            For Each object1 As ChartSeries In InnerList
                Dim NewObject As New ChartSeries
                NewObject.Id = object1.Id
                NewObject.SeriesLabel = object1.SeriesLabel
                NewObject.ValueColumn = object1.ValueColumn
                NewObject.LabelColumn = object1.LabelColumn
                Collection2.Add(NewObject)
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If Collection2 Is Nothing Then
                Collection2 = New ChartSeriesCollection
            End If
        End Try
        Return Collection2
    End Function

    '' Return the object count for this particular list...
    Public Function ObjectCount() As Integer
        Return InnerList.Count
    End Function

    ' Basic Item Property - Get by Index
    Default Public Property Item(ByVal idx As Integer) As ChartSeries
        Get
            Return CType(InnerList(idx), ChartSeries)
        End Get
        Set(ByVal Value As ChartSeries)
            InnerList(idx) = Value
        End Set
    End Property

    Public Function ItemData(ByVal Id As Integer) As ChartSeries
        Dim idx As Integer = -1
        Dim fnd As ChartSeries
        ' The loop does not stop at the first hit, so with two series of Id 3 at indexes 1 and 4
        ' the one at index 4 is returned; Nothing when none match.
        For Each fnd In InnerList
            If fnd.Id = Id Then idx = InnerList.IndexOf(fnd)
        Next
        If (idx <> -1) Then
            fnd = CType(InnerList(idx), ChartSeries)
        Else
            fnd = Nothing
        End If
        Return fnd
    End Function

    Public Function IndexOf(ByVal Value As ChartSeries) As Integer
        Return InnerList.IndexOf(Value)
    End Function

    Public Function IndexOf(ByVal Id As Integer) As Integer
        Dim idx As Integer = -1
        Dim fnd As ChartSeries
        ' Same last-match scan as ItemData, giving -1 when no series has the Id.
        For Each fnd In InnerList
            If fnd.Id = Id Then idx = InnerList.IndexOf(fnd)
        Next
        Return idx
    End Function

    Public Sub Remove(ByVal TheObject As ChartSeries)
        InnerList.Remove(TheObject)
    End Sub

    ''' <summary>
    ''' Removes only the last series with the Id and returns False when none exists.
    ''' </summary>
    Public Function RemoveById(ByVal Id As Integer) As Boolean
        Dim retval As Boolean = True
        Dim idx As Integer = -1
        Dim fnd As ChartSeries
        For Each fnd In InnerList
            If fnd.Id = Id Then idx = InnerList.IndexOf(fnd)
        Next
        If idx <> -1 Then
            fnd = CType(InnerList(idx), ChartSeries)
        Else
            fnd = Nothing
        End If
        If Not fnd Is Nothing Then
            InnerList.Remove(fnd)
            fnd = Nothing
        Else
            retval = False
        End If
        Return retval
    End Function

    Public Sub Remove(ByVal Index As Integer)
        ' An index outside the list throws from InnerList; Remove then drops the first occurrence
        ' of that reference.
        Dim it As ChartSeries = CType(InnerList(Index), ChartSeries)
        If Not it Is Nothing Then
            InnerList.Remove(it)
            it = Nothing
        End If
    End Sub

End Class
