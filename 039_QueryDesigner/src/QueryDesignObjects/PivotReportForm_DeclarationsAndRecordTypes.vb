' Holds part of the pivot report form: a toolbar handler that opens an editor after a web-service
' access check, a pair of methods that save and restore pivot field filters, and several small
' data classes. CaptureCurrentFilters fills the shared m_CurrentFilters list with one FieldFilters
' entry per grid field. SetCurrentFilters later clears every field and reapplies those entries by
' field name, so capture must run before set for a restore to have anything to apply. The editor
' runtime is kept in m_EditorRuntime and reused across clicks until Ctrl-click discards it.
Imports System.Drawing
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.IO
Imports System.Math
Imports DevExpress.XtraBars
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Wizard
Imports BrasaZa.VISdevUtils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraTab
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports Hashtable = System.Collections.Hashtable
Imports Aspose.Cells
Imports ColorScaleType = Aspose.Cells.ColorScaleType
Imports TextAlignmentType = Aspose.Cells.TextAlignmentType
Imports BorderType = Aspose.Cells.BorderType
Imports Shape = Aspose.Cells.Drawing.Shape
Imports Row = Aspose.Cells.Row
Imports NorteVo.LanreVex

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declarations"
    'Private Declarations
    'Public Declarations
    Public Enum OpenTypes
        NewReport
        ExistingReport
    End Enum

    Public Delegate Sub SaveEventEventHandler(ByVal pr As Object)
    Public Delegate Sub RunWorkbookEventEventHandler(ByVal pr As Object)

    Public Delegate Sub UpdateRunningIconsEventHandler(ByVal sender As Object, ByVal IsRunning As Boolean, ByVal ShowStopButton As Boolean)
    Public Delegate Sub SyncReportInfoEventHandler(ByVal sender As Object, ByVal rpts As ArrayList, ByVal SelectedReport As Integer)
    Public Delegate Sub UpdateWorkbookInfoTreeEventHandler(ByVal sender As Object, ByVal rptInfo As WorkbookInfo)
    Public Delegate Sub UpdateScheduledIconEventHandler(ByVal IsScheduled As Boolean)

