' Lets the user choose a join type and pair columns from two dataset queries, then rebuilds a join
' collection from the edited grid. The constructor stores the queries, the existing joins and the
' join type. On load, those joins plus blank rows go into a DataTable bound to the grid, whose
' layout event fills drop-down lists with each query's field names. OK validates every row against
' those same field lists, then replaces the collection and derives the join type from the radio
' group. Status is True only after that path, so callers read it before trusting
' DatasetQueryJoinObj and JoinType.
Option Explicit On
Option Strict On

Imports QueryDesigner.CoreDesignerClasses
Imports QueryDesigner.QueryDesignObjects
Imports QueryDesigner.Documents
Imports QueryDesigner.DesignerHelper
Imports VB = Microsoft.VisualBasic

Public Class DatasetJoinsDesigner : Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Set to True only by a successful OK; Load and Cancel both leave it False.
    ''' </summary>
    Private m_Status As Boolean
    Private m_DatasetDoc As DatasetDocument
    Private m_FromQuery As DatasetQuery
    Private m_ToQuery As DatasetQuery
    Private m_JoinType As cLine.JoinTypes

    Private m_JoinsDt As DataTable
    ''' <summary>
    ''' BuildJoinsObject replaces this with a new instance on OK, so a collection the caller passed
    ''' in is not updated in place; read the property afterwards.
    ''' </summary>
    Private m_DatasetQueryJoinObj As DataSetQueryJoinCollection

    Private Const SMALL_SIZE As Integer = 317
    Private Const LARGE_SIZE As Integer = 460


    ''' <summary>
    ''' Both branches keep the given join type; a Nothing collection becomes an empty one, so the
    ''' grid then starts with only blank rows.
    ''' </summary>
    Sub New(ByRef QueryDoc As DatasetDocument, _
            ByVal FromQuery As DatasetQuery, _
            ByVal ToQuery As DatasetQuery, _
            ByVal DatasetQueryJoinObj As DataSetQueryJoinCollection, _
            ByVal JoinType As cLine.JoinTypes)

        MyBase.New()

        InitializeComponent()

        m_DatasetDoc = QueryDoc
        m_FromQuery = FromQuery
        m_ToQuery = ToQuery

        If DatasetQueryJoinObj Is Nothing Then
            m_DatasetQueryJoinObj = New DataSetQueryJoinCollection
            m_JoinType = JoinType
        Else
            m_DatasetQueryJoinObj = DatasetQueryJoinObj
            m_JoinType = JoinType
        End If

    End Sub

    Private Sub DatasetJoinsDesigner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only a default; InitJoinRadioButtons below overrides it from m_JoinType.
        rdoJoinType.SelectedIndex = 0
        BuildJoinsDataTable()

        InitJoinRadioButtons()

        ' Binding the table raises the grid's InitializeLayout, where the column value lists and
        ' captions are set up, so the table must be built first.
        JoinGrid.DataSource = m_JoinsDt

        m_Status = False

        ' Uses both query names, so neither query may be Nothing by the time the form loads.
        lblLeftOuter.Text = "(all rows from " & m_FromQuery.Name & " and matching rows from " & m_ToQuery.Name & ")"
        lblInnerJoin.Text = "(filtered to show only the matching rows)"

    End Sub

    Public Property DatasetQueryJoinObj() As DataSetQueryJoinCollection
        Get
            Return m_DatasetQueryJoinObj
        End Get
        Set(ByVal Value As DataSetQueryJoinCollection)
            m_DatasetQueryJoinObj = Value
        End Set
    End Property
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    ''' <summary>
    ''' Setting the type also moves the radio selection, keeping the UI in step with the stored
    ''' value.
    ''' </summary>
    Public Property JoinType() As cLine.JoinTypes
        Get
            Return m_JoinType
        End Get
        Set(ByVal Value As cLine.JoinTypes)
            m_JoinType = Value

            InitJoinRadioButtons()
        End Set
    End Property


    ''' <summary>
    ''' Nothing is rebuilt and Status stays False when validation fails, so the form stays open for
    ''' corrections.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If ValidateJoinData() = False Then
            Return
        End If

        BuildJoinsObject()

        m_Status = True

        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        m_Status = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Index order 0 cross, 1 left outer, 2 inner must match the reverse mapping in
    ''' BuildJoinsObject; any other type shows as cross join.
    ''' </summary>
    Private Sub InitJoinRadioButtons()

        Select Case m_JoinType
            Case cLine.JoinTypes.CrossJoin
                rdoJoinType.SelectedIndex = 0
            Case cLine.JoinTypes.LeftOuterJoin
                rdoJoinType.SelectedIndex = 1
            Case cLine.JoinTypes.InnerJoin
                rdoJoinType.SelectedIndex = 2
            Case Else
                rdoJoinType.SelectedIndex = 0
        End Select

    End Sub

    ''' <summary>
    ''' Fills the two named value lists used as cell drop-downs, each led by an empty item so a cell
    ''' can be cleared back to blank.
    ''' </summary>
    Private Sub InitInternals()

        Dim i As Integer
        Dim fields As System.Collections.ArrayList = Nothing


        JoinGrid.DisplayLayout.ValueLists.Add("FromQueryFields")
        JoinGrid.DisplayLayout.ValueLists.Add("ToQueryFields")

        JoinGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate

        '-- FROM COLUMNS: "fields" qas strings arraylist
        If m_FromQuery.DatasetQueryType = QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then
            If Not m_FromQuery.QueryDoc Is Nothing Then
                fields = m_FromQuery.QueryDoc.AliasFieldsList
            End If
        Else
            If (Not m_FromQuery.LocalDataObject Is Nothing) Then

                fields = m_FromQuery.LocalDataObject.SelectedFields

            End If

        End If
        If Not fields Is Nothing Then
            If fields.Count > 0 Then
                With JoinGrid.DisplayLayout.ValueLists("FromQueryFields").ValueListItems
                    .Clear()
                    .Add("")
                    For i = 0 To fields.Count - 1
                        .Add(fields(i))
                    Next
                End With
            End If
            ' Reset so the To side below starts without the From side's list.
            fields = Nothing
        End If

        '-- TO COLUMNS: "fields" qas strings arraylist
        If m_ToQuery.DatasetQueryType = QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then
            If Not m_ToQuery.QueryDoc Is Nothing Then
                fields = m_ToQuery.QueryDoc.AliasFieldsList
            End If
        Else
            If (Not m_ToQuery.LocalDataObject Is Nothing) Then

                fields = m_ToQuery.LocalDataObject.SelectedFields

            End If

        End If
        If Not fields Is Nothing Then
            If fields.Count > 0 Then
                With JoinGrid.DisplayLayout.ValueLists("ToQueryFields").ValueListItems
                    .Clear()
                    .Add("")
                    For i = 0 To fields.Count - 1
                        .Add(fields(i))
                    Next
                End With
            End If

        End If

    End Sub

    Private Sub JoinGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles JoinGrid.InitializeLayout

        Call InitInternals()

        ' DropDownValidate checks cell entries against the attached value list; ValidateJoinData
        ' repeats the check on OK against the same sources.
        e.Layout.Bands(0).Columns("FROMCOLUMNS").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        e.Layout.Bands(0).Columns("FROMCOLUMNS").Header.Caption = m_FromQuery.Name
        e.Layout.Bands(0).Columns("FROMCOLUMNS").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("FROMCOLUMNS").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("FROMCOLUMNS").ValueList = JoinGrid.DisplayLayout.ValueLists("FromQueryFields")


        e.Layout.Bands(0).Columns("TOCOLUMNS").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownValidate
        e.Layout.Bands(0).Columns("TOCOLUMNS").Header.Caption = m_ToQuery.Name
        e.Layout.Bands(0).Columns("TOCOLUMNS").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("TOCOLUMNS").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("TOCOLUMNS").ValueList = JoinGrid.DisplayLayout.ValueLists("ToQueryFields")

    End Sub

    ''' <summary>
    ''' Two string columns hold one join pair per row. Existing joins come first in collection
    ''' order, then 50 empty rows give free lines for new pairs; with 3 existing joins the table has
    ''' 53 rows. Blank rows are ignored on OK.
    ''' </summary>
    Private Sub BuildJoinsDataTable()

        Dim DC As DataColumn = Nothing
        Dim NewRow As DataRow = Nothing
        Dim i As Integer

        m_JoinsDt = New DataTable("JOINS")

        DC = New DataColumn("FROMCOLUMNS", GetType(System.String))
        m_JoinsDt.Columns.Add(DC)

        DC = New DataColumn("TOCOLUMNS", GetType(System.String))
        m_JoinsDt.Columns.Add(DC)


        If m_DatasetQueryJoinObj Is Nothing Then
            m_DatasetQueryJoinObj = New DataSetQueryJoinCollection
        Else

            If m_DatasetQueryJoinObj.Count > 0 Then

                Dim Datasetqueryjoin As DataSetQueryJoin

                For Each Datasetqueryjoin In m_DatasetQueryJoinObj

                    NewRow = m_JoinsDt.NewRow
                    NewRow("FROMCOLUMNS") = Datasetqueryjoin.FromField
                    NewRow("TOCOLUMNS") = Datasetqueryjoin.ToField
                    m_JoinsDt.Rows.Add(NewRow)

                Next

            End If

        End If


        ' add rows to ensure filled up grid
        For i = 0 To 49
            NewRow = m_JoinsDt.NewRow
            m_JoinsDt.Rows.Add(NewRow)
        Next

    End Sub

    ''' <summary>
    ''' Starts from an empty collection, so joins removed in the grid disappear. A row becomes a
    ''' join only when both sides are non-blank after trimming; the stored names are the untrimmed
    ''' cell values.
    ''' </summary>
    Private Sub BuildJoinsObject()

        Dim DR As DataRow = Nothing
        Dim FromCol As String
        Dim ToCol As String
        Dim DatasetQueryJoin As DataSetQueryJoin

        m_DatasetQueryJoinObj = Nothing
        m_DatasetQueryJoinObj = New DataSetQueryJoinCollection

        ' Reverse of InitJoinRadioButtons; an unexpected index falls back to cross join.
        Select Case rdoJoinType.SelectedIndex
            Case 0
                m_JoinType = cLine.JoinTypes.CrossJoin
            Case 1
                m_JoinType = cLine.JoinTypes.LeftOuterJoin
            Case 2
                m_JoinType = cLine.JoinTypes.InnerJoin
            Case Else
                m_JoinType = cLine.JoinTypes.CrossJoin
        End Select
        m_DatasetQueryJoinObj.JoinType = m_JoinType

        For Each DR In m_JoinsDt.Rows

            FromCol = ""
            ToCol = ""

            If Not IsDBNull(DR("FROMCOLUMNS")) Then
                FromCol = CStr(DR("FROMCOLUMNS"))
            End If

            If Not IsDBNull(DR("TOCOLUMNS")) Then
                ToCol = CStr(DR("TOCOLUMNS"))
            End If

            ' Rows with both sides blank are skipped here; rows with only one side filled never
            ' reach this point because validation rejects them first.
            If FromCol.Trim <> "" And ToCol.Trim <> "" Then

                DatasetQueryJoin = New DataSetQueryJoin

                DatasetQueryJoin.FromField = FromCol
                DatasetQueryJoin.ToField = ToCol
                m_DatasetQueryJoinObj.Add(DatasetQueryJoin)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Builds a lookup of allowed names for each side, then walks the grid rows and stops at the
    ''' first problem, showing one message and returning False. Returns True when every row is
    ''' either empty or a fully filled pair of known names.
    ''' </summary>
    Private Function ValidateJoinData() As Boolean
        Dim DR As DataRow = Nothing
        Dim fromfield As String
        Dim tofield As String
        Dim i As Integer = 0
        Dim fromlist As System.Collections.ArrayList
        Dim fromhash As New Hashtable
        Dim x As Integer
        Dim no_error As Boolean
        Dim tohash As New Hashtable

        no_error = True

        i = 0
        fromlist = Nothing

        If m_FromQuery.DatasetQueryType = QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then
            If Not m_FromQuery.QueryDoc Is Nothing Then fromlist = m_FromQuery.QueryDoc.AliasFieldsList
        Else
            If Not m_FromQuery.LocalDataObject Is Nothing Then fromlist = m_FromQuery.LocalDataObject.SelectedFields
        End If
        If Not fromlist Is Nothing Then

            If fromlist.Count > 0 Then

                For x = 0 To fromlist.Count - 1
                    ' Hashtable.Add throws on a duplicate key, so a field list with a repeated
                    ' name raises an exception here instead of returning False.
                    fromhash.Add(fromlist(x), fromlist(x)) ' as key and value
                Next

            End If

        End If


        ' The same variable is reused to collect the To query's names.
        fromlist = Nothing

        If m_ToQuery.DatasetQueryType = QueryDesigner.QueryDesignObjects.DatasetQuery.DatasetQueryTypes.World Then
            If Not m_ToQuery.QueryDoc Is Nothing Then fromlist = m_ToQuery.QueryDoc.AliasFieldsList
        Else
            If Not m_ToQuery.LocalDataObject Is Nothing Then fromlist = m_ToQuery.LocalDataObject.SelectedFields
        End If

        If Not fromlist Is Nothing Then

            If fromlist.Count > 0 Then

                For x = 0 To fromlist.Count - 1
                    tohash.Add(fromlist(x), fromlist(x)) ' as key and value
                Next

            End If

        End If

        For Each DR In m_JoinsDt.Rows

            i += 1

            fromfield = ""
            tofield = ""

            If Not IsDBNull(DR("FROMCOLUMNS")) Then
                fromfield = CStr(DR("FROMCOLUMNS"))
            End If
            If Not IsDBNull(DR("TOCOLUMNS")) Then
                tofield = CStr(DR("TOCOLUMNS"))
            End If

            ' The lookup uses the untrimmed value with the Hashtable's default case-sensitive
            ' comparison, so a name with extra spaces or different case is reported as undefined.
            If fromfield.Trim <> "" Then
                If fromhash(fromfield) Is Nothing Then
                    no_error = False
                    NorteVo.Globals.bsMessageBox("Undefined column name: " & fromfield, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                    Exit For
                End If
            End If

            If tofield.Trim <> "" Then
                If tohash(tofield) Is Nothing Then
                    no_error = False
                    NorteVo.Globals.bsMessageBox("Undefined column name: " & tofield, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                    Exit For
                End If
            End If

            ' A row with only one side filled is an error in either direction; a fully blank row
            ' passes.
            If fromfield.Trim = "" And tofield.Trim <> "" Then
                no_error = False
                NorteVo.Globals.bsMessageBox("Missing or empty column definition on line " & i.ToString, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Exit For
            End If

            If tofield.Trim = "" And fromfield.Trim <> "" Then
                no_error = False
                NorteVo.Globals.bsMessageBox("Missing or empty column definition on line " & i.ToString, NorteVo.bsMsgBox.Buttons.OKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Exit For
            End If


        Next


Fini:

        ' False after the first failure, otherwise still True from its initial value.
        ValidateJoinData = no_error


    End Function

End Class
