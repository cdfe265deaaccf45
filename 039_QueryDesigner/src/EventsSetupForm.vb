''' <summary>
''' Edits event type records in a generic table grid and saves them through a ForecastGeneratorRw
''' instead of writing them directly. The constructor passes the grid settings to the base editor
''' and keeps the connection and user name for Save. Save fails, returning False, when the
''' generator's text starts with "ERROR" or an exception is thrown. On success it records the save,
''' commits the grid's row changes and redraws it.
''' </summary>
Public Class EventsSetupForm
    Inherits BrasaZa.GenericTableDataEditor
    ''' <summary>
    ''' Set only by a successful Save and never cleared, so it stays True even if a later save
    ''' fails.
    ''' </summary>
    Private m_SaveClicked As Boolean = False
    Private m_ConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    Private m_UserName As String
    '-----------------------------------------------------------------------------------------------------------
    'CONSTRUCTOR
    '-----------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal DbConn As DBInstance.DatabaseClasses.ConnectionObject,
                   ByVal DbDateFormat As String,
                   ByVal SourceType As SourceTypes,
                   ByVal RecordSet As DataTable,
                   ByVal TableName As String,
                   ByVal WHEREClause As String,
                   ByVal IsReadOnly As Boolean,
                   ByVal HeaderText As String,
                   ByVal HeaderDescription As String,
                   ByVal KeyFields As ArrayList,
                   ByVal HideFields As ArrayList,
                   ByVal FixedLeftFields As ArrayList,
                   ByVal FieldFormats As ArrayList,
                   ByVal DefaultValues As BrasaZa.GridFieldDefaultValueCollection,
                   ByVal GroupByField As String,
                   ByVal GroupDescName As String,
                   ByVal AllowGroupDelete As Boolean,
                   ByVal AllowNew As Boolean,
                   ByVal AllowSaveAs As Boolean,
                   ByVal ShowGroupingWindow As Boolean,
                   ByVal CurrentUserName As String)
        ' The base editor gets an empty string as its last argument, and the user name is kept in
        ' m_UserName, so it reaches only the generator.
        MyBase.New(DbConn, DbDateFormat, SourceType, RecordSet, TableName, WHEREClause, IsReadOnly, HeaderText, HeaderDescription, KeyFields, HideFields, FixedLeftFields, FieldFormats, DefaultValues, GroupByField, GroupDescName, AllowGroupDelete, AllowNew, AllowSaveAs, ShowGroupingWindow, "")
        m_ConnectionObject = DbConn
        m_UserName = CurrentUserName
    End Sub
    '-----------------------------------------------------------------------------------------------------------
    'SAVE CLICKED
    '-----------------------------------------------------------------------------------------------------------
    Public ReadOnly Property SaveClicked() As Boolean
        Get
            Return m_SaveClicked
        End Get
    End Property
    '-----------------------------------------------------------------------------------------------------------
    'DON"T CLOSE WINDOW IF DATA IS INVALID
    '-----------------------------------------------------------------------------------------------------------
    Public Overrides Function Save() As Boolean
        ' Either failure path turns this False, so True is returned only when there is no "ERROR"
        ' text and no exception.
        Dim bReturn As Boolean = True
        Dim sError As String = ""
        Dim fg As ForecastGeneratorRw
        ' Starting at Nothing lets Finally tell whether the generator was ever created.
        fg = Nothing

        Try
            ShowMessagePanel("Saving Data...")
            Threading.Thread.Sleep(300)

            fg = New ForecastGeneratorRw(Nothing, m_ConnectionObject, m_UserName)
            ' Failures come back as returned text rather than as exceptions, so the result must be
            ' checked before the save counts as done.
            sError = fg.SaveEventTypes(GridData)

            ' A prefix check only, so any other text, including an empty string, counts as
            ' success.
            If sError.StartsWith("ERROR") Then
                HideMessagePanel()
                Dim tv As New BrasaZa.TextViewer
                tv.SetText(sError)
                tv.ShowDialog()
                bReturn = False
                ' Skips the success branch, but Finally still runs.
                Exit Try
            Else
                m_SaveClicked = True
                ' The generator has already stored the rows, so committing them here keeps the
                ' same edits from showing as pending on the next save.
                GridData.AcceptChanges()
                RefreshGrid()
            End If
        Catch ex As Exception
            HideMessagePanel()
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            bReturn = False
        Finally
            HideMessagePanel()
            If Not fg Is Nothing Then
                ' Cleanup runs whether SaveEventTypes succeeded, returned an error or threw.
                fg.CleanUp()
                fg = Nothing
            End If
        End Try

        Return bReturn
    End Function


End Class
