' Holds one job's schedule settings as public fields, saves and restores them by key name through
' ISerializable, and works out the job's next run time from them. CalculateNextRun picks one
' scheduling mode by checking the mode flags in a fixed order. For listed days it hands off to
' GetNextDay (day-of-month numbers) or GetNextWeekDay (weekday names), which uses
' GetDateForNextWeekDayInt. It then applies the hold and expiry flags and stores the result in
' NextRun. DateTime fields use Nothing (DateTime.MinValue) to mean unset. Errors in the day
' helpers go to TraceLog, which writes only when a marker file is present.
#Region " Imports "

Imports System.IO
Imports System.Runtime.Serialization

#End Region

<Serializable()> _
Public Class CRScheduler
    Implements ISerializable

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    ' Deserialisation constructor
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Each key is read in its own Try, so a stream that lacks a key or holds the wrong type
        ' for it leaves only that field at the value set in its Catch, and the other fields still
        ' load. Field initializers have already run when this constructor body starts.
        Try
            Me.ScheduleId = CType(info.GetValue("ScheduleId", GetType(Integer)), Integer)
        Catch ex As Exception
            Me.ScheduleId = -1
        End Try
        Try
            Me.ScheduledBy = CType(info.GetValue("ScheduledBy", GetType(String)), String)
        Catch ex As Exception
            Me.ScheduledBy = ""
        End Try
        Try
            Me.JobName = CType(info.GetValue("JobName", GetType(String)), String)
        Catch ex As Exception
            Me.JobName = ""
        End Try
        Try
            Me.JobPath = CType(info.GetValue("JobPath", GetType(String)), String)
        Catch ex As Exception
            Me.JobPath = ""
        End Try
        Try
            Me.JobParameters = CType(info.GetValue("JobParameters", GetType(String)), String)
        Catch ex As Exception
            Me.JobParameters = ""
        End Try
        Try
            Me.JobType = CType(info.GetValue("JobType", GetType(String)), String)
        Catch ex As Exception
            ' On failure JobType becomes the empty string, not the "BISJOB" of its field
            ' initializer.
            Me.JobType = ""
        End Try
        Try
            Me.IsAlert = CType(info.GetValue("IsAlert", GetType(Boolean)), Boolean)
        Catch ex As Exception
            Me.IsAlert = False
        End Try
        Try
            ' Nothing for a DateTime is DateTime.MinValue, the marker CalculateNextRun reads as
            ' "never ran".
            Me.LastRan = Nothing
            Me.LastRan = CType(info.GetValue("LastRan", GetType(DateTime)), DateTime)
        Catch ex As Exception
            Me.LastRan = Nothing
        End Try
        Try
            Me.NextRun = Nothing
            Me.NextRun = CType(info.GetValue("NextRun", GetType(DateTime)), DateTime)
        Catch ex As Exception
            Me.NextRun = Nothing
        End Try

        Try
            Me.rdoPublishToZENTAVIO = CType(info.GetValue("rdoPublishToZENTAVIO", GetType(Boolean)), Boolean)
        Catch ex As Exception
            Me.rdoPublishToZENTAVIO = False
        End Try
        Try
            Me.rdoOn = CType(info.GetValue("rdoOn", GetType(Boolean)), Boolean)
        Catch ex As Exception
            Me.rdoOn = False
        End Try
        Try
            Me.cboOnDate = Nothing
            Me.cboOnDate = CType(info.GetValue("cboOnDate", GetType(DateTime)), DateTime)
        Catch ex As Exception
            Me.cboOnDate = Nothing
        End Try
        Try
            Me.rdoLastDayOfEachMonth = CType(info.GetValue("rdoLastDayOfEachMonth", GetType(Boolean)), Boolean)
        Catch ex As Exception
            Me.rdoLastDayOfEachMonth = False
        End Try
        Try
            Me.rdoEvery = CType(info.GetValue("rdoEvery", GetType(Boolean)), Boolean)
        Catch ex As Exception
            Me.rdoEvery = False
        End Try
        Try
            Me.lstDays = CType(info.GetValue("lstDays", GetType(String)), String)
        Catch ex As Exception
            ' Unlike its field initializer, lstDays falls back to Nothing here rather than the
            ' empty string.
            Me.lstDays = Nothing
        End Try
        Try
            Me.rdoFrequency = CType(info.GetValue("rdoFrequency", GetType(Boolean)), Boolean)
        Catch ex As Exception
            Me.rdoFrequency = False
        End Try
        Try
            Me.txtMinutes = CType(info.GetValue("txtMinutes", GetType(Integer)), Integer)
        Catch ex As Exception
            Me.txtMinutes = 0
        End Try
        Try
            Me.rdoBetween = CType(info.GetValue("rdoBetween", GetType(Boolean)), Boolean)
        Catch ex As Exception
            Me.rdoBetween = False
        End Try
        Try
            Me.txtBetweenFrom = Nothing
            Me.txtBetweenFrom = CType(info.GetValue("txtBetweenFrom", GetType(DateTime)), DateTime)
        Catch ex As Exception
            Me.txtBetweenFrom = Nothing
        End Try
        Try
            Me.txtBetweenTo = Nothing
            Me.txtBetweenTo = CType(info.GetValue("txtBetweenTo", GetType(DateTime)), DateTime)
        Catch ex As Exception
            Me.txtBetweenTo = Nothing
        End Try
        Try
            Me.txtRunAt = Nothing
            Me.txtRunAt = CType(info.GetValue("txtRunAt", GetType(DateTime)), DateTime)
        Catch ex As Exception
            Me.txtRunAt = Nothing
        End Try

        Try
            Me.rdoExpireOn = CType(info.GetValue("rdoExpireOn", GetType(Boolean)), Boolean)
        Catch ex As Exception
            Me.rdoExpireOn = False
        End Try
        Try
            Me.rdoExpireOnDate = Nothing
            Me.rdoExpireOnDate = CType(info.GetValue("rdoExpireOnDate", GetType(DateTime)), DateTime)
        Catch ex As Exception
            Me.rdoExpireOnDate = Nothing
        End Try
        Try
            Me.rdoExpireOnTime = Nothing
            Me.rdoExpireOnTime = CType(info.GetValue("rdoExpireOnTime", GetType(DateTime)), DateTime)
        Catch ex As Exception
            Me.rdoExpireOnTime = Nothing
        End Try
        Try
            Me.rdoHoldFlag = CType(info.GetValue("rdoHoldFlag", GetType(Boolean)), Boolean)
        Catch ex As Exception
            Me.rdoHoldFlag = False
        End Try
    End Sub

