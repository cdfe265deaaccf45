Imports System.Drawing
Imports System.IO
Imports Xunit
Imports XDoc.CRDocument

' Design a job in 011's designer: two program steps dropped from the palette on the canvas, connected, their
' properties set; saved to the server through 028's server file dialog, compiled (Build) and run from job control.
<Collection("server")>
Public Class DesignTests
    Private ReadOnly S As ServerProcess

    Public Sub New(ByVal Server As ServerProcess)
        S = Server
    End Sub

    ''' <summary>Drops a step of this kind from the palette on the canvas at (x, y).</summary>
    Friend Shared Function Drop(ByVal doc As CRClient.XFormDoc, ByVal kind As String, ByVal x As Integer, ByVal y As Integer) As CRObjectIcon
        Dim at As Point = doc.WorkArea.PointToScreen(New Point(x, y))
        Program.Raise(doc.WorkArea, "OnDragDrop", New DragEventArgs(New DataObject(DataFormats.Text, kind), 0, at.X, at.Y, DragDropEffects.Copy, DragDropEffects.Copy))
        Return CType(doc.XDoc.CRObjectArray(doc.XDoc.CRObjectArray.Count - 1), CRObjectIcon)
    End Function

    ''' <summary>The picture of a step on the canvas.</summary>
    Friend Shared Function Picture(ByVal doc As CRClient.XFormDoc, ByVal icon As CRObjectIcon) As Label
        Return doc.WorkArea.Controls.OfType(Of Label).First(Function(l) l.Tag Is icon)
    End Function

    ''' <summary>Connects two steps: the line button down, a drag from the first step's picture onto the second's.</summary>
    Friend Shared Sub Connect(ByVal p As Program, ByVal doc As CRClient.XFormDoc, ByVal a As CRObjectIcon, ByVal b As CRObjectIcon)
        p.Click("TB_LINE")
        Dim from As Label = Picture(doc, a), onto As Label = Picture(doc, b)
        Program.Raise(from, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Program.Raise(from, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, onto.Left - from.Left + 5, onto.Top - from.Top + 5, 0))
    End Sub

    ''' <summary>Types a value into the properties pane's row of this label for a step clicked on the canvas.</summary>
    Friend Shared Sub Type(ByVal doc As CRClient.XFormDoc, ByVal icon As CRObjectIcon, ByVal label As String, ByVal value As String)
        Dim pic As Label = Picture(doc, icon)
        Program.Raise(pic, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Program.Raise(pic, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Dim grid As DevExpress.XtraVerticalGrid.PropertyGridControl = Program.Ctl(Of DevExpress.XtraVerticalGrid.PropertyGridControl)(Program.Ctl(Of Control)(doc, "Properties"), "PropertyGrid1")
        Assert.Same(icon, grid.SelectedObject)
        Dim root As GridItem = grid.SelectedGridItem
        Do While root.Parent IsNot Nothing
            root = root.Parent
        Loop
        Dim items As New List(Of GridItem)
        Dim walk As Action(Of GridItem) = Sub(g)
                                              items.Add(g)
                                              For Each c As GridItem In g.GridItems
                                                  walk(c)
                                              Next
                                          End Sub
        walk(root)
        items.First(Function(g) g.Label = label).Select()
        grid.EditingValue = value
    End Sub

    <Fact>
    Public Sub DesignedJob_IsSavedCompiledAndRuns()
        Dim marker As String = Path.Combine(Path.GetTempPath(), "designed_" & Guid.NewGuid.ToString("N"))
        Dim name As String = "Designed" & Now.ToString("HHmmssfff")
        Dim p As New Program
        p.Answer("CompilerValidation", Function(f) Program.FindButton(f, "Run") IsNot Nothing, Sub(f) Program.FindButton(f, "Run").PerformClick())
        Try
            Dim doc As CRClient.XFormDoc = p.Design(S.Port, name, "echo first > '" & marker & "'", "echo second >> '" & marker & "'")
            Assert.Equal(1, doc.XDoc.ConnectionArray.Count)

            p.Click("BUILD_EXECUTABLE")     ' saves first (a new design asks where), then compiles
            Assert.Equal(name, doc.Text)
            Assert.Empty(p.Messages)

            ' run it from job control (Build opened it): the job's row, then Run
            Dim jc As CRClient.JobControlForm = p.Main.MdiChildren.OfType(Of CRClient.JobControlForm).Single
            Assert.True(Program.PumpUntil(Function() Program.Row(jc, name) IsNot Nothing))
            Program.Row(jc, name).Selected = True
            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            Assert.True(Program.PumpUntil(Function() Program.Status(jc, name) = "Finished", 120))
            Assert.Equal({"first", "second"}, File.ReadAllLines(marker))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub StepClicked_IsEditedInThePropertiesPane_AndSavedSo()
        Dim name As String = "Props" & Now.ToString("HHmmssfff")
        Dim p As New Program
        Try
            Dim doc As CRClient.XFormDoc = p.Design(S.Port, name, "true")
            Dim run As ExecCRObjectIcon = CType(doc.XDoc.CRObjectArray(0), ExecCRObjectIcon)
            Type(doc, run, "Command", "/usr/bin/env")              ' typed in the pane's editor
            Assert.Equal("/usr/bin/env", run.Command)
            p.Click("FILE_SAVE")
            Assert.Contains("/usr/bin/env", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SharedDomain", "Jobs", name & ".xml")))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ServerFileDialog_ListsEachFolderOnce()
        Dim folder As String = "Folder" & Now.ToString("HHmmssfff")
        Directory.CreateDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SharedDomain", "Jobs", folder))
        Dim listed As New List(Of String)
        Dim p As New Program
        Try
            p.NewDesign(S.Port, folder & "Job")
            p.Answer("CRSelectJob", Sub(f)
                                        Dim tree As TreeView = Program.Ctl(Of TreeView)(f, "TreeView1")
                                        Program.PumpUntil(Function() tree.Nodes.Count > 0 AndAlso tree.Nodes(0).Nodes.Cast(Of TreeNode).Any(Function(n) n.Text = folder), 30)
                                        Program.PumpUntil(Function() False, 2)     ' any further listing of the root comes in meanwhile
                                        listed.AddRange(tree.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                                        Program.SaveAs(f, folder & "Job")
                                    End Sub)
            p.Click("FILE_SAVE")
            Assert.Single(listed.Where(Function(t) t = folder))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ArgumentsTypedInThePropertiesPane_AreBuilt_AndClosingAsksToSave()
        Dim marker As String = Path.Combine(Path.GetTempPath(), "pane_" & Guid.NewGuid.ToString("N"))
        Dim name As String = "Pane" & Now.ToString("HHmmssfff")
        Dim p As New Program
        Try
            Dim doc As CRClient.XFormDoc = p.Design(S.Port, name, "echo first > '" & marker & "'")
            p.Click("FILE_SAVE")
            p.Click("VIEW_PROPERTIES")
            Dim run As ExecCRObjectIcon = CType(doc.XDoc.CRObjectArray(0), ExecCRObjectIcon)
            Dim pic As Label = Picture(doc, run)
            Program.Raise(pic, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Program.Raise(pic, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Dim grid As DevExpress.XtraVerticalGrid.PropertyGridControl = Program.Ctl(Of DevExpress.XtraVerticalGrid.PropertyGridControl)(Program.Ctl(Of Control)(doc, "Properties"), "PropertyGrid1")
            ' the arguments' row picked in the pane, the text typed in its editor and Enter pressed
            Dim type As Action(Of String) = Sub(text)
                                                Dim root As GridItem = grid.SelectedGridItem
                                                Do While root.Parent IsNot Nothing
                                                    root = root.Parent
                                                Loop
                                                root.GridItems("Program").GridItems("CommandLineArguments").Select()
                                                Dim view As Control = grid.Controls(0).Controls(0)       ' Mono's grid view (in the grid's border) and its editor
                                                Dim editor As TextBox = view.Controls(0).Controls.OfType(Of TextBox).Single
                                                editor.Text = text
                                                GetType(Control).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(editor, New Object() {Keys.Enter})
                                            End Sub
            type("-c ""echo second > '" & marker & "'""")
            Dim jc As CRClient.JobControlForm = p.Build(name)
            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            Assert.True(Program.PumpUntil(Function() Program.Status(jc, name) = "Finished", 120))
            Assert.Equal({"second"}, File.ReadAllLines(marker))

            doc.Activate()      ' back to the design from job control
            Application.DoEvents()
            type("-c ""echo third > '" & marker & "'""")
            doc.Close()
            Assert.Contains(p.Messages, Function(m) m.Contains("Save Changes to " & name & "?"))
        Finally
            p.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ClosingAChangedDesign_WithYesToSave_ClosesItOnlyOnceSaved()
        Dim name As String = "Keep" & Now.ToString("HHmmssfff")
        Dim p As New Program With {.Confirm = True}     ' "Save Changes?" answered Yes
        Try
            Dim doc As CRClient.XFormDoc = p.NewDesign(S.Port, name)
            Drop(doc, "EXEC", 60, 60)
            p.Answer("CRSelectJob", Sub(f) f.Close())     ' the save's file dialog cancelled
            doc.Close()
            Assert.Contains(p.Messages, Function(m) m.Contains("Save Changes to "))
            Assert.False(doc.IsDisposed)
            Assert.Contains(doc, p.Main.MdiChildren)
            p.Answer("CRSelectJob", Sub(f) Program.SaveAs(f, name))
            doc.Close()
            Assert.True(Program.PumpUntil(Function() doc.IsDisposed, 30))
        Finally
            p.Stop()
        End Try
    End Sub
End Class
