' A typed list of CRScheduler objects built on CollectionBase, marked serializable and tagged so
' XmlSerializer knows the element type. Entries can be looked up or removed by position, by
' object, by job name (case-sensitive), or by job name, job type and scheduler together
' (case-insensitive). The string lookups scan the whole list and keep the last match, so with
' duplicate keys the later entry wins. LastRanUpdates is a separate plain record of when a named
' job last ran.
Imports System.Xml.Serialization

<Serializable> _
<System.Xml.Serialization.XmlInclude(GetType(CRScheduler))> _
Public Class CRSchedulerCollection
    Inherits System.Collections.CollectionBase

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' CType throws InvalidCastException for anything that is not a CRScheduler, so the list holds
    ''' only that type.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        InnerList.Add(CType(Value, CRScheduler))
    End Sub

    Public Function Add(ByVal Value As CRScheduler) As CRScheduler
        InnerList.Add(Value)
        Return Value
    End Function

    ''' <summary>
    ''' Same value as the inherited Count.
    ''' </summary>
    Public Function SchedulerEventCount() As Integer
        Return InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As CRScheduler
        Get
            Dim js As CRServerObjects.CRScheduler
            ' ArrayList throws ArgumentOutOfRangeException for an index outside 0 to Count-1.
            js = DirectCast(InnerList(idx), CRServerObjects.CRScheduler)
            Return js
        End Get
        Set(ByVal Value As CRScheduler)
            InnerList(idx) = Value
        End Set
    End Property


    ''' <summary>
    ''' The object must already be in the list; otherwise IndexOf gives -1 and the indexer throws.
    ''' </summary>
    Public Function ItemData(ByVal js As CRScheduler) As CRScheduler
        Dim idx As Integer = InnerList.IndexOf(js)
        Return DirectCast(InnerList(idx), CRServerObjects.CRScheduler)
    End Function

    Public Function ItemData(ByVal JobName As String) As CRScheduler
        Dim idx As Integer = -1
        Dim js As CRServerObjects.CRScheduler = Nothing
        idx = IndexOf(JobName)
        If idx >= 0 Then js = Item(idx)
        Return js
    End Function

    Public Function ItemData(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String) As CRScheduler
        Dim idx As Integer = -1
        Dim js As CRServerObjects.CRScheduler = Nothing
        idx = IndexOf(JobName, JobType, ScheduledBy)
        If idx >= 0 Then js = Item(idx)
        Return js
    End Function

    Public Function IndexOf(ByVal js As CRScheduler) As Integer
        Return InnerList.IndexOf(js)
    End Function

    ''' <summary>
    ''' The scan does not stop at a match, so with jobs named "A" at positions 0 and 3 the result is
    ''' 3; the comparison is case-sensitive, and -1 means no match.
    ''' </summary>
    Public Function IndexOf(ByVal Index As String) As Integer
        Dim js As CRScheduler
        Dim x As Integer = -1
        Dim sEnum As System.Collections.IEnumerator = InnerList.GetEnumerator
        While sEnum.MoveNext
            js = CType(sEnum.Current, CRServerObjects.CRScheduler)
            If js.JobName = Index Then x = InnerList.IndexOf(js)
        End While
        Return x
    End Function

    Public Function IndexOf(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String) As Integer
        Dim js As CRScheduler
        Dim x As Integer = -1
        Dim sEnum As System.Collections.IEnumerator = InnerList.GetEnumerator
        While sEnum.MoveNext
            js = CType(sEnum.Current, CRServerObjects.CRScheduler)
            ' And, not AndAlso, so all three upper-cased comparisons always run.
            If js.JobName.ToUpper = JobName.ToUpper And _
               js.JobType.ToUpper = JobType.ToUpper And _
               js.ScheduledBy.ToUpper = ScheduledBy.ToUpper Then x = InnerList.IndexOf(js)
        End While
        Return x
    End Function

    Public Sub Remove(ByVal js As CRScheduler)
        InnerList.Remove(js)
    End Sub

    Public Sub Remove(ByVal Index As Integer)
        Dim js As CRScheduler

        ' A Nothing entry is skipped; otherwise removal goes by value, so the first entry equal to
        ' this element is the one removed.
        js = CType(InnerList(Index), CRScheduler)
        If Not js Is Nothing Then InnerList.Remove(js)
    End Sub

    Public Sub Remove(ByVal Index As String)
        Dim js As CRScheduler
        Dim x As Integer = -1
        Dim sEnum As System.Collections.IEnumerator = InnerList.GetEnumerator
        While sEnum.MoveNext
            js = CType(sEnum.Current, CRServerObjects.CRScheduler)
            If js.JobName = Index Then x = InnerList.IndexOf(js)
        End While
        ' Reuses the integer overload, so duplicates are handled as there.
        If x >= 0 Then Remove(x)
    End Sub

    Public Sub Remove(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String)
        Dim js As CRScheduler
        Dim x As Integer = -1
        Dim sEnum As System.Collections.IEnumerator = InnerList.GetEnumerator
        While sEnum.MoveNext
            js = CType(sEnum.Current, CRServerObjects.CRScheduler)
            If js.JobName.ToUpper = JobName.ToUpper And _
               js.JobType.ToUpper = JobType.ToUpper And _
               js.ScheduledBy.ToUpper = ScheduledBy.ToUpper Then x = InnerList.IndexOf(js)
        End While
        If x >= 0 Then Remove(x)
    End Sub
End Class

Public Class LastRanUpdates
    Public ScheduledBy As String
    Public JobName As String
    Public JobType As String
    Public LastRan As Date
End Class