#End Region

    ''' <summary>
    ''' Does nothing unless the report's editor is enabled. The first click builds and caches a
    ''' runtime after the access check, and later clicks reuse it without checking again.
    ''' </summary>
    Private Sub btnShowEditor_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnShowEditor.ItemClick
        Try
            If (m_Report.EditorEnabled = True) Then
                ' Holding Ctrl while a runtime exists cleans it up and clears it, so the block
                ' below builds a new one and repeats the access check.
                If Control.ModifierKeys = Keys.Control AndAlso m_EditorRuntime IsNot Nothing Then
                    'First, let's cleanup the editorRuntime
                    m_EditorRuntime.Cleanup()
                    m_EditorRuntime = Nothing
                End If
                If m_EditorRuntime Is Nothing Then
                    'First, show the Loading panel...
                    ShowLoadingPanel("Loading...")
                    ' DoEvents lets the loading panel paint before the web-service calls that
                    ' follow.
                    Application.DoEvents()

                    'Second, create a new instance of the WSES so we can modify the Url
                    'and pass the correct username and userid to the web service method
                    'to properly validate the users rights to execute the generated command string.
                    Dim ebc As New LanreVexWebServices
                    ebc.Url = m_Report.WebServiceURL
                    ebc.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
                    ' If the connection check fails, the panel is hidden and no runtime is
                    ' created, so the next click tries again.
                    If (Globals.ValidateWebServiceConnection(ebc, m_Report.WebServiceURL, NorteVo.Globals.GetWebServiceRunQueryTimeoutSeconds, True)) Then

                        Dim results As String = ebc.DoesUserHaveAccessToEditor(m_Report.EditorId, m_Report.CurrentUserName, NorteVo.Globals.GenCert("DoesUserHaveAccessToEditor"))
                        ' A null reply is turned into an [ERROR] string, so the Contains checks
                        ' below work on a string and the user sees a message.
                        If results Is Nothing Then
                            results = "[ERROR]" + m_Report.AppSeparator + "Web Service returned a NULL value"
                        End If
                        ' "FALSE" is tested before "[ERROR]", so a reply containing both is
                        ' reported as an access denial.
                        If results.Contains("FALSE") Then
                            NorteVo.Globals.bsMessageBox("You do not have security access to the assigned Editor.  Please have the Editors creator add you to the shared access list.", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Error")
                            HideLoadingPanel()
                            Application.DoEvents()
                            Exit Sub
                        ElseIf results.Contains("[ERROR]") Then
                            NorteVo.Globals.bsMessageBox(results, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Error")
                            HideLoadingPanel()
                            Application.DoEvents()
                            Exit Sub
                        End If
                        'Next, we get an instance of our editorRuntime
                        m_EditorRuntime = New GenericEditorRuntime(m_Report.EditorId, m_Report.DatasetManager.WebServiceURL, m_Report.DatasetManager.AppSeparator, m_Report.DatasetManager.Timeout)
                        'Next, set the DoneLoadingWindow as the next procedure to call when an
                        'editor is finished loading
                        AddHandler m_EditorRuntime.DoneLoadingWindow, AddressOf HideLoadingPanel
                        'We do NOT want the editor to perface a close with a cleanup
                        m_EditorRuntime.DoCleanUpOnClose = False

                        'Now, we set the user (ShowEditor initializes the editor)
                        m_EditorRuntime.UserId = m_Report.CurrentUserId
                        m_EditorRuntime.UserName = m_Report.CurrentUserName
                        'Finally, show the form
                        m_EditorRuntime.ShowEditor()
                    Else
                        HideLoadingPanel()
                        Application.DoEvents()
                    End If
                Else
                    'First, show the Loading panel...
                    ShowLoadingPanel("Loading...")
                    Application.DoEvents()
                    'Then just show the editor
                    m_EditorRuntime.ShowEditor()
                End If
            End If
        Catch ex As Exception
            ' Any exception is shown to the user and the loading panel is hidden, so the form is
            ' not left behind it.
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Error")
            HideLoadingPanel()
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Skipped while m_IsLoading is set. Otherwise the list is cleared and rebuilt in grid field
    ''' order. Exceptions are swallowed, so the list keeps whatever entries were added before the
    ''' failure.
    ''' </summary>
    Private Sub CaptureCurrentFilters(ByVal CalledFrom As String)
        Try
            If m_IsLoading = True Then Exit Sub
            If m_CurrentFilters Is Nothing Then m_CurrentFilters = New ArrayList
            m_CurrentFilters.Clear()

            If Not Me.grd Is Nothing AndAlso Not Me.grd.Fields Is Nothing Then
                For Each fld As PivotGridField In grd.Fields
                    Dim ff As New FieldFilters
                    ff.FieldName = fld.FieldName
                    ff.ShowBlanks = fld.FilterValues.ShowBlanks
                    ' Only excluded values are stored. For example, a field excluding "East" and
                    ' "West" gives an entry with FilterValues {East, West} and the field's
                    ' ShowBlanks flag.
                    ff.FilterValues.AddRange(CType(fld.FilterValues.ValuesExcluded, System.Collections.ICollection))
                    m_CurrentFilters.Add(ff)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restores the filters saved by CaptureCurrentFilters. m_SettingFilters stays True and the
    ''' grid stays in an update batch until the Finally block runs.
    ''' </summary>
    Private Sub SetCurrentFilters(ByVal CalledFrom As String)
        Try
            Me.Cursor = Cursors.WaitCursor
            m_SettingFilters = True
            ' BeginUpdate batches all the filter changes into one refresh. EndUpdate is in the
            ' Finally block so the grid is not left locked after an error.
            Me.grd.BeginUpdate()
            If m_CurrentFilters Is Nothing Then m_CurrentFilters = New ArrayList
            'First we need to clean out any pervious 
            For Each fld As PivotGridField In Me.grd.Fields
                ' Every field's exclusions are cleared first, so a field with no stored entry ends
                ' up unfiltered.
                fld.FilterValues.ValuesExcluded = New Object() {}
            Next
            'Then we reload them into the report...
            For Each fld As FieldFilters In m_CurrentFilters
                ' Entries are matched by FieldName, and only the first match is used. An entry
                ' whose field is no longer in the grid is skipped.
                For Each rptFld As PivotGridField In Me.grd.Fields
                    If rptFld.FieldName = fld.FieldName Then
                        ' A stored entry with no excluded values that shows blanks leaves the field
                        ' cleared.
                        If fld.FilterValues.Count > 0 OrElse Not fld.ShowBlanks Then
                            ' Example: {East} with ShowBlanks True excludes East. An empty list
                            ' with ShowBlanks False excludes only blanks.
                            rptFld.FilterValues.SetValues(fld.FilterValues.ToArray, PivotFilterType.Excluded, fld.ShowBlanks)
                        End If
                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            Me.Cursor = Cursors.Default
        Finally
            ' The inner Try makes sure the flag is reset and the cursor restored even if EndUpdate
            ' throws.
            Try
                m_SettingFilters = False
                Me.grd.EndUpdate()
            Catch ex As Exception

            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Try
    End Sub

End Class


''' <summary>
''' Pairs a decimal value with an argument and a series object. The constructor sets all three, and
''' each property reads or writes one private field.
''' </summary>
Public Class Record
    Public Property Values() As Decimal
        Get
            Return value
        End Get
        Set(ByVal Value As Decimal)
            Me.value = Value
        End Set
    End Property
    Public Property Arguments() As Object
        Get
            Return Argument
        End Get
        Set(ByVal Value As Object)
            Me.argument = Value
        End Set
    End Property

    Public Property Series() As Object
        Get
            Return m_Series
        End Get
        Set(ByVal Value As Object)
            Me.m_Series = value
        End Set
    End Property
    Sub New(ByVal value As Decimal, ByVal argument As Object, ByVal series As Object)
        Me.value = value
        Me.argument = argument
        Me.m_Series = series
    End Sub

    ''' <summary>
    ''' VB names are case-insensitive, so these are the fields that the property setters and the
    ''' constructor assign through Me.
    ''' </summary>
    Private value As Decimal, argument As Object
    Private m_Series As Object
End Class 'Record

''' <summary>
''' Field-only description of a workbook: name, current report, owner, filters, TopN, reports,
''' selected index and parameters. It has the type that UpdateWorkbookInfoTreeEventHandler passes.
''' </summary>
Public Class WorkbookInfo
    Public WorkbookName As String
    Public CurrentReport As String
    Public LastRefreshed As String
    Public Owner As String
    Public Filters As ArrayList
    Public TopN As ArrayList
    Public Reports As ArrayList
    Public SelectedReportIndex As Integer
    Public Parameters As BSParametersCollection
End Class
Public Class FilterIncludedValue
    Public FilterName As String
    Public FilterValue As String
End Class
''' <summary>
''' Carries a chart's ordinal, its image and grid-image streams, a snapshot selection and a
''' PowerPoint drag option together.
''' </summary>
Public Class ChartDragObject
    Public Ordinal As Integer
    Public JpgImage As IO.MemoryStream
    Public GridImage As IO.MemoryStream
    Public Selection As ImageSnapshotQuestion.Selections
    Public PowerPointDragOption As QueryDesigner.Documents.BlueSkyOlapReport.PowerPointDragOptions
End Class
''' <summary>
''' Groups a pivot field with a value, the value's type and a column index.
''' </summary>
Public Class SortColumns
    Public PivotColumn As PivotGridField
    Public Value As Object
    Public ColumnType As Type
    Public ColumnIndex As Integer
End Class

''' <summary>
''' Pairs a pivot field name with an integer index.
''' </summary>
Public Class PivotFieldIndexes
    Public FieldName As String
    Public FieldIndex As Integer
End Class
''' <summary>
''' Settings for one export: target file and tab, filters, parameters, chart stream, refresh date,
''' and two view-title lines. Each title line has its own text, font size and colour string, and
''' both share ViewTitleHeight.
''' </summary>
Public Class ExportRecord
    Public FileName As String
    Public TabName As String
    Public Filters As ArrayList
    Public Parameters As BSParametersCollection
    Public ShowViewTitles As Boolean
    Public ViewTitleText1 As String
    Public ViewTitleFontSize1 As Integer
    Public ViewTitleColor1 As String
    Public ViewTitleText2 As String
    Public ViewTitleFontSize2 As Integer
    Public ViewTitleColor2 As String
    Public ViewTitleHeight As Integer
    Public TheChart As IO.MemoryStream
    Public LastRefreshedDate As String
End Class
''' <summary>
''' One saved filter per pivot field. The constructor creates the list, so AddRange in
''' CaptureCurrentFilters and Count in SetCurrentFilters never meet a null list. ShowBlanks defaults
''' to True.
''' </summary>
Public Class FieldFilters
    Public FieldName As String = ""
    Public FilterValues As ArrayList
    Public ShowBlanks As Boolean = True
    Sub New()
        FilterValues = New ArrayList
    End Sub
End Class
End Namespace
