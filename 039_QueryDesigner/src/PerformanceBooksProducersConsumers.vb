' Lets the user review a list of data elements, tick which ones to consume and edit each one's
' default value, using an Infragistics grid bound to an in-memory table. The caller fills the
' table through AddConsumer or the Consumers property, binds it with InitDataGrid or InitGridData,
' and shows the form. After the form closes, the caller checks Status and reads the rows back as
' ConsumerInfo objects through GetConsumerInfo. The grid's layout and its arrow-key handling both
' depend on the column names that CreateDataTable sets up.
Imports Infragistics.Win.UltraWinGrid
Public Class PerformanceBooksProducersConsumers

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CreateDataTable()

    End Sub

    Private Sub PerformanceBooksProducersConsumers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Set to True only by OK and to False by Cancel; if the form is closed any other way, it keeps
    ''' its last value, which starts as False.
    ''' </summary>
    Private m_Status As Boolean
    Private m_Consumers As DataTable
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' The setter takes any table, including Nothing, so AddConsumer and GetConsumerInfo rebuild an
    ''' empty table when they find none. A replacement table needs the same three column names, or
    ''' the layout code and row access will fail.
    ''' </summary>
    Public Property Consumers() As DataTable
        Get
            Return m_Consumers
        End Get
        Set(ByVal value As DataTable)
            m_Consumers = value
        End Set
    End Property


    ''' <summary>
    ''' DATAELEMENT, CONSUME and DEFAULTVALUE are the keys that AddConsumer, GetConsumerInfo and
    ''' ug_InitializeLayout all use.
    ''' </summary>
    Private Sub CreateDataTable()
        m_Consumers = New DataTable("Consumers")

        m_Consumers.Columns.Add("DATAELEMENT", GetType(String))
        m_Consumers.Columns.Add("CONSUME", GetType(Boolean))
        m_Consumers.Columns.Add("DEFAULTVALUE", GetType(String))
    End Sub


    ''' <summary>
    ''' Appends one row per call with no duplicate check, so adding the same data element twice
    ''' gives two rows.
    ''' </summary>
    Public Sub AddConsumer(ByVal ConsumeInfo As ConsumerInfo)
        If m_Consumers Is Nothing Then
            CreateDataTable()
        End If
        Dim drNew As DataRow
        drNew = m_Consumers.NewRow
        drNew("DATAELEMENT") = ConsumeInfo.DataElement
        drNew("CONSUME") = ConsumeInfo.Consume
        drNew("DEFAULTVALUE") = ConsumeInfo.DefaultValue
        m_Consumers.Rows.Add(drNew)
    End Sub

    ''' <summary>
    ''' Assigning to the function name sets the return value up front, so an empty table returns an
    ''' empty list rather than Nothing.
    ''' </summary>
    Public Function GetConsumerInfo() As ArrayList
        Dim alConsumerInfo As New ArrayList
        GetConsumerInfo = alConsumerInfo
        If m_Consumers Is Nothing Then
            CreateDataTable()
        End If

        Dim ConsumerInfo As ConsumerInfo
        Dim drNew As DataRow
        If Not m_Consumers Is Nothing AndAlso m_Consumers.Rows.Count > 0 Then
            For Each drNew In m_Consumers.Rows
                ConsumerInfo = New [ConsumerInfo]
                ' A DBNull cell is skipped, so that field keeps whatever default a new
                ' ConsumerInfo has.
                If Not IsDBNull(drNew("DATAELEMENT")) Then
                    ConsumerInfo.DataElement = CStr(drNew("DATAELEMENT"))
                End If
                If Not IsDBNull(drNew("CONSUME")) Then
                    ConsumerInfo.Consume = CBool(drNew("CONSUME"))
                End If
                If Not IsDBNull(drNew("DEFAULTVALUE")) Then
                    ConsumerInfo.DefaultValue = CStr(drNew("DEFAULTVALUE"))
                End If
                alConsumerInfo.Add(ConsumerInfo)
            Next
        End If
    End Function

    ''' <summary>
    ''' Does the same binding as InitGridData. Binding raises InitializeLayout, which styles the
    ''' columns.
    ''' </summary>
    Public Sub InitDataGrid()
        ug.DataSource = m_Consumers
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Moving the active row to the last row and then the first makes the grid leave the cell
        ' being edited, so a pending edit reaches m_Consumers before the caller reads it.
        GotoLastRow()
        GotoFirstRow()
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    Public Sub InitGridData()
        ug.DataSource = m_Consumers
    End Sub
    Public Sub GotoFirstRow()
        Try
            ' Edit mode is closed before the move and reopened after it. An empty grid or a failed
            ' action is swallowed by the catch.
            ug.PerformAction(UltraGridAction.ExitEditMode, False, False)
            ug.PerformAction(UltraGridAction.FirstRowInGrid, False, False)
            ug.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub GotoLastRow()
        Try
            ug.PerformAction(UltraGridAction.ExitEditMode, False, False)
            ug.PerformAction(UltraGridAction.LastRowInGrid, False, False)
            ug.PerformAction(UltraGridAction.EnterEditMode, False, False)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ug_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles ug.InitializeLayout
        e.Layout.Bands(0).ColHeaderLines = 1
        e.Layout.Bands(0).Columns("DATAELEMENT").Header.Caption = "Data Element"
        e.Layout.Bands(0).Columns("DATAELEMENT").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("DATAELEMENT").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        ' ActivateOnly lets the user select the data element name but not edit it; only CONSUME
        ' and DEFAULTVALUE can be changed.
        e.Layout.Bands(0).Columns("DATAELEMENT").CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        e.Layout.Bands(0).Columns("DATAELEMENT").Width = 160

        ' The check box style edits the Boolean CONSUME column directly.
        e.Layout.Bands(0).Columns("CONSUME").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
        e.Layout.Bands(0).Columns("CONSUME").Header.Caption = "Consume"
        e.Layout.Bands(0).Columns("CONSUME").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("CONSUME").Width = 50

        e.Layout.Bands(0).Columns("DEFAULTVALUE").Header.Caption = "Default Value"
        e.Layout.Bands(0).Columns("DEFAULTVALUE").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("DEFAULTVALUE").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("DEFAULTVALUE").Width = 160

    End Sub

    Private Sub ug_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ug.KeyDown
        Try
            Select Case e.KeyValue
                Case Keys.Home
                    ' Home, End, Left and Right leave the cell only when its whole text is
                    ' selected. For example, "abc" with all 3 characters selected gives 3 = 3 and
                    ' jumps; with the caret inside, SelLength 0 ≠ 3, so the key moves the caret
                    ' instead. An empty cell gives 0 = 0 and always jumps.
                    If ug.ActiveCell.SelLength = ug.ActiveCell.Text.Length Then
                        ug.PerformAction(UltraGridAction.ExitEditMode, False, False)
                        ug.PerformAction(UltraGridAction.FirstColInBand, False, False)
                        e.Handled = True
                        ' Start edit mode.
                        ug.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    End If
                Case Keys.End
                    If ug.ActiveCell.SelLength = ug.ActiveCell.Text.Length Then
                        ug.PerformAction(UltraGridAction.ExitEditMode, False, False)
                        ug.PerformAction(UltraGridAction.LastColInBand, False, False)
                        e.Handled = True
                        ' Start edit mode.
                        ug.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    End If
                ' Up and Down always change rows, whatever is selected in the cell.
                Case Keys.Up
                    ug.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    ' Activate the cell above in the same column.
                    ug.PerformAction(UltraGridAction.AboveCell, False, False)
                    e.Handled = True
                    ' Start edit mode.
                    ug.PerformAction(UltraGridAction.EnterEditMode, False, False)
                Case Keys.Down
                    ug.PerformAction(UltraGridAction.ExitEditMode, False, False)
                    ' Activate the cell below in the same column.
                    ug.PerformAction(UltraGridAction.BelowCell, False, False)
                    e.Handled = True
                    ' Start edit mode.
                    ug.PerformAction(UltraGridAction.EnterEditMode, False, False)
                ' NextCellByTab can wrap to the next row after the last column, unlike
                ' FirstColInBand and LastColInBand, which stay in the same row.
                Case Keys.Right
                    If ug.ActiveCell.SelLength = ug.ActiveCell.Text.Length Then
                        ug.PerformAction(UltraGridAction.ExitEditMode, False, False)
                        'activate the next cell to the right
                        ug.PerformAction(UltraGridAction.NextCellByTab, False, False)
                        e.Handled = True
                        'Put the cell in edit mode.
                        ug.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    End If
                Case Keys.Left
                    If ug.ActiveCell.SelLength = ug.ActiveCell.Text.Length Then
                        ug.PerformAction(UltraGridAction.ExitEditMode, False, False)
                        ug.PerformAction(UltraGridAction.PrevCellByTab, False, False)
                        e.Handled = True
                        'Put the cell in edit mode.
                        ug.PerformAction(UltraGridAction.EnterEditMode, False, False)
                    End If
            End Select
        Catch
        End Try
    End Sub
End Class
