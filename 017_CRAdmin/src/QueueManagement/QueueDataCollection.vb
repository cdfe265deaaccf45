
' Keeps QueueData entries in an untyped inner list and converts them to and from DataTables.
' Entries can be looked up by object equality, by job name ignoring case, or by Id, and each name
' or Id lookup scans the whole list. Load rebuilds the list from a table that must carry ID,
' CommandLineParams, ExecutionPathName and the two tick columns. GetDataTable emits a display
' table with formatted time strings that lacks those columns, so its output cannot be fed back
' into Load. RemoveEntriesOlderThan gathers old entries that are not Running or Queued and passes
' each one to Remove.
Namespace QueueManagement
    ''' <summary>
    ''' XmlInclude lets XmlSerializer recognise the QueueData objects held in the untyped inner
    ''' list.
    ''' </summary>
    <Serializable()> _
    <System.Xml.Serialization.XmlInclude(GetType(QueueData))> _
    Public Class QueueDataCollection
        Inherits System.Collections.CollectionBase

        ''' <summary>
        ''' Accepts any object but casts it to QueueData first, so a value of another type throws
        ''' InvalidCastException and nothing is added, while Nothing passes the cast and is stored.
        ''' </summary>
        Public Sub Add(ByVal Value As Object)
            Me.InnerList.Add(CType(Value, QueueData))
        End Sub

        ''' <summary>
        ''' Typed overload that stores the value and returns the same reference it was given.
        ''' </summary>
        Public Function Add(ByVal Value As QueueData) As QueueData
            Me.InnerList.Add(Value)
            Return Value
        End Function

        ''' <summary>
        ''' Gives the same figure as the inherited Count.
        ''' </summary>
        Public Function QueueCount() As Integer
            Return Me.InnerList.Count
        End Function

        ''' <summary>
        ''' Valid indices run from 0 to QueueCount - 1, and both the getter and the setter throw
        ''' ArgumentOutOfRangeException outside that range. The setter replaces an entry in place.
        ''' </summary>
        Default Public Property Item(ByVal idx As Integer) As QueueData
            Get
                Return CType(Me.InnerList(idx), QueueData)
            End Get
            Set(ByVal value As QueueData)
                Me.InnerList(idx) = value
            End Set
        End Property

        ''' <summary>
        ''' Finds the first stored entry equal to p. If none matches, IndexOf gives -1 and the
        ''' indexing then throws ArgumentOutOfRangeException instead of returning Nothing.
        ''' </summary>
        Public Function ItemData(ByVal p As QueueData) As QueueData
            Dim idx As Integer
            idx = Me.InnerList.IndexOf(p)
            Return CType(Me.InnerList(idx), QueueData)
        End Function

        ''' <summary>
        ''' Unlike the object overload, returns Nothing when no entry carries the Id.
        ''' </summary>
        Public Function ItemData(ByVal Id As Integer) As QueueData
            Dim idx As Integer = -1
            Dim ReturnCommand As QueueData = Nothing

            idx = IndexOf(Id)
            If idx >= 0 Then
                ReturnCommand = CType(Me.InnerList(idx), QueueData)
            End If

            Return ReturnCommand
        End Function

        Public Function IndexOf(ByVal p As QueueData) As Integer
            Return Me.InnerList.IndexOf(p)
        End Function

        ''' <summary>
        ''' Compares job names ignoring case and keeps scanning after a hit, so with duplicate names
        ''' the last matching entry decides the result. An empty list gives -1, and a Nothing name
        ''' on either side throws.
        ''' </summary>
        Public Function IndexOf(ByVal pJobName As String) As Integer
            Dim idx As Integer = -1
            Dim p As QueueData
            For Each p In Me.InnerList
                If p.JobName.ToUpper = pJobName.ToUpper Then
                    idx = Me.InnerList.IndexOf(p)
                End If
            Next
            Return idx
        End Function

        ''' <summary>
        ''' Runs the same full scan as the name search, so duplicate Ids resolve to the last match,
        ''' and -1 means not found.
        ''' </summary>
        Public Function IndexOf(ByVal Id As Integer) As Integer
            Dim idx As Integer = -1
            Dim p As QueueData
            For Each p In Me.InnerList
                If p.Id = Id Then
                    idx = Me.InnerList.IndexOf(p)
                End If
            Next
            Return idx
        End Function

        ''' <summary>
        ''' Removes only the first entry equal to p and does nothing if p is absent.
        ''' </summary>
        Public Sub Remove(ByVal p As QueueData)
            Me.InnerList.Remove(p)
        End Sub

        ''' <summary>
        ''' Resolves the Id to an entry and removes that entry, and an unknown Id leaves the list
        ''' unchanged.
        ''' </summary>
        Public Sub Remove(ByVal Id As Integer)
            Dim idx As Integer
            Dim oTemp As QueueData
            idx = IndexOf(Id)
            If idx >= 0 Then
                oTemp = CType(Me.InnerList(idx), QueueData)
                If Not oTemp Is Nothing Then
                    Me.InnerList.Remove(oTemp)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Builds a new table named Queue with one row per entry, or only Running entries when
        ''' RunningOnly is true. Any exception discards the partly built table and returns a Queue
        ''' table with no columns at all.
        ''' </summary>
        Public Function GetDataTable(ByVal RunningOnly As Boolean) As DataTable
            Dim dt As DataTable
            Dim row As DataRow
            Dim iRecordCount As Long
            Dim sHours As String
            Dim sMinutes As String
            Dim sSeconds As String

            Try
                If Not Me.InnerList Is Nothing Then
                    dt = New DataTable("Queue")

                    'Setup the fields
                    'JobName	JobType	UserName	ExeName	OriginalPath	ExecutionPath	PID	Status	EnteredQueueOn	
                    'ExecutedOn	FinishedOn	OnQueueTime	ExecutionTime	LastError
                    dt.Columns.Add(New DataColumn("JobName", GetType(String)))
                    dt.Columns.Add(New DataColumn("JobType", GetType(String)))
                    dt.Columns.Add(New DataColumn("UserName", GetType(String)))
                    dt.Columns.Add(New DataColumn("ExeName", GetType(String)))
                    dt.Columns.Add(New DataColumn("OriginalPath", GetType(String)))
                    dt.Columns.Add(New DataColumn("ExecutionPath", GetType(String)))
                    dt.Columns.Add(New DataColumn("PID", GetType(Integer)))
                    dt.Columns.Add(New DataColumn("Status", GetType(String)))
                    dt.Columns.Add(New DataColumn("EnteredQueueOn", GetType(DateTime)))
                    dt.Columns.Add(New DataColumn("ExecutedOn", GetType(DateTime)))
                    dt.Columns.Add(New DataColumn("FinishedOn", GetType(DateTime)))
                    dt.Columns.Add(New DataColumn("OnQueueTime", GetType(String)))
                    dt.Columns.Add(New DataColumn("ExecutionTime", GetType(String)))
                    dt.Columns.Add(New DataColumn("LastError", GetType(String)))

                    For Each oQueueData As QueueData In InnerList
                        row = dt.NewRow

                        row("JobName") = oQueueData.JobName
                        row("JobType") = oQueueData.JobType
                        row("UserName") = oQueueData.Username
                        row("ExeName") = oQueueData.ExeName
                        row("OriginalPath") = oQueueData.OriginalPath
                        row("ExecutionPath") = oQueueData.ExecutionPath
                        row("PID") = oQueueData.PID
                        row("Status") = oQueueData.Status.ToString
                        ' Dates are copied as stored, so entries loaded from DBNull show
                        ' Date.MinValue here rather than an empty cell.
                        row("EnteredQueueOn") = oQueueData.EnteredQueueOn
                        row("ExecutedOn") = oQueueData.ExecutedOn
                        row("FinishedOn") = oQueueData.FinishedOn
                        row("LastError") = oQueueData.LastError

                        '******************************************************
                        'Format the Time Fields
                        '******************************************************
                        Dim TimeSpan As TimeSpan

                        ' Only hours, minutes and seconds are shown, unpadded, and whole days are
                        ' counted into the hours. For example, 1 day 1 h 1 min 1 s of ticks shows
                        ' as "25:1:1", and 0 ticks shows as "0:0:0".
                        TimeSpan = New System.TimeSpan(oQueueData.TimeOnQueueTicks)
                        If Not IsNothing(TimeSpan) Then
                            ' Ticks below one second, e.g. 5,000,000 (half a second), show as
                            ' 0:0:0. Negative ticks give negative parts, e.g. minus 1.5 hours
                            ' shows as -1:-30:0.
                            sHours = (TimeSpan.Days * 24 + TimeSpan.Hours).ToString
                            sMinutes = TimeSpan.Minutes.ToString
                            sSeconds = TimeSpan.Seconds.ToString
                            row("OnQueueTime") = sHours & ":" & sMinutes & ":" & sSeconds
                        End If

                        TimeSpan = New System.TimeSpan
                        TimeSpan = New System.TimeSpan(oQueueData.ExecutionTimeTicks)
                        If Not IsNothing(TimeSpan) Then
                            sHours = (TimeSpan.Days * 24 + TimeSpan.Hours).ToString
                            sMinutes = TimeSpan.Minutes.ToString
                            sSeconds = TimeSpan.Seconds.ToString
                            row("ExecutionTime") = sHours & ":" & sMinutes & ":" & sSeconds
                        End If
                        '******************************************************

                        If RunningOnly Then
                            ' Rows for other statuses are still created and filled, but they are
                            ' never added to the table.
                            If oQueueData.Status = QueueData.QueueStatus.Running Then
                                With dt
                                    .Rows.Add(row)
                                    iRecordCount += 1
                                End With
                            End If
                        Else
                            With dt
                                .Rows.Add(row)
                                iRecordCount += 1
                            End With
                        End If
                    Next

                Else
                    dt = New DataTable("Queue")
                End If
            Catch GetDataTableEx As Exception
                dt = New DataTable("Queue")
            Finally
            End Try

            Return dt
        End Function

        ''' <summary>
        ''' Replaces the list with one entry per row, but only when the table has rows, so a Nothing
        ''' or empty table leaves the current entries untouched. Every named column must exist.
        ''' Otherwise row.Item throws after the list has already been cleared, leaving only the rows
        ''' read so far.
        ''' </summary>
        Public Sub Load(ByVal dt As DataTable)
            Dim row As DataRow
            Dim oQueueData As QueueData
            Dim sStatus As String

            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    'Clear out the existing list
                    Me.InnerList.Clear()

                    For Each row In dt.Rows
                        oQueueData = New QueueData

                        'ID	JobName	JobType	UserName	EXEName	CommandLineParams	
                        'OriginalPath ExecutionPath	ExecutionPathName	PID	EnteredQueueOn 
                        'ExecutedOn 	FinishedOn	TimeOnQueueTicks	ExecutionTimeTicks	
                        'LastError	Status

                        If Not IsDBNull(row.Item("ID")) Then
                            oQueueData.Id = CInt(row.Item("ID"))
                        Else
                            oQueueData.Id = 0
                        End If

                        If Not IsDBNull(row.Item("JobName")) Then
                            oQueueData.JobName = CStr(row.Item("JobName"))
                        Else
                            oQueueData.JobName = ""
                        End If

                        If Not IsDBNull(row.Item("JobType")) Then
                            oQueueData.JobType = CStr(row.Item("JobType"))
                        Else
                            ' A missing job type defaults to DATASET, while the other text fields
                            ' default to an empty string or to the text "0".
                            oQueueData.JobType = "DATASET"
                        End If

                        If Not IsDBNull(row.Item("UserName")) Then
                            oQueueData.Username = CStr(row.Item("UserName"))
                        Else
                            ' CStr(0) stores the text "0", not an empty string.
                            oQueueData.Username = CStr(0)
                        End If

                        If Not IsDBNull(row.Item("EXEName")) Then
                            oQueueData.ExeName = CStr(row.Item("EXEName"))
                        Else
                            oQueueData.ExeName = CStr(0)
                        End If

                        If Not IsDBNull(row.Item("CommandLineParams")) Then
                            oQueueData.CommandLineParameters = CStr(row.Item("CommandLineParams"))
                        Else
                            oQueueData.CommandLineParameters = CStr(0)
                        End If

                        If Not IsDBNull(row.Item("OriginalPath")) Then
                            oQueueData.OriginalPath = CStr(row.Item("OriginalPath"))
                        Else
                            oQueueData.OriginalPath = ""
                        End If

                        If Not IsDBNull(row.Item("ExecutionPath")) Then
                            oQueueData.ExecutionPath = CStr(row.Item("ExecutionPath"))
                        Else
                            oQueueData.ExecutionPath = ""
                        End If

                        If Not IsDBNull(row.Item("ExecutionPathName")) Then
                            oQueueData.ExecutionPathName = CStr(row.Item("ExecutionPathName"))
                        Else
                            oQueueData.ExecutionPathName = ""
                        End If

                        If Not IsDBNull(row.Item("PID")) Then
                            oQueueData.PID = CInt(row.Item("PID"))
                        Else
                            oQueueData.PID = 0
                        End If

                        If Not IsDBNull(row.Item("EnteredQueueOn")) Then
                            oQueueData.EnteredQueueOn = CDate(row.Item("EnteredQueueOn"))
                        Else
                            oQueueData.EnteredQueueOn = Date.MinValue
                        End If

                        If Not IsDBNull(row.Item("ExecutedOn")) Then
                            oQueueData.ExecutedOn = CDate(row.Item("ExecutedOn"))
                        Else
                            oQueueData.ExecutedOn = Date.MinValue
                        End If

                        If Not IsDBNull(row.Item("FinishedOn")) Then
                            oQueueData.FinishedOn = CDate(row.Item("FinishedOn"))
                        Else
                            oQueueData.FinishedOn = Date.MinValue
                        End If

                        If Not IsDBNull(row.Item("TimeOnQueueTicks")) Then
                            oQueueData.TimeOnQueueTicks = CLng(row.Item("TimeOnQueueTicks"))
                        Else
                            ' Nothing assigned to a Long is 0, so a missing tick count later shows
                            ' as 0:0:0 in GetDataTable.
                            oQueueData.TimeOnQueueTicks = Nothing
                        End If

                        If Not IsDBNull(row.Item("ExecutionTimeTicks")) Then
                            oQueueData.ExecutionTimeTicks = CLng(row.Item("ExecutionTimeTicks"))
                        Else
                            oQueueData.ExecutionTimeTicks = Nothing
                        End If


                        If Not IsDBNull(row.Item("LastError")) Then
                            oQueueData.LastError = CStr(row.Item("LastError"))
                        Else
                            oQueueData.LastError = ""
                        End If

                        ' Matching ignores case. A DBNull status becomes Queued, but unrecognised
                        ' text hits no Case, so Status keeps whatever value a new QueueData starts
                        ' with.
                        If Not IsDBNull(row.Item("Status")) Then
                            sStatus = CType(row.Item("Status"), String)
                            Select Case sStatus.ToUpper
                                Case "ERRORED"
                                    oQueueData.Status = QueueData.QueueStatus.Errored
                                Case "FINISHED"
                                    oQueueData.Status = QueueData.QueueStatus.Finished
                                Case "QUEUED"
                                    oQueueData.Status = QueueData.QueueStatus.Queued
                                Case "RUNNING"
                                    oQueueData.Status = QueueData.QueueStatus.Running
                            End Select
                        Else
                            oQueueData.Status = QueueData.QueueStatus.Queued
                        End If

                        Me.InnerList.Add(oQueueData)
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' Prunes entries that are neither Running nor Queued and entered the queue more than Days
        ''' calendar days ago. Entries are gathered first and removed afterwards, because removing
        ''' inside the For Each would break the enumerator. Errors are swallowed, so a failure can
        ''' leave only some of the entries removed.
        ''' </summary>
        Public Sub RemoveEntriesOlderThan(ByVal Days As Long)

            Dim alRemovals As New ArrayList
            Dim Id As Integer

            Try
                If Not Me.InnerList Is Nothing Then
                    For Each oQueueData As QueueData In InnerList
                        If (oQueueData.Status <> QueueData.QueueStatus.Running) And _
                            (oQueueData.Status <> QueueData.QueueStatus.Queued) Then
                            ' DateDiff counts calendar-day boundaries crossed, not elapsed 24-hour
                            ' periods. An entry made at 23:50 and checked at 00:10 two days later
                            ' gives 2, so with Days = 1 it is pruned after only about 24 hours. An
                            ' entry time of Date.MinValue counts as far older than any practical
                            ' Days value.
                            If DateDiff(DateInterval.Day, oQueueData.EnteredQueueOn, Now) > Days Then
                                alRemovals.Add(oQueueData)
                            End If
                        End If
                    Next
                End If

                For Each oOld As QueueData In alRemovals
                    ' This call resolves to the QueueData overload, which removes the first entry
                    ' equal to each gathered one.
                    Remove(oOld)
                Next
            Catch RemoveEntriesOlderEx As Exception
            End Try
        End Sub
    End Class
End Namespace
