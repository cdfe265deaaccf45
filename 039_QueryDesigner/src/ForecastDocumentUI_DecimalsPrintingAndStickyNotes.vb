' Extends the forecast document form with helpers for its pivot grid and its notes. AddDecimals
' and SubtractDecimals change how many decimal places the focused data field shows by rebuilding
' its numeric format string, using GuessDecimals to read the current count and BuildDecimals to
' write the fractional part. Print creates the printSys and printComp fields, and
' PreviewFormEx_FormClosed later saves their settings to the default view and disposes them.
' Sticky notes are kept per view in StickyNoteArray. InitStickyNotes builds them from
' StickyNoteDefs, ShowStickyNotes and HideStickyNotes attach or detach them from the form, and
' SyncronizeStickyNotes writes them back. Other helpers quote SQL literals, detect unsaved changes
' in m_DataTable, show status and progress, and hand out temporary negative row ids.
Imports System.Web.Services.Protocols
Imports CyroVia.GlobalProperties
Imports Infragistics.Win


Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm


#Region "member level variables"

    'printing...


#End Region

#Region "events"



    ''' <summary>
    ''' Keeps the existing thousands-separator and currency style and appends NumToAdd more places
    ''' to the current count. For example, "$#,##0.00" gives lDec 2 with a comma and a dollar sign,
    ''' so AddDecimals(1) writes "$##,###,###,##0.000". Nothing changes when no data field is
    ''' focused or it has no format string, and any exception is swallowed.
    ''' </summary>
    Private Sub AddDecimals(ByVal NumToAdd As Integer)
        Dim lDec As Integer = 0
        Dim sSymbol As String = ""
        Dim bUseThousandSeperator As Boolean = True
        Dim dataField As DevExpress.XtraPivotGrid.PivotGridField = Nothing
        Try
            dataField = grd.Cells.GetFocusedCellInfo().DataField
            If (dataField IsNot Nothing) AndAlso (dataField.CellFormat IsNot Nothing) _
                    AndAlso (dataField.CellFormat.FormatString IsNot Nothing) Then
                lDec = GuessDecimals(dataField.CellFormat.FormatString)
                ' Forces the numeric format type so the rebuilt pattern is applied as a number
                ' format.
                dataField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                If dataField.CellFormat.FormatString.Contains(",") Then
                    bUseThousandSeperator = True
                Else
                    bUseThousandSeperator = False
                End If
                If dataField.CellFormat.FormatString.Contains("$") Then
                    sSymbol = "$"
                End If
                ' This test runs after the dollar test, so a format string containing both symbols
                ' is rebuilt with the euro.
                If dataField.CellFormat.FormatString.Contains("€") Then
                    sSymbol = "€"
                End If

                ' The rebuilt string keeps only the symbol, the grouping choice and the decimals.
                ' Any other text in the old format, including sections after a semicolon, is not
                ' carried over.
                Select Case sSymbol
                    Case "$"
                        If bUseThousandSeperator Then
                            dataField.CellFormat.FormatString = "$##,###,###,##0" & BuildDecimals(lDec + NumToAdd)
                        Else
                            dataField.CellFormat.FormatString = "$##########0" & BuildDecimals(lDec + NumToAdd)
                        End If
                    Case "€"
                        If bUseThousandSeperator Then
                            dataField.CellFormat.FormatString = "€##,###,###,##0" & BuildDecimals(lDec + NumToAdd)
                        Else
                            dataField.CellFormat.FormatString = "€##########0" & BuildDecimals(lDec + NumToAdd)
                        End If
                    Case Else
                        If bUseThousandSeperator Then
                            dataField.CellFormat.FormatString = "##,###,###,##0" & BuildDecimals(lDec + NumToAdd)
                        Else
                            dataField.CellFormat.FormatString = "##########0" & BuildDecimals(lDec + NumToAdd)
                        End If
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works like AddDecimals, but lowers the count instead. For example, "#,##0.0" with
    ''' NumToSubtract 2 gives lDec -1, which is clamped to 0. BuildDecimals(0) then returns an empty
    ''' suffix, leaving "##,###,###,##0" with no trailing point.
    ''' </summary>
    Private Sub SubtractDecimals(ByVal NumToSubtract As Integer)
        Dim lDec As Integer = 0
        Dim sSymbol As String = ""
        Dim bUseThousandSeperator As Boolean = True
        Dim dataField As DevExpress.XtraPivotGrid.PivotGridField = Nothing
        Try
            dataField = grd.Cells.GetFocusedCellInfo().DataField
            If (dataField IsNot Nothing) AndAlso (dataField.CellFormat IsNot Nothing) _
                    AndAlso (dataField.CellFormat.FormatString IsNot Nothing) Then
                lDec = GuessDecimals(dataField.CellFormat.FormatString)
                dataField.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                If dataField.CellFormat.FormatString.Contains(",") Then
                    bUseThousandSeperator = True
                Else
                    bUseThousandSeperator = False
                End If
                If dataField.CellFormat.FormatString.Contains("$") Then
                    sSymbol = "$"
                End If
                If dataField.CellFormat.FormatString.Contains("€") Then
                    sSymbol = "€"
                End If
                lDec -= NumToSubtract
                If lDec < 0 Then
                    lDec = 0
                End If
                Select Case sSymbol
                    Case "$"
                        If bUseThousandSeperator Then
                            dataField.CellFormat.FormatString = "$##,###,###,##0" & BuildDecimals(lDec)
                        Else
                            dataField.CellFormat.FormatString = "$##########0" & BuildDecimals(lDec)
                        End If
                    Case "€"
                        If bUseThousandSeperator Then
                            dataField.CellFormat.FormatString = "€##,###,###,##0" & BuildDecimals(lDec)
                        Else
                            dataField.CellFormat.FormatString = "€##########0" & BuildDecimals(lDec)
                        End If
                    Case Else
                        If bUseThousandSeperator Then
                            dataField.CellFormat.FormatString = "##,###,###,##0" & BuildDecimals(lDec)
                        Else
                            dataField.CellFormat.FormatString = "##########0" & BuildDecimals(lDec)
                        End If
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Counts the characters after the last point in the first semicolon-separated section. For
    ''' example, "#,##0.00;(#,##0.00)" gives the section "#,##0.00", whose last piece is "00", so
    ''' the result is 2. Every character after the point is counted, so a trailing literal such as
    ''' "%" adds one. A format with no point, or an exception (for example on Nothing), returns 0.
    ''' </summary>
    Private Function GuessDecimals(ByVal sFormatString As String) As Integer
        Dim sNumericParts() As String
        Dim iLen As Integer
        Dim sNum As String = ""
        Try
            ' Exit Try jumps straight to the Return, with iLen left at 0.
            If sFormatString.Contains(".") = False Then
                iLen = 0
                Exit Try
            End If
            If sFormatString.Contains(";") Then
                sNumericParts = sFormatString.Split(New Char() {";"c})
                sNum = sNumericParts(0)
            Else
                sNum = sFormatString
            End If
            sNumericParts = sNum.Split(New Char() {"."c})
            sNum = sNumericParts(sNumericParts.GetUpperBound(0))
            iLen = sNum.Length
        Catch ex As Exception
            iLen = 0
        End Try
        Return iLen
    End Function
    ''' <summary>
    ''' Produces the fractional part of a format pattern. For example, 3 gives ".000", while zero or
    ''' a negative count gives an empty string, so callers never get a bare point.
    ''' </summary>
    Private Function BuildDecimals(ByVal NumDecimals As Integer) As String
        Dim sNums As String = ""
        Dim i As Integer

        If NumDecimals > 0 Then
            sNums = "."
            For i = 1 To NumDecimals
                sNums &= "0"
            Next
        Else
            sNums = ""
        End If

        Return sNums
    End Function


    ''' <summary>
    ''' Clears every field's excluded filter values between BeginUpdate and EndUpdate, so the grid
    ''' recalculates once. EndUpdate sits in Finally so it still runs if clearing a field throws.
    ''' </summary>
    Private Sub btnRemoveFilters_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnRemoveFilters.ItemClick
        Dim fld As DevExpress.XtraPivotGrid.PivotGridField
        Try
            grd.OptionsFilterPopup.AllowFilterTypeChanging = False

            grd.BeginUpdate()
            For Each fld In grd.Fields
                ' An empty excluded-values array leaves no values filtered out of this field.
                fld.FilterValues.ValuesExcluded = New Object() {}
            Next

        Catch ex As Exception
        Finally
            grd.EndUpdate()
        End Try

    End Sub

#End Region


#Region "printing methods"

    Public Sub Print(ByVal Preview As Boolean)
        Dim sView As String
        Dim mySettings As ReportPrintSettings

        Try
            ' A new printing system and link are built on each call. After a preview,
            ' PreviewFormEx_FormClosed saves their settings and then releases them; a direct print
            ' releases them here.
            printSys = New DevExpress.XtraPrinting.PrintingSystem
            printComp = New DevExpress.XtraPrinting.PrintableComponentLink

            printComp.PrintingSystem = printSys
            printComp.Component = grd
            ' The handler is attached before any preview opens, so closing the preview window
            ' triggers the save-and-dispose step.
            AddHandler printComp.PrintingSystem.PreviewFormEx.FormClosed, AddressOf PreviewFormEx_FormClosed

            'read the default settings first...
            sView = DefaultViewName

            'get printer settings from view...
            mySettings = Def.Views.GetPrinterSettings(sView)
            ' When no stored settings exist for the default view, the link keeps the printing
            ' system's defaults.
            If mySettings IsNot Nothing Then
                mySettings.Apply(printComp, "")
            End If

            ' The document is generated after the stored settings are applied, so the output uses
            ' them.
            printComp.CreateDocument()

            ' If IsPrintingAvailable is false, neither preview nor print happens, but the document
            ' has already been built.
            If Preview Then
                If grd.IsPrintingAvailable Then
                    printComp.ShowPreview()

                End If
            Else
                If grd.IsPrintingAvailable Then
                    printSys.Print()

                End If
            End If


        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            ' In the preview case the objects are kept, because the open preview window still uses
            ' them. PreviewFormEx_FormClosed disposes them once that window closes.
            If Not Preview Then
                If printComp IsNot Nothing Then printComp.Dispose()
                If printSys IsNot Nothing Then printSys.Dispose()
                printComp = Nothing
                printSys = Nothing
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Copies the link's current settings into a new ReportPrintSettings and stores them as the
    ''' default view's printer settings, so the next Print reads them back through
    ''' GetPrinterSettings. Disposal runs in Finally, so the shared fields are cleared even if
    ''' saving fails.
    ''' </summary>
    Private Sub PreviewFormEx_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim sView As String
        Dim mySettings As ReportPrintSettings

        Try
            mySettings = New ReportPrintSettings
            mySettings.Save(printComp)

            'read the default settings first...
            sView = DefaultViewName

            'save the new default settings...
            Def.Views.UpdatePrinterSettings(sView, mySettings)

        Catch ex As Exception
        Finally
            If printComp IsNot Nothing Then printComp.Dispose()
            If printSys IsNot Nothing Then printSys.Dispose()
            printSys = Nothing
            printComp = Nothing
        End Try

    End Sub


#End Region


    ''' <summary>
    ''' Creates an empty note at (100,100), marks the document dirty and places the note on the
    ''' form. Tag and Alias get the same "STICKY" plus Def.StickyNoteCounter value:
    ''' StickyNoteSelected compares the Tag, and StickyNoteClosedEvent looks the note up by Alias.
    ''' </summary>
    Private Sub btnStickyNote_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStickyNote.ItemClick
        Dim sticky As QueryDesigner.Controls.StickyNote
        Dim Counter As Int32
        Dim sView As String
        Dim cView As Documents.BlueSkyOlapReportView
        Try
            Def.IsDirty = True

            sticky = New QueryDesigner.Controls.StickyNote(Me)
            sticky.Left = 100
            sticky.Top = 100
            sticky.SkinType = QueryDesigner.Controls.StickyNote.SkinTypes.StickyNote
            sticky.Text = ""
            sticky.HeaderText = "Note"
            sticky.HeaderToolTip = ""
            sticky.ShowHeaderDate = False


            Counter = 0
            Counter = Def.StickyNoteCounter
            sticky.Tag = "STICKY" & Counter.ToString()
            sticky.Alias = "STICKY" & Counter.ToString()

            ' These handlers tie the note's close and select actions back to this form's note
            ' bookkeeping.
            AddHandler sticky.StickyNoteClosed, AddressOf StickyNoteClosedEvent
            AddHandler sticky.StickyNoteSelected, AddressOf StickyNoteSelected

            sticky.AddToParent(Me)
            sticky.BringToFront()

            ' The note is recorded in the default view's StickyNoteArray, which is the list
            ' SyncronizeStickyNotes later turns into stored definitions.
            sView = DefaultViewName
            cView = Def.Views.ItemData(sView)
            If cView IsNot Nothing Then
                cView.StickyNoteArray.Add(sticky)
            End If


        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Detaches all notes from the form first, then re-attaches only the named view's notes whose
    ''' HiddenFlag is false. Switching views therefore never leaves another view's notes on screen,
    ''' and notes closed earlier stay off.
    ''' </summary>
    Public Sub ShowStickyNotes(ByVal CurrentViewName As String)
        Dim sticky As QueryDesigner.Controls.StickyNote
        Dim cView As Documents.BlueSkyOlapReportView
        Try
            HideStickyNotes()

            cView = Def.Views.ItemData(CurrentViewName)
            If cView IsNot Nothing Then
                For Each sticky In cView.StickyNoteArray
                    If sticky.HiddenFlag = False Then
                        sticky.AddToParent(Me)
                        sticky.BringToFront()
                    End If
                Next
            End If

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Notes are collected into a separate list first, because removing items from Controls while
    ''' enumerating it would break the enumeration. Notes are only detached from the form and remain
    ''' in their view's StickyNoteArray.
    ''' </summary>
    Public Sub HideStickyNotes()
        Dim Notes As New ArrayList
        Dim ctl As Control
        For Each ctl In Controls
            If TypeOf ctl Is QueryDesigner.Controls.StickyNote Then
                Notes.Add(ctl)
            End If
        Next
        For Each ctl In Notes
            Controls.Remove(ctl)
        Next

    End Sub

    ''' <summary>
    ''' Brings the note whose Tag matches to the front and clears IsSelected on every other note of
    ''' the default view. The matched note's IsSelected is left as the note set it. Tags are
    ''' compared as strings.
    ''' </summary>
    Private Sub StickyNoteSelected(ByVal tag As Object)
        Dim sView As String
        Dim cView As Documents.BlueSkyOlapReportView
        Dim sticky As QueryDesigner.Controls.StickyNote
        Try
            sView = DefaultViewName
            cView = Def.Views.ItemData(sView)
            If cView IsNot Nothing Then
                For Each sticky In cView.StickyNoteArray
                    If CType(sticky.Tag, String) = CType(tag, String) Then
                        sticky.BringToFront()
                    Else
                        sticky.IsSelected = False
                    End If
                Next
            End If
        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' For each view, makes sure both collections exist and then builds one note control per stored
    ''' definition. Notes are not placed on the form here; ShowStickyNotes does that later.
    ''' </summary>
    Public Sub InitStickyNotes()
        Dim i As Int32 = 0
        Dim sticky As QueryDesigner.Controls.StickyNote
        Dim xmlsticky As Controls.xmlStickyNoteObject
        Dim cView As Documents.BlueSkyOlapReportView

        Try
            If Def.Views IsNot Nothing Then
                For Each cView In Def.Views
                    If IsNothing(cView.StickyNoteArray) Then
                        cView.StickyNoteArray = New Controls.CRCollectionStickyNotes
                    End If
                    If IsNothing(cView.StickyNoteDefs) Then
                        cView.StickyNoteDefs = New QueryDesigner.Controls.StickyNoteDefinitionCollection
                    End If

                    For Each xmlsticky In cView.StickyNoteDefs
                        sticky = New QueryDesigner.Controls.StickyNote(Me)
                        sticky.xmlStickyNote = xmlsticky
                        sticky.InitializeSerializedMembers()
                        ' Tag and Alias are assigned after InitializeSerializedMembers, so the
                        ' counter value takes precedence over any name restored from the
                        ' definition.
                        i = 0
                        i = Def.StickyNoteCounter
                        sticky.Tag = "STICKY" & i.ToString()
                        sticky.Alias = "STICKY" & i.ToString()
                        AddHandler sticky.StickyNoteClosed, AddressOf StickyNoteClosedEvent
                        AddHandler sticky.StickyNoteSelected, AddressOf StickyNoteSelected

                        cView.StickyNoteArray.Add(sticky)
                    Next

                Next
            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds each view's StickyNoteDefs from its live StickyNoteArray. The definitions are
    ''' cleared, each note copies its state into xmlStickyNote, and that object is re-added.
    ''' Afterwards the definitions mirror the array exactly, so notes already removed by
    ''' StickyNoteClosedEvent are dropped.
    ''' </summary>
    Public Sub SyncronizeStickyNotes()
        Dim sticky As QueryDesigner.Controls.StickyNote
        Dim cView As Documents.BlueSkyOlapReportView

        If Def.Views IsNot Nothing Then
            For Each cView In Def.Views
                If IsNothing(cView.StickyNoteArray) Then
                    cView.StickyNoteArray = New Controls.CRCollectionStickyNotes
                End If
                If IsNothing(cView.StickyNoteDefs) Then
                    cView.StickyNoteDefs = New QueryDesigner.Controls.StickyNoteDefinitionCollection
                End If
                cView.StickyNoteDefs.Clear()

                For Each sticky In cView.StickyNoteArray
                    sticky.SyncronizeSerializedMembers()
                    cView.StickyNoteDefs.Add(sticky.xmlStickyNote)

                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' Searches the views in order and acts on the first note whose Alias matches. That note is
    ''' detached from the form, flagged hidden and removed from its view's array, so the next
    ''' SyncronizeStickyNotes no longer stores it. An alias found in no view does nothing.
    ''' </summary>
    Private Sub StickyNoteClosedEvent(ByVal sAlias As String)
        Dim cView As Documents.BlueSkyOlapReportView
        Dim sticky As QueryDesigner.Controls.StickyNote

        If Def.Views Is Nothing Then Exit Sub
        For Each cView In Def.Views
            If cView IsNot Nothing AndAlso cView.StickyNoteArray IsNot Nothing Then
                sticky = cView.StickyNoteArray.ItemData(sAlias)
                If sticky IsNot Nothing Then
                    Controls.Remove(sticky)
                    sticky.HiddenFlag = True
                    cView.StickyNoteArray.Remove(sAlias)
                    Exit For
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Each time the form gains focus, subscribers receive this form and m_IsOwner.
    ''' </summary>
    Private Sub ForecastDocumentUI_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        RaiseEvent UpdateMainInterfaceMenuOptions(Me, m_IsOwner)
    End Sub


#Region "Non-Report code"
    ''' <summary>
    ''' Removes each listed character with one Replace pass per entry. For example, "Net Sales (Q1)"
    ''' becomes "NetSalesQ1". Letters, digits and unlisted characters such as apostrophes and
    ''' semicolons pass through.
    ''' </summary>
    Private Function StripSpecialChars(ByVal str As String) As String
        Dim aSpecial As String() = {".", ",", "<", ">", ":", "?", Chr(34), "/", "{", "[", _
                "}", "]", "`", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", _
                ")", "_", "-", "+", "=", "|", " ", "\"}
        Dim i As Integer
        Dim sTemp As String

        sTemp = str
        For i = 0 To aSpecial.Length - 1
            str = Replace(sTemp, aSpecial(i), "")
            sTemp = str
        Next

        Return sTemp
    End Function

    ''' <summary>
    ''' Turns a value into a quoted SQL string literal. Single quotes are always doubled, and
    ''' backslashes are doubled only for OleDb connections. For example, it's becomes 'it''s'. A
    ''' Nothing argument throws, because Replace is called on it.
    ''' </summary>
    Public Function prep(ByVal val As String) As String
        Dim sTemp As String

        sTemp = val
        sTemp = sTemp.Replace("'", "''")

        If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.OleDb Then
            sTemp = sTemp.Replace("\", "\\")
        End If


        sTemp = Chr(39) & sTemp & Chr(39)

        Return sTemp
    End Function

    ''' <summary>
    ''' The dirty flag alone is enough to require a save. Otherwise, GetChanges returns Nothing when
    ''' no rows were added, modified or deleted, so only real pending row changes return True.
    ''' </summary>
    Public Function IsSaveNecessary() As Boolean
        Dim changes As DataTable = Nothing
        Dim b As Boolean = False

        If Def.IsDirty Then Return True

        changes = m_DataTable.GetChanges
        If changes IsNot Nothing AndAlso changes.Rows.Count > 0 Then
            b = True
        Else
            b = False
        End If

        Return b


    End Function


    ''' <summary>
    ''' A Nothing or blank message hides the status label, and a percentage of zero or less hides
    ''' the progress bar. DoEvents in Finally lets the bars repaint during long work, even if an
    ''' update above fails.
    ''' </summary>
    Private Sub UpdateStatus(ByVal msg As String, ByVal perc As Integer)
        Try

            If msg Is Nothing Then msg = ""

            If msg.Trim() <> "" Then
                lblStatus.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                lblStatus.Caption = msg

            Else
                lblStatus.Visibility = DevExpress.XtraBars.BarItemVisibility.Never

            End If

            If perc > 0 Then
                Me.pg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                Me.pg.EditValue = perc
            Else
                Me.pg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            End If

        Catch ex As Exception
        Finally
            System.Windows.Forms.Application.DoEvents()
        End Try
    End Sub




    ''' <summary>
    ''' Ids only ever go downward from -1000. The first call, or any call while m_TempRowId is zero
    ''' or positive, resets it to -1000 and then returns -1001, and later calls give -1002, -1003
    ''' and so on.
    ''' </summary>
    Public Function GetNextTempId() As Int32

        If m_TempRowId >= 0 Then
            m_TempRowId = -1000
        End If

        m_TempRowId -= 1

        Return m_TempRowId

    End Function
#End Region

    ''' <summary>
    ''' Builds a number from the four-digit year followed by the three-digit day of the year, where
    ''' the first of January is day 1; for example, day 36 gives the suffix "036". The "01/01/"
    ''' literal parses to the first of January whether the culture reads month or day first.
    ''' Conversion to Long drops leading zeros of years below 1000.
    ''' </summary>
    Public Function DateTimeToJulian(ByVal vDate As DateTime) As String
        Dim ms As Long

        ms = CLng(Format(Year(vDate), "0000") & Format(DateDiff("d", CDate("01/01/" & (Format(Year(vDate), "0000"))), vDate) + 1, "000"))

        Return ms.ToString
    End Function


#Region "Grid Methods..."

    ''' <summary>
    ''' Translates the system ControlDark color through the current skin and stores it in
    ''' m_SkinDarkColor. That color is then applied to total and grand total cells, and the grid is
    ''' refreshed so the change shows immediately.
    ''' </summary>
    Public Sub SystemSkinUpdated()
        Try
            m_SkinDarkColor = DevExpress.Skins.CommonSkins.GetSkin(LookAndFeel).TranslateColor(System.Drawing.SystemColors.ControlDark)

            grd.Appearance.GrandTotalCell.BackColor = m_SkinDarkColor
            grd.Appearance.TotalCell.BackColor = m_SkinDarkColor
            grd.Refresh()

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Returns the number of added, modified or deleted rows pending in m_DataTable. It returns 0
    ''' when there are none, or after an error that has been shown in a message box.
    ''' </summary>
    Public Function CountGridRowChanges() As Integer
        Dim ct As Integer = 0
        Dim changes As DataTable = Nothing
        Try
            changes = m_DataTable.GetChanges
            If changes IsNot Nothing Then
                ct = changes.Rows.Count
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
        End Try

        Return ct

    End Function

    Private Sub RaiseUpdateMainProgress(ByVal msg As String, ByVal perc As Integer)
        RaiseEvent UpdateMainProgress(msg, perc)
    End Sub

    ''' <summary>
    ''' The form, grid and chart all receive the same cursor, so a wait cursor shows wherever the
    ''' pointer is.
    ''' </summary>
    Public Sub SetCursor(ByVal c As System.Windows.Forms.Cursor)
        Me.Cursor = c
        grd.Cursor = c
        Chart.Cursor = c
    End Sub

    ''' <summary>
    ''' Shows the drill-down rows in a modal dialog and disposes it once it closes. A Nothing source
    ''' does nothing.
    ''' </summary>
    Private Sub ShowDrilldown(ByVal ds As DevExpress.XtraPivotGrid.PivotDrillDownDataSource)
        Dim dlg As BrasaZa.PreviewDataForm

        Try
            If ds IsNot Nothing Then
                dlg = New BrasaZa.PreviewDataForm
                dlg.SetDataSource(ds, ds.RowCount)
                dlg.SetTitle("Drill in...")
                dlg.ShowDialog()
                dlg.Dispose()
                dlg = Nothing
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub


    ''' <summary>
    ''' PostEditor runs before CloseEditor so a pending edit is written to the cell before the
    ''' editor closes. Errors from either call are ignored.
    ''' </summary>
    Private Sub CloseGridEditor()
        Try
            grd.PostEditor()
            grd.CloseEditor()

        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
