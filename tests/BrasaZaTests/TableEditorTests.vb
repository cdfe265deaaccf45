Imports System.Data.SQLite
Imports System.IO
Imports System.Windows.Forms
Imports BrasaZa
Imports Xunit

''' <summary>The generic table data editor on a SQLite table: load, edit, save back; and its groups.</summary>
Public Class TableEditorTests

    Private Shared Function NewDb() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "BrasaZaEditor_" & Guid.NewGuid.ToString("N") & ".db")
        Using c As New SQLiteConnection("Data Source=" & file)
            c.Open()
            For Each sql As String In New String() {
                "CREATE TABLE ITEMS (ID INTEGER, GRP VARCHAR(10), NAME VARCHAR(40), QTY INTEGER CHECK (QTY >= 0))",
                "INSERT INTO ITEMS VALUES (1, 'A', 'bolt', 5), (2, 'A', 'nut', 7), (3, 'B', 'washer', 9)"}
                Using cmd As New SQLiteCommand(sql, c)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return file
    End Function

    Private Shared Function Rows(ByVal file As String) As DataTable
        Using c As New SQLiteConnection("Data Source=" & file), da As New SQLiteDataAdapter("SELECT ID, GRP, NAME, QTY FROM ITEMS ORDER BY ID", c)
            Dim dt As New DataTable
            da.Fill(dt)
            Return dt
        End Using
    End Function

    Private Shared Function Connection(ByVal file As String) As DBInstance.DatabaseClasses.ConnectionObject
        Dim co As New DBInstance.DatabaseClasses.ConnectionObject
        co.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.SqlLite
        co.Server = file
        Return co
    End Function

    Private Shared Function Editor(ByVal file As String, ByVal groupBy As String, Optional ByVal source As GenericTableDataEditor.SourceTypes = GenericTableDataEditor.SourceTypes.TableName) As GenericTableDataEditor
        Dim keys As New ArrayList From {"ID"}
        Return New GenericTableDataEditor(Connection(file), "yyyy-MM-dd", source, Nothing, "ITEMS", "", False, "Items", "",
                                          keys, Nothing, Nothing, Nothing, Nothing, groupBy, "Group", False, True, False, False, "")
    End Function

    <Fact>
    Public Sub LoadsTheTableAndSavesEditsInsertsAndDeletesBack()
        Dim file As String = NewDb()
        Dim messages = AnswerMessageBoxes()
        Using f = Editor(file, "")
            f.Sequences = New GridFieldSequenceCodeCollection
            f.Sequences.Add(New GridFieldSequenceCode("ID", "ITEM_SEQ"))
            f.Show()
            Assert.True(PumpUntil(Function() f.GridData IsNot Nothing), "the table was not loaded: " & String.Join("; ", messages))
            Dim dt As DataTable = f.GridData
            Assert.Equal(3, dt.Rows.Count)
            dt.Rows(0)("ID") = 10
            dt.Rows(0)("NAME") = "bolt M8"
            dt.Rows(1).Delete()
            Dim r = dt.NewRow
            r("ID") = f.GetNextNegativeSequence() : r("GRP") = "B" : r("NAME") = "screw" : r("QTY") = 1
            dt.Rows.Add(r)
            AnswerNext(Of TextViewer)(Sub(t)
                                          messages.Add(Field(Of Control)(t, "txtText").Text)
                                          t.Close()
                                      End Sub)
            Assert.True(f.Save(), String.Join("; ", messages))
            f.CloseHard()
        End Using
        Dim db = Rows(file)
        Assert.Equal(3, db.Rows.Count)
        Assert.Equal(2L, db.Rows(0)("ID"))
        Assert.Equal("screw", db.Rows(0)("NAME"))
        Assert.Equal("washer", db.Rows(1)("NAME"))
        Assert.Equal(10L, db.Rows(2)("ID"))
        Assert.Equal("bolt M8", db.Rows(2)("NAME"))
    End Sub

    <Fact>
    Public Sub ShowsOneGroupAndGivesNewRowsThatGroup()
        Dim file As String = NewDb()
        Dim messages = AnswerMessageBoxes()
        Using f = Editor(file, "GRP")
            f.StartingGroupValue = "B"
            f.Show()
            Assert.True(PumpUntil(Function() f.GridData IsNot Nothing), "the group was not loaded: " & String.Join("; ", messages))
            Dim groups = Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "cboGroupList")
            Assert.Equal(New Object() {"A", "B"}, groups.Properties.Items.Cast(Of Object).ToArray)
            Dim dt As DataTable = f.GridData
            Assert.Equal(1, dt.Rows.Count)
            Dim r = dt.NewRow
            r("ID") = 5 : r("PK__ID") = 5 : r("NAME") = "rivet" : r("QTY") = 3
            dt.Rows.Add(r)
            Assert.True(f.Save(), String.Join("; ", messages))
            f.CloseHard()
        End Using
        Dim added = Rows(file).Select("ID = 5")
        Assert.Equal("B", added(0)("GRP"))
    End Sub

    ''' <summary>An added row that is checked again keeps its key; another new row with that key is still refused.</summary>
    <Fact>
    Public Sub ChecksAnAddedRowAgainWithoutCallingItsOwnKeyADuplicate()
        Dim file As String = NewDb()
        Dim messages = AnswerMessageBoxes()
        Using f = Editor(file, "")
            f.Show()
            Assert.True(PumpUntil(Function() f.GridData IsNot Nothing), "the table was not loaded: " & String.Join("; ", messages))
            Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "GridView1")
            Dim validate = Function(row As DataRow) As DevExpress.XtraGrid.Views.Base.ValidateRowEventArgs
                               Dim args As New DevExpress.XtraGrid.Views.Base.ValidateRowEventArgs(0, f.GridData.DefaultView.Cast(Of DataRowView).First(Function(v) v.Row Is row))
                               view.GetType.GetMethod("RaiseValidateRow", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, New Object() {args})
                               Return args
                           End Function
            Dim dt As DataTable = f.GridData
            Dim r = dt.NewRow
            r("ID") = 5 : r("NAME") = "rivet"
            dt.Rows.Add(r)
            Assert.True(validate(r).Valid)
            r("QTY") = 4
            Assert.True(validate(r).Valid, "the row's own key was called a duplicate")
            Dim other = dt.NewRow
            other("ID") = 5 : other("NAME") = "pin"
            dt.Rows.Add(other)
            Assert.False(validate(other).Valid)
            f.CloseHard()
        End Using
    End Sub

    ''' <summary>A save from the nav bar that fails (a quantity the table refuses) leaves the unsaved rows in the grid.</summary>
    <Fact>
    Public Sub KeepsTheUnsavedRowsWhenTheNavBarSaveFails()
        Dim file As String = NewDb()
        Dim messages = AnswerMessageBoxes()
        Using f = Editor(file, "")
            f.Sequences = New GridFieldSequenceCodeCollection
            f.Sequences.Add(New GridFieldSequenceCode("ID", "ITEM_SEQ"))
            f.Show()
            Assert.True(PumpUntil(Function() f.GridData IsNot Nothing), "the table was not loaded: " & String.Join("; ", messages))
            Dim r = f.GridData.NewRow
            r("ID") = f.GetNextNegativeSequence() : r("NAME") = "pin" : r("QTY") = -2
            f.GridData.Rows.Add(r)
            AnswerNext(Of TextViewer)(Sub(t) t.Close())
            Dim save = Find(Of LinkLabel)(f, "nbSave")
            save.GetType.GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(save, New Object() {New LinkLabelLinkClickedEventArgs(save.Links(0))})
            Assert.Equal(4, f.GridData.Rows.Count)
            Assert.True(f.IsSaveNecessary())
            f.CloseHard()
        End Using
        Assert.Equal(3, Rows(file).Rows.Count)
    End Sub

    ''' <summary>A save that fails when the user switches group and answers Yes leaves the group and its unsaved rows in place.</summary>
    <Fact>
    Public Sub KeepsTheUnsavedRowsWhenTheSaveBeforeAGroupChangeFails()
        Dim file As String = NewDb()
        Dim messages = AnswerMessageBoxes()
        Using f = Editor(file, "GRP")
            f.StartingGroupValue = "A"
            f.Show()
            Assert.True(PumpUntil(Function() f.GridData IsNot Nothing), "the group was not loaded: " & String.Join("; ", messages))
            Dim r = f.GridData.NewRow
            r("ID") = 6 : r("PK__ID") = 6 : r("NAME") = "pin" : r("QTY") = -1
            f.GridData.Rows.Add(r)
            Dim groups = Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "cboGroupList")
            StandAside = Function() True
            Try
                AnswerNext(Of NorteVo.bsMsgBox)(Sub(mb) Field(Of DevExpress.XtraEditors.SimpleButton)(mb, "btnYes").PerformClick())
                AnswerNext(Of TextViewer)(Sub(t) t.Close())
                groups.SelectedIndex = 1
            Finally
                StandAside = Function() False
            End Try
            Assert.Equal("A", groups.Text)
            Assert.Equal(3, f.GridData.Rows.Count)
            Assert.True(f.IsSaveNecessary())
            f.CloseHard()
        End Using
    End Sub

    ''' <summary>Custom SQL without groups gets the user put in for its user placeholder.</summary>
    <Fact>
    Public Sub PutsTheUserIntoCustomSqlWithoutGroups()
        Dim file As String = NewDb()
        Dim messages = AnswerMessageBoxes()
        Using f = Editor(file, "", GenericTableDataEditor.SourceTypes.SQL)
            f.LoadFromCustomSQL = "SELECT * FROM ITEMS WHERE GRP = '<CRP>BSAUSER</CRP>'"
            f.UserName = "B"
            f.Show()
            Assert.True(PumpUntil(Function() f.GridData IsNot Nothing), "the rows were not loaded: " & String.Join("; ", messages))
            Assert.Equal("washer", f.GridData.Rows.Cast(Of DataRow).Single()("NAME"))
            f.CloseHard()
        End Using
    End Sub

    ''' <summary>When the sequence table refuses the increment, NextVal gives -1 rather than the number already handed out.</summary>
    <Fact>
    Public Sub GivesNoSequenceNumberTwiceWhenTheIncrementFails()
        Dim file As String = NewDb()
        Dim seq As New SequenceGeneratorDB(Connection(file), "ITEM_SEQ")
        Try
            seq.Connect()
            Assert.Equal(2, seq.NextVal(1))
            Using c As New SQLiteConnection("Data Source=" & file), cmd As New SQLiteCommand("CREATE TRIGGER ITEM_SEQ_LOCK BEFORE UPDATE ON ITEM_SEQ BEGIN SELECT RAISE(ABORT, 'locked'); END", c)
                c.Open()
                cmd.ExecuteNonQuery()
            End Using
            Assert.Equal(-1, seq.NextVal(1))
        Finally
            seq.Cleanup()
        End Try
    End Sub
End Class
