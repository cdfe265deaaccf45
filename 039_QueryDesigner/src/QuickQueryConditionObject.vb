' Provides a control that holds one quick-query condition on a single field, lets the user choose
' values for it, and turns those choices into a SQL condition. The values button runs a grouped
' SELECT on the field's table through a web service, then shows a checkbox picker for string and
' numeric fields or a date-range dialog for date fields. Each choice is written into the shared
' fields m_SelectedValues, m_Where1 and m_Where2, the count label and button image are refreshed,
' and ConditionUpdated is raised. BuildConditionObject reads those same fields to produce an IN or
' BETWEEN WHERE condition. BuildQuickQueryCondition and InitFromQuickQueryCondition copy the state
' out to a document object and back in again.
Option Explicit On
Option Strict On


Public Class QuickQueryConditionObject

    ''' <summary>
    ''' The field type picks the operator used throughout: StringValue and NumericValue give an IN
    ''' list, and DateTimeValue gives a BETWEEN range. The enum is converted to and from
    ''' Documents.QuickQueryCondition.FieldTypes by its numeric value, so these numbers must stay
    ''' aligned with that type.
    ''' </summary>
    Public Enum FieldTypes
        StringValue = 0
        NumericValue = 1
        DateTimeValue = 2
    End Enum

    Private m_FieldName As String
    Private m_FieldType As FieldTypes
    Private m_FieldTag As String
    Private m_World As Documents.ERDocument
    Private m_WebServiceURL As String
    ''' <summary>
    ''' Holds the values picked last, stored as strings. Its count is shown in lblNumValues and
    ''' decides the button image.
    ''' </summary>
    Private m_SelectedValues As ArrayList
    ''' <summary>
    ''' For IN fields this holds the parenthesised list, such as "(a,b,c)". For dates it holds the
    ''' lower bound, and m_Where2 holds the upper bound. Neither constructor sets them, so both stay
    ''' Nothing until a choice is made.
    ''' </summary>
    Private m_Where1 As String
    Private m_Where2 As String

    ''' <summary>
    ''' Used by the designer. World stays Nothing here, so it must be assigned before the values
    ''' button is clicked, or the table lookup throws and the catch handler reports the error.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        Me.InitializeComponent()
        m_FieldName = ""
        m_FieldTag = ""
        m_World = Nothing
        m_WebServiceURL = ""
        m_SelectedValues = New ArrayList
        m_FieldType = FieldTypes.StringValue
    End Sub

    Public Sub New(ByVal FieldName As String, ByVal FieldTag As String, _
                   ByVal FieldType As FieldTypes, _
                   ByVal TheWorld As Documents.ERDocument, _
                   ByVal WebServiceURL As String)
        MyBase.new()
        Me.InitializeComponent()
        m_FieldName = FieldName
        m_FieldTag = FieldTag
        m_World = TheWorld
        m_WebServiceURL = WebServiceURL
        m_SelectedValues = New ArrayList
        m_FieldType = FieldType
    End Sub

    ''' <summary>
    ''' The label takes the field name only at load time.
    ''' </summary>
    Private Sub QuickQueryConditionObject_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblFieldName.Text = m_FieldName
    End Sub

    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal Value As String)
            m_FieldName = Value
        End Set
    End Property
    Public Property FieldType() As FieldTypes
        Get
            Return m_FieldType
        End Get
        Set(ByVal Value As FieldTypes)
            m_FieldType = Value
        End Set
    End Property
    Public Property FieldTag() As String
        Get
            Return m_FieldTag
        End Get
        Set(ByVal Value As String)
            m_FieldTag = Value
        End Set
    End Property
    Public Property World() As Documents.ERDocument
        Get
            Return m_World
        End Get
        Set(ByVal Value As Documents.ERDocument)
            m_World = Value
        End Set
    End Property
    Public Property WebServiceURL() As String
        Get
            Return m_WebServiceURL
        End Get
        Set(ByVal Value As String)
            m_WebServiceURL = Value
        End Set
    End Property
    ''' <summary>
    ''' Replacing the list here does not refresh lblNumValues or the button image.
    ''' </summary>
    Public Property SelectedValues() As ArrayList
        Get
            Return m_SelectedValues
        End Get
        Set(ByVal Value As ArrayList)
            m_SelectedValues = Value
        End Set
    End Property
    Public Property Where1() As String
        Get
            Return m_Where1
        End Get
        Set(ByVal Value As String)
            m_Where1 = Value
        End Set
    End Property
    Public Property Where2() As String
        Get
            Return m_Where2
        End Get
        Set(ByVal Value As String)
            m_Where2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills the whole control with a diagonal light-grey-to-white gradient and then draws a sunken
    ''' 3D border over it. The brush is disposed straight after the fill.
    ''' </summary>
    Private Sub QuickQueryConditionObject_Paint( _
     ByVal sender As System.Object, _
     ByVal e As System.Windows.Forms.PaintEventArgs) _
     Handles MyBase.Paint
        Dim g As Graphics
        Dim lgBrush As Drawing2D.LinearGradientBrush

        g = e.Graphics
        Dim rect1 As Rectangle
        rect1 = New Rectangle(0, 0, Me.Width, Me.Height)

        lgBrush = New Drawing2D.LinearGradientBrush(rect1, Color.FromArgb(240, 240, 240), Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
        g.FillRectangle(lgBrush, rect1)
        lgBrush.Dispose()


        ControlPaint.DrawBorder3D(g, rect1, Windows.Forms.Border3DStyle.Sunken)
    End Sub

    ''' <summary>
    ''' Raised after a picker dialog finishes so listeners can rebuild the query. For date fields it
    ''' is raised even when the dialog is cancelled.
    ''' </summary>
    Public Event ConditionUpdated(ByVal sender As Object)

    Private Sub btnFieldValues_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFieldValues.Click
        PopupFieldValuesSelectionList()
        ' Runs after the popup so the image shows whether any values are now selected.
        ShowHideButtonCheckMark()
    End Sub

    ''' <summary>
    ''' Asks for a query timeout, finds the table whose alias matches the field tag, and queries
    ''' that field's distinct values through the web service. It then shows the matching picker and
    ''' stores the result in m_SelectedValues, m_Where1 and m_Where2. Any exception ends the method
    ''' with a message box.
    ''' </summary>
    Private Sub PopupFieldValuesSelectionList()
        Dim tableIndex As Integer = -1
        Dim tableAlias As String = ""
        Dim parsedFieldName As String = ""
        Dim theTable As QueryDesignObjects.TableDesignObject = Nothing
        Dim tod As QueryDesignObjects.TableDesignObject
        Dim conn As DBInstance.DatabaseClasses.ConnectionObject = Nothing
        Dim foundTable As Boolean = False
        Dim newSQL As String = ""
        Dim connObject As LanreVex.ConnectionObject
        Dim dbInstance As New BrasaZa.DatabaseClasses.DBInstance
        Dim dsFieldValues As DataSet
        Dim dtFieldValues As DataTable = Nothing
        Dim SelectedValues As SelectFieldValuesCheckbox = Nothing
        Dim SelectedValuesString As String = ""
        Dim currentValue As String = ""
        Dim bsAnalytics As LanreVex.LanreVexWebServices
        Dim napmt As NoteAndAskMaxTimeout = Nothing
        Dim qTimeout As Integer = 60
        Dim ErrMessage As String = Nothing
        bsAnalytics = Nothing
        Dim sOp As String = "IN"
        Dim wv1 As String = ""
        Dim wv2 As String = ""

        Try

            ' Unless the don't-ask file exists, the user sets the timeout in a dialog, and
            ' cancelling it abandons the whole lookup. Otherwise the timeout is fixed at 120.
            If Globals.DontAskTimeoutFileExists = False Then
                napmt = New NoteAndAskMaxTimeout
                napmt.ShowDialog()
                If Not napmt.Status Then Exit Sub
                qTimeout = napmt.Timeout
                napmt = Nothing
            Else
                qTimeout = 120
            End If

            ' sOp is set only here: IN for string and numeric fields, BETWEEN for everything else.
            If Me.m_FieldType = FieldTypes.StringValue Or Me.m_FieldType = FieldTypes.NumericValue Then
                sOp = "IN"
            Else
                sOp = "BETWEEN"
            End If

            ' Splits the tag into a table index, field name and alias through ByRef arguments;
            ' only the alias and field name are used below.
            BrasaZa.Globals.ParseFieldIds(m_FieldTag, tableIndex, parsedFieldName, tableAlias)

            ' Takes the first table with a matching alias. If no alias matches, or the table has
            ' no original connection, the method ends without a message.
            For Each tod In m_World.Tables
                If tod.Alias = tableAlias Then
                    foundTable = True
                    theTable = tod
                    Exit For
                End If
            Next
            If foundTable Then
                conn = theTable.Table.OriginalConnection
                If conn IsNot Nothing Then
                    ' Builds the value query. For field F on table T with alias a it reads SELECT
                    ' F FROM T a GROUP BY F ORDER BY F, giving each distinct value once in sorted
                    ' order.
                    newSQL = "SELECT " & Globals.FormatField(parsedFieldName) & " FROM " & Globals.FormatTable(theTable.Table.CanonicalTableName) & " " & tableAlias & " " & _
                        "GROUP BY " & Globals.FormatField(parsedFieldName) & " ORDER BY " & Globals.FormatField(parsedFieldName)

                    bsAnalytics = New LanreVex.LanreVexWebServices
                    bsAnalytics.Url = Me.m_WebServiceURL
                    ' The web-service call has its own timeout from global settings, separate from
                    ' qTimeout, which is passed with the query.
                    bsAnalytics.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds


                    connObject = New LanreVex.ConnectionObject
                    ' The connection type is converted by enum member name through Enum.Parse, so
                    ' both enums must share member names. A missing name throws, and the catch
                    ' reports it.
                    connObject.ConnectionType = CType([Enum].Parse(GetType(LanreVex.ConnectionTypes), conn.ConnectionType.ToString), LanreVex.ConnectionTypes)
                    connObject.Catalog = conn.Catalog
                    connObject.Driver = conn.Driver
                    connObject.OtherParams = conn.OtherParams
                    connObject.UserName = conn.UserName
                    connObject.Password = conn.Password
                    connObject.Server = conn.Server

                    ' Runs the query remotely with the copied connection settings, the chosen
                    ' timeout and a generated certificate for RunQuery.
                    dsFieldValues = bsAnalytics.RunQuery(connObject, newSQL, qTimeout, NorteVo.Globals.GenCert("RunQuery"))

                    ' The service reports failure as a first table named ERRORS, whose first-row
                    ' ERRORMESSAGE becomes ErrMessage. An ERRORS table with no rows or a null
                    ' message yields an empty table, which leads to the no-results message. A null
                    ' dataset or one with no tables leaves dtFieldValues as Nothing, and nothing
                    ' is shown.
                    If dsFieldValues IsNot Nothing Then
                        If dsFieldValues.Tables.Count > 0 Then
                            If dsFieldValues.Tables(0).TableName = "ERRORS" Then
                                If (dsFieldValues.Tables(0).Rows.Count > 0) Then
                                    If Not IsDBNull(dsFieldValues.Tables(0).Rows(0)("ERRORMESSAGE")) Then
                                        ErrMessage = CType(dsFieldValues.Tables(0).Rows(0)("ERRORMESSAGE"), String)
                                    Else
                                        dtFieldValues = New DataTable
                                    End If
                                Else
                                    dtFieldValues = New DataTable
                                End If
                            Else
                                dtFieldValues = dsFieldValues.Tables(0)
                            End If
                        End If
                    End If
                    If ErrMessage IsNot Nothing Then
                        ' A blank message is not displayed, but because ErrMessage is not Nothing
                        ' the picker is still skipped.
                        If ErrMessage.Trim <> "" Then NorteVo.Globals.bsMessageBox(ErrMessage, , NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                    End If

                    If Not dtFieldValues Is Nothing And ErrMessage Is Nothing Then

                        If dtFieldValues.Rows.Count > 0 Then
                            ' For dates, the query result only confirms that rows exist. The range
                            ' is typed into the date dialog, which is prefilled when exactly two
                            ' earlier values are stored.
                            If Me.m_FieldType = FieldTypes.DateTimeValue Then
                                Dim gdr As New GetDateRange
                                gdr.SetDateFormat(GetFavoriteDateFormat)
                                If Me.m_SelectedValues.Count = 2 Then
                                    gdr.Setup(CType(m_SelectedValues(0), String), CType(m_SelectedValues(1), String))
                                End If
                                gdr.ShowDialog()
                                If gdr.Status = True Then
                                    SetFavoriteDateFormat(gdr.DateFormatSelected)
                                    m_SelectedValues.Clear()
                                    m_Where1 = Nothing
                                    m_Where2 = Nothing
                                    ' Nothing and a bare pair of quotes both count as empty, and
                                    ' only non-blank bounds are kept. The list can therefore hold
                                    ' 0, 1 or 2 entries; with only a To date, that date sits at
                                    ' index 0 while m_Where1 stays Nothing.
                                    If gdr.FromDate Is Nothing Then gdr.FromDate = ""
                                    If gdr.ToDate Is Nothing Then gdr.ToDate = ""
                                    If gdr.FromDate = "''" Then gdr.FromDate = ""
                                    If gdr.ToDate = "''" Then gdr.ToDate = ""
                                    If gdr.FromDate.Trim <> "" Then
                                        m_Where1 = gdr.FromDate
                                        Me.m_SelectedValues.Add(gdr.FromDate)
                                    End If
                                    If gdr.ToDate.Trim <> "" Then
                                        m_Where2 = gdr.ToDate
                                        Me.m_SelectedValues.Add(gdr.ToDate)
                                    End If
                                End If
                                ' The label and event update even when the dialog was cancelled,
                                ' in which case the earlier values remain.
                                lblNumValues.Text = CType(Me.m_SelectedValues.Count, String)
                                gdr.Dispose()
                                gdr = Nothing
                                RaiseEvent ConditionUpdated(Me)
                            Else

                                ' The checkbox picker gets the connection type and the current
                                ' selection as its starting state.
                                SelectedValues = New SelectFieldValuesCheckbox(conn.ConnectionType)
                                SelectedValues.InitSelectedValues = Me.m_SelectedValues
                                SelectedValues.DataSource = dtFieldValues
                                SelectedValues.ShowDialog()
                                If SelectedValues.Status = True Then
                                    Select Case sOp
                                        Case "=", ">", "<", ">=", "<=", "<>", "!=", "!<", "!>", "LIKE"
                                            If SelectedValues.ReturnValues.Count > 0 Then
                                                wv1 = CType(SelectedValues.ReturnValues(0), String)
                                                m_SelectedValues.Clear()
                                                m_SelectedValues.Add(wv1)
                                                If sOp = "LIKE" Then
                                                    Me.m_Where1 = "(" & wv1 & ")"
                                                Else
                                                    Me.m_Where1 = wv1
                                                End If
                                                lblNumValues.Text = "1"
                                            Else
                                                m_SelectedValues.Clear()
                                                lblNumValues.Text = "0"
                                            End If

                                        ' Example: if the picker returns a, b and c, the string
                                        ' grows to "a,b,c,", the trailing comma is trimmed, and
                                        ' m_Where1 becomes "(a,b,c)". The list receives the same
                                        ' three values in order.
                                        Case "IN", "NOT IN"
                                            If SelectedValues.ReturnValues.Count > 0 Then
                                                SelectedValuesString = ""
                                                Me.m_SelectedValues.Clear()
                                                For Each currentValue In SelectedValues.ReturnValues
                                                    SelectedValuesString &= currentValue & ","
                                                    m_SelectedValues.Add(currentValue)
                                                Next
                                                SelectedValuesString = SelectedValuesString.TrimEnd(CType(",", Char))
                                                wv1 = "(" & SelectedValuesString & ")"
                                                m_Where1 = wv1
                                                lblNumValues.Text = Me.m_SelectedValues.Count.ToString
                                            Else
                                                m_SelectedValues.Clear()
                                                lblNumValues.Text = "0"
                                            End If
                                        ' A single value sets only m_Where1. With two or more
                                        ' values, the first two become the bounds and the rest are
                                        ' dropped.
                                        Case "BETWEEN"
                                            If SelectedValues.ReturnValues.Count > 0 Then
                                                If SelectedValues.ReturnValues.Count = 1 Then
                                                    wv1 = CType(SelectedValues.ReturnValues(0), String)
                                                    Me.m_Where1 = wv1
                                                    lblNumValues.Text = "1"
                                                    m_SelectedValues.Clear()
                                                    m_SelectedValues.Add(wv1)
                                                End If
                                                If SelectedValues.ReturnValues.Count >= 2 Then
                                                    wv1 = CType(SelectedValues.ReturnValues(0), String)
                                                    wv2 = CType(SelectedValues.ReturnValues(1), String)
                                                    m_Where1 = wv1
                                                    m_Where2 = wv2
                                                    lblNumValues.Text = "2"
                                                    m_SelectedValues.Clear()
                                                    m_SelectedValues.Add(wv1)
                                                    m_SelectedValues.Add(wv2)
                                                End If
                                            Else
                                                m_SelectedValues.Clear()
                                                lblNumValues.Text = "0"
                                            End If
                                        Case "IS NULL"
                                        Case "IS NOT NULL"
                                        Case "EXISTS"
                                    End Select
                                    RaiseEvent ConditionUpdated(Me)
                                End If
                                ' The picker is disposed whether it was accepted or cancelled.
                                SelectedValues.Dispose()
                            End If
                        Else
                            ' Also shown when the service returned an ERRORS table with no
                            ' message, since that case becomes an empty table.
                            NorteVo.Globals.bsMessageBox("No results were returned, or the query timed out", , NorteVo.bsMsgBox.MsgBoxStyle.Information, "Information")
                        End If
                    End If

                End If
            End If

        Catch ex As Exception
            ' Shows the exception text with the method name on a second line.
            NorteVo.Globals.bsMessageBox(ex.Message & _
                "" & Chr(13) & Chr(10) & _
                "[PopupFieldValuesSelectionList]", , , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored date format from a text file in the user's documents path. It falls back
    ''' to MM/dd/yyyy when the file is absent, and also when the path lookup fails before the file
    ''' is checked, because the exception is swallowed. The result is returned by assigning to the
    ''' function name.
    ''' </summary>
    Public Function GetFavoriteDateFormat() As String
        Dim DefaultDateFormat As String = ""
        Dim fileName As String = ""
        GetFavoriteDateFormat = "MM/dd/yyyy"

        Try
            fileName = Globals.GetMyDocumentsBlueSkyAnalyticsPath
            fileName &= "QQFavDateFormat.txt"
            If System.IO.File.Exists(fileName) Then
                DefaultDateFormat = Globals.ReadTextFile(fileName)
                GetFavoriteDateFormat = DefaultDateFormat
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Saves the format the user picked so the next date dialog starts with it. Write failures are
    ''' ignored, so the preference is simply not kept.
    ''' </summary>
    Public Sub SetFavoriteDateFormat(ByVal DateFormat As String)
        Dim fileName As String = ""
        Try

            fileName = Globals.GetMyDocumentsBlueSkyAnalyticsPath
            fileName &= "QQFavDateFormat.txt"
            Globals.DumpToTextFile(fileName, DateFormat)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds an enabled, visible WHERE user condition with one node from the current state. With
    ''' parsed field P and m_Where1 "(a,b)", ActualSQL is "(P IN (a,b))" and MetadataSQL uses the
    ''' display name instead. Date fields give "(P BETWEEN x AND y)". In these strings a Nothing
    ''' Where value joins as an empty string, while the node values are set to "" explicitly.
    ''' </summary>
    Public Function BuildConditionObject() As Documents.Conditions
        Dim CondNode As Documents.ConditionNode
        Dim Condition As Documents.Conditions
        Dim tableIndex As Integer = -1
        Dim tableAlias As String = ""
        Dim parsedFieldName As String = ""

        BrasaZa.Globals.ParseFieldIds(m_FieldTag, tableIndex, parsedFieldName, tableAlias)

        Condition = New Documents.Conditions
        ' The condition name wraps the display field name, for example "<Region Condition>".
        Condition.ConditionName = "<" & m_FieldName & " Condition>"
        Condition.ConditionType = Documents.Conditions.ConditionTypes.UserCondition
        Condition.Description = "Auto Generated"
        Condition.Enabled = True
        Condition.Hidden = False
        Condition.ConditionSQLType = Documents.Conditions.ConditionSQLTypes.WHERE

        CondNode = New Documents.ConditionNode
        CondNode.FieldName = CStr(IIf(m_FieldName Is Nothing, "", m_FieldName))
        If m_FieldType = FieldTypes.StringValue Or m_FieldType = FieldTypes.NumericValue Then
            CondNode.Operator = "IN"
            CondNode.Value1 = CStr(IIf(Me.m_Where1 Is Nothing, "", Me.m_Where1))
            CondNode.Value2 = ""
            CondNode.ImageIndex = 0
            CondNode.NodeTag = m_FieldTag
            Condition.ActualSQL = "(" & parsedFieldName & " " & CondNode.Operator & " " & Me.m_Where1 & ")"
            Condition.MetadataSQL = m_FieldName & " " & CondNode.Operator & " " & Me.m_Where1
        Else
            CondNode.Operator = "BETWEEN"
            CondNode.Value1 = CStr(IIf(Me.m_Where1 Is Nothing, "", Me.m_Where1))
            CondNode.Value2 = CStr(IIf(Me.m_Where2 Is Nothing, "", Me.m_Where2))
            CondNode.ImageIndex = 0
            CondNode.NodeTag = m_FieldTag
            Condition.ActualSQL = "(" & parsedFieldName & " " & CondNode.Operator & " " & Me.m_Where1 & " AND " & Me.Where2 & ")"
            Condition.MetadataSQL = m_FieldName & " " & CondNode.Operator & " " & Me.m_Where1 & " AND " & Me.m_Where2
        End If
        Condition.Nodes.Add(CondNode)

        BuildConditionObject = Condition

    End Function

    ''' <summary>
    ''' Captures the whole state as a document object so the condition can be saved and later
    ''' restored through InitFromQuickQueryCondition. The field type is cast by numeric value.
    ''' </summary>
    Public Function BuildQuickQueryCondition() As Documents.QuickQueryCondition
        Dim qq As Documents.QuickQueryCondition

        qq = New Documents.QuickQueryCondition
        qq.FieldName = m_FieldName
        qq.FieldTag = m_FieldTag
        qq.FieldType = CType(m_FieldType, Documents.QuickQueryCondition.FieldTypes)
        qq.WebServiceURL = m_WebServiceURL
        qq.Where1 = m_Where1
        qq.Where2 = m_Where2
        qq.World = m_World
        qq.SetSelectedValues(m_SelectedValues)
        Return qq

    End Function

    ''' <summary>
    ''' Restores state from a saved condition, taking World and the service URL from the caller
    ''' rather than from qq. A Nothing qq leaves everything unchanged. The button image and count
    ''' label are refreshed here, but lblFieldName is set only in the Load handler.
    ''' </summary>
    Public Sub InitFromQuickQueryCondition(ByVal qq As Documents.QuickQueryCondition, ByVal World As Documents.ERDocument, ByVal WebServiceURL As String)
        If qq IsNot Nothing Then
            m_FieldName = qq.FieldName
            m_FieldTag = qq.FieldTag
            m_FieldType = CType(qq.FieldType, FieldTypes)
            m_WebServiceURL = WebServiceURL
            m_Where1 = qq.Where1
            m_Where2 = qq.Where2
            m_World = World
            m_SelectedValues = qq.GetSelectedValues
            ShowHideButtonCheckMark()

            lblNumValues.Text = Me.m_SelectedValues.Count.ToString
        End If


    End Sub

    ''' <summary>
    ''' Image 0 marks a condition with at least one selected value, and image 1 marks an empty or
    ''' missing list.
    ''' </summary>
    Private Sub ShowHideButtonCheckMark()
        If m_SelectedValues IsNot Nothing Then
            If m_SelectedValues.Count > 0 Then
                btnFieldValues.ImageIndex = 0
            Else
                btnFieldValues.ImageIndex = 1
            End If
        Else
            btnFieldValues.ImageIndex = 1
        End If
    End Sub

End Class
