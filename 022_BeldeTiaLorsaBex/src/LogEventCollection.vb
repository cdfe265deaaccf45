' Keeps LogEvent objects in a typed list, counts additions separately from the list size, and
' flattens the events into a DataTable. The counter can be read and reset through
' LogEventCounterID, and GetDataTable copies each event into one row in insertion order.
Imports System.Data.SqlClient
Imports CRAdmin

Public Class LogEventCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Incremented by each Add and never by Remove, so it tracks how many events were added since
    ''' it was last set rather than how many remain.
    ''' </summary>
    Private m_LogEventCounter As Long = 0

    Public Sub Add(ByVal Value As Object)
        MyBase.InnerList.Add(CType(Value, LogEvent))
        m_LogEventCounter = m_LogEventCounter + 1
    End Sub

    Public Function Add(ByVal Value As LogEvent) As LogEvent
        MyBase.InnerList.Add(Value)
        m_LogEventCounter = m_LogEventCounter + 1
        Return Value
    End Function

    ''' <summary>
    ''' Setting this restarts the count from the given value: set it to 100, then two Add calls
    ''' leave it at 102, whatever LogEventCount returns.
    ''' </summary>
    Public Property LogEventCounterID() As Long
        Get
            Return m_LogEventCounter
        End Get
        Set(ByVal Value As Long)
            m_LogEventCounter = Value
        End Set
    End Property


    Public Function LogEventCount() As Integer
        Return MyBase.InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As LogEvent
        Get
            Return CType(MyBase.InnerList.Item(idx), LogEvent)
        End Get
        Set(ByVal Value As LogEvent)
            MyBase.InnerList.Item(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' An event not in the list makes IndexOf return -1, and Item(-1) then throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal le As LogEvent) As LogEvent
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(le)
        Return CType(MyBase.InnerList.Item(idx), LogEvent)
    End Function

    Public Function IndexOf(ByVal le As LogEvent) As Integer
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(le)
        Return idx
    End Function

    Public Sub Remove(ByVal le As LogEvent)
        MyBase.InnerList.Remove(le)
    End Sub

    ''' <summary>
    ''' Removes the first entry equal to the one at Index; an out-of-range index throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim le As LogEvent

        le = CType(MyBase.InnerList.Item(Index), LogEvent)
        If Not (le Is Nothing) Then
            MyBase.InnerList.Remove(le)
        End If
    End Sub

    ''' <summary>
    ''' All nine columns are untyped String columns, so numbers and dates are stored as text and the
    ''' event type is written by its enum name; an empty list gives the columns with no rows.
    ''' </summary>
    Public Function GetDataTable(ByVal LastNumEvents As Long) As DataTable
        Dim leDt As DataTable = Nothing
        Try
            If Not (Me.InnerList Is Nothing) Then
                leDt = New DataTable("LogEvent")

                leDt.Columns.Add(New DataColumn("Sequence"))
                leDt.Columns.Add(New DataColumn("Group"))

                leDt.Columns.Add(New DataColumn("LogEventPID"))
                leDt.Columns.Add(New DataColumn("LogEventID"))
                leDt.Columns.Add(New DataColumn("LogEventJobName"))
                leDt.Columns.Add(New DataColumn("LogEventDateString"))
                leDt.Columns.Add(New DataColumn("LogEventDateTime"))
                leDt.Columns.Add(New DataColumn("LogEventType"))
                leDt.Columns.Add(New DataColumn("LogEventMessage"))

                Dim leDr As DataRow
                For Each le As LogEvent In Me.InnerList
                    leDr = leDt.NewRow
                    leDr("Sequence") = le.Sequence
                    leDr("Group") = le.Group
                    leDr("LogEventPID") = le.LogEventPID
                    leDr("LogEventID") = le.LogEventID
                    leDr("LogEventJobName") = le.LogEventJobName
                    leDr("LogEventDateString") = le.LogEventDateString
                    leDr("LogEventDateTime") = le.LogEventDateTime
                    leDr("LogEventType") = le.LogEventType.ToString
                    leDr("LogEventMessage") = le.LogEventMessage
                    leDt.Rows.Add(leDr)

                Next
            Else
                leDt = New DataTable("LogEvent")
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If leDt Is Nothing Then
                leDt = New DataTable("LogEvent")
            End If
        End Try
        Return leDt
    End Function

End Class
