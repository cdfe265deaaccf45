' Builds per-user HTML alert emails from a DataTable of alert rows and sends them over SMTP.
' Header, body and footer templates are held in memory or in three text files beside the
' application, and they carry <CRP>…</CRP> tokens that BuildHTMLCode replaces. The body template
' is repeated once for each unsuppressed row whose USER_NAME matches the user. SendAlertEmails
' drives a full run: it takes the distinct users from GetUniqueListOfUsers, builds each user's
' HTML, and passes it with the address from that user's rows to SendAlertEmail, collecting one
' result line per user. SMTP settings must be set before the first send, because the client is
' built once and then reused.
Imports System.Web
Imports System.IO
Imports System.Text
Imports System.Data
Imports System.Collections
Imports System.Xml.XPath
Imports System.Collections.Generic
Imports System.Environment
Imports System.Configuration.ConfigurationSettings
Imports System.Globalization
Imports System.Net
Imports System.Net.Mail
Imports System.Text.RegularExpressions
Imports QueryDesigner.RSIFrameWork.OrgChart

Public Class AlertEmailBuilder
    Dim m_HTML As String
    ''' <summary>
    ''' Holds the HTML from the latest BuildHTMLCode call. It is replaced at the start of each
    ''' build, so LastResultHTML shows only the most recent user's email, or an empty string before
    ''' any build.
    ''' </summary>
    Dim Sb As StringBuilder
    Dim m_Header As String = ""
    Dim m_Body As String = ""
    Dim m_Footer As String = ""
    Dim m_Table As DataTable
    ''' <summary>
    ''' Application base directory, which always ends in a backslash after the constructor runs, so
    ''' template file names can be appended to it directly.
    ''' </summary>
    Dim ThePath As String = ""

    ''' <summary>
    ''' Created on the first SendAlertEmail call and kept for the life of this object.
    ''' </summary>
    Dim smtp As SmtpClient
    Dim m_SMTPServer As String
    Dim m_SMTPUserName As String
    Dim m_SMTPPassword As String
    Dim m_SMTPPort As String
    Dim m_SMTPSendFrom As String
    Dim m_SMTPDisplayAs As String
    Dim m_SMTPSubject As String

    ''' <summary>
    ''' Written only by OnSendEmailCompletion and read through OnCompletionEmailError.
    ''' </summary>
    Dim m_LastEmailError As String

    Public Enum HTMLTemplateTypes
        Header
        Body
        Footer
    End Enum

#Region " Constructors"
    ''' <summary>
    ''' The table is kept by reference. Builds read the columns USER_NAME, FULLURL, CATEGORY_NAME,
    ''' RECORD_COUNT, ALERT_TEXT, LAST_RAN_ON, SUPPRESS_UNTIL, EMAIL and CATEGORY, and a missing
    ''' column throws when a build reads it.
    ''' </summary>
    Public Sub New(ByVal AlertTable As DataTable)
        m_Table = AlertTable
        ThePath = AppDomain.CurrentDomain.BaseDirectory
        ' BaseDirectory may or may not end in a separator. Adding one here keeps paths such as
        ' ThePath & "AlertBody.txt" valid in both cases.
        If Not ThePath(ThePath.Length - 1) = "\" Then
            ThePath = ThePath & "\"
        End If
    End Sub
#End Region

#Region " Public Properties"

    Public ReadOnly Property OnCompletionEmailError() As String
        Get
            ' Turns the unset field into an empty string so callers never get Nothing. The value
            ' stays until the handler records a newer error.
            If m_LastEmailError Is Nothing Then m_LastEmailError = ""
            Return m_LastEmailError
        End Get
    End Property

    ''' <summary>
    ''' BuildHTMLCode calls Replace on the header and footer text, so these properties must not be
    ''' set to Nothing before a build.
    ''' </summary>
    Public Property HeaderHTML() As String
        Get
            Return m_Header
        End Get
        Set(ByVal value As String)
            m_Header = value
        End Set
    End Property
    Public Property BodyHTML() As String
        Get
            Return m_Body
        End Get
        Set(ByVal value As String)
            m_Body = value
        End Set
    End Property
    Public Property FooterHTML() As String
        Get
            Return m_Footer
        End Get
        Set(ByVal value As String)
            m_Footer = value
        End Set
    End Property

    Public ReadOnly Property LastResultHTML() As String
        Get
            If Not Sb Is Nothing Then
                Return Sb.ToString
            Else
                Return ""
            End If
        End Get
    End Property

