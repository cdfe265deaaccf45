' Handles four jobs for the designer form: swapping a quadrant's chart for a placeholder, choosing
' which filter-list fields a quadrant reacts to, editing book and report properties, and switching
' the run-as user. Every handler reads from or writes to state the form holds: the four quadrant
' panels (pTopLeft, pBottomLeft, pTopRight, pBottomRight), the report being edited in m_CurReport,
' and the page-level drop-down field in m_DropDownListFieldName. Each dialog object is created,
' shown modally, read back and disposed within the one handler that uses it. After a change, the
' handler calls RefreshQuadrants, SetChartColors or UpdateFormName, so the screen shows the edited
' data.
Imports System.Xml
Imports System.Collections
Imports CyroVia
Imports PBLib.ELDENIA.PerformanceBooks.Reports
Imports PBLib.ELDENIA.PerformanceBooks.TabNavigation
Imports RSILoader

Partial Public Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Module Level Variables"

#End Region

#Region "Quadrant Functions"

    ''' <summary>
    ''' Puts a fresh "learnMore" placeholder quadrant in place of the chart in the given slot. The
    ''' panel stays filled, so the slot can be configured again later. Nothing happens unless the
    ''' user answers Yes to the confirmation prompt.
    ''' </summary>
    Sub Quadrant_Delete(ByVal PageQuadrant As QuadrantObject.PageQuadrants)
        Dim qObj As QuadrantObject = Nothing
        Dim quadrantPanel As Panel = Nothing
        Dim chartFunction As PBLib.ELDENIA.PerformanceBooks.Reports.quadrant
        Dim sCrlf = vbCrLf
        Dim sHelpString = ""

        ' The whole replacement sits inside this If, so answering No leaves the quadrant and its
        ' panel untouched.
        If NorteVo.bsMsgBox.ReturnValues.Yes = NorteVo.Globals.bsMessageBox("Remove this quadrant?", NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Remove") Then
            Try
                Select Case PageQuadrant
                    Case QuadrantObject.PageQuadrants.TopLeft
                        qObj = GetQuadrantObject(pTopLeft)
                        quadrantPanel = pTopLeft

                    Case QuadrantObject.PageQuadrants.BottomLeft
                        qObj = GetQuadrantObject(pBottomLeft)
                        quadrantPanel = pBottomLeft

                    Case QuadrantObject.PageQuadrants.TopRight
                        qObj = GetQuadrantObject(pTopRight)
                        quadrantPanel = pTopRight

                    Case QuadrantObject.PageQuadrants.BottomRight
                        qObj = GetQuadrantObject(pBottomRight)
                        quadrantPanel = pBottomRight
                End Select

                ' quadrantPanel stays Nothing only when PageQuadrant matches none of the four
                ' cases; that value is then ignored without any error.
                If quadrantPanel IsNot Nothing Then
                    ' The old object is removed from the panel before it is disposed, so the panel
                    ' never holds a disposed control. The Dispose call is skipped when the panel
                    ' had no quadrant object.
                    quadrantPanel.Controls.Remove(qObj)
                    If qObj IsNot Nothing Then qObj.Dispose()
                    ' Lets the form process pending messages, such as the repaint after removal,
                    ' before the new control is built.
                    System.Windows.Forms.Application.DoEvents()
                    qObj = Nothing

                    ' A new quadrant definition is created whose default view is "learnMore", so
                    ' the placeholder shows help text instead of a chart.
                    chartFunction = New PBLib.ELDENIA.PerformanceBooks.Reports.quadrant
                    chartFunction.default = "learnMore"

                    ' The placeholder is built with the same web service settings and user as the
                    ' rest of the designer, so it can load data if it is configured later.
                    qObj = New QuadrantObject(m_WebServiceURL, m_WebServerBase, m_WebProviderBase, m_AppSeparator)
                    qObj.CurrentUserId = m_CurUserId
                    qObj.CurrentReportName = m_CurReport.title.label
                    qObj.View = QuadrantObject.ViewTypes.learnMore
                    qObj.Quadrant = chartFunction

                    ' A Nothing help text becomes an empty string, so the Replace and Trim calls
                    ' below cannot fail; the text box then shows nothing.
                    If chartFunction.learnMore Is Nothing Then
                        chartFunction.learnMore = ""
                    End If
                    sHelpString = chartFunction.learnMore
                    ' Removes CDATA wrapping from the stored help text and turns "<br>" into line
                    ' breaks. For example, "![CDATA[Hello<br>World]]" becomes "Hello", a newline,
                    ' then "World".
                    sHelpString = sHelpString.Replace("![CDATA[", "")
                    ' Only a trailing "]]" is cut off, and only when it ends the trimmed text;
                    ' text without that ending is left whole.
                    If sHelpString.Trim.EndsWith("]]") Then
                        sHelpString = sHelpString.Substring(0, sHelpString.Length - 2)
                    End If
                    sHelpString = sHelpString.Replace("<br>", sCrlf)

                    qObj.TextBoxControl.Text = sHelpString
                    qObj.Dock = DockStyle.Fill
                    qObj.PageQuadrant = PageQuadrant
                    quadrantPanel.Controls.Add(qObj)
                    ' Wires the same four handlers that the designer's quadrants use, so the
                    ' placeholder can be configured, opened, deleted or moved like any other
                    ' quadrant.
                    AddHandler qObj.ConfigureEvents, AddressOf ConfigureEvents
                    AddHandler qObj.DblClick, AddressOf Quadrant_DblClick
                    AddHandler qObj.DeleteQuadrant, AddressOf Quadrant_Delete
                    AddHandler qObj.MoveQuadrant, AddressOf Quadrant_Move

                    ' Runs only after the placeholder is in the panel, so layout and chart colours
                    ' are applied to the new control as well.
                    FormatScreenForSize(False)
                    SetChartColors()

                    System.Windows.Forms.Application.DoEvents()

                End If


            Catch ex As Exception
                ' Any failure during the swap is shown to the user, with "Quadrant Remove" added
                ' to the message, and is not rethrown; the panel may then be left part-way through
                ' the swap.
                NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Quadrant Remove", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.OK, "Error")
            End Try

        End If

    End Sub

#End Region

#Region "Configuration Events"

    ''' <summary>
    ''' Builds the list of filter fields the chosen quadrant can react to, shows the
    ''' producers/consumers dialog, and saves the user's choices into the quadrant's Consumers
    ''' collection. A field is offered only if it names a column in the quadrant's ObjectData. The
    ''' candidates are gathered in hConsumers, keyed by field name, so each field appears at most
    ''' once.
    ''' </summary>
    Sub ConfigureEvents(ByVal PageQuadrant As QuadrantObject.PageQuadrants)
        Dim sEventProducers As PerformanceBooksProducersConsumers = Nothing
        Dim sEventConsumersColumn As PBLib.ELDENIA.PerformanceBooks.Reports.consumerscolumn
        Dim eci As ConsumerInfo = Nothing
        Dim aProducers As ArrayList = Nothing
        Dim qObj As QuadrantObject = Nothing
        Dim prefixes As String = ""
        Dim objDataColumn As System.Data.DataColumn = Nothing
        Dim zentaVioDropDownInSelection As Boolean = False
        Dim sHelpString As String = ""
        Dim hConsumers As New Hashtable
        Dim sCrLf As String = vbCrLf

        Dim oqObj As QuadrantObject = Nothing

        Try
            ' Created before the Try body runs any further, so the Finally block can dispose it on
            ' every exit path: early Return, exception or normal finish.
            sEventProducers = New PerformanceBooksProducersConsumers()

            ' Only qObj, the quadrant whose event was raised, is configured; the other panels are
            ' never changed here.
            Select Case PageQuadrant
                Case QuadrantObject.PageQuadrants.TopLeft
                    qObj = GetQuadrantObject(pTopLeft)

                Case QuadrantObject.PageQuadrants.BottomLeft
                    qObj = GetQuadrantObject(pBottomLeft)

                Case QuadrantObject.PageQuadrants.TopRight
                    qObj = GetQuadrantObject(pTopRight)

                Case QuadrantObject.PageQuadrants.BottomRight
                    qObj = GetQuadrantObject(pBottomRight)
            End Select

            If qObj IsNot Nothing Then
                'Add the PageFilterList as a Consumer of drop down data
                If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""
                ' A page-level field is offered only when the quadrant's data has a column with
                ' exactly that name; if the quadrant has no ObjectData, the field is never
                ' offered.
                If m_DropDownListFieldName.Trim <> "" Then
                    If qObj.ObjectData IsNot Nothing Then
                        For Each objDataColumn In qObj.ObjectData.Columns
                            If objDataColumn.ColumnName = m_DropDownListFieldName Then
                                zentaVioDropDownInSelection = True
                                Exit For
                            End If
                        Next
                    End If
                    If zentaVioDropDownInSelection Then
                        eci = New ConsumerInfo
                        eci.DataElement = m_DropDownListFieldName
                        ' Looks the field up in the consumers already saved in the quadrant's
                        ' chart definition. If an entry exists, the field starts as consumed with
                        ' its saved default.
                        sEventConsumersColumn = qObj.Quadrant.chart.events.consumers.ItemData(eci.DataElement)
                        If sEventConsumersColumn IsNot Nothing Then
                            eci.Consume = True
                            eci.DefaultValue = sEventConsumersColumn.default
                        Else
                            eci.Consume = False
                            eci.DefaultValue = ""
                            If m_DropDownListDefaultValue Is Nothing Then m_DropDownListDefaultValue = ""
                            If eci.DefaultValue = "" And m_DropDownListDefaultValue <> "" Then
                                eci.DefaultValue = m_DropDownListDefaultValue
                            End If
                        End If
                        ' The page-level field is always the first key added, so this plain Add
                        ' cannot hit a duplicate key.
                        hConsumers.Add(m_DropDownListFieldName, eci)
                    End If
                End If

                ' Resets the column-match flag before checking the quadrant's own drop-down field,
                ' so a match on the page field does not carry over.
                zentaVioDropDownInSelection = False
                oqObj = GetQuadrantObject(pTopLeft)
                ' Only the block whose panel matches PageQuadrant runs. In that case oqObj is the
                ' same quadrant as qObj, and its own drop-down field is offered the same way as
                ' the page field.
                If PageQuadrant = QuadrantObject.PageQuadrants.TopLeft Then
                    'Current Quadrant - add its own DropDown box as consumer - if it is not the same as the Page FilterList
                    If oqObj.DropDownListFieldName Is Nothing Then oqObj.DropDownListFieldName = ""
                    If oqObj.DropDownListFieldName.Trim <> "" Then
                        If oqObj.ObjectData IsNot Nothing Then
                            For Each objDataColumn In oqObj.ObjectData.Columns
                                If objDataColumn.ColumnName = oqObj.DropDownListFieldName Then
                                    zentaVioDropDownInSelection = True
                                    Exit For
                                End If
                            Next
                        End If
                        If zentaVioDropDownInSelection Then
                            eci = New ConsumerInfo
                            eci.DataElement = oqObj.DropDownListFieldName
                            sEventConsumersColumn = qObj.Quadrant.chart.events.consumers.ItemData(eci.DataElement)
                            If sEventConsumersColumn IsNot Nothing Then
                                eci.Consume = True
                                eci.DefaultValue = sEventConsumersColumn.default
                            Else
                                eci.Consume = False
                                eci.DefaultValue = ""
                            End If
                            ' Hashtable.Add throws on a duplicate key. This check skips the
                            ' quadrant's own field when it is the same as the page field, keeping
                            ' the entry built above.
                            If hConsumers.Item(oqObj.DropDownListFieldName) Is Nothing Then
                                hConsumers.Add(oqObj.DropDownListFieldName, eci)
                            End If
                        End If
                    End If
                End If

                ' Same handling as the top-left block, applied when the event came from the
                ' bottom-left quadrant.
                oqObj = GetQuadrantObject(pBottomLeft)
                If PageQuadrant = QuadrantObject.PageQuadrants.BottomLeft Then
                    'Current Quadrant - add its own DropDown box as consumer - if it is not the same as the Page FilterList
                    If oqObj.DropDownListFieldName Is Nothing Then oqObj.DropDownListFieldName = ""
                    If oqObj.DropDownListFieldName.Trim <> "" Then
                        If oqObj.ObjectData IsNot Nothing Then
                            For Each objDataColumn In oqObj.ObjectData.Columns
                                If objDataColumn.ColumnName = oqObj.DropDownListFieldName Then
                                    zentaVioDropDownInSelection = True
                                    Exit For
                                End If
                            Next
                        End If
                        If zentaVioDropDownInSelection Then
                            eci = New ConsumerInfo
                            eci.DataElement = oqObj.DropDownListFieldName
                            sEventConsumersColumn = qObj.Quadrant.chart.events.consumers.ItemData(eci.DataElement)
                            If sEventConsumersColumn IsNot Nothing Then
                                eci.Consume = True
                                eci.DefaultValue = sEventConsumersColumn.default
                            Else
                                eci.Consume = False
                                eci.DefaultValue = ""
                            End If
                            If hConsumers.Item(oqObj.DropDownListFieldName) Is Nothing Then
                                hConsumers.Add(oqObj.DropDownListFieldName, eci)
                            End If
                        End If
                    End If
                End If

                ' Same handling as the top-left block, applied when the event came from the
                ' top-right quadrant.
                oqObj = GetQuadrantObject(pTopRight)
                If PageQuadrant = QuadrantObject.PageQuadrants.TopRight Then
                    'Current Quadrant - add its own DropDown box as consumer - if it is not the same as the Page FilterList
                    If oqObj.DropDownListFieldName Is Nothing Then oqObj.DropDownListFieldName = ""
                    If oqObj.DropDownListFieldName.Trim <> "" Then
                        If oqObj.ObjectData IsNot Nothing Then
                            For Each objDataColumn In oqObj.ObjectData.Columns
                                If objDataColumn.ColumnName = oqObj.DropDownListFieldName Then
                                    zentaVioDropDownInSelection = True
                                    Exit For
                                End If
                            Next
                        End If
                        If zentaVioDropDownInSelection Then
                            eci = New ConsumerInfo
                            eci.DataElement = oqObj.DropDownListFieldName
                            sEventConsumersColumn = qObj.Quadrant.chart.events.consumers.ItemData(eci.DataElement)
                            If sEventConsumersColumn IsNot Nothing Then
                                eci.Consume = True
                                eci.DefaultValue = sEventConsumersColumn.default
                            Else
                                eci.Consume = False
                                eci.DefaultValue = ""
                            End If
                            If hConsumers.Item(oqObj.DropDownListFieldName) Is Nothing Then
                                hConsumers.Add(oqObj.DropDownListFieldName, eci)
                            End If
                        End If
                    End If
                End If

                ' Same handling as the top-left block, applied when the event came from the
                ' bottom-right quadrant.
                oqObj = GetQuadrantObject(pBottomRight)
                If PageQuadrant = QuadrantObject.PageQuadrants.BottomRight Then
                    'Current Quadrant - add its own DropDown box as consumer - if it is not the same as the Page FilterList
                    If oqObj.DropDownListFieldName Is Nothing Then oqObj.DropDownListFieldName = ""
                    If oqObj.DropDownListFieldName.Trim <> "" Then
                        If oqObj.ObjectData IsNot Nothing Then
                            For Each objDataColumn In oqObj.ObjectData.Columns
                                If objDataColumn.ColumnName = oqObj.DropDownListFieldName Then
                                    zentaVioDropDownInSelection = True
                                    Exit For
                                End If
                            Next
                        End If
                        If zentaVioDropDownInSelection Then
                            eci = New ConsumerInfo
                            eci.DataElement = oqObj.DropDownListFieldName
                            sEventConsumersColumn = qObj.Quadrant.chart.events.consumers.ItemData(eci.DataElement)
                            If sEventConsumersColumn IsNot Nothing Then
                                eci.Consume = True
                                eci.DefaultValue = sEventConsumersColumn.default
                            Else
                                eci.Consume = False
                                eci.DefaultValue = ""
                            End If
                            If hConsumers.Item(oqObj.DropDownListFieldName) Is Nothing Then
                                hConsumers.Add(oqObj.DropDownListFieldName, eci)
                            End If
                        End If
                    End If
                End If


                ' With no field to offer, a warning explains that a filter list must be configured
                ' first. The Return still runs the Finally block, so the unused dialog is
                ' disposed.
                If hConsumers.Count <= 0 Then
                    sHelpString = ""
                    sHelpString = sHelpString & "There are currently no Information Objects configured to produce events. " & sCrLf & sCrLf
                    sHelpString = sHelpString & "The Filter Lists on top of the Page or Object produce these events. " & sCrLf
                    sHelpString = sHelpString & "Please configure one or more of the Filter Lists, then try again."
                    NorteVo.Globals.bsMessageBox(sHelpString, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Warning, "Validation")
                    Return
                End If
                ' Hashtable.Values has no fixed order, so the dialog may list the fields in any
                ' order.
                For Each eci In hConsumers.Values
                    sEventProducers.AddConsumer(eci)
                Next
                ' The grid is filled from the consumers added above, so InitDataGrid must come
                ' after every AddConsumer call.
                sEventProducers.InitDataGrid()
                sEventProducers.ShowDialog()
                ' The quadrant is changed only when the dialog reports success; otherwise its
                ' existing consumers stay as they were.
                If sEventProducers.Status Then
                    ' The saved list is replaced as a whole, not merged. A field the user unticks
                    ' is therefore dropped from the quadrant.
                    qObj.Consumers.Clear()
                    aProducers = sEventProducers.GetConsumerInfo()
                    ' Only ticked fields are saved. For example, if Region (ticked, default
                    ' "East") and Product (unticked) come back, Consumers ends up holding only
                    ' Region with default "East".
                    For Each eci In aProducers
                        If eci.Consume Then
                            sEventConsumersColumn = New PBLib.ELDENIA.PerformanceBooks.Reports.consumerscolumn
                            sEventConsumersColumn.name = eci.DataElement
                            sEventConsumersColumn.default = eci.DefaultValue
                            qObj.Consumers.Add(sEventConsumersColumn)
                        End If
                    Next
                    ' Reloads the quadrants so the new consumer settings take effect on screen.
                    RefreshQuadrants()
                End If

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Configure Events", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.OK, "Error")
        Finally
            ' Dispose runs whether the dialog was shown, skipped or interrupted by an error.
            If sEventProducers IsNot Nothing Then sEventProducers.Dispose()
        End Try
    End Sub

