' Keeps Schedule objects in a typed list that can be searched and pruned by job name as well as by
' object or index.
Imports CRAdmin

Public Class ScheduleCollection
    Inherits CollectionBase

    Public Sub Add(ByVal Value As Object)
        MyBase.InnerList.Add(CType(Value, Schedule))
    End Sub

    Public Function Add(ByVal Value As Schedule) As Schedule
        MyBase.InnerList.Add(Value)
        Return Value
    End Function

    Public Function SchedulerEventCount() As Integer
        Return MyBase.InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As Schedule
        Get
            Return CType(MyBase.InnerList.Item(idx), Schedule)
        End Get
        Set(ByVal Value As Schedule)
            MyBase.InnerList.Item(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' A schedule not in the list makes IndexOf return -1, and Item(-1) then throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal js As Schedule) As Schedule
        Dim idx As Integer

        idx = MyBase.InnerList.IndexOf(js)
        Return CType(MyBase.InnerList.Item(idx), Schedule)
    End Function


    ''' <summary>
    ''' Returns Nothing when no schedule has that job name, so callers must check;
    ''' JobStatusCollection.ItemData instead returns a new object.
    ''' </summary>
    Public Function ItemData(ByVal JobName As String) As Schedule
        Dim idx As Integer = -1
        Dim js As Schedule = Nothing

        idx = Me.IndexOf(JobName)
        If idx >= 0 Then
            js = Me.Item(idx)
        End If

        Return js
    End Function

    Public Function IndexOf(ByVal js As Schedule) As Integer
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(js)
        Return idx
    End Function

    ''' <summary>
    ''' Compares job names with = across every entry, so the last of several matches wins; no match
    ''' gives -1.
    ''' </summary>
    Public Function IndexOf(ByVal Index As String) As Integer
        Dim idx As Integer = -1
        Dim js As Schedule

        For Each js In MyBase.InnerList
            If js.JobName = Index Then
                idx = MyBase.InnerList.IndexOf(js)
            End If
        Next

        Return idx
    End Function


    Public Sub Remove(ByVal js As Schedule)
        MyBase.InnerList.Remove(js)
    End Sub

    ''' <summary>
    ''' An index outside 0 to Count-1 throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim js As Schedule

        js = CType(MyBase.InnerList.Item(Index), Schedule)
        If Not (js Is Nothing) Then
            MyBase.InnerList.Remove(js)
        End If
    End Sub

    ''' <summary>
    ''' Repeats the IndexOf(String) scan and removes only the last schedule with that job name
    ''' through Remove(Integer); an unknown name changes nothing.
    ''' </summary>
    Public Sub Remove(ByVal Index As String)
        Dim js As Schedule
        Dim idx As Integer = -1

        For Each js In MyBase.InnerList
            If js.JobName = Index Then
                idx = MyBase.InnerList.IndexOf(js)
            End If
        Next

        If idx >= 0 Then
            Remove(idx)
        End If
    End Sub

End Class