#End Region

#Region " Fields "
    Public ScheduleId As Integer = -1
    Public ScheduledBy As String = ""
    Public JobName As String = ""
    Public JobPath As String = ""
    Public JobParameters As String = ""
    Public JobType As String = "BISJOB"
    Public IsAlert As Boolean = False
    ''' <summary>
    ''' CalculateNextRun treats a LastRan of DateTime.MinValue as "never ran", and it overwrites
    ''' NextRun each time it is called.
    ''' </summary>
    Public LastRan As DateTime = Nothing
    Public NextRun As DateTime = Nothing

    ''' <summary>
    ''' CalculateNextRun tests rdoOn, then rdoLastDayOfEachMonth, then rdoEvery, then rdoFrequency,
    ''' so when several are set only the first one takes effect.
    ''' </summary>
    Public rdoPublishToZENTAVIO As Boolean = False
    Public rdoOn As Boolean = False
    Public cboOnDate As DateTime = Nothing
    Public rdoLastDayOfEachMonth As Boolean = False
    Public rdoEvery As Boolean = False
    ''' <summary>
    ''' Holds either braced day-of-month numbers such as "{5},{20}" or comma-separated weekday
    ''' names; the presence of "{" decides which parser CalculateNextRun uses.
    ''' </summary>
    Public lstDays As String = ""

    Public rdoFrequency As Boolean = False
    Public rdoBetween As Boolean = False
    ''' <summary>
    ''' Only the Hour and Minute of txtBetweenFrom, txtBetweenTo and txtRunAt are read; their date
    ''' parts are ignored.
    ''' </summary>
    Public txtBetweenFrom As DateTime = Nothing
    Public txtBetweenTo As DateTime = Nothing
    Public txtRunAt As DateTime = Nothing

    Public rdoExpireOn As Boolean = False
    ''' <summary>
    ''' The expiry moment combines the date part of rdoExpireOnDate with the hour and minute of
    ''' rdoExpireOnTime.
    ''' </summary>
    Public rdoExpireOnDate As DateTime = Nothing
    Public rdoExpireOnTime As DateTime = Nothing
    Public rdoHoldFlag As Boolean = False
    ''' <summary>
    ''' Interval in minutes for frequency mode; the mode is skipped unless this is above zero.
    ''' </summary>
    Public txtMinutes As Integer = 0

#End Region

#Region " Implements ISerialize "

    ''' <summary>
    ''' The key names must match those read by the deserialisation constructor, or the field falls
    ''' back to its Catch value when read back.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("ScheduleId", Me.ScheduleId)
        info.AddValue("ScheduledBy", Me.ScheduledBy)
        info.AddValue("JobName", Me.JobName)
        info.AddValue("JobPath", Me.JobPath)
        info.AddValue("JobParameters", Me.JobParameters)
        info.AddValue("JobType", Me.JobType)
        info.AddValue("IsAlert", Me.IsAlert)
        info.AddValue("LastRan", Me.LastRan)
        info.AddValue("NextRun", Me.NextRun)
        info.AddValue("rdoPublishToZENTAVIO", Me.rdoPublishToZENTAVIO)
        info.AddValue("rdoOn", Me.rdoOn)
        info.AddValue("cboOnDate", Me.cboOnDate)
        info.AddValue("rdoLastDayOfEachMonth", Me.rdoLastDayOfEachMonth)
        info.AddValue("rdoEvery", Me.rdoEvery)
        info.AddValue("lstDays", Me.lstDays)

        info.AddValue("rdoFrequency", Me.rdoFrequency)
        info.AddValue("txtMinutes", Me.txtMinutes)
        info.AddValue("rdoBetween", Me.rdoBetween)
        info.AddValue("txtBetweenFrom", Me.txtBetweenFrom)
        info.AddValue("txtBetweenTo", Me.txtBetweenTo)
        info.AddValue("txtRunAt", Me.txtRunAt)

        info.AddValue("rdoExpireOn", Me.rdoExpireOn)
        info.AddValue("rdoExpireOnDate", Me.rdoExpireOnDate)
        info.AddValue("rdoExpireOnTime", Me.rdoExpireOnTime)
        info.AddValue("rdoHoldFlag", Me.rdoHoldFlag)
    End Sub

