Imports DrataRa.CRStructure
Imports PelreTo.PririRia
Imports XDoc.CRDocument

''' <summary>
''' The column layout of a table step, opened by a double-click on the step while the option "object double-click opens
''' column layout" is on: 028's CRJoin over a copy of the step's layout. Import Columns reads the columns of the step's
''' table (or of its SELECT) through its connection on the server (ADMIN_IMPORTDBTABLE). On a table that a join writes,
''' each column's Value/Code maps it from the fields of the tables that feed the join: they stand under their aliases in
''' the code window's member list, and the join icon opens 028's JoinTables over them for the key columns. OK writes the
''' layout back into the step.
''' </summary>
Public Class ColumnLayoutWindow
    Inherits Form

    Private ReadOnly m_Main As MainForm
    Private ReadOnly m_Design As XFormDoc
    Private ReadOnly m_Step As DatabaseCRObjectIcon
    Private m_Layout As CRFileStructure
    Private ReadOnly m_Inputs As New Collection
    Private WithEvents Join As CRJoin.CRJoiner.CRJoin

    Public Sub New(ByVal Main As MainForm, ByVal Design As XFormDoc, ByVal TableStep As DatabaseCRObjectIcon)
        m_Main = Main
        m_Design = Design
        Dim Doc As XDocument = Design.XDoc
        m_Step = TableStep
        Text = "Column Layout: " & TableStep.Name & " (" & TableStep.Alias & ")"
        Size = New Size(560, 420)
        StartPosition = FormStartPosition.CenterParent
        m_Layout = Copy(TableStep.ColumnLayout)
        Join = New CRJoin.CRJoiner.CRJoin(MyConnection, ServerWaitTime) With {.Dock = DockStyle.Fill, .HeaderText = TableStep.Name,
                                                                            .AliasText = TableStep.Alias, .AllowExpression = True}
        ' The tables read by the joins that write this one.
        For Each c As Connections In Doc.ConnectionArray
            If c.ToCRObject <> TableStep.Tag OrElse c.IOType <> cLine.cIOTypes.eOutput Then Continue For
            For Each i As Connections In Doc.ConnectionArray
                Dim src As DatabaseCRObjectIcon = TryCast(Doc.CRObjectArray.ItemData(i.FromCRObject), DatabaseCRObjectIcon)
                If i.ToCRObject <> c.FromCRObject OrElse src Is Nothing Then Continue For
                Dim fields As New ArrayList
                For Each f As FileStructure In src.ColumnLayout
                    fields.Add(New CRAdmin.TriggerListItem(f.AliasColumnName, 0))
                Next
                m_Inputs.Add(New CRJoin.CRJoiner.JoinItem With {.Type = CRJoin.CRJoiner.JoinItem.JoinTypes.Input, .AliasText = src.Alias, .IntellisenseList = fields,
                    .Join = New CRJoin.CRJoiner.CRJoin(src.ColumnLayout, MyConnection, ServerWaitTime) With {.HeaderText = src.Name, .AliasText = src.Alias}})
                Join.AddTrigger(src.Name, src.Alias, fields)
            Next
        Next
        Join.HideCodeColumn = m_Inputs.Count = 0
        Join.HideJoin = m_Inputs.Count = 0
        ShowLayout(m_Layout)
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim import As New Button With {.Text = "Import Columns", .AutoSize = True}
        AddHandler ok.Click, AddressOf OK_Click
        AddHandler import.Click, AddressOf Import_Click
        bar.Controls.AddRange({cancel, ok, import})
        Controls.Add(Join)
        Controls.Add(bar)
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    Private Shared Function Copy(ByVal layout As CRFileStructure) As CRFileStructure
        Dim c As New CRFileStructure
        For Each f As FileStructure In layout
            c.Add(f.Duplicate)
        Next
        Return c
    End Function

    Private Sub ShowLayout(ByVal layout As CRFileStructure)
        m_Layout = layout
        Join.FileStructure = layout
        Join.JoinFileStructure = layout
        Join.InitializeClasses()
    End Sub

    ''' <summary>The grid's Value/Code cells into the layout (its rows are "alias.column").</summary>
    Private Sub TakeCode()
        For Each r As DataRow In Join.DataTable.Rows
            For Each f As FileStructure In m_Layout
                If CStr(r("COLUMN")) = m_Step.Alias & "." & f.AliasColumnName Then
                    f.Code = If(TypeOf r("CODE") Is DBNull, "", CStr(r("CODE")))
                    f.AsExpression = CBool(r("EXPRESSION"))
                End If
            Next
        Next
    End Sub

    Private Sub Import_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim kind As String = m_Step.DragType
        If kind = "SQLITE" Then kind = "BSDB"
        If kind = "ORCL" OrElse kind = "ODPNET" Then kind = "ORACLE"
        Dim list As New CRImportTableMetaDataList With {.DataType = kind, .ConnString = m_Step.ConnectString, .FromSQLStatement = m_Step.SQLSelect}
        list.TableList.Add(m_Step.TableName)
        Dim reply As CRProcessCommand = m_Main.Ask("ADMIN_IMPORTDBTABLE", list, "PROCESSIMPORTDBTABLE")
        If reply IsNot Nothing Then ShowLayout(CType(CType(reply.ObjectToProcess, CRSimpleMessage).Obj, CRFileStructure))
    End Sub

    Private Sub Join_JoinIconClick(ByVal sender As Object) Handles Join.JoinIconClick
        TakeCode()
        Call New CRJoin.CRJoiner.JoinTables(Join, m_Inputs, MyConnection, ServerWaitTime).ShowDialog(Me)
        Join.InitializeClasses()
    End Sub

    Private Sub Join_CodeStoreClick() Handles Join.CodeStoreClick
        m_Design.CodeStore_Click()
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs)
        TakeCode()
        m_Step.ColumnLayout = m_Layout
        m_Design.XDoc.DocumentChanged = True
    End Sub
End Class
