' Edits pricing-error rows in an inherited grid editor and saves them through a PriceListFunctions
' object rather than through the base editor. The constructor passes all grid settings to the base
' class and keeps the price list id and functions object. Save hands the grid data and date format
' to that object and checks the returned text. On success it records the fact in SaveClicked, so a
' caller can check it after the dialog closes.
Imports BrasaZa
Imports BrasaZa.GenericTableDataEditor
Imports BrasaZa.DatabaseClasses
Imports NorteVo

Public Class PricingErrorsDialog
    Inherits BrasaZa.GenericTableDataEditor

    ''' <summary>
    ''' Becomes True only after a save whose result text does not start with "ERROR", and is never
    ''' reset afterwards.
    ''' </summary>
    Private m_SaveClicked As Boolean = False
    Private m_PriceListId As String
    Private m_PriceList As PriceListFunctions

    Public Sub New(ByVal PriceListId As String, ByRef plFunctions As PriceListFunctions, _
                    ByVal DbConn As ConnectionObject, _
                    ByVal DbDateFormat As String, _
                    ByVal SourceType As GenericTableDataEditor.SourceTypes, _
                    ByVal RecordSet As System.Data.DataTable, _
                    ByVal TableName As String, _
                    ByVal WHEREClause As String, _
                    ByVal IsReadOnly As Boolean, _
                    ByVal HeaderText As String, _
                    ByVal HeaderDescription As String, _
                    ByVal KeyFields As ArrayList, _
                    ByVal HideFields As ArrayList, _
                    ByVal FixedLeftFields As ArrayList, _
                    ByVal FieldFormats As ArrayList, _
                    ByVal DefaultValues As GridFieldDefaultValueCollection, _
                    ByVal GroupByField As String, _
                    ByVal GroupDescName As String, _
                    ByVal AllowGroupDelete As Boolean, _
                    ByVal AllowNew As Boolean, _
                    ByVal AllowSaveAs As Boolean, _
                    ByVal ShowGroupingWindow As Boolean)
        MyBase.New(DbConn, DbDateFormat, SourceType, RecordSet, TableName, WHEREClause, _
                    IsReadOnly, HeaderText, HeaderDescription, KeyFields, HideFields, _
                    FixedLeftFields, FieldFormats, DefaultValues, GroupByField, GroupDescName, _
                    AllowGroupDelete, AllowNew, AllowSaveAs, ShowGroupingWindow, "")


        m_PriceListId = PriceListId
        m_PriceList = plFunctions
    End Sub

    Public ReadOnly Property SaveClicked As Boolean
        Get
            Return m_SaveClicked
        End Get
    End Property

    Public ReadOnly Property PriceListId As String
        Get
            Return m_PriceListId
        End Get
    End Property
#Region "Save Methods"
    Public Overrides Function Save() As Boolean
        Dim RetMsg As String = ""
        Dim SaveOk As Boolean = True
        Try
            ' With no functions object nothing is saved, yet SaveOk stays True, so Save still
            ' reports success.
            If Not (m_PriceList Is Nothing) Then
                SetCursor(Cursors.WaitCursor)
                ShowMessagePanel("Saving...")
                RetMsg = m_PriceList.Save(Me.GridData, DBDateFormat)
                ' Only the "ERROR" prefix marks failure; any other text, including an empty
                ' string, counts as success.
                If RetMsg.StartsWith("ERROR") Then
                    'Error saving the pricing rules or deleting obsolete rules and/or customer records
                    Dim tv As New BrasaZa.TextViewer
                    tv.SetText(RetMsg)
                    tv.ShowDialog()
                    SaveOk = False
                Else
                    m_SaveClicked = True
                    ' Edits are accepted only after the external save succeeded, so after a failed
                    ' save they stay pending and can be saved again.
                    Me.GridData.AcceptChanges()
                    Me.RefreshGrid()
                End If
            End If
        Catch ex As Exception
            ' Clears the "Saving..." panel and wait cursor before the modal message box; Finally
            ' repeats this without harm.
            HideMessagePanel()
            SetCursor(Cursors.Default)
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.ExclamationIcon, "Error")
            SaveOk = False
        Finally
            HideMessagePanel()
            SetCursor(Cursors.Default)
        End Try
        Save = SaveOk
    End Function
#End Region

End Class