#End Region

    ''' <summary>
    ''' Appends one time-stamped line to a trace log in the application's base directory. The main
    ''' log is deleted and restarted once it is over 51200 bytes. If it cannot be opened, a fallback
    ''' file named with the day's date is used instead. Failures to open either file are swallowed,
    ''' and the message is then dropped.
    ''' </summary>
    Public Shared Sub TraceLog(ByVal sOutput As String)
        Dim o As StreamWriter = Nothing
        Dim fs As FileStream = Nothing
        Dim sStatus As String
        Dim iFileSize As Integer
        Dim sDate As String
        Dim sStart As Integer ' 0 to overwrite, and 1 to append
        Dim crlf As String = vbNewLine
        Dim finf As FileInfo
        Dim sPath As String

        Try
            Dim iMaxSize As Integer

            iMaxSize = 1000     ' maximum kb
            sPath = AppDomain.CurrentDomain.BaseDirectory

            'Make sure last character is "\"
            If sPath.Chars(sPath.Length - 1) <> "\" Then
                sPath += "\"
            End If

            'If file named below exists, write log
            If File.Exists(sPath & "TraceScheduler.txt") = False Then
                Exit Sub
            End If


            sStart = 0

            sStatus = sPath & "SCHEDULER_TRACE.LOG"

            ' if file is over 50K, remove it and start again
            Try
                If File.Exists(sStatus) Then
                    finf = New FileInfo(sStatus)
                    ' this equates to 50KBytes
                    If finf.Length > 51200 Then
                        Try
                            File.Delete(sStatus)
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Catch ex As Exception
            End Try

            ' A new file is created with read/write sharing, while an existing one is opened for
            ' append. On failure sStatus switches to the dated fallback name, and fs stays Nothing
            ' so the block below tries that name.
            If File.Exists(sStatus) = False Then
                Try
                    fs = New FileStream(sStatus, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                Catch ex As Exception
                    ' Format "ddMMyyyy" gives day, month and four-digit year, so the fallback is
                    ' one file per day.
                    sStatus = sPath & "SCHEDULER_TRACE0" & Format(Now, "ddMMyyyy") & ".LOG"
                    fs = Nothing
                End Try
            Else
                Try
                    fs = New FileStream(sStatus, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                Catch ex As Exception
                    sStatus = sPath & "SCHEDULER_TRACE0" & Format(Now, "ddMMyyyy") & ".LOG"
                    fs = Nothing
                End Try
            End If
            ' Added when the log max out on the first file and have an error.  Then try to use the new log file name

            If fs Is Nothing Then
                ' An existing fallback file is deleted before writing once it is over
                ' 50K, the same limit as the main log.
                Try
                    If File.Exists(sStatus) = True AndAlso New FileInfo(sStatus).Length > 51200 Then
                        File.Delete(sStatus)
                    End If
                Catch ex As Exception

                End Try

                If File.Exists(sStatus) = False Then
                    Try
                        fs = New FileStream(sStatus, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                    Catch ex As Exception

                    End Try
                Else
                    Try
                        fs = New FileStream(sStatus, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                    Catch ex As Exception

                    End Try
                End If

            End If

            ' Both the main and the fallback file failed to open, so the message is dropped rather
            ' than raising an error.
            If fs Is Nothing Then Exit Sub

            sDate = Now.ToShortDateString & " " & Now.ToShortTimeString & ": "
            o = New StreamWriter(fs)
            ' WriteLine already ends the line, so the extra crlf leaves a blank line after each
            ' entry.
            o.WriteLine(sDate & sOutput & crlf)
            o.Flush()
            fs.Flush()

        Catch ex As Exception
            Throw ex
        Finally
            If o IsNot Nothing Then
                o.Close()
                o = Nothing
            End If
            If fs IsNot Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Works out NextRun from curDateTime for the schedule's mode and returns it. A held or
    ''' expired schedule gets no next run (DateTime.MinValue).
    ''' </summary>
    Public Function CalculateNextRun(ByVal curDateTime As DateTime) As DateTime
        ' Seconds are dropped so that all comparisons work on whole minutes; for example, 10:15:42
        ' becomes 10:15:00.
        Dim cur As New DateTime(curDateTime.Year, curDateTime.Month, curDateTime.Day, curDateTime.Hour, curDateTime.Minute, 0)
        Dim nxt As DateTime = Nothing

        If rdoOn Then
            ' One-off mode: the date comes from cboOnDate and the time from txtRunAt. A moment
            ' already before cur yields MinValue, so no further run.
            nxt = New DateTime(cboOnDate.Year, cboOnDate.Month, cboOnDate.Day, txtRunAt.Hour, txtRunAt.Minute, 0)
            If nxt < cur Then nxt = Nothing
        ElseIf rdoLastDayOfEachMonth Then
            ' Targets the last day of cur's month at txtRunAt. If that is already past, it moves
            ' to the next month's last day.
            nxt = New DateTime(cur.Year, cur.Month, Date.DaysInMonth(cur.Year, cur.Month), txtRunAt.Hour, txtRunAt.Minute, 0)
            If nxt < cur Then
                ' AddMonths clamps the day, so from the 31st of a 31-day month it lands on the
                ' 30th of a 30-day month; the line below then recomputes that month's own last
                ' day.
                nxt = cur.AddMonths(1)
                nxt = New DateTime(nxt.Year, nxt.Month, Date.DaysInMonth(nxt.Year, nxt.Month), txtRunAt.Hour, txtRunAt.Minute, 0)
            End If
        ElseIf rdoEvery Then
            ' Day-of-month entries are braced ("{5},{20}"), weekdays bare ("Mon,Fri").
            If InStr(lstDays, "{") > 0 Then
                nxt = GetNextDay(cur)
            Else
                nxt = GetNextWeekDay(cur)
            End If
        ElseIf rdoFrequency AndAlso txtMinutes > 0 Then
            ' Never ran: first run is txtMinutes after now, e.g. 10:00 plus 30 gives 10:30.
            If LastRan = Nothing Then
                nxt = cur.AddMinutes(txtMinutes)
            Else
                nxt = New DateTime(LastRan.Year, LastRan.Month, LastRan.Day, LastRan.Hour, LastRan.Minute, 0).AddMinutes(txtMinutes)
                ' If LastRan plus the interval is already past, for example 10:00 + 30 while cur
                ' is 11:05, the run is set for the next minute (11:06) instead of replaying missed
                ' runs.
                If nxt < cur Then nxt = cur.AddMinutes(1)
            End If
            ' The window is built on nxt's own day. With a window of 08:00 to 17:00, a candidate
            ' of 06:30 moves to 08:00, and 17:20 moves to 08:00 the following day. An end time
            ' equal to nxt still counts as inside the window.
            If rdoBetween Then
                Dim tFrom As New DateTime(nxt.Year, nxt.Month, nxt.Day, txtBetweenFrom.Hour, txtBetweenFrom.Minute, 0)
                Dim tTo As New DateTime(nxt.Year, nxt.Month, nxt.Day, txtBetweenTo.Hour, txtBetweenTo.Minute, 0)
                If nxt < tFrom Then
                    nxt = tFrom
                ElseIf nxt > tTo Then
                    nxt = tFrom.AddDays(1)
                End If
            End If
        End If

        ' Hold wins over every mode. Expiry only applies to a real candidate, and any candidate
        ' after the expiry moment becomes MinValue.
        If rdoHoldFlag Then nxt = Nothing
        If rdoExpireOn AndAlso nxt <> Nothing Then
            If nxt > New DateTime(rdoExpireOnDate.Year, rdoExpireOnDate.Month, rdoExpireOnDate.Day, rdoExpireOnTime.Hour, rdoExpireOnTime.Minute, 0) Then nxt = Nothing
        End If
        ' Besides returning it, the result is stored in NextRun; MinValue in both means no run is
        ' due.
        NextRun = nxt
        Return nxt
    End Function

    Private Function GetNextWeekDay(ByVal curDateTime As DateTime) As DateTime
        Dim iWeekDay As Integer
        Dim sWeekDay As String
        Dim WeekDays As System.Collections.ArrayList
        Dim sDay As String
        Dim eventLog As System.Diagnostics.EventLog = Nothing
        Dim iDay As Integer
        Dim bFound As Boolean
        Dim lastRun As DateTime
        Dim lastRunThisWeek As DateTime
        Dim intDayThisWeek As Integer
        Dim intMonthThisWeek As Integer
        Dim intYearThisWeek As Integer
        Dim dIntDate As DateTime
        Dim varDay As Integer

        Try
            ' Day
            Select Case curDateTime.DayOfWeek
                Case System.DayOfWeek.Monday
                    sWeekDay = "Mon"
                    iWeekDay = 1
                Case System.DayOfWeek.Tuesday
                    sWeekDay = "Tues"
                    iWeekDay = 2
                Case System.DayOfWeek.Wednesday
                    sWeekDay = "Weds"
                    iWeekDay = 3
                Case System.DayOfWeek.Thursday
                    sWeekDay = "Thurs"
                    iWeekDay = 4
                Case System.DayOfWeek.Friday
                    sWeekDay = "Fri"
                    iWeekDay = 5
                Case System.DayOfWeek.Saturday
                    sWeekDay = "Sat"
                    iWeekDay = 6
                Case System.DayOfWeek.Sunday
                    sWeekDay = "Sun"
                    iWeekDay = 7
            End Select

            WeekDays = New ArrayList
            Dim strVals() As String

            ' Entries must match these exact spellings after splitting on commas, so an entry with
            ' a space after the comma, such as " Fri", matches nothing and is dropped.
            strVals = lstDays.Split(",")
            'Parse out the days into the array
            For Each sDay In strVals
                Select Case sDay
                    Case "Mon"
                        WeekDays.Add(1)
                    Case "Tues"
                        WeekDays.Add(2)
                    Case "Weds"
                        WeekDays.Add(3)
                    Case "Thurs"
                        WeekDays.Add(4)
                    Case "Fri"
                        WeekDays.Add(5)
                    Case "Sat"
                        WeekDays.Add(6)
                    Case "Sun"
                        WeekDays.Add(7)
                End Select
            Next


            sDay = CStr(-1)
            varDay = -1
            bFound = False
            ' Takes the first listed day, in list order, whose code is at or after today's. For
            ' example, on a Wednesday (3) with "Mon,Fri", it picks Fri (5), the coming Friday. The
            ' list is assumed to be in weekday order.
            For Each iDay In WeekDays
                If iDay >= iWeekDay Then
                    If iDay = iWeekDay Then
                        Dim tmBeforeRunAt As DateTime
                        Dim tmRunAt As DateTime
                        tmBeforeRunAt = TimeSerial(curDateTime.Hour, curDateTime.Minute, 0)
                        tmRunAt = TimeSerial(txtRunAt.Hour, txtRunAt.Minute, 0)
                        ' If today is listed but txtRunAt is earlier than the current minute,
                        ' today is passed over. A run time equal to the current minute still
                        ' counts as due today.
                        If tmRunAt < tmBeforeRunAt Then
                            Continue For
                        End If
                        bFound = True
                        varDay = curDateTime.Day
                        intMonthThisWeek = curDateTime.Month
                        intYearThisWeek = curDateTime.Year
                        Exit For
                    End If
                    bFound = True
                    dIntDate = GetDateForNextWeekDayInt(curDateTime, iDay)
                    varDay = dIntDate.Day
                    intMonthThisWeek = dIntDate.Month
                    intYearThisWeek = dIntDate.Year
                    Exit For
                End If
            Next

            If bFound Then
                lastRun = New DateTime(intYearThisWeek, intMonthThisWeek, varDay, txtRunAt.Hour, txtRunAt.Minute, 0)
            Else
                ' No listed day remains this week, so the first listed day is used.
                ' GetDateForNextWeekDayInt always moves forward, so a Friday-only list checked
                ' late on a Friday gives the Friday a week later. An empty list makes Item(0)
                ' throw, which ends in the Catch below.
                iDay = WeekDays.Item(0)
                dIntDate = GetDateForNextWeekDayInt(curDateTime, iDay)
                varDay = dIntDate.Day
                intMonthThisWeek = dIntDate.Month
                intYearThisWeek = dIntDate.Year
                lastRun = New DateTime(intYearThisWeek, intMonthThisWeek, varDay, txtRunAt.Hour, txtRunAt.Minute, 0)
            End If
            Return lastRun
        Catch ex As Exception
            ' After logging, the function returns DateTime's default value, MinValue, which
            ' CalculateNextRun treats as no run.
            TraceLog(FormatException(ex))
        Finally
        End Try
    End Function

    Private Function GetDateForNextWeekDayInt(ByVal curDateTime As DateTime, ByVal WeekDay As Integer) As DateTime
        Dim dDayName As DayOfWeek
        Dim dIntDate As DateTime
        Dim bLoop As Boolean
        Dim OutDate As DateTime

        ' Starts from curDateTime and steps forward a day at a time. The result is therefore 1 to
        ' 7 days after curDateTime and never the same day; it keeps curDateTime's time of day, but
        ' the callers use only its date.
        dIntDate = curDateTime
        Select Case WeekDay
            Case 1
                dDayName = System.DayOfWeek.Monday

            Case 2
                dDayName = System.DayOfWeek.Tuesday

            Case 3
                dDayName = System.DayOfWeek.Wednesday

            Case 4
                dDayName = System.DayOfWeek.Thursday

            Case 5
                dDayName = System.DayOfWeek.Friday

            Case 6
                dDayName = System.DayOfWeek.Saturday

            Case 7
                dDayName = System.DayOfWeek.Sunday

        End Select


        bLoop = False
        While bLoop = False
            dIntDate = dIntDate.AddDays(1)

            If dIntDate.DayOfWeek = dDayName Then
                bLoop = True
                OutDate = dIntDate
            End If
        End While

        Return OutDate
    End Function

    Private Function GetNextDay(ByVal curDateTime As DateTime) As DateTime
        Dim strDays() As String
        Dim sDay As String
        Dim dayList As System.Collections.ArrayList
        Dim eventLog As System.Diagnostics.EventLog = Nothing
        Dim nDay As Integer
        Dim bFound As Boolean
        Dim nextrunThisWeek As DateTime
        Dim intDayThisWeek As Integer
        Dim intMonthThisWeek As Integer
        Dim intYearThisWeek As Integer

        Try
            'Try to find a day in the list
            If InStr(Me.lstDays, ",") > 0 Then
                strDays = Me.lstDays.Split(",")
            Else
                ReDim strDays(0)
                strDays(0) = Me.lstDays
            End If
            dayList = New ArrayList()
            'Parse out the days into the array
            For Each sDay In strDays
                ' Braces are removed before CInt, so "{5}" becomes 5. A non-numeric entry makes
                ' CInt throw, which is logged in the Catch and leaves MinValue as the result.
                dayList.Add(CInt(StripSquigglies(sDay)))
            Next


            intDayThisWeek = -1
            bFound = False
            ' Takes the first listed day, in list order, that is at or after today. For example,
            ' with "{5},{20}" on day 12 it picks day 20 of this month. Days later than the month's
            ' length are skipped, and today counts only if txtRunAt has not passed.
            For Each nDay In dayList
                If nDay >= curDateTime.Day Then
                    If nDay > Date.DaysInMonth(curDateTime.Year, curDateTime.Month) Then
                        Continue For
                    End If
                    ' if day is same compare the times
                    If nDay = curDateTime.Day Then

                        Dim tmBeforeRunAt As DateTime
                        Dim tmRunAt As DateTime
                        '       compare the two, if run at is less
                        '       then look further on
                        tmBeforeRunAt = TimeSerial(curDateTime.Hour, curDateTime.Minute, 0)
                        tmRunAt = TimeSerial(txtRunAt.Hour, txtRunAt.Minute, 0)

                        If tmRunAt < tmBeforeRunAt Then
                            Continue For
                        End If
                    End If
                    bFound = True
                    intDayThisWeek = nDay
                    Exit For
                End If
            Next

            ' A day number past the month's length, such as 31 in a 30-day month, is passed
            ' over for a later month that has that day.
            If bFound Then
                ' okay day is in this month
                nextrunThisWeek = New DateTime(curDateTime.Year, curDateTime.Month, intDayThisWeek, txtRunAt.Hour, txtRunAt.Minute, 0)
            Else
                'day is the first in the array
                intMonthThisWeek = curDateTime.Month + 1
                ' Rolls month 13 over to January of the next year.
                If intMonthThisWeek >= 13 Then
                    intMonthThisWeek = 1
                    intYearThisWeek = curDateTime.Year + 1
                Else
                    intYearThisWeek = curDateTime.Year
                End If

                intDayThisWeek = dayList(0)
                ' Advances month by month until the first listed day fits. For example, a day 31
                ' when the next month has 30 days moves on to the following month. Year rollover
                ' is handled by the Mod 12 step, and the 31 bound keeps a day number over 31 from
                ' looping forever; New DateTime then throws for it.
                While intDayThisWeek <= 31 AndAlso intDayThisWeek > Date.DaysInMonth(intYearThisWeek, intMonthThisWeek)
                    intMonthThisWeek = intMonthThisWeek Mod 12 + 1
                    If intMonthThisWeek = 1 Then intYearThisWeek += 1
                End While
                nextrunThisWeek = New DateTime(intYearThisWeek, intMonthThisWeek, intDayThisWeek, txtRunAt.Hour, txtRunAt.Minute, 0)
            End If

            Return nextrunThisWeek
        Catch ex As Exception
            ' As in GetNextWeekDay, a failure is logged and the function returns MinValue.
            TraceLog(FormatException(ex))
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Builds text for TraceLog: the message, then the inner exception's message in brackets on the
    ''' next line, then a blank line and the stack trace. Parts that are Nothing are left out, and a
    ''' Nothing exception gives the empty string.
    ''' </summary>
    Public Function FormatException(ByVal Ex As Exception) As String
        Dim sCrLf As String
        Dim sOutput As String

        sCrLf = vbNewLine
        sOutput = ""

        If Not Ex Is Nothing Then
            If Not Ex.Message Is Nothing Then
                sOutput = Ex.Message
            End If
            If Not Ex.InnerException Is Nothing Then
                sOutput = sOutput & sCrLf & " [" & Ex.InnerException.Message & "]"
            End If
            If Not Ex.StackTrace Is Nothing Then
                sOutput = sOutput & sCrLf & sCrLf & Ex.StackTrace
            End If
        End If

        Return sOutput
    End Function

    ''' <summary>
    ''' Replaces braces with spaces and trims, so "{5}" becomes "5", ready for CInt.
    ''' </summary>
    Private Function StripSquigglies(ByVal str As String) As String
        If InStr(str, "{") <> 0 Then
            str = str.Replace("{", " ")
        End If
        If InStr(str, "}") <> 0 Then
            str = str.Replace("}", " ")
        End If
        str = str.Trim()
        Return str
    End Function
End Class
