' Builds a forecast editing form around a pivot grid and sets it up in stages. The constructor
' creates the grid, attaches its event handlers and resets the state flags. The Load handler
' creates the data-slice helper and loads this forecast's data. It then decides ownership by
' comparing the stored owner with the current user, loads the price list, sets the title and
' owner-only menu items, and starts PostLoadTimer. Initialize and ReloadData fill m_DataTable
' through LoadData and bind the grid. FormClosing offers to save and then releases the table,
' price list and cell attributes that the properties expose.
Imports DevExpress.XtraPrinting

Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Imports PBLib
Imports NorteVo
Imports BrasaZa.DatabaseClasses

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm



    ''' <summary>
    ''' Line break built from code points 13 and 10, the carriage-return and line-feed pair.
    ''' </summary>
    Private mNL As String = Char.ConvertFromUtf32(13) + Char.ConvertFromUtf32(10)
    Private m_TempRowId As Integer = -1000

    '*******************************************
    '   "Global Table" info (lookup things)
    '*******************************************

#Region " Declaration of Standalone Charting DataTables "

#End Region




    Public Sub New(ByVal ForecastDef As ForecastDefinition, ByVal ConnObject As ConnectionObject, ByVal AppSeparator As String)
        InitializeComponent()
        ' Any exception during setup is only shown in a message box, so the form is still
        ' constructed, possibly with a partly wired grid.
        Try

            ' Ownership starts false and is decided later in the Load handler, once the forecast
            ' owner has been read.
            m_IsOwner = False
            m_AlreadyAskedToSaveFlag = False
            m_Busy = False

            m_ConnObject = ConnObject 'Connection info to our relational database...
            Def = ForecastDef  'Assign forecast definition (used throughout this class...)
            m_AppSeparator = AppSeparator
            m_LastErrorText = ""
            m_IsLoadPriceList = False
            m_CalcFlag = False
            m_UseWhitePrintView = False

            GridRowCounter = 0

            '*************************************************
            '   pivot grid
            '*************************************************
            grd = New MyPivotGridControl
            ' The grid is created in code rather than by the designer, so every handler is
            ' attached with AddHandler instead of a Handles clause.
            grd.Dock = DockStyle.Fill
            AddHandler grd.EditValueChanged, AddressOf grd_EditValueChanged
            AddHandler grd.CustomDrawCell, AddressOf grd_CustomDrawCell
            AddHandler grd.CustomCellValue, AddressOf grd_CustomCellValue
            AddHandler grd.CustomDrawFieldValue, AddressOf grd_CustomDrawFieldValue
            AddHandler grd.CellSelectionChanged, AddressOf grd_CellSelectionChanged
            AddHandler grd.FocusedCellChanged, AddressOf grd_FocusedCellChanged
            AddHandler grd.CellClick, AddressOf grd_CellClick
            AddHandler grd.ShowMenu, AddressOf grd_ShowMenu
            AddHandler grd.MouseUp, AddressOf grd_MouseUp
            AddHandler grd.MouseDown, AddressOf grd_MouseDown
            AddHandler grd.FieldAreaChanged, AddressOf grd_FieldAreaChanged
            AddHandler grd.FieldFilterChanged, AddressOf grd_FieldFilterChanged

            ' The grid shares the form's ContextMenuStrip1, while ShowMenu and the mouse events
            ' are also handled separately.
            grd.ContextMenuStrip = ContextMenuStrip1
            pnlBottom.Controls.Add(grd)

            ' The top panel takes 30% of the form height at construction, e.g. a 600 px form gives
            ' a 180 px panel.
            pnlTop.Height = CInt(Me.Height * 0.3)

            m_IsLoadingFlag = False

            '*******************************************
            '   "Global Table" info (lookup things)
            '*******************************************
            m_AllocLookup = New Hashtable
            m_AdjustmentLookup = New Hashtable

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub


    Private Sub ForecastDocumentUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            SetCursor(Cursors.WaitCursor)

            ' Lets the wait cursor appear before the slower data loading below blocks the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()

            ' Derives a dark colour from the current skin so custom drawing follows the active
            ' look and feel.
            m_SkinDarkColor = DevExpress.Skins.CommonSkins.GetSkin(Me.LookAndFeel).TranslateColor(System.Drawing.SystemColors.ControlDark)
            m_TotalLinesColor = Color.SteelBlue

            lblSummation.Caption = "" 'Reset (but no need to update the screen yet...)

            pg.Visibility = BarItemVisibility.Never
            lblStatus.Visibility = BarItemVisibility.Never

            m_DataSlices = New ForecastDataSlicesFunctions(Def.WebServiceURL, m_AppSeparator, m_ConnObject, Def.UserName, Def.UserId)
            ' The slices are built from the definition's service URL and user, and loaded for this
            ' forecast before the owner is queried.
            m_DataSlices.LoadData(Def.Id, Def.UserId)

            m_ForecastOwner = m_DataSlices.GetForecastOwner(Def.Id)
            ' A missing owner becomes an empty string so the Trim and ToUpper calls below cannot
            ' fail on Nothing.
            If (m_ForecastOwner Is Nothing) Then m_ForecastOwner = ""
            ' The comparison ignores case and surrounding spaces, e.g. owner "abc " and user "ABC"
            ' make the user the owner.
            If (m_ForecastOwner.Trim.ToUpper = Def.UserName.Trim.ToUpper) Then
                m_IsOwner = True
            End If

            ' A price list failure is reported under its own caption and does not stop the rest of
            ' the load.
            Try
                LoadPriceList()
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox(ex.Message, , , "Error loading price list")
            End Try

            If (m_IsOwner = True) Then
                ' The title shows the file name without extension, the forecast id and an owner or
                ' shared tag.
                Me.Text = "Forecast: " + System.IO.Path.GetFileNameWithoutExtension(Def.CurrentFileName) + "  [" + Def.Id + "] [owner]"

                '-- Menu option is NOT visible unless the user is the owner...
                cboPriceLists.Visibility = BarItemVisibility.Always
                btnWizard.Visibility = BarItemVisibility.Always
            Else
                Me.Text = "Forecast: " + System.IO.Path.GetFileNameWithoutExtension(Def.CurrentFileName) + "  [" + Def.Id + "] [shared]"

                '-- Menu option is NOT visible unless the user is the owner...
                cboPriceLists.Visibility = BarItemVisibility.Never
                btnWizard.Visibility = BarItemVisibility.Never
            End If

            '-- Color Schemes ...
            CreatePalettesMenu()


            ' The remaining set-up is left to the timer so the Load handler can return and the
            ' form can paint first.
            PostLoadTimer.Enabled = True

        Catch ex As Exception
            SetCursor(Cursors.Default)
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            ' The cursor is reset in both the Catch and the Finally, and the main progress display
            ' is always cleared.
            SetCursor(Cursors.Default)
            RaiseEvent UpdateMainProgress("", 0)
        End Try
    End Sub

    Private Sub ForecastDocumentUI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim i As Integer = 0
        Dim IsSaved As Boolean = False

        Try

            ' Only a Yes answer triggers Save, and a failed save cancels the close. If the prompt
            ' was already answered elsewhere, no question is asked.
            If (IsSaveNecessary()) Then
                If (Not m_AlreadyAskedToSaveFlag) Then
                    If (NorteVo.Globals.bsMessageBox("Save Changes?", bsMsgBox.Buttons.YesNoCancel, _
                        bsMsgBox.MsgBoxStyle.Question, _
                        "Save?") = bsMsgBox.ReturnValues.Yes) Then
                        IsSaved = Save(False)
                        If (IsSaved = False) Then
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                End If
                ' The grid table is released only when a save was needed; otherwise it is left as
                ' it is.
                m_DataTable.Rows.Clear()
                m_DataTable.Dispose()
                m_DataTable = Nothing
            End If


            '-- Clean up our standalone charting DataTables...
            ClearChartDataTables()


            ' Each helper is cleaned up and cleared only when it exists, so closing works even if
            ' loading never created it.
            If (Not m_PriceList Is Nothing) Then
                m_PriceList.Cleanup()
                m_PriceList = Nothing
            End If

            If (Not m_CellAttr Is Nothing) Then
                m_CellAttr.Cleanup()
                m_CellAttr = Nothing
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
            ' Any error while closing keeps the form open.
            e.Cancel = True
        End Try

    End Sub

    ''' <summary>
    ''' The following properties read and replace the shared fields directly, with no reload or
    ''' refresh.
    ''' </summary>
    Public Property ForecastDefinition() As ForecastDefinition
        Get
            Return Def
        End Get
        Set(ByVal Value As ForecastDefinition)
            Def = Value
        End Set
    End Property


    Public Property GridData() As DataTable
        Get
            Return m_DataTable
        End Get
        Set(ByVal Value As DataTable)
            m_DataTable = Value
        End Set
    End Property


    Public Property PriceList() As PriceListFunctions
        Get
            Return m_PriceList
        End Get
        Set(ByVal Value As PriceListFunctions)
            m_PriceList = Value
        End Set
    End Property


    Public Property ForecastGeneratorClass() As ForecastGeneratorRw
        Get
            Return fgen
        End Get
        Set(ByVal Value As ForecastGeneratorRw)
            fgen = Value
        End Set
    End Property


    Public Property CommentsControlClass() As CellAttributes
        Get
            Return m_CellAttr
        End Get
        Set(ByVal Value As CellAttributes)
            m_CellAttr = Value
        End Set
    End Property


    Public ReadOnly Property ForecastOwner() As String
        Get
            Return m_ForecastOwner
        End Get
    End Property


    Public ReadOnly Property IsOwner() As Boolean
        Get
            Return m_IsOwner
        End Get
    End Property


    Public Property DataSlices() As ForecastDataSlicesFunctions
        Get
            Return m_DataSlices
        End Get
        Set(ByVal Value As ForecastDataSlicesFunctions)
            m_DataSlices = Value
        End Set
    End Property


    ''' <summary>
    ''' Lets a caller that has already asked about saving suppress the prompt in FormClosing.
    ''' </summary>
    Public Property AlreadyAskedToSaveFlag() As Boolean
        Get
            Return m_AlreadyAskedToSaveFlag
        End Get
        Set(ByVal Value As Boolean)
            m_AlreadyAskedToSaveFlag = Value
        End Set
    End Property


    Private Sub Initialize()

        '**********************************
        '    Default Initialization
        '**********************************
        Try
            ' The loading flag stays set for the whole initialization and is cleared in Finally
            ' even if a step throws.
            m_IsLoadingFlag = True

            '-- Assign sticky notes to Solmevex DQserver database...
            InitStickyNotes()

            '-- Initialize the PG class to the latest forecast def configuration...
            fgen = New ForecastGeneratorRw(Def, m_ConnObject, Def.UserName)
            ' Generator progress is routed to this form's status display.
            AddHandler fgen.ProgressEvent, AddressOf UpdateStatus

            '-- Call this so the Distribution grid gets created (if it doesn't exist) when current grid is set...
            fgen.ValidateForecastTable()


            '-- Load data from Solmevex DQ database first, to determine if re-pricing needs to be done...
            UpdateStatus("Loading Data...", 40)
            ' The initial load always recalculates pricing and loads the customer list.
            LoadData(True, True)

            '-- Initialize the grid based on Def.
            UpdateStatus("Reading Data...", 70)
            ' The grid layout is built after LoadData so it works on the freshly loaded table.
            InitPivotGridLayout()


            ' --- Updating standalone forecast chart control options...
            chkShowForecast.Checked = Def.ChartShowForecast
            chkShowHistory.Checked = Def.ChartShowHistory
            chkShowOptimisticPessimistic.Checked = Def.ChartShowOptimisticPessimistic

            ' A missing or blank last measure falls back to "Units" before the chart measure box
            ' is set.
            If (Def.LastMeasureSelected Is Nothing) Then
                Def.LastMeasureSelected = "Units"
            End If
            If (Def.LastMeasureSelected.Trim = "") Then
                Def.LastMeasureSelected = "Units"
            End If
            cboChartMeasure.Text = Def.LastMeasureSelected

        Catch ex As Exception
            UpdateStatus("", 0)
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            ' The loaded state is marked clean so loading itself does not count as an unsaved
            ' change, and the chart is redrawn even after an error.
            Def.IsDirty = False
            m_IsLoadingFlag = False
            UpdateStatus("", 0)

            UpdateChart()

            SetCursor(Cursors.Default)
        End Try

    End Sub


    Public Sub ReloadData(ByVal DoPricingRecalc As Boolean, ByVal LoadCustomerList As Boolean)
        Try
            SetCursor(Cursors.WaitCursor)

            ' BeginUpdate holds grid repainting while the table is replaced. EndUpdate sits in
            ' Finally so a failed load cannot leave the grid locked.
            grd.BeginUpdate()

            UpdateStatus("Loading Data...", 0)
            ' Unlike Initialize, the caller chooses whether pricing is recalculated and whether
            ' customers are reloaded.
            LoadData(DoPricingRecalc, LoadCustomerList) 'Load Data from Solmevex DQ...

            UpdateStatus("Reading Data...", 0)
            ' The grid is rebound because LoadData fills m_DataTable, which may be a new table.
            grd.DataSource = m_DataTable 'Bind grid to datatable

        Catch ex As Exception
            SetCursor(Cursors.Default)
            UpdateStatus("", 0)
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            SetCursor(Cursors.Default)
            grd.EndUpdate()
            UpdateStatus("", 0)
        End Try
    End Sub

    Public Sub RefreshGridData()
        Try
            ' Re-reads the current data source without calling LoadData again.
            grd.RefreshData()
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

End Class
