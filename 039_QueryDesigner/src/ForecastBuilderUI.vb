' Runs a forecast build on a BackgroundWorker while showing progress, then passes the results to
' whoever listens for RefreshInterfaceEvent. A constructor stores the definition, connection and
' run type. Start is called either directly or, when StartOnLoad is set, by Timer1 after Load.
' bw_DoWork drives a ForecastGenerator and collects the history, forecast and upper and lower
' tables into one DataSet. bw_ProgressChanged and bw_RunWorkerCompleted update the UI thread.
' btnClose either cancels the run or raises the event and closes the form. The worker and UI
' threads share m_Log, which is guarded by m_LogLock.
Imports System
Imports System.IO
Imports System.Data
Imports BrasaZa
Imports NorteVo
Imports System.ComponentModel
Imports System.Collections
Imports DevExpress.Utils


Public Class ForecastBuilderUI
    Inherits DevExpress.XtraEditors.XtraForm

    Private m_RunType As ForecastGlobals.RunTypes
    Private m_Definition As ForecastDefinition
    Private m_ForecastDbConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    Private m_Log As String
    Private m_LogLock As New Object
    Private nl As String = ControlChars.NewLine

    ''' <summary>
    ''' Set only by btnClose while its caption reads "Stop!". bw_RunWorkerCompleted checks it
    ''' instead of e.Cancelled, because bw_DoWork just exits and never sets e.Cancel.
    ''' </summary>
    Private m_CancelFlag As Boolean
    ''' <summary>
    ''' A System.Timers.Timer raises Elapsed on a thread-pool thread, which is why LogoTop marshals
    ''' onto the UI thread.
    ''' </summary>
    Private m_Timer As System.Timers.Timer
    ''' <summary>
    ''' Counts the logo animation ticks. Only Timer1_Tick(ElapsedEventArgs) increments it, and
    ''' nothing in this class resets it.
    ''' </summary>
    Private m_Counter As Integer = 0

    Private m_ForecastedData As DataTable                   'Holds the forecast results
    Private m_UpperForecastData As DataTable                'Holds the forecast results (upper boundary data)
    Private m_LowerForecastData As DataTable                'Holds the forecast results (lower boundary data)
    Private m_HistoryData As DataTable                      'Holds the history for the forecast
    ''' <summary>
    ''' Cleared by bw_DoWork before the tables are read. It is rebuilt only when forecast data comes
    ''' back, so after an early exit the event receives Nothing.
    ''' </summary>
    Private m_ForecastDataSet As DataSet

    Private m_ModelLogHash As Hashtable
    ''' <summary>
    ''' bw_DoWork replaces this with an empty table that GetForecastData fills, but only when
    ''' history data is returned.
    ''' </summary>
    Private m_PricingErrors As DataTable = New DataTable
    Private m_ForecastTreeGroupData As DataTable

    Private m_AutoClose As Boolean
    Private m_StartOnLoad As Boolean
    Private m_ReGenerateWHEREClause As String               'When the user selects a specific sub-group from the forecast tree and wants to generate a forecast from that point down, this variable holds the WHERE statement that generates the sub-group

    ''' <summary>
    ''' UpdateStatus puts the total percent in front of this, for example "[60%] - Forecast
    ''' Generation ".
    ''' </summary>
    Private Const WindowTitle As String = "Forecast Generation "

    ''' <summary>
    ''' Used for a full run or a run with no sub-group filter; the WHERE clause stays Nothing.
    ''' </summary>
    Public Sub New(ByVal Definition As ForecastDefinition, _
                   ByVal ForecastDbConnObj As DBInstance.DatabaseClasses.ConnectionObject, _
                   ByVal RunType As ForecastGlobals.RunTypes)

        InitializeComponent()
        m_Definition = Definition
        m_ForecastDbConnectionObject = ForecastDbConnObj
        m_Log = ""
        m_CancelFlag = False
        m_RunType = RunType
        m_ReGenerateWHEREClause = Nothing
        m_StartOnLoad = False
        m_AutoClose = False

    End Sub

    ''' <summary>
    ''' Used when regenerating from a chosen tree node; the WHERE clause limits GenerateForecast to
    ''' that sub-group.
    ''' </summary>
    Public Sub New(ByVal Definition As ForecastDefinition, _
                   ByVal ForecastDbConnObj As DBInstance.DatabaseClasses.ConnectionObject, _
                   ByVal RunType As ForecastGlobals.RunTypes, _
                   ByVal ReGenerateWHEREClause As String)

        InitializeComponent()
        m_Definition = Definition
        m_ForecastDbConnectionObject = ForecastDbConnObj
        m_Log = ""
        m_CancelFlag = False
        m_RunType = RunType
        m_ReGenerateWHEREClause = ReGenerateWHEREClause
        m_StartOnLoad = False

    End Sub

    ''' <summary>
    ''' StartOnLoad must be set before the form is shown. Otherwise the caller must call Start
    ''' itself.
    ''' </summary>
    Private Sub ForecastBuilderUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblForecastName.Text = System.IO.Path.GetFileNameWithoutExtension(m_Definition.CurrentFileName)
        lblStatus.Text = ""
        pgCurrent.EditValue = 0
        pgTotal.EditValue = 0
        lblStatus.Text = "Starting..."

        If m_StartOnLoad = True Then
            lblStatus.Text = "Starting..."
            ' Timer1 defers Start until after Load returns, so the form is visible before the
            ' worker begins.
            Timer1.Enabled = True
        End If

    End Sub

    Public Sub Cleanup()

    End Sub

    Public Property ForecastDataset() As DataSet
        Get
            Return m_ForecastDataSet
        End Get
        Set(ByVal value As DataSet)
            m_ForecastDataSet = value
        End Set
    End Property

    Public Property ForecastTreeGroupData() As DataTable
        Get
            Return m_ForecastTreeGroupData
        End Get
        Set(ByVal value As DataTable)
            m_ForecastTreeGroupData = value
        End Set
    End Property

    ''' <summary>
    ''' bw_RunWorkerCompleted resets this to False after handling a cancel, so a read after
    ''' completion returns False.
    ''' </summary>
    Public ReadOnly Property CancelFlag() As Boolean
        Get
            Return m_CancelFlag
        End Get
    End Property

    Public Property StartOnLoad() As Boolean
        Get
            Return m_StartOnLoad
        End Get
        Set(ByVal value As Boolean)
            m_StartOnLoad = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until bw_DoWork reaches its last step with history data present.
    ''' </summary>
    Public ReadOnly Property ModelLogHash() As Hashtable
        Get
            Return m_ModelLogHash
        End Get
    End Property

    Public Property AutoClose() As Boolean
        Get
            Return m_AutoClose
        End Get
        Set(ByVal value As Boolean)
            m_AutoClose = value
        End Set
    End Property

    Public Sub Start()
        ' BackgroundWorker throws InvalidOperationException if a run is already in progress.
        bw.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. An exception thrown here reaches bw_RunWorkerCompleted as
    ''' e.Error. A cancel leaves through Exit Sub between steps, so a step that is running always
    ''' finishes first.
    ''' </summary>
    Private Sub bw_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork

        Dim Generator As ForecastGenerator = Nothing
        Dim arrColumns() As DataColumn = Nothing                    'Links the forecast datatable with the history datatable
        Dim FieldName As String = ""
        Dim ctr As Integer = 0
        Dim arrUpperColumns() As DataColumn = Nothing
        Dim arrLowerColumns() As DataColumn = Nothing
        Dim arrHistoryColumns() As DataColumn = Nothing

        Try

            ' The first ReportProgress argument is always 0; bw_ProgressChanged reads both bar
            ' values from the GenerationState object instead.
            bw.ReportProgress(0, New GenerationState("Initializing the system...", 20, 10))

            Generator = New ForecastGenerator(m_Definition, m_ForecastDbConnectionObject)

            ' Setting Nothing to "" lets the Trim calls below run without a
            ' NullReferenceException.
            If m_Definition.SalesUnitsField Is Nothing Then
                m_Definition.SalesUnitsField = ""
            End If

            ' The ToUpper comparison makes "none", "None" and "NONE" all count as not specified.
            If m_Definition.SalesUnitsField.Trim = "" Or m_Definition.SalesUnitsField.Trim.ToUpper = "NONE" Then
                Throw New Exception("The Sales Units field has not been specified in the Forecast Wizard.  This is a required field.  Please enter this information and try again")
            End If

            ' A full run rebuilds the staging, history, forecast and upper/lower tables in this
            ' order before generating. Each rebuild is followed by a cancellation check.
            If m_RunType = ForecastGlobals.RunTypes.Generate Then

                bw.ReportProgress(0, New GenerationState("Building Data Models...", 30, 10))
                Generator.RebuildStagingTable()

                If bw.CancellationPending = True Then
                    Exit Sub
                End If

                bw.ReportProgress(0, New GenerationState("Loading Source Data...", 0, 30))
                Generator.LoadStagingTable(bw)

                If bw.CancellationPending = True Then
                    Exit Sub
                End If

                bw.ReportProgress(0, New GenerationState("Building History Data Models...", 0, 50))
                Generator.RebuildHistoryTable()

                If bw.CancellationPending = True Then
                    Exit Sub
                End If

                bw.ReportProgress(0, New GenerationState("Building Forecast Data Models...", 0, 50))
                Generator.RebuildForecastTable()

                If bw.CancellationPending = True Then
                    Exit Sub
                End If

                bw.ReportProgress(0, New GenerationState("Building Upper/Lower Forecast Data Models...", 0, 60))
                Generator.RebuildUpperLowerForecastTable()

                If bw.CancellationPending = True Then
                    Exit Sub
                End If

                bw.ReportProgress(0, New GenerationState("Generating the Forecast...", 0, 60))
                Generator.GenerateForecast(bw, m_RunType, "")

            End If

            ' Regeneration skips every rebuild and only regenerates the filtered sub-group. Its
            ' results are read from the _TEMP tables further down.
            If m_RunType = ForecastGlobals.RunTypes.ReGenerate Then
                bw.ReportProgress(0, New GenerationState("Re-generating the Forecast...", 0, 70))
                Generator.GenerateForecast(bw, m_RunType, m_ReGenerateWHEREClause)

            End If

            m_ForecastDataSet = Nothing

            If bw.CancellationPending = True Then
                Exit Sub
            End If

            bw.ReportProgress(0, New GenerationState("Reading History Data...", 80, 60))
            ' If this returns Nothing, every later step is skipped and the DataSet stays Nothing.
            m_HistoryData = Generator.GetHistoryData()

            If m_HistoryData Is Nothing = False Then

                m_PricingErrors = New DataTable

                If bw.CancellationPending = True Then
                    Exit Sub
                End If

                If m_RunType <> ForecastGlobals.RunTypes.ReGenerate Then

                    bw.ReportProgress(0, New GenerationState("Reading Forecast Data...", 80, 70))
                    ' Table names come from the definition Id; for example, Id 42 gives
                    ' "42_FORECAST" and "42_UPLOW_FORECAST".
                    m_ForecastedData = Generator.GetForecastData(m_Definition.Id & "_FORECAST", bw, m_PricingErrors)

                    bw.ReportProgress(0, New GenerationState("Reading Optimistic Forecast Data...", 80, 80))
                    m_UpperForecastData = Generator.GetUpperLowerForecastData(ForecastGenerator.UpperOrLowerType.Upper, m_Definition.Id & "_UPLOW_FORECAST", bw)

                    bw.ReportProgress(0, New GenerationState("Reading Pessimistic Forecast Data...", 80, 90))
                    m_LowerForecastData = Generator.GetUpperLowerForecastData(ForecastGenerator.UpperOrLowerType.Lower, m_Definition.Id & "_UPLOW_FORECAST", bw)

                Else

                    m_ForecastedData = Generator.GetForecastData(m_Definition.Id & "_FORECAST_TEMP", bw, m_PricingErrors)
                    m_UpperForecastData = Generator.GetUpperLowerForecastData(ForecastGenerator.UpperOrLowerType.Upper, m_Definition.Id & "_UPLOW_FORECAST_TEMP", bw)
                    m_LowerForecastData = Generator.GetUpperLowerForecastData(ForecastGenerator.UpperOrLowerType.Lower, m_Definition.Id & "_UPLOW_FORECAST_TEMP", bw)

                End If

                If bw.CancellationPending = True Then
                    Exit Sub
                End If

                m_ForecastTreeGroupData = Generator.GetForecastGroupTreeData()

                If m_ForecastedData Is Nothing = False Then

                    m_ForecastDataSet = New DataSet("ForecastData")
                    ' All four tables go into one DataSet. DataTable.Add throws if a table already
                    ' belongs to another DataSet.
                    m_ForecastDataSet.Tables.Add(m_ForecastedData)
                    m_ForecastDataSet.Tables.Add(m_HistoryData)
                    m_ForecastDataSet.Tables.Add(m_UpperForecastData)
                    m_ForecastDataSet.Tables.Add(m_LowerForecastData)

                    ' There is one slot per group field; for example, three group fields give
                    ' indices 0 to 2 in each array. ctr keeps the four arrays aligned by field.
                    ReDim arrColumns(m_Definition.GroupFields.Count - 1)
                    ReDim arrUpperColumns(m_Definition.GroupFields.Count - 1)
                    ReDim arrLowerColumns(m_Definition.GroupFields.Count - 1)
                    ReDim arrHistoryColumns(m_Definition.GroupFields.Count - 1)

                    For Each FieldName In m_Definition.GroupFields
                        arrColumns(ctr) = m_ForecastedData.Columns(FieldName)
                        arrUpperColumns(ctr) = m_UpperForecastData.Columns(FieldName)
                        arrLowerColumns(ctr) = m_LowerForecastData.Columns(FieldName)
                        arrHistoryColumns(ctr) = m_HistoryData.Columns(FieldName)
                        ctr += 1
                    Next

                    If m_RunType <> ForecastGlobals.RunTypes.ReGenerate Then

                        ' Relations are added only for non-regenerate runs. Adding a DataRelation
                        ' creates a unique constraint on the forecast group columns and a foreign
                        ' key on each child. Group keys must therefore be distinct in the forecast
                        ' table and must exist there for every history, upper and lower row.
                        m_ForecastDataSet.Relations.Add(New DataRelation("HISTORY", arrColumns, arrHistoryColumns))
                        m_ForecastDataSet.Relations.Add(New DataRelation("OPTIMISTIC FORECAST", arrColumns, arrUpperColumns))
                        m_ForecastDataSet.Relations.Add(New DataRelation("PESSIMISTIC FORECAST", arrColumns, arrLowerColumns))

                    End If

                End If

                If bw.CancellationPending = True Then
                    Exit Sub
                End If

                'Get the regression models for reporting purposes
                If m_RunType <> ForecastGlobals.RunTypes.ReGenerate Then
                    ' The model log is read from whichever forecast table this run filled, either
                    ' the main table or the _TEMP table.
                    m_ModelLogHash = Generator.GetForecastModelLogHash(m_Definition.Id & "_FORECAST")
                Else
                    m_ModelLogHash = Generator.GetForecastModelLogHash(m_Definition.Id & "_FORECAST_TEMP")
                End If


            End If

        Catch ex As NullReferenceException
            ' A NullReferenceException is rewrapped as a plain Exception that keeps only its
            ' message.
            Throw New Exception(ex.Message)
        Catch ex As Exception
            Throw ex
        Finally
            ' This runs on success, error and cancel alike. It replaces m_Log with the generator's
            ' log under the lock, so status lines appended earlier are dropped. Later UpdateStatus
            ' calls append after it.
            If Generator Is Nothing = False Then
                SyncLock m_LogLock
                    m_Log = Generator.Log
                End SyncLock
                Generator.CleanUp()
                Generator = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. A negative percent leaves that bar as it is. Any failure, such as a
    ''' UserState that is not a GenerationState, is ignored.
    ''' </summary>
    Private Sub bw_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bw.ProgressChanged
        Try
            Dim GS As GenerationState = CType(e.UserState, GenerationState)
            If GS.CurrentPercent >= 0 Then
                pgCurrent.EditValue = GS.CurrentPercent
            End If
            If GS.TotalPercent >= 0 Then
                pgTotal.EditValue = GS.TotalPercent
            End If
            Me.UpdateStatus(GS.Message)
        Catch ex As Exception
            'nothing, continue
        End Try
    End Sub

    ''' <summary>
    ''' There are three outcomes. A user cancel ignores e.Error. Success fills the bars, may offer
    ''' the pricing errors and then closes or animates. Any other error resets the bars and shows
    ''' the message.
    ''' </summary>
    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted

        Dim NewLine As String = ControlChars.NewLine
        Dim msg As String = ""

        Dim arrColumnNames As New ArrayList
        Dim arrFormats As New ArrayList

        Dim DisplayFormatsHash As GridFieldDefaultValueCollection = Nothing

        If m_CancelFlag = True Then

            ' The flag is cleared before UpdateStatus, which would otherwise suppress the cancel
            ' message.
            m_CancelFlag = False
            btnClose.Text = "Close"
            Me.UpdateStatus("Cancel complete, the process has stopped!")

        Else

            If m_AutoClose = True Then
                ' Hiding the button stops the user from clicking Close or Stop while the
                ' auto-close path is running.
                btnClose.Visible = False
                Windows.Forms.Application.DoEvents()
            End If

            If e.Error Is Nothing Then
                pgCurrent.EditValue = 100
                pgTotal.EditValue = 100
                btnClose.Text = "Close"
                Me.UpdateStatus("Done!  The Forecast has been generated...")

                ' Pricing errors only matter when the last measure chosen is "Dollars", and the
                ' prompt appears only if at least one error row exists.
                If m_Definition.LastMeasureSelected = "Dollars" Then
                    If Not m_PricingErrors Is Nothing Then
                        If m_PricingErrors.Rows.Count > 0 Then
                            msg = ""
                            msg = msg & "Note: You will NOT be able to edit the Dollar amounts at " & NewLine
                            msg = msg & "this time due to Pricing errors." & NewLine & NewLine
                            msg = msg & "BlueSky Demand Planning uses the price list to convert" & NewLine
                            msg = msg & "the Units to Dollars and vice versa, so prices must exist" & NewLine
                            msg = msg & "for this functionality to be enabled" & NewLine & NewLine
                            msg = msg & "Would you like to view the Pricing errors now?"

                            ' On YES, the pricing error table opens in a modal grid with Customer,
                            ' Product, Date Bucket and Error columns. The dialog is disposed after
                            ' it closes.
                            If NorteVo.Globals.bsMessageBox(msg, bsMsgBox.Buttons.OK_NO, bsMsgBox.MsgBoxStyle.Question, "Pricing Errors") = bsMsgBox.ReturnValues.YES Then

                                arrColumnNames.Add("CUSTOMER_ID")
                                arrColumnNames.Add("PRODUCT_ID")

                                arrFormats.Add(New GridFieldFormat("CUSTOMER_ID", FormatType.None, "", False, "Customer", False, 100))
                                arrFormats.Add(New GridFieldFormat("PRODUCT_ID", FormatType.None, "", False, "Product", False, 100))
                                arrFormats.Add(New GridFieldFormat("DATEBUCKET", FormatType.None, "", False, "Date Bucket", False, 100))
                                arrFormats.Add(New GridFieldFormat("ERROR", FormatType.None, "", False, "Error", False, 370))

                                Dim dg As New GenericTableDataEditor(m_ForecastDbConnectionObject, m_ForecastDbConnectionObject.DefaultDateFormat, GenericTableDataEditor.SourceTypes.DataTable, m_PricingErrors, "", "", True, "Pricing Errors", "Pricing errors detected in the matching algorithm", arrColumnNames, Nothing, Nothing, arrFormats, DisplayFormatsHash, "", "", False, False, False, True, "")
                                dg.Text = "Pricing Errors"
                                dg.ShowDialog()
                                dg.Dispose()

                            End If

                        End If
                    End If

                End If

                If m_AutoClose = True Then
                    ' At this point the caption is "Close", so btnClose_Click raises
                    ' RefreshInterfaceEvent and closes the form instead of cancelling.
                    btnClose_Click(sender, Nothing)
                Else
                    DoFinalLogoYAYSequence()
                End If

            Else

                ' On error the button is shown again even in auto-close mode, so the user can read
                ' the message and close the form.
                pgCurrent.EditValue = 0
                pgTotal.EditValue = 0
                btnClose.Text = "Close"
                btnClose.Visible = True
                Me.UpdateStatus("ERROR: " & e.Error.Message)

            End If

        End If

    End Sub

    Delegate Sub LogoTopDelegate(ByVal TopY As Integer)
    ''' <summary>
    ''' This can be called from the System.Timers thread. In that case it re-invokes itself through
    ''' the delegate so that Logo is changed only on the UI thread.
    ''' </summary>
    Public Sub LogoTop(ByVal TopY As Integer)
        If Me.InvokeRequired = True Then
            Me.Invoke(New LogoTopDelegate(AddressOf LogoTop), TopY)
        Else
            Logo.Top = TopY
            Windows.Forms.Application.DoEvents()
        End If
    End Sub

    Public Sub DoFinalLogoYAYSequence()

        Dim ex As Exception

        Try
            ' The timer ticks every 75 ms. The handler is attached while the timer is disabled,
            ' and only then is the timer enabled.
            m_Timer = New System.Timers.Timer(75)
            m_Timer.Enabled = False
            AddHandler m_Timer.Elapsed, AddressOf Timer1_Tick
            m_Timer.Enabled = True

        Catch ex

            If m_Timer Is Nothing Then

            Else
                m_Timer.Enabled = False
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Ticks 1-5 move the logo up one pixel each, 6-10 down, 11-15 up and 16-20 down, so it ends
    ''' where it started. Tick 21 stops the timer after about 1.5 seconds.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs)

        Dim ex As Exception

        Try

            m_Counter += 1

            If m_Counter <= 5 Then
                LogoTop(Logo.Top - 1)
            End If
            If m_Counter > 5 And m_Counter <= 10 Then
                LogoTop(Logo.Top + 1)
            End If
            If m_Counter > 10 And m_Counter <= 15 Then
                LogoTop(Logo.Top - 1)
            End If
            If m_Counter > 15 And m_Counter <= 20 Then
                LogoTop(Logo.Top + 1)
            End If

            If m_Counter > 20 Then
                m_Timer.Enabled = False
            End If

        Catch ex
            ' Any failure during the animation stops the timer instead of leaving it firing.
            m_Timer.Enabled = False
        End Try

    End Sub

    ''' <summary>
    ''' Once a cancel is requested, progress messages are dropped so they don't overwrite "Cancel
    ''' submitted... please wait". Each accepted message is appended to m_Log and updates the window
    ''' title with the total percent.
    ''' </summary>
    Private Sub UpdateStatus(ByVal msg As String)
        If m_CancelFlag = False Then
            lblStatus.Text = msg
            SyncLock m_LogLock
                m_Log = m_Log & msg & nl
            End SyncLock
            Me.Text = "[" & pgTotal.EditValue.ToString & "%] - " & WindowTitle
            Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Hands the definition, results, model log, tree data and pricing errors to the caller. The
    ''' DataSet and hash are Nothing if the run failed or was cancelled early.
    ''' </summary>
    Public Event RefreshInterfaceEvent(ByVal Def As ForecastDefinition, ByVal ForecastData As DataSet, ByVal ModelLogHash As Hashtable, ByVal ForecastTreeGroupData As DataTable, ByVal PricingErrors As DataTable)

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The same button stops a running job or closes the form, depending on its caption.
        ' Cancelling only sets the flag and asks the worker to stop; the worker checks for this
        ' between steps.
        If btnClose.Text = "Stop!" Then
            m_CancelFlag = True
            lblStatus.Text = "Cancel submitted... please wait"
            Windows.Forms.Application.DoEvents()
            bw.CancelAsync()
        Else
            RaiseEvent RefreshInterfaceEvent(m_Definition, m_ForecastDataSet, m_ModelLogHash, m_ForecastTreeGroupData, m_PricingErrors)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Timer1 is a one-shot timer. It disables itself before calling Start, so the worker starts
    ''' only once.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        Windows.Forms.Application.DoEvents()
        Me.Start()
    End Sub

    ''' <summary>
    ''' Shows the current log in a modal viewer. Errors are ignored, and the viewer is always
    ''' disposed.
    ''' </summary>
    Private Sub llShowLastLog_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llShowLastLog.LinkClicked
        Dim t As TextViewer = Nothing

        Try

            t = New TextViewer
            t.Text = "Log"
            t.SetText(m_Log)
            t.ShowDialog()

        Catch ex As Exception

        Finally
            If t IsNot Nothing Then t.Dispose()
            t = Nothing

        End Try

    End Sub

End Class
