''' <summary>
''' Keeps ApplicationDomain objects in the CollectionBase inner list, with typed wrappers around it
''' for adding, indexing, looking up and removing.
''' </summary>
Public Class ApplicationDomainCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Counts Add calls only; neither Remove touches it, so after removals it is higher than
    ''' AppDomainCount.
    ''' </summary>
    Private m_AppDomainCounter As Long = 0

    ''' <summary>
    ''' A value that is not an ApplicationDomain makes CType throw InvalidCastException before
    ''' anything is added.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        MyBase.InnerList.Add(CType(Value, ApplicationDomain))
        m_AppDomainCounter = m_AppDomainCounter + 1
    End Sub

    Public Function Add(ByVal Value As ApplicationDomain) As ApplicationDomain
        MyBase.InnerList.Add(Value)
        m_AppDomainCounter = m_AppDomainCounter + 1
        Return Value
    End Function


    Public Function AppDomainCount() As Integer
        Return MyBase.InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As ApplicationDomain
        Get
            Return CType(MyBase.InnerList.Item(idx), ApplicationDomain)
        End Get
        Set(ByVal Value As ApplicationDomain)
            MyBase.InnerList.Item(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored item equal to ad; if ad is absent, IndexOf gives -1 and Item(-1) throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal ad As ApplicationDomain) As ApplicationDomain
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(ad)
        Return CType(MyBase.InnerList.Item(idx), ApplicationDomain)
    End Function

    Public Function IndexOf(ByVal ad As ApplicationDomain) As Integer
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(ad)
        Return idx
    End Function

    Public Sub Remove(ByVal ad As ApplicationDomain)
        MyBase.InnerList.Remove(ad)
    End Sub

    ''' <summary>
    ''' Reads the item at Index, then removes the first entry equal to it; an index outside 0 to
    ''' Count-1 throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim ad As ApplicationDomain

        ad = CType(MyBase.InnerList.Item(Index), ApplicationDomain)
        If Not (ad Is Nothing) Then
            MyBase.InnerList.Remove(ad)
        End If
    End Sub
End Class