#Region " SMTP Connectivity"

#Region " Set-Get Methods"
    Public Property SMTPServer() As String
        Get
            Return m_SMTPServer
        End Get
        Set(ByVal Value As String)
            m_SMTPServer = Value
        End Set
    End Property

    Public Property SMTPUserName() As String
        Get
            Return m_SMTPUserName
        End Get
        Set(ByVal Value As String)
            m_SMTPUserName = Value
        End Set
    End Property

    Public Property SMTPPassword() As String
        Get
            Return m_SMTPPassword
        End Get
        Set(ByVal Value As String)
            m_SMTPPassword = Value
        End Set
    End Property

    Public Property SMTPPort() As String
        Get
            Return m_SMTPPort
        End Get
        Set(ByVal Value As String)
            m_SMTPPort = Value
        End Set
    End Property

    Public Property SMTPSendFrom() As String
        Get
            Return m_SMTPSendFrom
        End Get
        Set(ByVal Value As String)
            m_SMTPSendFrom = Value
        End Set
    End Property

    Public Property SMTPDisplayAs() As String
        Get
            Return m_SMTPDisplayAs
        End Get
        Set(ByVal Value As String)
            m_SMTPDisplayAs = Value
        End Set
    End Property

    Public Property SMTPSubject() As String
        Get
            Return m_SMTPSubject
        End Get
        Set(ByVal Value As String)
            m_SMTPSubject = Value
        End Set
    End Property


    ''' <summary>
    ''' Sets all seven SMTP fields in one call. Server, port and credentials take effect only if set
    ''' before the first SendAlertEmail, because they are copied into the client when it is created.
    ''' </summary>
    Public Sub SetSMTPConnectionInfo(ByVal Server As String, ByVal UserName As String, ByVal Password As String, _
                                     ByVal Port As String, ByVal SendFrom As String, ByVal DisplayAs As String, _
                                     ByVal Subject As String)
        m_SMTPServer = Server
        m_SMTPUserName = UserName
        m_SMTPPassword = Password
        m_SMTPPort = Port
        m_SMTPSendFrom = SendFrom
        m_SMTPDisplayAs = DisplayAs
        m_SMTPSubject = Subject

    End Sub
#End Region

#End Region

#End Region

#Region " Methods"

