Imports System.Drawing
Imports System.Windows.Forms
Imports QueryDesigner.Documents
Imports QueryDesigner.QueryDesignObjects
Imports Xunit

''' <summary>039's design canvases as a mouse works them: a box dragged by its header follows the mouse.</summary>
Public Class CanvasTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

    Private Shared Sub Raise(ByVal c As Control, ByVal what As String, ByVal button As MouseButtons, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod("On" & what, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    <Fact>
    Public Sub WorldDesigner_TableDraggedByItsHeaderFollowsTheMouseAndRepaintsTheJoins()
        Using f As New WorldDesigner With {.WebServiceURL = S.Url}
            f.Show()
            Dim world As ERDocument = f.Document
            Dim table = world.AddTableObject(New BrasaZa.DatabaseClasses.TableObject With {.TableName = "T", .SimpleTableName = "T", .CanonicalTableName = "T",
                .FileStructure = New DBInstance.DatabaseClasses.FileStructureCollection}, 0, 0, Color.Gray)
            Dim repaints As Integer, selected As TableDesignObject = Nothing
            AddHandler table.RepaintObjects, Sub() repaints += 1
            AddHandler table.TableSelected, Sub(t) selected = t
            Dim header = Field(Of Control)(table, "Header")
            Dim start = table.Location

            Raise(header, "MouseDown", MouseButtons.Left, 10, 5)
            Raise(header, "MouseMove", MouseButtons.Left, 40, 25)
            Assert.Equal(New Point(start.X + 30, start.Y + 20), table.Location)
            Assert.Same(table, selected)
            Assert.True(repaints > 0)

            ' Once the button is let go, the mouse no longer carries the table.
            Raise(header, "MouseUp", MouseButtons.Left, 10, 5)
            Raise(header, "MouseMove", MouseButtons.Left, 60, 60)
            Assert.Equal(New Point(start.X + 30, start.Y + 20), table.Location)
        End Using
    End Sub

    ''' <summary>A field of a table's list, and a folder of the tree, let go on the tree's blank area below its nodes:
    ''' nothing is added or moved.</summary>
    <Fact>
    Public Sub WorldDesigner_ADropBelowTheTreesNodesAddsAndMovesNothing()
        Using f As New WorldDesigner With {.WebServiceURL = S.Url}
            f.Show()
            Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(f, "WorldTree")
            tree.FocusedNode = f.GetParentNode("Folders")
            f.GetType.GetMethod("btnNewFolder_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {f, EventArgs.Empty})
            Dim folder = f.GetParentNode("Folders").Nodes(0)
            Dim blank = tree.PointToScreen(New Point(5, tree.ClientSize.Height - 2))
            Dim drop = f.GetType.GetMethod("WorldTree_DragDrop", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            drop.Invoke(f, {tree, New DragEventArgs(New DataObject(DataFormats.Text, "1" & BrasaZa.Globals.MyTagDelimiter(0) & "a.ID" & BrasaZa.Globals.MyTagDelimiter(0) & "ID"), 0, blank.X, blank.Y, DragDropEffects.Copy, DragDropEffects.Copy)})
            drop.Invoke(f, {tree, New DragEventArgs(New DataObject(folder), 0, blank.X, blank.Y, DragDropEffects.Move, DragDropEffects.Move)})
            Assert.Same(f.GetParentNode("Folders"), folder.ParentNode)
            Assert.Equal(0, folder.Nodes.Count)
        End Using
    End Sub
End Class
