Imports System.Data.SQLite
Imports System.IO
Imports BrasaZa
Imports Xunit

''' <summary>The generic table data editor on a SQLite table: load, edit, save back; and its groups.</summary>
Public Class TableEditorTests

    Private Shared Function NewDb() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "BrasaZaEditor_" & Guid.NewGuid.ToString("N") & ".db")
        Using c As New SQLiteConnection("Data Source=" & file)
            c.Open()
            For Each sql As String In New String() {
                "CREATE TABLE ITEMS (ID INTEGER, GRP VARCHAR(10), NAME VARCHAR(40), QTY INTEGER)",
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

    Private Shared Function Editor(ByVal file As String, ByVal groupBy As String) As GenericTableDataEditor
        Dim co As New DBInstance.DatabaseClasses.ConnectionObject
        co.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.SqlLite
        co.Server = file
        Dim keys As New ArrayList From {"ID"}
        Return New GenericTableDataEditor(co, "yyyy-MM-dd", GenericTableDataEditor.SourceTypes.TableName, Nothing, "ITEMS", "", False, "Items", "",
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
End Class