#End Region

#Region "Top Menu"


#Region "TOP TOOLBAR BOOK PROPERTIES AND COLORS"

    ''' <summary>
    ''' Opens the book properties dialog for the current book. The name it holds when closed is
    ''' copied into m_PerfBookName before UpdateFormName is called.
    ''' </summary>
    Private Sub btnBookProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBookProperties.Click
        Dim sBookName As String = ""
        Dim sProperties As New PerformanceBookProperties(m_PerfBookId, m_WebServiceURL, m_AppSeparator)
        sProperties.ShowDialog()
        ' The name is read back before Dispose, while the dialog object can still be used.
        m_PerfBookName = sProperties.PerformanceBookName
        sProperties.Dispose()
        UpdateFormName()
    End Sub

    ''' <summary>
    ''' Loads the report's pie and line palettes into the colour picker and shows it. The colours
    ''' are written back only when the picker reports success. The report stores colours with a "0x"
    ''' prefix and the picker uses "#", so "0xFF8800" is shown as "#FF8800" and saved again as
    ''' "0xFF8800".
    ''' </summary>
    Private Sub btnDefineReportColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefineReportColors.Click
        Dim sPickColors As New PerformanceBookColorPicker()
        Try
            ' Each group of twelve colours has its own Try. A missing palette entry stops the rest
            ' of that group only; the other groups still load. The picker keeps its own values for
            ' any colours that were not set.
            Try ' Changed code to support instances where color tags are null in xml - 20110803
                sPickColors.cPieColorFrom1 = m_CurReport.palettes.pieSeries(0).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom2 = m_CurReport.palettes.pieSeries(1).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom3 = m_CurReport.palettes.pieSeries(2).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom4 = m_CurReport.palettes.pieSeries(3).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom5 = m_CurReport.palettes.pieSeries(4).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom6 = m_CurReport.palettes.pieSeries(5).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom7 = m_CurReport.palettes.pieSeries(6).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom8 = m_CurReport.palettes.pieSeries(7).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom9 = m_CurReport.palettes.pieSeries(8).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom10 = m_CurReport.palettes.pieSeries(9).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom11 = m_CurReport.palettes.pieSeries(10).fromValue.Replace("0x", "#")
                sPickColors.cPieColorFrom12 = m_CurReport.palettes.pieSeries(11).fromValue.Replace("0x", "#")
            Catch ex As Exception

            End Try

            ' Loads the end colour of each of the twelve pie series, indexes 0 to 11.
            Try
                sPickColors.cPieColorTo1 = m_CurReport.palettes.pieSeries(0).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo2 = m_CurReport.palettes.pieSeries(1).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo3 = m_CurReport.palettes.pieSeries(2).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo4 = m_CurReport.palettes.pieSeries(3).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo5 = m_CurReport.palettes.pieSeries(4).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo6 = m_CurReport.palettes.pieSeries(5).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo7 = m_CurReport.palettes.pieSeries(6).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo8 = m_CurReport.palettes.pieSeries(7).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo9 = m_CurReport.palettes.pieSeries(8).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo10 = m_CurReport.palettes.pieSeries(9).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo11 = m_CurReport.palettes.pieSeries(10).toValue.Replace("0x", "#")
                sPickColors.cPieColorTo12 = m_CurReport.palettes.pieSeries(11).toValue.Replace("0x", "#")
            Catch ex As Exception

            End Try

            ' Line series carry one colour each, so only fromColor is loaded for the twelve lines.
            Try
                sPickColors.cLineColor1 = m_CurReport.palettes.lineSeries(0).fromColor.Replace("0x", "#")
                sPickColors.cLineColor2 = m_CurReport.palettes.lineSeries(1).fromColor.Replace("0x", "#")
                sPickColors.cLineColor3 = m_CurReport.palettes.lineSeries(2).fromColor.Replace("0x", "#")
                sPickColors.cLineColor4 = m_CurReport.palettes.lineSeries(3).fromColor.Replace("0x", "#")
                sPickColors.cLineColor5 = m_CurReport.palettes.lineSeries(4).fromColor.Replace("0x", "#")
                sPickColors.cLineColor6 = m_CurReport.palettes.lineSeries(5).fromColor.Replace("0x", "#")
                sPickColors.cLineColor7 = m_CurReport.palettes.lineSeries(6).fromColor.Replace("0x", "#")
                sPickColors.cLineColor8 = m_CurReport.palettes.lineSeries(7).fromColor.Replace("0x", "#")
                sPickColors.cLineColor9 = m_CurReport.palettes.lineSeries(8).fromColor.Replace("0x", "#")
                sPickColors.cLineColor10 = m_CurReport.palettes.lineSeries(9).fromColor.Replace("0x", "#")
                sPickColors.cLineColor11 = m_CurReport.palettes.lineSeries(10).fromColor.Replace("0x", "#")
                sPickColors.cLineColor12 = m_CurReport.palettes.lineSeries(11).fromColor.Replace("0x", "#")
            Catch ex As Exception

            End Try
        Catch ex As Exception

        End Try


        ' The picker is modal, so the report stays unchanged until the user closes it.
        sPickColors.ShowDialog()
        ' On cancel nothing is written and the chart colours are not reapplied; the picker is
        ' still disposed below.
        If sPickColors.Status Then
            ' Writes the start colours back in report format. If an entry or picker value is
            ' missing, writing stops at that point and the later pie-start colours in this group
            ' are not saved.
            Try ' Changed code to support instances where color tags are null in xml - 20110803
                m_CurReport.palettes.pieSeries(0).fromValue = sPickColors.cPieColorFrom1.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(1).fromValue = sPickColors.cPieColorFrom2.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(2).fromValue = sPickColors.cPieColorFrom3.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(3).fromValue = sPickColors.cPieColorFrom4.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(4).fromValue = sPickColors.cPieColorFrom5.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(5).fromValue = sPickColors.cPieColorFrom6.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(6).fromValue = sPickColors.cPieColorFrom7.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(7).fromValue = sPickColors.cPieColorFrom8.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(8).fromValue = sPickColors.cPieColorFrom9.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(9).fromValue = sPickColors.cPieColorFrom10.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(10).fromValue = sPickColors.cPieColorFrom11.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(11).fromValue = sPickColors.cPieColorFrom12.Replace("#", "0x")
            Catch ex As Exception

            End Try

            ' Writes the twelve pie end colours back, with "#" turned back into "0x".
            Try ' Changed code to support instances where color tags are null in xml - 20110803
                m_CurReport.palettes.pieSeries(0).toValue = sPickColors.cPieColorTo1.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(1).toValue = sPickColors.cPieColorTo2.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(2).toValue = sPickColors.cPieColorTo3.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(3).toValue = sPickColors.cPieColorTo4.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(4).toValue = sPickColors.cPieColorTo5.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(5).toValue = sPickColors.cPieColorTo6.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(6).toValue = sPickColors.cPieColorTo7.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(7).toValue = sPickColors.cPieColorTo8.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(8).toValue = sPickColors.cPieColorTo9.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(9).toValue = sPickColors.cPieColorTo10.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(10).toValue = sPickColors.cPieColorTo11.Replace("#", "0x")
                m_CurReport.palettes.pieSeries(11).toValue = sPickColors.cPieColorTo12.Replace("#", "0x")
            Catch ex As Exception

            End Try
            ' Writes the twelve line colours back; a failure here does not undo the pie colours
            ' already saved.
            Try ' Changed code to support instances where color tags are null in xml - 20110803
                m_CurReport.palettes.lineSeries(0).fromColor = sPickColors.cLineColor1.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(1).fromColor = sPickColors.cLineColor2.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(2).fromColor = sPickColors.cLineColor3.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(3).fromColor = sPickColors.cLineColor4.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(4).fromColor = sPickColors.cLineColor5.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(5).fromColor = sPickColors.cLineColor6.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(6).fromColor = sPickColors.cLineColor7.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(7).fromColor = sPickColors.cLineColor8.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(8).fromColor = sPickColors.cLineColor9.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(9).fromColor = sPickColors.cLineColor10.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(10).fromColor = sPickColors.cLineColor11.Replace("#", "0x")
                m_CurReport.palettes.lineSeries(11).fromColor = sPickColors.cLineColor12.Replace("#", "0x")
            Catch ex As Exception

            End Try
            ' Reapplies the palette after every group has been written, so the charts show the
            ' saved colours.
            SetChartColors()
        End If
        sPickColors.Dispose()


    End Sub

