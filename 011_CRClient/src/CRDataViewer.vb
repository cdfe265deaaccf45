' Shows a server-side cached job result as pages of rows in a grid. On load the form sizes itself,
' gets a connection through the CRServerInterface login dialog, and enables a one-shot timer. The
' timer's tick asks the server, through a modal CRSendAndWaitForm, to run the cache job and return
' records 1 to 500. Each reply's stream is written to a local cache file, stripped of blank lines,
' parsed into a DataTable with the ColumnLayout structure and bound to the grid. The m_PageMath
' window is shared by the timer, the Refresh button and key-driven paging, which all go through
' LoadCacheBlock. The cache properties are copied into every request, so they need to be set
' before that first tick.
Option Strict On
Option Explicit On

Imports PelreTo.PririRia
Imports CRAdmin.CRAdmin
Imports System.Windows.Forms
Imports System.IO
Imports DrataRa.CRStructure
Imports XDoc.CRDocument
Imports System.Text

Public Class CRDataViewer
    Inherits System.Windows.Forms.Form

    Private m_DataObject As Object
    ''' <summary>
    ''' Connection taken from the login dialog; every send-and-wait form here and the log viewer are
    ''' built on it.
    ''' </summary>
    Private m_Conn As SmartConnection
    ''' <summary>
    ''' Copied from the global ServerWaitTime only when the login reports a valid connection, then
    ''' passed to each send form.
    ''' </summary>
    Private m_ServerWaitTime As Integer
    ''' <summary>
    ''' Column layout that LoadCacheFile passes to GetDataTable to turn the flat cache file into
    ''' grid columns.
    ''' </summary>
    Private m_Fs As CRFileStructure

    ''' <summary>
    ''' Login dialog, kept after GetConnection so the load handler can unhook its events.
    ''' </summary>
    Private si As CRServerInterface
    Private m_ConnObject As CRConnObject
    Private m_IsConnected As Boolean

    'Cache Information Object...
    Private m_BlockSize As Long
    Private m_CacheFile As String
    Private m_CachePath As String
    Private m_DesignName As String
    Private m_ExeFile As String
    Private m_JobControlFile As String
    Private m_JobStatusFile As String
    Private m_JobStatisticsFile As String
    Private m_JobLogFile As String

    'CacheTimeout in seconds
    Private m_CacheTimeoutInSeconds As Long

    'Local Cache Variables
    Private m_LocalCacheFile As String
    ''' <summary>
    ''' Numeric suffix for a fallback local cache name, used when the current file cannot be
    ''' deleted; reset to 1 on every load.
    ''' </summary>
    Private m_CacheFileCounter As Integer

    ''' <summary>
    ''' Current record window; its Start and End feed the range boxes and block requests, and its
    ''' Total is refreshed from every server reply.
    ''' </summary>
    Private m_PageMath As CRPagingMath

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Default cache timeout of ten minutes. It is sent to the server through CInt, so a value
        ' above Int32.MaxValue raises an overflow that LoadCacheBlock reports in a message box.
        m_CacheTimeoutInSeconds = 600
    End Sub

    Private Sub DataViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim WidthOfScreen As Short
        Dim HeightOfScreen As Short

        ' Casting to Short holds for screen sizes up to 32767 pixels.
        WidthOfScreen = CType(Screen.PrimaryScreen.Bounds.Width, Short)
        HeightOfScreen = CType(Screen.PrimaryScreen.Bounds.Height, Short)

        ' Form takes 90% of the primary screen, centred horizontally and placed a quarter of the
        ' spare height from the top: on 1920x1080 that gives 1728x972 at left 96, top 27.
        Me.Width = CType(WidthOfScreen * 0.9, Integer)
        Me.Height = CType(HeightOfScreen * 0.9, Integer)
        Me.Left = CType((WidthOfScreen - Me.Width) / 2, Integer)
        Me.Top = CType((HeightOfScreen - Me.Height) / 4, Integer)

        m_CacheFileCounter = 1

        ' A failed login is only reported in a message box, so m_Conn can stay Nothing after this
        ' call.
        Call GetConnection()
        si.UnHookEvents()

        ' Paging window is created before the timer is enabled because the tick reads its Start
        ' and End.
        m_PageMath = New CRPagingMath(500, 500)
        ' The first block is fetched from the timer tick rather than here, so the load handler
        ' returns before the modal send dialog opens.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Detaches the grid from its DataTable while closing; any error is ignored so it never blocks
    ''' the close.
    ''' </summary>
    Private Sub CRDataViewer_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Not ug Is Nothing Then
                If Not ug.DataSource Is Nothing Then
                    ug.DataSource = Nothing
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The setter prefixes the window title but not the label, and the getter returns the title:
    ''' set "Sales", then get gives "View Data: Sales".
    ''' </summary>
    Public Property Description() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            Me.Text = "View Data: " & Value
            lblName.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given and copied into every RemoteCacheObject request.
    ''' </summary>
    Public Property BlockSize() As Long
        Get
            Return CLng(m_BlockSize)
        End Get
        Set(ByVal Value As Long)
            m_BlockSize = Value
        End Set
    End Property

    ''' <summary>
    ''' CacheFile, CachePath, ExeFile and the Job file paths are only stored here and copied into
    ''' each cache request; JobLogFile is also the log that btnLog asks for.
    ''' </summary>
    Public Property CacheFile() As String
        Get
            Return m_CacheFile
        End Get
        Set(ByVal Value As String)
            m_CacheFile = Value
        End Set
    End Property

    Public Property CachePath() As String
        Get
            Return m_CachePath
        End Get
        Set(ByVal Value As String)
            m_CachePath = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the design name also fixes the local cache file name: "Sales" becomes
    ''' ClientTempDirectory &amp; "Sales.cache". If it is never set, the first
    ''' ValidateLocalCacheFile call builds a counter-suffixed name instead.
    ''' </summary>
    Public Property DesignName() As String
        Get
            Return m_DesignName
        End Get
        Set(ByVal Value As String)
            m_DesignName = Value
            m_LocalCacheFile = ClientTempDirectory & m_DesignName & ".cache"
        End Set
    End Property

    Public Property ExeFile() As String
        Get
            Return m_ExeFile
        End Get
        Set(ByVal Value As String)
            m_ExeFile = Value
        End Set
    End Property

    Public Property JobControlFile() As String
        Get
            Return m_JobControlFile
        End Get
        Set(ByVal Value As String)
            m_JobControlFile = Value
        End Set
    End Property

    Public Property JobLogFile() As String
        Get
            Return m_JobLogFile
        End Get
        Set(ByVal Value As String)
            m_JobLogFile = Value
        End Set
    End Property

    Public Property JobStatusFile() As String
        Get
            Return m_JobStatusFile
        End Get
        Set(ByVal Value As String)
            m_JobStatusFile = Value
        End Set
    End Property

    Public Property JobStatisticsFile() As String
        Get
            Return m_JobStatisticsFile
        End Get
        Set(ByVal Value As String)
            m_JobStatisticsFile = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent with each cache request and also passed to GetDataTable when the local file is parsed.
    ''' </summary>
    Public Property CacheTimeoutInSeconds() As Long
        Get
            Return m_CacheTimeoutInSeconds
        End Get
        Set(ByVal Value As Long)
            m_CacheTimeoutInSeconds = Value
        End Set
    End Property

    ''' <summary>
    ''' Changes only through DesignName or when ValidateLocalCacheFile falls back to a new name.
    ''' </summary>
    Public ReadOnly Property LocalCacheFile() As String
        Get
            Return m_LocalCacheFile
        End Get
    End Property

    ''' <summary>
    ''' Passed to GetDataTable on every load, so a change shows on the next page fetched.
    ''' </summary>
    Public Property ColumnLayout() As CRFileStructure
        Get
            Return m_Fs
        End Get
        Set(ByVal Value As CRFileStructure)
            m_Fs = Value
        End Set
    End Property


    ''' <summary>
    ''' Shows the modal login dialog preloaded with the global credentials, server address, port and
    ''' wait time. Only a valid connection is stored; otherwise an exception is raised and shown in
    ''' a message box.
    ''' </summary>
    Private Sub GetConnection()

        Dim mConnected As Boolean

        Try
            mConnected = False
            m_IsConnected = False

            si = New CRServerInterface()
            si.UserName = CurrentUsername
            si.Password = CurrentPassword
            si.ServerName = ServerIPAddress
            si.Port = ServerPort
            si.Timeout = ServerWaitTime
            si.ShowDialog()

            If si.ConnectionValid = True Then
                m_Conn = si.ConnectionObject
                m_ServerWaitTime = ServerWaitTime
            Else
                Throw New Exception("Server Object returned .ConnectionValid = False" & ControlChars.NewLine _
                        & "The server may not be running, or an invalid server address was given.")
            End If

            If mConnected = True Then
                m_IsConnected = True
            Else
                m_IsConnected = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally

        End Try

    End Sub


    ''' <summary>
    ''' One-shot: the timer disables itself first and again in Finally, so the initial load runs
    ''' once, and any error is swallowed silently.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.Timer1.Enabled = False
            ' Only this first request passes StartJob True so the server can start the cache job;
            ' Refresh and key paging pass False.
            Call LoadCacheBlock(1, 500, True)
            ' After rebinding, the first cell of the first row is made active and selected, so
            ' ug_KeyUp has an active cell to page from.
            Call GridGotoFirstRow()
            If Not ug.ActiveRow Is Nothing Then
                If ug.ActiveRow.Cells.Count > 0 Then
                    Dim c As Infragistics.Win.UltraWinGrid.UltraGridCell
                    c = ug.ActiveRow.Cells(0)
                    ug.ActiveCell = c
                    ug.ActiveCell.Selected = True
                    ug.Focus()
                End If
            End If
            ' Range boxes are filled from the paging window so that Refresh starts from it.
            txtFrom.Value = m_PageMath.Start
            txtTo.Value = m_PageMath.End
        Catch
        Finally
            Me.Timer1.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Sends a request for records StartBlock to EndBlock and, when a reply comes back in time,
    ''' refreshes the local file, the status labels, the total and the grid. The request carries
    ''' every cache setting of the form, so those must already be set.
    ''' </summary>
    Private Sub LoadCacheBlock(ByVal StartBlock As Long, ByVal EndBlock As Long, ByVal StartJob As Boolean)
        Try
            Dim sf As CRSendAndWaitForm
            sf = New CRSendAndWaitForm(m_Conn, m_ServerWaitTime)

            Dim rco As RemoteCacheObject
            rco = New RemoteCacheObject()
            rco.BlockSize = m_BlockSize
            rco.CacheFile = m_CacheFile
            rco.CachePath = m_CachePath
            rco.DesignName = m_DesignName
            rco.ExeFile = m_ExeFile
            rco.JobControlFile = m_JobControlFile
            rco.JobStatusFile = m_JobStatusFile
            rco.JobStatisticsFile = m_JobStatisticsFile
            rco.BlockStart = StartBlock
            rco.BlockEnd = EndBlock
            rco.RunJobFlag = StartJob        'Start the Job if it has not already started...
            rco.MemStream = New System.IO.MemoryStream
            rco.TimeoutInSeconds = CInt(m_CacheTimeoutInSeconds)

            Dim CRPC As CRProcessCommand
            ' The command goes out as ADMIN_PROCESSCACHEJOB, but the dialog waits for a reply
            ' named PROCESSCACHEJOB.
            CRPC = New CRProcessCommand("ADMIN_PROCESSCACHEJOB", CRProcessCommand.CRCommandState.Sending)

            CRPC.ObjectToProcess = rco

            sf.SendObject = CRPC
            sf.SendOnShowDialog = True      'Tell the SendAndWaitForm to Send on Show...
            sf.ExpectedReturnCommand = "PROCESSCACHEJOB"

            ' Blocks until the send form closes, either with a reply or after timing out.
            sf.ShowDialog()

            ' A timeout, an empty reply or a reply of another type leaves the grid, the labels and
            ' the local file as they were.
            If sf.TimedOutFlag = False Then
                If Not sf.ReturnObject Is Nothing Then
                    If TypeOf sf.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(sf.ReturnObject, CRProcessCommand).ObjectToProcess Is RemoteCacheObject Then
                            rco = Nothing
                            'Capture ReturnObject in case we started the CacheJob
                            rco = CType(CType(sf.ReturnObject, CRProcessCommand).ObjectToProcess, RemoteCacheObject)

                            ' The old local file is deleted, or a new name picked, before the
                            ' reply stream is written, so each reply replaces the previous data.
                            ValidateLocalCacheFile()
                            'Save a Local copy of the File...
                            If Not rco Is Nothing Then
                                If Not rco.MemStream Is Nothing Then
                                    Dim f As New TextHelperFunctions
                                    ' Written in code page 1252, the same encoding
                                    ' PreProcessCacheFile and GetDataTable read it with.
                                    f.WriteMemStreamToFile(m_LocalCacheFile, Encoding.GetEncoding(1252), rco.MemStream)
                                    f = Nothing
                                End If

                                ' Status reads Running until the server reports the job complete.
                                If rco.IsComplete = False Then
                                    lblStatus.Text = "Status: Running"
                                Else
                                    lblStatus.Text = "Status: Finished"
                                End If
                                ' The reported total is stored in the paging window and shown to
                                ' the user.
                                m_PageMath.Total = rco.CurrentTotal
                                lblRecCount.Text = "Current Record Count: " & rco.CurrentTotal
                            End If
                            ' The grid is rebuilt only inside this branch, after the new file has
                            ' been written.
                            Call LoadCacheFile()
                        End If
                    End If
                End If
            End If
            ' Cleanup runs after both a reply and a timeout.
            sf.Reset(m_Conn, m_ServerWaitTime)
            sf.UnHookEvents()
            sf.Dispose()
            sf = Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Refresh loads whatever range the user typed and never starts the job. The paging window is
    ''' moved to that range first, so later key paging continues from it.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Try
            m_PageMath.Start = CType(txtFrom.Value, Long)
            m_PageMath.End = CType(txtTo.Value, Long)
            Call LoadCacheBlock(CType(txtFrom.Value, Long), CType(txtTo.Value, Long), False)
            Call GridGotoFirstRow()
            If Not ug.ActiveRow Is Nothing Then
                If ug.ActiveRow.Cells.Count > 0 Then
                    Dim c As Infragistics.Win.UltraWinGrid.UltraGridCell
                    c = ug.ActiveRow.Cells(0)
                    ug.ActiveCell = c
                    ug.ActiveCell.Selected = True
                    ug.Focus()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the way for a new local cache file: an existing file is deleted, and a missing one
    ''' counts as removed. If deletion fails or no name is set yet, the counter moves on and a new
    ''' name is built. For example, counter 1 becomes 2 and "Sales" gives ClientTempDirectory &amp;
    ''' "Sales2.cache", so a locked old file is left alone.
    ''' </summary>
    Private Sub ValidateLocalCacheFile()
        Dim Removed As Boolean = False
        If Not m_LocalCacheFile Is Nothing AndAlso m_LocalCacheFile <> "" Then
            If File.Exists(m_LocalCacheFile) Then
                Try
                    File.Delete(m_LocalCacheFile)
                    Removed = True
                Catch
                    Removed = False
                End Try
            Else : Removed = True
            End If
        End If

        If Removed = False Then
            m_CacheFileCounter += 1
            m_LocalCacheFile = ClientTempDirectory & DesignName & CStr(m_CacheFileCounter).Trim & ".cache"
        End If
    End Sub

    ''' <summary>
    ''' Cleans the local file and parses it into a DataTable; binding it fires ug_InitializeLayout.
    ''' If parsing fails, the error is shown and the grid keeps its previous data.
    ''' </summary>
    Private Sub LoadCacheFile()
        Dim f As New TextHelperFunctions
        Dim dt As DataTable
        Try
            'Remove any blank lines from the Cache File...
            Call PreProcessCacheFile(m_LocalCacheFile, Encoding.GetEncoding(1252))
            ' chkWrapStrings is read at parse time, so toggling it takes effect on the next load.
            dt = f.GetDataTable(m_Fs, Encoding.GetEncoding(1252), m_LocalCacheFile, m_CacheTimeoutInSeconds, chkWrapStrings.Checked)
            ug.DataSource = dt
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites sFile without its blank or whitespace-only lines, using a scratch file named
    ''' cache.txt in the same directory. Any error is swallowed, and Finally closes any stream still
    ''' open.
    ''' </summary>
    Private Sub PreProcessCacheFile(ByVal sFile As String, ByVal en As System.Text.Encoding)
        Dim fs As FileStream
        Dim fs1 As FileStream
        Dim sLine As String
        Dim lLineCount As Long
        Dim sr As System.IO.StreamReader
        Dim sw As System.IO.StreamWriter

        Try
            Dim FilePath As String
            FilePath = ExtractFilePath(sFile)

            fs = New System.IO.FileStream(sFile, IO.FileMode.Open)
            ' An earlier scratch file is removed because FileMode.CreateNew fails when the file
            ' already exists.
            If File.Exists(FilePath & "cache.txt") Then
                If System.IO.File.Exists(FilePath & "cache.txt") = True Then
                    System.IO.File.Delete(FilePath & "cache.txt")
                End If
            End If

            fs1 = New System.IO.FileStream(FilePath & "cache.txt", FileMode.CreateNew)
            sr = New System.IO.StreamReader(fs, en)
            sw = New System.IO.StreamWriter(fs1, en)

            lLineCount = 0
            ' Peek returns -1 at the end of the stream, so the loop reads through the last line.
            Do While sr.Peek() > -1
                sLine = sr.ReadLine()
                lLineCount = lLineCount + 1
                If Not sLine Is Nothing Then
                    ' A line of only spaces or tabs is dropped, because Trim reduces it to an
                    ' empty string.
                    If sLine.Trim() <> "" Then
                        sw.WriteLine(sLine)
                    End If
                End If
            Loop
            sw.Flush()

            ' All four streams are closed here, before the copy, because fs still holds the source
            ' open and it could not be overwritten otherwise.
            If Not sr Is Nothing Then
                sr.Close()
                sr = Nothing
            End If

            If Not sw Is Nothing Then
                sw.Close()
                sw = Nothing
            End If

            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If

            If Not fs1 Is Nothing Then
                fs1.Close()
                fs1 = Nothing
            End If

            ' Overwrites the original with the cleaned copy; cache.txt stays behind until the next
            ' call deletes it.
            System.IO.File.Copy(FilePath & "cache.txt", sFile, True)
        Catch ex As Exception
        Finally
            If Not sr Is Nothing Then
                sr.Close()
                sr = Nothing
            End If

            If Not sw Is Nothing Then
                sw.Close()
                sw = Nothing
            End If

            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If

            If Not fs1 Is Nothing Then
                fs1.Close()
                fs1 = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the directory part of FullPath with a trailing backslash, for example
    ''' "C:\tmp\Sales.cache" gives "C:\tmp\". Nothing or an empty string gives an empty string.
    ''' </summary>
    Private Function ExtractFilePath(ByVal FullPath As String) As String
        If FullPath Is Nothing Then Return ""
        If FullPath Is "" Then Return ""

        Dim LastSlash As Integer
        Try
            ExtractFilePath = FullPath
            For i As Integer = ExtractFilePath.Length - 1 To 0 Step -1
                If ExtractFilePath.Chars(i) = "\" Then
                    LastSlash = i
                    Exit For
                End If
            Next
            ExtractFilePath = FullPath.Substring(0, LastSlash + 1)
        Catch ex As Exception
            ExtractFilePath = ""
        Finally

        End Try
        ' The backslash is added only if missing, so a caller can append a file name directly.
        If Not ExtractFilePath.Chars(ExtractFilePath.Length - 1) = "\" Then ExtractFilePath += "\"
    End Function


    ''' <summary>
    ''' Activates row 0 without leaving it selected; an empty grid, or any grid error, leaves the
    ''' grid unchanged.
    ''' </summary>
    Public Sub GridGotoFirstRow()
        Try
            If Not Me.ug.Rows Is Nothing Then
                If Me.ug.Rows.Count > 0 Then
                    Me.ug.ActiveRow = Me.ug.Rows(0)
                    Me.ug.ActiveRow.Selected = False
                End If
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Ends on the last row. With more than 20 rows, the row 20 above it is activated first: with
    ''' 100 rows that is index 79, then 99. Errors are ignored.
    ''' </summary>
    Public Sub GridGotoLastRow()
        Try
            If Not Me.ug.Rows Is Nothing Then
                If Me.ug.Rows.Count > 0 Then
                    If Me.ug.Rows.Count > 20 Then
                        Me.ug.ActiveRow = Me.ug.Rows(Me.ug.Rows.Count - 21)
                        Me.ug.ActiveRow.Selected = False
                    End If
                    Me.ug.ActiveRow = Me.ug.Rows(Me.ug.Rows.Count - 1)
                    Me.ug.ActiveRow.Selected = False
                End If
            End If
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the grid's default arrow and Home/End handling with cell moves. Right and Left
    ''' follow tab order, and marking the key handled stops the grid's own action.
    ''' </summary>
    Private Sub ug_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ug.KeyDown
        Select Case e.KeyValue
            Case Keys.Home
                Me.ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstCellInGrid, False, False)
                e.Handled = True
            Case Keys.End
                Me.ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastCellInGrid, False, False)
                e.Handled = True
            Case Keys.Up
                Me.ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                e.Handled = True
            Case Keys.Down
                Me.ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                e.Handled = True
            Case Keys.Right
                Me.ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCellByTab, False, False)
                e.Handled = True
            Case Keys.Left
                Me.ug.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCellByTab, False, False)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Paging runs on key release, after KeyDown has moved the active cell. Once the active row has
    ''' no next sibling, the next window is loaded and its first row activated. On the first row,
    ''' and only when Start is past 1, the previous window is loaded and its last row activated. Any
    ''' key released on a boundary row triggers this.
    ''' </summary>
    Private Sub ug_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ug.KeyUp
        If Not ug.ActiveCell Is Nothing Then
            If Not ug.ActiveCell.Row.HasNextSibling Then
                'Page Down
                m_PageMath.PageForward()
                ' Start and End are read after the window moves, so the request and the range
                ' boxes agree.
                Call LoadCacheBlock(m_PageMath.Start, m_PageMath.End, False)
                Call GridGotoFirstRow()
                If Not ug.ActiveRow Is Nothing Then
                    If ug.ActiveRow.Cells.Count > 0 Then
                        Dim c As Infragistics.Win.UltraWinGrid.UltraGridCell
                        c = ug.ActiveRow.Cells(0)
                        ug.ActiveCell = c
                        ug.ActiveCell.Selected = True
                        ug.Focus()
                    End If
                End If
                txtFrom.Value = m_PageMath.Start
                txtTo.Value = m_PageMath.End
            ElseIf Not ug.ActiveCell.Row.HasPrevSibling AndAlso m_PageMath.Start > 1 Then
                'Page Up
                m_PageMath.PageBack()
                Call LoadCacheBlock(m_PageMath.Start, m_PageMath.End, False)
                ' After paging back, the cursor lands at the end of the previous window.
                Call GridGotoLastRow()
                If Not ug.ActiveRow Is Nothing Then
                    If ug.ActiveRow.Cells.Count > 0 Then
                        Dim c As Infragistics.Win.UltraWinGrid.UltraGridCell
                        c = ug.ActiveRow.Cells(0)
                        ug.ActiveCell = c
                        ug.ActiveCell.Selected = True
                        ug.Focus()
                    End If
                End If
                txtFrom.Value = m_PageMath.Start
                txtTo.Value = m_PageMath.End
            End If
        End If
    End Sub

    ''' <summary>
    ''' Previews the rows the grid currently holds, which is only the loaded window.
    ''' </summary>
    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        ug.PrintPreview()
    End Sub

    ''' <summary>
    ''' Asks for this design's job log by sending ADMIN_REQUESTJOBLOG with the log file name and the
    ''' design name in UDF1. It then opens GroupedLogViewer modally with the returned events. A
    ''' timeout, or a reply without a CRLogEventCollection, shows nothing.
    ''' </summary>
    Private Sub btnLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLog.Click
        Dim sf As CRSendAndWaitForm
        sf = New CRSendAndWaitForm(m_Conn, m_ServerWaitTime)

        Dim msg As CRSimpleMessage
        msg = New CRSimpleMessage(m_JobLogFile)
        msg.UDF1 = m_DesignName


        Dim CRPC As CRProcessCommand
        CRPC = New CRProcessCommand("ADMIN_REQUESTJOBLOG", CRProcessCommand.CRCommandState.Sending)

        CRPC.ObjectToProcess = msg

        sf.SendObject = CRPC
        sf.SendOnShowDialog = True      'Tell the SendAndWaitForm to Send on Show...
        sf.ExpectedReturnCommand = "PROCESSREQUESTLOG" 'Set the Expected Return Command

        sf.ShowDialog()
        If sf.TimedOutFlag = False Then
            If Not sf.ReturnObject Is Nothing Then
                If TypeOf sf.ReturnObject Is CRProcessCommand Then
                    If TypeOf CType(sf.ReturnObject, CRProcessCommand).ObjectToProcess Is CRLogEventCollection Then
                        Dim d As CRLogEventCollection
                        d = CType(CType(sf.ReturnObject, CRProcessCommand).ObjectToProcess, CRLogEventCollection)
                        If Not d Is Nothing Then
                            Dim f As New GroupedLogViewer(m_DesignName, m_JobLogFile, m_Conn, ServerWaitTime)
                            f.LogEvents = d
                            f.ShowDialog()
                            f = Nothing
                        End If
                    End If
                End If
            End If
        End If


        ' Same cleanup order as LoadCacheBlock: reset, unhook, then dispose.
        sf.Reset(m_Conn, m_ServerWaitTime)
        sf.UnHookEvents()
        sf.Dispose()
        sf = Nothing
    End Sub

    ''' <summary>
    ''' Runs when a DataTable is bound. Every column gets an upper-cased caption, a grey gradient
    ''' header and ellipsis trimming, and all are centred vertically. Int16, Int32, Int64, Decimal
    ''' and Double columns are right-aligned; all others are left-aligned. Columns are looked up by
    ''' upper-cased name.
    ''' </summary>
    Private Sub ug_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ug.InitializeLayout
        Dim dc As DataColumn
        Dim t As String

        For Each dc In CType(ug.DataSource, Data.DataTable).Columns
            e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Default
            e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).Header.Caption = dc.ColumnName.ToUpper
            e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
            e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
            e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.GlassTop100

            e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
            t = dc.DataType.ToString
            ' Matching is on the full type name, so other numeric types such as Single or Byte
            ' fall to Case Else and align left.
            Select Case t
                Case "System.Int64"
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                Case "System.Boolean"
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "System.String"
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
                Case "System.Decimal"
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                Case "System.Double"
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                Case "System.Int32"
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                Case "System.Int16"
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
                Case Else
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
                    e.Layout.Bands(0).Columns(dc.ColumnName.ToUpper).CellAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            End Select
        Next

    End Sub

    Private Sub llCloseButton_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCloseButton.LinkClicked
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exports the grid's current rows to an Excel 97-2003 .xls file the user picks, then offers to
    ''' open it through CRProcess with no arguments. Errors are shown in a message box.
    ''' </summary>
    Private Sub btnExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportToExcel.Click
        Dim saveFileDialog1 As SaveFileDialog = New SaveFileDialog()

        Try
            saveFileDialog1.Filter = "XLS Files (*.xls)|*.xls"
            saveFileDialog1.FilterIndex = 0
            saveFileDialog1.RestoreDirectory = True

            If saveFileDialog1.ShowDialog() = DialogResult.OK Then
                Me.UltraGridExcelExporter1.Export(Me.ug, saveFileDialog1.FileName, Infragistics.Documents.Excel.WorkbookFormat.Excel97To2003)
                If MsgBox("File exported.  Would you like to open the file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Open?") = MsgBoxResult.Yes Then
                    Dim p As New CRProcess(saveFileDialog1.FileName, "")
                    p.RunNoWaitNotHidden()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub
End Class
