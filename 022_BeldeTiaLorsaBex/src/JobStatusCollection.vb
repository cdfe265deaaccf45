''' <summary>
''' Keeps JobStatus objects in a typed list that can be searched by object or by job name; lookups
''' by name go through IndexOf(String).
''' </summary>
Public Class JobStatusCollection
    Inherits CollectionBase

    Public Sub Add(ByVal Value As Object)
        MyBase.InnerList.Add(CType(Value, JobStatus))
    End Sub

    Public Function Add(ByVal Value As JobStatus) As JobStatus
        MyBase.InnerList.Add(Value)
        Return Value
    End Function

    Public Function JobStatusCount() As Integer
        Return MyBase.InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As JobStatus
        Get
            Return CType(MyBase.InnerList.Item(idx), JobStatus)
        End Get
        Set(ByVal Value As JobStatus)
            MyBase.InnerList.Item(idx) = Value
        End Set
    End Property

    Public Function ItemData(ByVal js As JobStatus) As JobStatus
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(js)
        Return CType(MyBase.InnerList.Item(idx), JobStatus)
    End Function


    ''' <summary>
    ''' A name not in the list yields a new JobStatus with that name and the default NotCompiled
    ''' status; it is not added, so later lookups still miss.
    ''' </summary>
    Public Function ItemData(ByVal JobName As String) As JobStatus
        Dim idx As Integer
        Dim js As JobStatus
        idx = Me.IndexOf(JobName)
        If idx >= 0 Then
            Return CType(MyBase.InnerList.Item(idx), JobStatus)
        Else
            js = New JobStatus
            js.JobName = JobName
            Return js
        End If
    End Function


    Public Function IndexOf(ByVal js As JobStatus) As Integer
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(js)
        Return idx
    End Function


    ''' <summary>
    ''' Compares names with = and scans every entry without stopping, so with duplicate names the
    ''' last match's index is returned; no match gives -1, and an entry that is Nothing throws
    ''' NullReferenceException.
    ''' </summary>
    Public Function IndexOf(ByVal Index As String) As Integer
        Dim idx As Integer = -1
        Dim js As JobStatus
        For Each js In MyBase.InnerList
            If js.JobName = Index Then
                idx = MyBase.InnerList.IndexOf(js)
            End If
        Next
        Return idx
    End Function


    Public Sub Remove(ByVal js As JobStatus)
        MyBase.InnerList.Remove(js)
    End Sub


    ''' <summary>
    ''' An index outside 0 to Count-1 throws ArgumentOutOfRangeException; otherwise the first entry
    ''' equal to the one at Index is removed.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim js As JobStatus

        js = CType(MyBase.InnerList.Item(Index), JobStatus)
        If Not (js Is Nothing) Then
            MyBase.InnerList.Remove(js)
        End If
    End Sub


End Class