#End Region

#Region "TOP TOOLBAR REPORT PROPERTIES"

    ''' <summary>
    ''' Opens the report properties dialog and spreads the new name and label to the tab report, the
    ''' selected tab's report list, the report title and each quadrant. It then refreshes the form
    ''' and the page filter list.
    ''' </summary>
    Private Sub btnReportProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReportProperties.Click
        Dim sReportName As String = ""
        Dim qObj As QuadrantObject
        Dim rprt As PBLib.ELDENIA.PerformanceBooks.TabNavigation.report
        Dim sNewReportLabel As String

        ' Without a valid report id and a loaded report there is nothing to edit, so no dialog is
        ' shown.
        If m_CurReportId <= 0 OrElse m_CurReport Is Nothing Then Return
        Dim sProperties As New ReportProperties(m_CurReportId, m_WebServiceURL, m_AppSeparator)
        sProperties.ReportLabel = m_CurReport.title.label
        sProperties.ShowDialog()
        ' The new name is stored both on the current tab report and on the entry with the same id
        ' in the selected tab's report list. Only the first entry with that id is updated.
        m_CurTabReport.name = sProperties.ReportName
        Dim sName = GetSelectedTabName()
        Dim tReport As PBLib.ELDENIA.PerformanceBooks.TabNavigation.tab = m_Tabs.Document.tabCollection.GetTabByName(sName)
        For Each rprt In tReport.reports
            If rprt.id = m_CurReportId Then
                rprt.name = sProperties.ReportName
                Exit For
            End If
        Next
        m_CurReport.title.label = sProperties.ReportLabel
        sNewReportLabel = m_CurReport.title.label
        ' InStr is 1-based, so Substring(0, position - 1) keeps the text before the " ({" suffix.
        ' For example, "Sales ({Region})" becomes "Sales" and then "Sales ({Region})" again when
        ' the field is Region.
        If InStr(sNewReportLabel, " ({", CompareMethod.Binary) > 0 Then
            sNewReportLabel = sNewReportLabel.Substring(0, InStr(sNewReportLabel, " ({") - 1)
        End If
        If m_DropDownListFieldName Is Nothing Then m_DropDownListFieldName = ""
        ' The suffix names the page drop-down field in braces; with no field set, the label is
        ' saved without a suffix.
        If m_DropDownListFieldName.Trim <> "" Then
            sNewReportLabel = sNewReportLabel & " ({" & m_DropDownListFieldName & "})"
        End If
        m_CurReport.title.label = sNewReportLabel
        ' Each quadrant is given the dialog's label, without the drop-down suffix, plus the page
        ' filter's current text, and then its filter list is redrawn. Empty panels are skipped.
        qObj = GetQuadrantObject(pTopLeft)
        If qObj IsNot Nothing Then
            qObj.CurrentReportName = sProperties.ReportLabel
            qObj.PageLevelFilterValue = PageFilterList.Text
            qObj.ChartFilterList.Refresh()
        End If

        qObj = GetQuadrantObject(pBottomLeft)
        If qObj IsNot Nothing Then
            qObj.CurrentReportName = sProperties.ReportLabel
            qObj.PageLevelFilterValue = PageFilterList.Text
            qObj.ChartFilterList.Refresh()
        End If

        qObj = GetQuadrantObject(pTopRight)
        If qObj IsNot Nothing Then
            qObj.CurrentReportName = sProperties.ReportLabel
            qObj.PageLevelFilterValue = PageFilterList.Text
            qObj.ChartFilterList.Refresh()
        End If

        qObj = GetQuadrantObject(pBottomRight)
        If qObj IsNot Nothing Then
            qObj.CurrentReportName = sProperties.ReportLabel
            qObj.PageLevelFilterValue = PageFilterList.Text
            qObj.ChartFilterList.Refresh()
        End If

        ' Refreshes the form name and the page filter, and lets pending paint messages run, before
        ' the default drop-down value is set again.
        UpdateFormName()
        PageFilterList.Refresh()
        System.Windows.Forms.Application.DoEvents()
        ' SetDefaultDropDownListValue runs only after the labels and filter lists above are
        ' updated.
        SetDefaultDropDownListValue()
        sProperties.Dispose()

    End Sub

#End Region

#Region "Run As"

    ''' <summary>
    ''' Switches the user that queries run as, then reloads every quadrant so the data is queried
    ''' again as that user.
    ''' </summary>
    Private Sub RunAsUserDropDown_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles RunAsUserDropDown.DropDownItemClicked
        Dim sUserName As String = ""
        Dim nUserId As Integer = -1

        ' Choosing the user already shown does nothing, which avoids a needless reload.
        If RunAsUserDropDown.Text <> e.ClickedItem.Text Then
            RunAsUserDropDown.Text = e.ClickedItem.Text
            If m_Users IsNot Nothing Then
                ' The user id is looked up in m_Users by the menu item's text, so each item's text
                ' must match a key in m_Users. When m_Users is Nothing, only the shown text
                ' changes.
                nUserId = m_Users(e.ClickedItem.Text)
                m_RunQueryAsUserId = nUserId
                RefreshQuadrants()
            End If
        End If

    End Sub

#End Region


#End Region

End Class