#Region " Public Methods"
    ''' <summary>
    ''' Returns one entry per distinct USER_NAME, keeping the spelling from the first row seen for
    ''' each user. Rows with a null name are left out. Returns Nothing, not an empty list, when no
    ''' table was given.
    ''' </summary>
    Public Function GetUniqueListOfUsers() As ArrayList
        Dim Users As Hashtable = Nothing
        Dim Thisuser As String = ""
        Dim Dr As DataRow = Nothing
        Dim ReportList As ArrayList = Nothing
        If Not m_Table Is Nothing Then
            Users = New Hashtable
            For Each Dr In m_Table.Rows
                If Not IsDBNull(Dr.Item("USER_NAME")) Then
                    'find unique user names
                    Thisuser = CStr(Dr.Item("USER_NAME"))
                    ' Keys ignore case and surrounding spaces. Hashtable gives its values in no set order, so
                    ' users are mailed in an arbitrary order.
                    If Users(Thisuser.ToUpper.Trim) Is Nothing Then
                        Users.Add(Thisuser.ToUpper.Trim, Thisuser)
                    End If
                End If
            Next
            ReportList = New ArrayList
            For Each Thisuser In Users.Values
                ReportList.Add(Thisuser)
            Next
            'all reports in the log file are in the table passed in
            'filter login to show only reports accessible to given user
        End If
        Return ReportList
    End Function

    ''' <summary>
    ''' The given templates also replace the HeaderHTML, BodyHTML and FooterHTML properties for
    ''' later builds. The address found for the user is discarded, and only the HTML is returned.
    ''' </summary>
    Public Function BuildHTMLEmail(ByVal UserName As String, ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String) As String
        Dim EmailAddress As String = ""
        m_Header = HeaderHTML
        m_Body = BodyHTML
        m_Footer = FooterHTML
        Return BuildHTMLCode(UserName, EmailAddress)
    End Function

    ''' <summary>
    ''' Rereads the three template files on every call. A missing file yields the text "No output
    ''' found", which is then used as that part of the email.
    ''' </summary>
    Public Function BuildHTMLEmail(ByVal UserName As String) As String
        Dim EmailAddress As String = ""
        m_Header = ReadFromTextFile(ThePath & "AlertHeader.txt", Nothing)
        m_Body = ReadFromTextFile(ThePath & "AlertBody.txt", Nothing)
        m_Footer = ReadFromTextFile(ThePath & "AlertFooter.txt", Nothing)
        Return BuildHTMLCode(UserName, EmailAddress)
    End Function

    ''' <summary>
    ''' Scans every table row, so SendAlertEmails does table size times user count row checks.
    ''' EmailAddress is ByRef and each matching row overwrites it, so the caller gets the EMAIL of
    ''' the last matching row. This holds even if that row is suppressed, and a null EMAIL gives an
    ''' empty address. The header and footer are always emitted, so a user whose rows are all
    ''' suppressed still gets a non-empty result.
    ''' </summary>
    Private Function BuildHTMLCode(ByVal UserName As String, ByRef EmailAddress As String) As String
        Dim Body As String = ""
        Dim Footer As String = ""
        Dim Url As String = ""
        Dim CategoryName As String = ""
        Dim AlertText As String = ""
        Dim CategoryColor As String = ""
        Dim CategoryId As Integer = 0
        Dim RecordCount As Integer = 0
        Dim RecordCountText As String = ""
        Dim Dr As DataRow = Nothing
        Dim Innerhtml As String = ""
        Dim LastReportDate As Integer = 0
        Dim SuppressUntil As Integer = 0
        Dim LastDate As String = ""
        Dim SuppressDate As DateTime
        Dim CategoryIcon As String = ""
        Dim DT_Format As DateTimeFormatInfo = New DateTimeFormatInfo
        Dim ReportUser As String
        Dim AlternateRowColor As String = "#F5F5F5"
        Dim TestString As String
        Dim NewLine As String
        ' Carriage return plus line feed, appended after the header, after each body block and
        ' after the footer.
        TestString = vbCr
        NewLine = TestString & vbLf
        ' A fresh builder per call keeps an earlier user's output out of this one, and it is what
        ' LastResultHTML later reads.
        Sb = Nothing
        Sb = New StringBuilder
        ' A null user name is treated as empty, which matches rows whose USER_NAME is null or
        ' blank.
        If UserName Is Nothing Then UserName = ""
        EmailAddress = ""
        'Append header code
        Body = m_Header.Replace("<CRP>SYSTEMDATE</CRP>", Now.ToShortDateString)
        Sb.Append(Body & NewLine)
        'append Body code from report log list here. change the text field values with correct stuff

        If Not m_Table Is Nothing AndAlso Not m_Table.Rows Is Nothing Then

            For Each Dr In m_Table.Rows
                'match user name
                If Not IsDBNull(Dr.Item("USER_NAME")) Then
                    ReportUser = CStr(Dr.Item("USER_NAME"))
                Else
                    ReportUser = ""
                End If
                If ReportUser Is Nothing Then ReportUser = ""
                ' Matching ignores case and surrounding spaces, as do the GetUniqueListOfUsers
                ' keys, so "Bob" and "BOB" count as one user.
                If ReportUser.ToUpper.Trim = UserName.ToUpper.Trim Then
                    'user matched, this alert is for them
                    'prep data
                    If Not IsDBNull(Dr.Item("FULLURL")) Then
                        Url = CStr(Dr.Item("FULLURL"))
                    Else
                        Url = ""
                    End If
                    'CategoryName
                    If Not IsDBNull(Dr.Item("CATEGORY_NAME")) Then
                        CategoryName = CStr(Dr.Item("CATEGORY_NAME"))
                    Else
                        CategoryName = ""
                    End If
                    If Not IsDBNull(Dr.Item("RECORD_COUNT")) Then
                        RecordCount = CInt(Dr.Item("RECORD_COUNT"))
                    Else
                        RecordCount = 0
                    End If

                    'description
                    If Not IsDBNull(Dr.Item("ALERT_TEXT")) Then
                        AlertText = CStr(Dr.Item("ALERT_TEXT"))
                    Else
                        AlertText = ""
                    End If
                    'last ran on
                    If Not IsDBNull(Dr.Item("LAST_RAN_ON")) Then
                        LastReportDate = CInt(Dr.Item("LAST_RAN_ON"))
                    Else
                        LastReportDate = 0
                    End If
                    'suppress until
                    If Not IsDBNull(Dr.Item("SUPPRESS_UNTIL")) Then
                        SuppressUntil = CInt(Dr.Item("SUPPRESS_UNTIL"))
                    Else
                        SuppressUntil = 0
                    End If
                    If Not IsDBNull(Dr.Item("EMAIL")) Then
                        EmailAddress = CStr(Dr.Item("EMAIL"))
                    Else
                        EmailAddress = ""
                    End If

                    'build row
                    RecordCountText = Format(RecordCount, "###,###,###,##0")
                    If LastReportDate = 0 Then
                        LastDate = ""
                    Else
                        ' LAST_RAN_ON is stored as an integer in yyyyMMdd form. A value that is
                        ' not eight valid digits makes ParseExact throw. That ends this build and,
                        ' when called from SendAlertEmails, the whole run.
                        SuppressDate = Date.ParseExact(LastReportDate.ToString, "yyyyMMdd", DT_Format)
                        If Not SuppressDate = Nothing Then
                            LastDate = SuppressDate.ToShortDateString
                        End If
                    End If
                    'note****************************************************************
                    ' the suppressdate is used to vallidate whether to show a report alert in dashboard
                    If SuppressUntil = 0 Then
                        ' With no suppression date, a date ten years back makes the later Now.Date
                        ' >= check always true, so the row is shown.
                        SuppressDate = DateAdd(DateInterval.Year, -10, Now)
                    Else
                        ' The row stays hidden before this date and is shown on the day itself and
                        ' after.
                        SuppressDate = Date.ParseExact(SuppressUntil.ToString, "yyyyMMdd", DT_Format)
                    End If

                    ' The colour starts at #F5F5F5, so the first matched row gets #FFFFFF, the
                    ' second gets #F5F5F5, and so on. The toggle runs before the suppression
                    ' check, so a hidden row still flips the colour for the rows after it.
                    If AlternateRowColor = "#FFFFFF" Then
                        AlternateRowColor = "#F5F5F5"
                    Else
                        AlternateRowColor = "#FFFFFF"
                    End If

                    'Select the color or icon based on the CategoryId which is hidden.
                    If Not IsDBNull(Dr.Item("CATEGORY")) Then
                        CategoryId = CInt(Dr.Item("CATEGORY"))
                    Else
                        CategoryId = 0
                    End If
                    ' CATEGORY 0 to 3 gives one to four asterisks with Blue, Yellow, Orange and
                    ' Red. Any other value falls back to the category 0 look.
                    Select Case CategoryId
                        Case 0
                            CategoryIcon = "*"
                            CategoryColor = "Blue"
                        Case 1
                            CategoryIcon = "**"
                            CategoryColor = "Yellow"
                        Case 2
                            CategoryIcon = "***"
                            CategoryColor = "Orange"
                        Case 3
                            CategoryIcon = "****"
                            CategoryColor = "Red"
                        Case Else
                            CategoryIcon = "*"
                            CategoryColor = "Blue"
                    End Select
                    ' Only the date parts are compared, so the time of day plays no role in
                    ' suppression.
                    If Now.Date >= SuppressDate.Date Then
                        ' Each row starts from the unchanged m_Body, so every row begins with all
                        ' tokens present. A token not listed below stays in the output as it is.
                        Innerhtml = m_Body.Replace("<CRP>ALERTURL</CRP>", Url)
                        Innerhtml = Innerhtml.Replace("<CRP>ALERTCATEGORY</CRP>", CategoryName)
                        Innerhtml = Innerhtml.Replace("<CRP>ALERTCOUNT</CRP>", RecordCountText)
                        Innerhtml = Innerhtml.Replace("<CRP>ALERTDESCRIPTION</CRP>", AlertText)
                        Innerhtml = Innerhtml.Replace("<CRP>ALERTCOLOR</CRP>", CategoryColor)
                        Innerhtml = Innerhtml.Replace("<CRP>ALERTICON</CRP>", CategoryIcon)
                        Innerhtml = Innerhtml.Replace("<CRP>ALERTLASTUPDATED</CRP>", LastDate)
                        Innerhtml = Innerhtml.Replace("<CRP>SYSTEMDATE</CRP>", Now.ToShortDateString)
                        Innerhtml = Innerhtml.Replace("<CRP>ALTERNATEROWCOLOR</CRP>", AlternateRowColor)
                        Sb.Append(Innerhtml & NewLine)
                    End If

                End If
            Next
        End If

        ' The footer, like the header, gets only the SYSTEMDATE token.
        Footer = m_Footer.Replace("<CRP>SYSTEMDATE</CRP>", Now.ToShortDateString)
        Sb.Append(Footer & NewLine)
        Return Sb.ToString

    End Function

    ''' <summary>
    ''' Returns and logs a report with one line per user: the SMTP result, an empty-address error,
    ''' or a warning for a blank name. Users whose built HTML trims to empty get no line. An
    ''' exception outside SendAlertEmail, such as a bad date in BuildHTMLCode, is appended and stops
    ''' the loop, so later users are not mailed.
    ''' </summary>
    Public Function SendAlertEmails() As String

        Dim Emails As ArrayList 'unique list of users
        Dim EmailAddress As String
        Dim ReportHTML As String = ""
        Dim Message As String = ""
        Dim Currentuser As String = ""
        Dim EmailsSent As StringBuilder

        Dim TestString As String
        Dim NewLine As String
        TestString = vbCr
        NewLine = TestString & vbLf

        Emails = New ArrayList
        EmailAddress = ""
        EmailsSent = New StringBuilder
        Try
            'parse table in hand for emails list
            If Not m_Table Is Nothing Then
                Emails = GetUniqueListOfUsers()
                For Each Currentuser In Emails
                    If Currentuser Is Nothing Then Currentuser = ""
                    If Not Currentuser.Trim = "" Then
                        'generate html for Currentuser
                        ReportHTML = BuildHTMLCode(Currentuser, EmailAddress)
                        If ReportHTML Is Nothing Then ReportHTML = ""
                        If Not ReportHTML.Trim = "" Then
                            If m_SMTPSubject Is Nothing Then m_SMTPSubject = ""
                            ' The field keeps the token, so every later user and call gets the
                            ' current date in the subject.
                            Dim Subject As String = m_SMTPSubject.Replace("<CRP>SYSTEMDATE</CRP>", Now.ToShortDateString)

                            'send email for current user
                            If EmailAddress Is Nothing Then EmailAddress = ""
                            ' A user whose rows give no EMAIL gets an error line instead of a
                            ' send.
                            If Not EmailAddress.Trim = "" Then
                                'call send
                                EmailsSent.Append(SendAlertEmail(EmailAddress, Subject, ReportHTML) & NewLine)
                            Else
                                'log empty email address for Currentuser
                                EmailsSent.Append("Error: Unable to send email to user [" & Currentuser & "] because the email address is empty" & NewLine)
                            End If
                        End If
                    Else
                        'log empty user encountered
                        EmailsSent.Append("Warning: Encounted an empty User name, skipping..." & NewLine)
                    End If
                Next
            End If
            'iterate through all non-empty users
            'get report html for current user
            'send email to current user
        Catch ex As Exception
            EmailsSent.Append(ex.Message & NewLine)
        End Try
        Message = EmailsSent.ToString
        ' The full report is passed to Globals.TraceLog under the name "EmailBlaster" before it is
        ' returned.
        Globals.TraceLog("EmailBlaster", Message)
        Return Message
    End Function

    ''' <summary>
    ''' Sends one HTML message and returns a text result instead of throwing: either "address
    ''' Success..." or an error block. SMTP failures are caught by the inner Try. Errors while
    ''' setting up the client or the message land in the outer Catch, stamped with date and time.
    ''' </summary>
    Public Function SendAlertEmail(ByVal EmailAddress As String, ByVal Subject As String, ByVal HTML As String) As String
        Dim TheMail As MailMessage
        Dim ErrorMessage As String
        Dim TestString As String
        Dim NewLine As String
        Dim SmtpResult As New StringBuilder
        TestString = vbCr
        NewLine = TestString & vbLf
        Dim Message As String = ""
        ErrorMessage = ""

        Try
            ' Settings are read only here, on the first call. Later changes to the SMTP properties
            ' do not reach the existing client.
            If smtp Is Nothing Then
                smtp = New SmtpClient
                ' Timeout is in milliseconds, so a send may block for up to 30 seconds.
                smtp.Timeout = 30000
                'save smtp response to log
                AddHandler smtp.SendCompleted, AddressOf OnSendEmailCompletion

                If m_SMTPServer Is Nothing Then m_SMTPServer = ""
                If Not m_SMTPServer.Trim = "" Then
                    smtp.Host = m_SMTPServer
                End If
                If m_SMTPPort Is Nothing Then m_SMTPPort = ""
                ' A port such as "587" is applied. A blank or non-numeric value leaves the
                ' client's default port.
                If Not m_SMTPPort.Trim = "" AndAlso IsNumeric(m_SMTPPort) Then
                    smtp.Port = CInt(m_SMTPPort)
                End If
                If m_SMTPUserName Is Nothing Then m_SMTPUserName = ""
                If m_SMTPPassword Is Nothing Then m_SMTPPassword = ""
                ' Credentials are set only when the user name is not blank. The password may be
                ' empty.
                If Not m_SMTPUserName.Trim = "" Then
                    smtp.Credentials = New System.Net.NetworkCredential(m_SMTPUserName, m_SMTPPassword)
                End If

            End If
            TheMail = Nothing
            TheMail = New MailMessage

            TheMail.IsBodyHtml = True
            ' MailAddress throws for a null or malformed sender, and the outer Catch reports it.
            TheMail.From = New MailAddress(m_SMTPSendFrom, m_SMTPDisplayAs)
            ' To.Add accepts a comma-separated list, so an EMAIL value holding several addresses
            ' sends to each of them.
            TheMail.To.Add(EmailAddress)
            TheMail.Subject = Subject
            TheMail.Body = HTML
            Try
                smtp.Send(TheMail)
                SmtpResult.Append(EmailAddress & "     Success..." & NewLine)
            Catch ex As Exception
                SmtpResult.Append(EmailAddress & "     Error..." & NewLine)
                SmtpResult.Append(" >>" & ex.Message & NewLine)
                ' Adds the inner exception's message only if it has text and is not a
                ' null-reference message.
                If Not ex.InnerException Is Nothing AndAlso Not ex.InnerException.Message Is Nothing AndAlso Not ex.InnerException.Message.Trim = "" AndAlso InStr(ex.InnerException.Message.ToUpper, "OBJECT REFERENCE NOT SET") = 0 Then
                    SmtpResult.Append(" >>" & ex.InnerException.Message & NewLine)
                End If
            End Try

        Catch ex As Exception
            Message = ex.Message
            If Not ex.InnerException Is Nothing AndAlso Not ex.InnerException.Message Is Nothing AndAlso Not ex.InnerException.Message.Trim = "" Then
                Message = Message & NewLine & ex.InnerException.Message
            End If
            SmtpResult.Append("SendAlertEmail Error: " & Now.ToShortDateString & " " & Now.ToLongTimeString & NewLine & Message)
        Finally
            ErrorMessage = SmtpResult.ToString
        End Try
        Return ErrorMessage
    End Function

    ''' <summary>
    ''' Attached to the client's SendCompleted event when the client is created. Records the error
    ''' message and, on a new line, any inner message. An event with no error leaves the earlier
    ''' value in place.
    ''' </summary>
    Public Sub OnSendEmailCompletion(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Dim TestString As String
        Dim NewLine As String
        TestString = vbCr
        NewLine = TestString & vbLf
        If Not e Is Nothing AndAlso Not e.Error Is Nothing Then
            If Not e.Error.Message Is Nothing Then
                m_LastEmailError = e.Error.Message
            End If
            If Not e.Error.InnerException Is Nothing AndAlso Not e.Error.InnerException.Message Is Nothing Then
                m_LastEmailError = m_LastEmailError & NewLine & e.Error.InnerException.Message
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one template to its file in the base directory, replacing what was there. The
    ''' in-memory templates stay unchanged until ReadHTMLTemplateCode or the one-argument
    ''' BuildHTMLEmail rereads them.
    ''' </summary>
    Public Sub SaveHTMLTemplateCode(ByVal TemplateType As HTMLTemplateTypes, ByVal HTMLCode As String)
        Select Case TemplateType
            Case HTMLTemplateTypes.Header
                DumpToTextFile(ThePath & "AlertHeader.txt", HTMLCode)
            Case HTMLTemplateTypes.Body
                DumpToTextFile(ThePath & "AlertBody.txt", HTMLCode)
            Case HTMLTemplateTypes.Footer
                DumpToTextFile(ThePath & "AlertFooter.txt", HTMLCode)
        End Select
    End Sub

    ''' <summary>
    ''' Writes the three files in order. If one write throws, the files after it are left as they
    ''' were.
    ''' </summary>
    Public Sub SaveHTMLTemplateCode(ByVal HeaderHTML As String, ByVal BodyHTML As String, ByVal FooterHTML As String)
        DumpToTextFile(ThePath & "AlertHeader.txt", HeaderHTML)
        DumpToTextFile(ThePath & "AlertBody.txt", BodyHTML)
        DumpToTextFile(ThePath & "AlertFooter.txt", FooterHTML)
    End Sub

    ''' <summary>
    ''' Needed before SendAlertEmails when the templates live only in files, because that method
    ''' uses the fields as they stand.
    ''' </summary>
    Public Sub ReadHTMLTemplateCode()
        m_Header = ReadFromTextFile(ThePath & "AlertHeader.txt", Nothing)
        m_Body = ReadFromTextFile(ThePath & "AlertBody.txt", Nothing)
        m_Footer = ReadFromTextFile(ThePath & "AlertFooter.txt", Nothing)
    End Sub
#End Region

#Region " Private Methods"

#Region " FileIo"
    ''' <summary>
    ''' EncodingString may be a name or a numeric code page, and null or blank means ISO-8859-1.
    ''' Every caller here passes Nothing. A missing file returns "No output found" rather than
    ''' throwing, while read errors are rethrown to the caller.
    ''' </summary>
    Private Function ReadFromTextFile(ByVal FilePath As String, ByVal EncodingString As String) As String
        Dim sRead As FileStream = Nothing
        Dim Response As StreamReader = Nothing
        Dim Result As String = ""
        Dim encND As System.Text.Encoding
        If EncodingString Is Nothing Then EncodingString = "ISO-8859-1"
        If EncodingString.Trim = "" Then
            EncodingString = "ISO-8859-1"
        End If
        If IsNumeric(EncodingString) Then
            encND = System.Text.Encoding.GetEncoding(CInt(EncodingString))
        Else
            encND = System.Text.Encoding.GetEncoding(EncodingString)
        End If
        Result = ""
        If Not IO.File.Exists(FilePath) Then
            Return "No output found"
        End If
        Try
            ' FileShare.Read lets other readers open the file at the same time but keeps writers
            ' out until it is closed.
            sRead = New FileStream(FilePath, FileMode.Open, FileAccess.Read, FileShare.Read)
            Response = New StreamReader(sRead, encND)
            Result = Response.ReadToEnd

        Catch ex As Exception
            Throw ex
        Finally
            ' Closing the reader also closes the stream under it, so the second Close on the
            ' stream has no further effect.
            If Not Response Is Nothing Then
                Response.Close()
                Response = Nothing
            End If
            If Not sRead Is Nothing Then
                sRead.Close()
                sRead = Nothing
            End If
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Text is always written as ISO-8859-1, the same encoding the reads use. Characters outside
    ''' that set are written as question marks.
    ''' </summary>
    Private Function DumpToTextFile(ByVal sFile As String, ByVal sOutput As String) As Boolean
        Dim sWrite As StreamWriter = Nothing
        Dim fResponse As FileStream = Nothing
        Dim Result As Boolean = False
        Dim encND As System.Text.Encoding
        Dim EncodingString As String
        EncodingString = Nothing
        Try
            If EncodingString Is Nothing Then EncodingString = "ISO-8859-1"
            If EncodingString.Trim = "" Then
                EncodingString = "ISO-8859-1"
            End If

            If IsNumeric(EncodingString) Then
                encND = System.Text.Encoding.GetEncoding(CInt(EncodingString))
            Else
                encND = System.Text.Encoding.GetEncoding(EncodingString)
            End If
            ' FileMode.Create replaces any existing content, and FileShare.None keeps other
            ' openers out while writing.
            fResponse = New FileStream(sFile, FileMode.Create, FileAccess.Write, _
            FileShare.None)
            sWrite = New StreamWriter(fResponse, encND)

            sWrite.Write(sOutput)
            sWrite.Flush()
            Result = True
        Catch ex As Exception
            Throw ex
        Finally
            If Not sWrite Is Nothing Then
                sWrite.Close()
                sWrite = Nothing
            End If
            If Not fResponse Is Nothing Then
                fResponse.Close()
                fResponse = Nothing
            End If
        End Try
        Return Result
    End Function
#End Region

#End Region

#End Region

End Class
