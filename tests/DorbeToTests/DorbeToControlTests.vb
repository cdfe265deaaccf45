Imports DorbeTo
Imports DorbeTo.CRReflection
Imports Xunit

''' <summary>The reflected member lists, written once as cache files into a temporary folder.</summary>
Public Class CorlibCache
    Implements IDisposable

    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "DorbeToTests-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Corlib As CRCorLibMethods

    Public Sub New()
        IO.Directory.CreateDirectory(Folder)
        Corlib = New CRCorLibMethods(Folder, False)
        Corlib.InitControl(CRCorLibMethods.SyntaxLanguages.VisualBasic)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        IO.Directory.Delete(Folder, True)
    End Sub
End Class

Public Class DorbeToControlTests
    Implements IClassFixture(Of CorlibCache)

    Private ReadOnly m_Cache As CorlibCache

    Public Sub New(ByVal cache As CorlibCache)
        m_Cache = cache
    End Sub

    <Fact>
    Public Sub MemberListAfterADotOnAFrameworkTypeInsertsThePickedMember()
        Using host As New EditorHost("VBNET", m_Cache.Corlib)
            EditorHost.Type("x = System.String.")
            Dim list As ListBox = EditorHost.PopUp(Of ListBox)()
            Assert.NotNull(list)
            Dim names As List(Of String) = list.Items.Cast(Of CREditors.PopUpTypesList.TriggerListItem)().Select(Function(i) i.Display).ToList()
            Assert.Contains("Concat", names)
            Assert.Contains("IsNullOrEmpty", names)

            EditorHost.Type("IsNullOr")
            Assert.Equal("IsNullOrEmpty", CType(list.SelectedItem, CREditors.PopUpTypesList.TriggerListItem).Display)
            EditorHost.Type("(")
            Assert.Equal("x = System.String.IsNullOrEmpty(", host.Editor.Text)
            Assert.Equal(host.Editor.Text.Length, host.Editor.ActiveTextAreaControl.Caret.Offset)
        End Using
    End Sub

    <Fact>
    Public Sub OpenParenthesisShowsTheMethodsSignatures()
        Using host As New EditorHost("VBNET", m_Cache.Corlib)
            host.Editor.Text = "x = System.String.Concat"
            host.Editor.ActiveTextAreaControl.Caret.Offset = host.Editor.Text.Length
            EditorHost.Type("(")
            Dim tip As Label = EditorHost.PopUp(Of Label)()
            Assert.NotNull(tip)
            Dim concats As Integer = GetType(String).GetMethods().Count(Function(m) m.Name = "Concat")
            Assert.StartsWith("1 of " & concats & ": Concat(", tip.Text)
            Assert.Contains("Returns: System.String", tip.Text)
            Assert.Equal("x = System.String.Concat(", host.Editor.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AVariableDeclaredOnTheLineAboveListsItsTypesMembers()
        Using host As New EditorHost("VBNET", m_Cache.Corlib)
            EditorHost.Type("Dim when As DateTime")
            EditorHost.Key(Keys.Enter)
            Dim waited As New Diagnostics.Stopwatch
            waited.Start()
            While m_Cache.Corlib.GetTriggerList("when").Count = 0 AndAlso waited.ElapsedMilliseconds < 10000
                EditorHost.Pump()
            End While
            EditorHost.Type("when.")
            Dim list As ListBox = EditorHost.PopUp(Of ListBox)()
            Assert.NotNull(list)
            Assert.Contains("AddDays", list.Items.Cast(Of CREditors.PopUpTypesList.TriggerListItem)().Select(Function(i) i.Display))
        End Using
    End Sub

    <Fact>
    Public Sub CustomTriggersListTheirOwnEntries()
        Using host As New EditorHost("ANSISQL", Nothing)
            host.Editor.CustomTriggers = True
            host.Editor.AddTrigger("Orders", New ArrayList From {New CREditors.PopUpTypesList.TriggerListItem("OrderId", 3), New CREditors.PopUpTypesList.TriggerListItem("Amount", 4)})
            EditorHost.Type("Orders.")
            Dim list As ListBox = EditorHost.PopUp(Of ListBox)()
            Assert.NotNull(list)
            Assert.Equal({"Amount", "OrderId"}, list.Items.Cast(Of CREditors.PopUpTypesList.TriggerListItem)().Select(Function(i) i.Display).OrderBy(Function(s) s))
        End Using
    End Sub

    <Fact>
    Public Sub AReadOnlyEditorTakesNoTyping()
        Using host As New EditorHost("ANSISQL", Nothing)
            host.Editor.Text = "SELECT 1"
            host.Editor.Editable = False
            EditorHost.Type("x")
            Assert.Equal("SELECT 1", host.Editor.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AReadOnlyEditorWithoutPopupListsTakesNoTyping()
        Using host As New EditorHost("ANSISQL", Nothing)
            host.Editor.Text = "SELECT 1"
            host.Editor.PopupListsEnabled = False
            host.Editor.Editable = False
            EditorHost.Type("x")
            Assert.Equal("SELECT 1", host.Editor.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SelectCopyCutPasteAndSelectAll()
        Using host As New EditorHost("ANSISQL", Nothing)
            Dim ed As DorbeToControl = host.Editor
            ed.Text = "SELECT a" & vbCrLf & "FROM t"
            ed.SelectText(7, 8)
            Assert.Equal("a" & vbCrLf & "FROM ", ed.SelectedText())
            Assert.Equal(7, ed.SelectionStart())
            Assert.Equal(8, ed.SelectionLength())

            ed.Copy()
            ed.Cut()
            Assert.Equal("SELECT t", ed.Text)
            Assert.Null(ed.SelectedText())
            ed.Paste()
            ed.Paste()
            Assert.Equal("SELECT a" & vbCrLf & "FROM a" & vbCrLf & "FROM t", ed.Text)

            ed.SelectAll()
            Assert.Equal(ed.Text, ed.SelectedText())
            ed.DeleteSelected()
            Assert.Equal("", ed.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheReflectionCacheIsWrittenAndReadBack()
        Dim names As String() = {"mscorlib", "System", "System.Windows.Forms", "System.Drawing", "System.Data", "System.Xml", "System.Web", "Microsoft.VisualBasic"}
        Dim written As Dictionary(Of String, Date) = names.ToDictionary(Function(n) n, Function(n) IO.File.GetLastWriteTimeUtc(IO.Path.Combine(m_Cache.Folder, n & ".xml")))
        Assert.DoesNotContain(Date.FromFileTimeUtc(0), written.Values)
        Assert.Equal({"mscorlib", "System", "System.Data", "System.Xml", "System.Web", "Microsoft.VisualBasic"}, IO.File.ReadAllLines(IO.Path.Combine(m_Cache.Folder, "DefaultLibs.txt")))

        Dim again As New CRCorLibMethods(m_Cache.Folder, False)
        again.InitControl(CRCorLibMethods.SyntaxLanguages.VisualBasic)
        Assert.True(again.DoneLoading)
        Assert.Equal(written, names.ToDictionary(Function(n) n, Function(n) IO.File.GetLastWriteTimeUtc(IO.Path.Combine(m_Cache.Folder, n & ".xml"))))
        Assert.Equal(m_Cache.Corlib.GetTriggerList("System.String").Count, again.GetTriggerList("System.String").Count)
        Dim concat As Method = CType(again.GetMethodCompletion("System.String.Concat", False)(0), Method)
        Assert.Equal("System.String", concat.ReturnType)
        Assert.NotEmpty(concat.pParams)
    End Sub

    <Fact>
    Public Sub PrettyCodeIndentsTheMemberAfterAnEndSubAtItsLevel()
        Dim pc As New CREditors.CRVBPrettyCode With {.TextIn = "Public Class A" & vbLf & "Public Sub F()" & vbLf & "x = 1" & vbLf & "End Sub" & vbLf & "Public Sub G()" & vbLf & "End Sub" & vbLf & "End Class"}
        pc.PrettyCode()
        Assert.Equal({"Public Class A", vbTab & "Public Sub F()", vbTab & vbTab & "x = 1", vbTab & "End Sub", vbTab & "Public Sub G()", vbTab & "End Sub", "End Class", ""}, pc.TextOut.ToString.Split(CChar(vbLf)))
    End Sub
End Class
