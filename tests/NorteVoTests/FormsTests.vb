Imports System.IO
Imports System.Windows.Forms
Imports NorteVo
Imports Xunit

''' <summary>The library's forms opened as their callers open them, under Xvfb.</summary>
Public Class FormsTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

    ''' <summary>Runs the message loop until done() holds or the time is up.</summary>
    Private Shared Function PumpUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do Until done() OrElse Date.Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    Private Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Hands the next form of type T that opens to answer, and gives back what answer returned.</summary>
    Private Shared Function AnswerNext(Of T As Form)(ByVal answer As Func(Of T, String)) As Func(Of String)
        Dim result As String = Nothing
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If TypeOf f Is T AndAlso f.Visible Then
                                        tm.Stop()
                                        Try
                                            result = answer(DirectCast(f, T))
                                        Catch ex As Exception
                                            result = ex.Message
                                            f.Close()
                                        End Try
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return Function() result
    End Function

    ''' <summary>Presses a button of the next message box that opens and gives back its text.</summary>
    Private Shared Function AnswerNextMessageBox(ByVal button As String) As Func(Of String)
        Return AnswerNext(Of bsMsgBox)(Function(f)
                                           Find(Of Button)(f, button).PerformClick()
                                           Return f.Message
                                       End Function)
    End Function

    ''' <summary>Deletes the favourites files that MyFavoriteReportsFile keeps for this server.</summary>
    Private Shared Sub DeleteFavourites(ByVal server As String)
        For Each file As String In Directory.GetFiles(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "ELDENIA"), "Favorites_" & server & "_*")
            IO.File.Delete(file)
        Next
    End Sub

    <Fact>
    Public Sub MessageBox_ReturnsTheButtonPressed_UnderTheCallersNames()
        Dim shown = AnswerNextMessageBox("btnYes")
        Dim answer = Globals.bsMessageBox("Delete the selected rows?", bsMsgBox.Buttons.bsYesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?")
        Assert.Equal("Delete the selected rows?", shown())
        Assert.Equal(bsMsgBox.ReturnValues.RESULT_Yes, answer)
        shown = AnswerNextMessageBox("btnOK")
        Assert.Equal(bsMsgBox.ReturnValues.Ok, Globals.bsMessageBox("Done"))
    End Sub

    <Fact>
    Public Sub Explorer_ShowsTheServersWorldFoldersAndTheirDocuments()
        S.AddDocument("WORLD", "/World/Sales/Orders.XML", "Orders", S.AdminId)
        Using f As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Explorer, S.Url)
            f.CurrentUserId = S.AdminId
            f.Show()
            Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
            Assert.True(PumpUntil(Function() tree.Nodes.Count > 0), "the world tree did not load")
            Dim root = tree.Nodes(0)
            Dim sales = (From n As DevExpress.XtraTreeList.Nodes.TreeListNode In root.Nodes Where CStr(n(0)) = "Sales").Single
            tree.FocusedNode = sales
            Dim grid = Find(Of DevExpress.XtraGrid.GridControl)(f, "grd")
            Assert.True(PumpUntil(Function() grid.Rows.Count > 0), "the folder's documents were not listed")
            Dim view = DirectCast(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            Dim names = (From i In Enumerable.Range(0, grid.Rows.Count) Select CType(view.GetDataRow(i)("BSDirNode"), BlueSkyDirectoryNode).Name).ToList
            Assert.Contains("Orders", names)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Favourites_AreKeptPerServerAndUser_AndTheTreeShowsThemByFolder()
        Dim server As String = "srv" & Guid.NewGuid.ToString("N")
        Dim f As New MyFavoriteReportsFile(server, "ann")
        f.AddUpdateFavorite("Sales", "OWNER", "Q1", "/World/Q1.XML", "first", 0)
        f.AddUpdateFavorite("Sales", "SHARED", "Q2", "/World/Q2.XML", "", 0)
        f.AddUpdateFavorite("Sales", "OWNER", "Q1", "/world/q1.xml", "changed", 0)
        f.Cleanup()
        f = New MyFavoriteReportsFile(server, "ann")
        Assert.Equal(2, f.Favorites.Count)
        Assert.Equal("changed", f.Favorites(0).Comment)
        Assert.NotEqual(f.Favorites(0).Ordinal, f.Favorites(1).Ordinal)
        Assert.Equal(0, New MyFavoriteReportsFile(server, "bob").Favorites.Count)
        f.RenameFolder("sales", "Regional")
        f.MoveReport("/World/Q2.XML", "Other")
        f.RemoveFavorite("/WORLD/Q1.XML")
        Using tree As New FavoritesTree
            tree.LoadTheTree(server, "ann", "Other", True)
            Dim favTree = Find(Of DevExpress.XtraTreeList.TreeList)(tree, "FavTree")
            Assert.Equal({"Other"}, (From n As DevExpress.XtraTreeList.Nodes.TreeListNode In favTree.Nodes Select CStr(n(0))).ToArray)
            Dim report = favTree.Nodes(0).Nodes(0)
            Assert.Equal("Q2", CStr(report(0)))
            Assert.Equal("SHARED", CType(report.Tag, FavoriteReportObject).OwnershipType)
        End Using
        DeleteFavourites(server)
    End Sub

    <Fact>
    Public Sub Favourites_AReportOutsideAnyFolder_IsRemovedFromTheTree()
        Dim server As String = "srv" & Guid.NewGuid.ToString("N")
        Dim f As New MyFavoriteReportsFile(server, "ann")
        f.AddUpdateFavorite("Sales", "OWNER", "Loose", "/World/Loose.XML", "", 0)
        f.AddUpdateFavorite("Sales", "OWNER", "Q1", "/World/Q1.XML", "", 0)
        f.MoveReport("/World/Loose.XML", "")
        f.Cleanup()
        Try
            Using tree As New FavoritesTree
                tree.LoadTheTree(server, "ann", "", True)
                Dim favTree = Find(Of DevExpress.XtraTreeList.TreeList)(tree, "FavTree")
                favTree.FocusedNode = (From n As DevExpress.XtraTreeList.Nodes.TreeListNode In favTree.Nodes Where CStr(n(0)) = "Loose").Single
                Dim remove = DirectCast(GetType(FavoritesTree).GetProperty("mnuRemove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(tree), ToolStripMenuItem)
                remove.PerformClick()
                Assert.Equal({"Sales"}, (From n As DevExpress.XtraTreeList.Nodes.TreeListNode In favTree.Nodes Select CStr(n(0))).ToArray)
            End Using
            Assert.Equal({"Q1"}, (From r As FavoriteReportObject In New MyFavoriteReportsFile(server, "ann").Favorites Select r.ReportName).ToArray)
        Finally
            DeleteFavourites(server)
        End Try
    End Sub

    <Fact>
    Public Sub LocalExplorer_ShowsTheWorkingFoldersAndTheirFiles()
        Dim root As String = Path.Combine(Path.GetTempPath(), "local" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "Plans"))
        IO.File.WriteAllText(Path.Combine(root, "Plans", "Budget.XML"), "<x/>")
        Try
            Using f As New LocalOpenSaveForm(root, LocalOpenSaveForm.DialogTypes.Explorer, "*.XML", ".XML")
                f.Show()
                Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
                Assert.True(PumpUntil(Function() tree.Nodes.Count > 0), "the folder tree did not load")
                Dim plans = tree.Nodes(0).Nodes(0)
                Assert.Equal("Plans", CStr(plans(0)))
                Assert.Equal("Budget.XML", CType(plans.Tag, BlueSkyDirectoryNode).Nodes(0).FileName)
                f.Close()
            End Using
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub Explorer_NewFolder_IsNamedInTheFolderDialogAndMadeOnTheServer()
        Using f As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Explorer, S.Url)
            f.CurrentUserId = S.AdminId
            f.Show()
            Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
            Assert.True(PumpUntil(Function() tree.Nodes.Count > 0), "the world tree did not load")
            tree.FocusedNode = tree.Nodes(0)
            Dim asked = AnswerNext(Of EnterFolderName)(Function(d)
                                                           Find(Of TextBox)(d, "txtName").Text = "Plant"
                                                           Find(Of Button)(d, "btnOK").PerformClick()
                                                           Return d.Text
                                                       End Function)
            Find(Of Button)(f, "btnNewFolder").PerformClick()
            Assert.Equal("New Folder", asked())
            Assert.Contains("Plant", From n As DevExpress.XtraTreeList.Nodes.TreeListNode In tree.Nodes(0).Nodes Select CStr(n(0)))
            f.Close()
        End Using
        Assert.True(Directory.Exists(Path.Combine(S.Home.Replace("\", "/"), "World", "Plant")))
    End Sub

    <Fact>
    Public Sub Scheduler_BuildsTheScheduleChosenInTheForm()
        Using f As New BlueSkyScheduler.SchedulerForm("Nightly", "/World/Orders.XML", "admin", Nothing)
            f.Show()
            Application.DoEvents()
            Find(Of RadioButton)(f, "rdoEvery").Checked = True
            Dim days = Find(Of DevExpress.XtraEditors.CheckedListBoxControl)(f, "lstWeekDays")
            days.SetItemChecked(0, True)
            days.SetItemChecked(4, True)
            Find(Of DevExpress.XtraEditors.TimeEdit)(f, "txtRunAt").Time = New Date(2030, 1, 1, 6, 30, 0)
            Find(Of Button)(f, "btnOK").PerformClick()
            Assert.True(f.Status)
            Dim s = f.SchedulerObject.SchedulerObj
            Assert.Equal("Nightly", s.JobName)
            Assert.Equal("/World/Orders.XML", s.JobPath)
            Assert.True(s.rdoEvery)
            Assert.Equal("Mon,Fri", s.lstDays)
            Dim nextRun As Date = s.CalculateNextRun(New Date(2030, 1, 2, 12, 0, 0))
            Assert.Equal(New Date(2030, 1, 4, 6, 30, 0), nextRun)
        End Using
    End Sub

    <Fact>
    Public Sub KpiViewer_DownloadsTheUsersWorkbooksAndShowsEachInATab()
        Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim summary = book.CreateSheet("Summary")
        summary.CreateRow(0).CreateCell(0).SetCellValue("Revenue")
        summary.GetRow(0).CreateCell(1).SetCellValue(42)
        book.CreateSheet("ZENTAVIO_Data").CreateRow(0).CreateCell(0).SetCellValue("raw")
        Dim folder As String = S.Home & "/KPISpreadsheets/admin"
        Directory.CreateDirectory(folder)
        Using fs As New FileStream(Path.Combine(folder, "Sales.xls"), FileMode.Create)
            book.Write(fs)
        End Using
        Dim kpis As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "BlueSkyAnalytics", "KPIs")
        Try
            Using v As New KPISpreadsheetView(S.Url, S.AdminId, "admin")
                v.Show()
                Find(Of Button)(v, "btnDownload").PerformClick()
                Dim tabs = Find(Of DevExpress.XtraTab.XtraTabControl)(v, "tabs")
                Assert.True(PumpUntil(Function() v.Controls.Find("tpSales", True).Length > 0), "no tab for the workbook")
                Dim view = DirectCast(v.Controls.Find("tpSales", True)(0).Controls(0), SpreadsheetGear.Windows.Forms.WorkbookView)
                Assert.Equal("Summary", view.ActiveWorksheet.Name)
                Assert.Equal("Revenue", CStr(view.Rows(0).Cells(0).Value))
                Assert.Equal("42", CStr(view.Rows(0).Cells(1).Value))
                Assert.Equal(SpreadsheetGear.SheetVisibility.VeryHidden, view.ActiveWorkbook.Worksheets(1).Visible)
                v.Close()
            End Using
        Finally
            If Directory.Exists(kpis) Then Directory.Delete(kpis, True)
        End Try
    End Sub

    <Fact>
    Public Sub KpiViewer_ASecondDownload_ShowsTheNewWorkbookInPlaceOfTheOld()
        Dim folder As String = S.Home & "/KPISpreadsheets/admin"
        Directory.CreateDirectory(folder)
        Dim kpis As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "BlueSkyAnalytics", "KPIs")
        Try
            Using v As New KPISpreadsheetView(S.Url, S.AdminId, "admin")
                v.Show()
                For Each revenue As Integer In {42, 43}
                    Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
                    book.CreateSheet("Summary").CreateRow(0).CreateCell(0).SetCellValue(revenue)
                    Using fs As New FileStream(Path.Combine(folder, "Sales.xls"), FileMode.Create)
                        book.Write(fs)
                    End Using
                    Find(Of DevExpress.XtraTab.XtraTabControl)(v, "tabs").SelectedTabPage = Find(Of DevExpress.XtraTab.XtraTabPage)(v, "tpPublic")
                    Find(Of Button)(v, "btnDownload").PerformClick()
                    Dim shown As String = CStr(revenue)
                    Assert.True(PumpUntil(Function() v.Controls.Find("tpSales", True).Length > 0 AndAlso
                                              v.Controls.Find("tpSales", True)(0).Controls.OfType(Of SpreadsheetGear.Windows.Forms.WorkbookView).Any(Function(w) CStr(w.Rows(0).Cells(0).Value) = shown)), "the workbook was not shown")
                Next
                Dim view = DirectCast(Assert.Single(v.Controls.Find("tpSales", True)(0).Controls), SpreadsheetGear.Windows.Forms.WorkbookView)
                Assert.Equal("43", CStr(view.Rows(0).Cells(0).Value))
                v.Close()
            End Using
        Finally
            If Directory.Exists(kpis) Then Directory.Delete(kpis, True)
            File.Delete(Path.Combine(folder, "Sales.xls"))
        End Try
    End Sub

    <Fact>
    Public Sub RecentlyShared_ListsTheWorkbooksSharedWithTheUser_AndOpensOne()
        Dim report As Integer = S.AddDocument("OLAPREPORT", "/OlapReports/admin/Margins.XML", "Margins", S.AdminId)
        Dim carl As Integer = CInt(S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD) VALUES (@p0, @p1); SELECT last_insert_rowid()", "carl", "x"))
        S.Proxy().AddLatestSharedWorkbook(report, New Object() {"carl"}, "c")
        Using host As New Form, list As New RecentlySharedReports("carl", carl, S.Url, 60)
            host.Controls.Add(list)
            host.Show()
            Dim opened As String = Nothing
            AddHandler list.OpenWorkbook, Sub(location) opened = location
            list.InitData()
            Dim lv = Find(Of ListView)(list, "lvObjects")
            Assert.True(PumpUntil(Function() lv.Items.Count > 0 AndAlso lv.Items(0).Text <> ""), "the shared workbooks were not listed")
            Assert.Equal("Margins", lv.Items(0).Text)
            lv.Items(0).Selected = True
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lv, {EventArgs.Empty})
            Assert.EndsWith("Margins.XML", opened)
        End Using
    End Sub

    <Fact>
    Public Sub Versions_ASnapshotIsMadeOnTheServerAndListed()
        S.AddDocument("WORLD", "/World/Snap.XML", "Snap", S.AdminId)
        Using f As New VersionManagement(S.Home & "/World/Snap.XML", "admin", "WORLD", S.Url, S.Sep)
            f.Show()
            Application.DoEvents()
            Dim versions = Find(Of ListBox)(f, "lstVersions")
            Assert.Equal(0, versions.Items.Count)
            Dim said = AnswerNextMessageBox("btnOK")
            Find(Of Button)(f, "btnCreateSnapshot").PerformClick()
            Assert.Equal("New version snapshot has been created!", said())
            Assert.Equal(1, versions.Items.Count)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Explorer_DeletingAWorld_ListsTheQueriesBuiltOnItAndDeletesThemToo()
        Dim world As Integer = S.AddDocument("WORLD", "/World/Doomed.XML", "Doomed", S.AdminId)
        Dim query As Integer = S.AddDocument("QUERY", "/Queries/OnDoomed.XML", "OnDoomed", S.AdminId)
        S.Exec("UPDATE OBJECTS SET SOURCE_ID = @p0, SOURCE_TYPE = @p1 WHERE OBJECT_ID = @p2", world, "WORLD", query)
        Using f As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Explorer, S.Url)
            f.CurrentUserId = S.AdminId
            f.Show()
            Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
            Dim grid = Find(Of DevExpress.XtraGrid.GridControl)(f, "grd")
            Dim view = DirectCast(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            Assert.True(PumpUntil(Function() grid.Rows.Count > 0), "the world folder was not listed")
            view.FocusedRowHandle = (From i In Enumerable.Range(0, grid.Rows.Count) Where CType(view.GetDataRow(i)("BSDirNode"), BlueSkyDirectoryNode).Name = "Doomed").Single
            Dim listed = AnswerNext(Of QueriesAffected)(Function(d)
                                                            Dim names As String = String.Join(",", From r As Data.DataRow In d.DataTable.Rows Select CStr(r("QUERY")))
                                                            Find(Of Button)(d, "btnYes").PerformClick()
                                                            Return names
                                                        End Function)
            Find(Of Button)(f, "btnDelete").PerformClick()
            Assert.Equal("OnDoomed", listed())
            f.Close()
        End Using
        Assert.False(IO.File.Exists(S.Home & "/World/Doomed.XML"))
        Assert.False(IO.File.Exists(S.Home & "/Queries/OnDoomed.XML"))
    End Sub

    <Fact>
    Public Sub SaveDialog_GivesTheServerPathOfTheNameTypedInTheChosenFolder()
        S.AddDocument("WORLD", "/World/Plans/Existing.XML", "Existing", S.AdminId)
        Using f As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Save, S.Url)
            f.CurrentUserId = S.AdminId
            f.Show()
            Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
            Assert.True(PumpUntil(Function() tree.Nodes.Count > 0), "the world tree did not load")
            tree.FocusedNode = (From n As DevExpress.XtraTreeList.Nodes.TreeListNode In tree.Nodes(0).Nodes Where CStr(n(0)) = "Plans").Single
            Application.DoEvents()
            Find(Of TextBox)(f, "txtFileName").Text = "Existing"
            Dim refused = AnswerNextMessageBox("btnOK")
            Find(Of Button)(f, "btnOK").PerformClick()
            Assert.Equal("Existing already exists.  You cannot overwrite an existing file", refused())
            Assert.False(f.Status)
            Find(Of TextBox)(f, "txtFileName").Text = "Budget"
            Find(Of Button)(f, "btnOK").PerformClick()
            Assert.True(f.Status)
            Assert.Equal("Budget.XML", f.FileName)
            Assert.EndsWith("Plans\Budget.XML", f.FullPath.Replace("/", "\"))
        End Using
    End Sub

    <Fact>
    Public Sub Explorer_DeletingAFolder_AsksFirst_AndNoKeepsIt()
        Dim folder As String = Path.Combine(S.Home.Replace("\", "/"), "World", "Spare")
        Directory.CreateDirectory(folder)
        Using f As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Explorer, S.Url)
            f.CurrentUserId = S.AdminId
            f.Show()
            Dim grid = Find(Of DevExpress.XtraGrid.GridControl)(f, "grd")
            Dim view = DirectCast(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            Assert.True(PumpUntil(Function() grid.Rows.Count > 0), "the world folder was not listed")
            view.FocusedRowHandle = (From i In Enumerable.Range(0, grid.Rows.Count) Where CType(view.GetDataRow(i)("BSDirNode"), BlueSkyDirectoryNode).Name = "Spare").Single
            Dim asked = AnswerNextMessageBox("btnNo")
            Find(Of Button)(f, "btnDelete").PerformClick()
            Assert.Equal("Delete Folder: Spare?", asked())
            Assert.True(Directory.Exists(folder))
            asked = AnswerNextMessageBox("btnYes")
            Find(Of Button)(f, "btnDelete").PerformClick()
            Assert.Equal("Delete Folder: Spare?", asked())
            f.Close()
        End Using
        Assert.False(Directory.Exists(folder))
    End Sub

    <Fact>
    Public Sub SaveDialog_AFolderTypedBeforeTheName_IsTheFolderSavedIn_WhateverTheCaseOfXml()
        S.AddDocument("WORLD", "/World/Depot/Stock.XML", "Stock", S.AdminId)
        S.AddDocument("WORLD", "/World/Region/Map.XML", "Map", S.AdminId)
        Using f As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Save, S.Url)
            f.CurrentUserId = S.AdminId
            f.Show()
            Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
            Assert.True(PumpUntil(Function() tree.Nodes.Count > 0), "the world tree did not load")
            tree.FocusedNode = (From n As DevExpress.XtraTreeList.Nodes.TreeListNode In tree.Nodes(0).Nodes Where CStr(n(0)) = "Depot").Single
            Application.DoEvents()
            Find(Of TextBox)(f, "txtFileName").Text = "Region\Plan.XML"
            Find(Of Button)(f, "btnOK").PerformClick()
            Assert.True(f.Status)
            Assert.Equal("Plan.XML", f.FileName)
            Assert.EndsWith("World\Region\Plan.XML", f.FullPath.Replace("/", "\"))
        End Using
    End Sub

    <Fact>
    Public Sub Explorer_AddToFavourites_SavesTheDocumentInTheUsersFavourites()
        S.AddDocument("WORLD", "/World/Fav/Liked.XML", "Liked", S.AdminId)
        Dim server As String = "fav" & Guid.NewGuid.ToString("N")
        Using f As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Explorer, S.Url)
            f.CurrentUserId = S.AdminId
            f.CurrentServerName = server
            f.Show()
            Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
            Assert.True(PumpUntil(Function() tree.Nodes.Count > 0), "the world tree did not load")
            tree.FocusedNode = (From n As DevExpress.XtraTreeList.Nodes.TreeListNode In tree.Nodes(0).Nodes Where CStr(n(0)) = "Fav").Single
            Dim grid = Find(Of DevExpress.XtraGrid.GridControl)(f, "grd")
            Assert.True(PumpUntil(Function() grid.Rows.Count > 0), "the folder was not listed")
            DirectCast(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).FocusedRowHandle = 0
            Dim asked = AnswerNext(Of FavoriteReportsForm)(Function(d)
                                                               Find(Of DevExpress.XtraEditors.ComboBoxEdit)(d, "cboGroups").Text = "Plans"
                                                               Find(Of Button)(d, "btnOK").PerformClick()
                                                               Return d.Text
                                                           End Function)
            grid.ContextMenuStrip.Items.Find("AddToFavoritesToolStripMenuItem", True)(0).PerformClick()
            Assert.NotNull(asked())
        End Using
        Dim favs = New MyFavoriteReportsFile(server, "admin").Favorites
        Assert.Equal(1, favs.Count)
        Assert.Equal("Plans", favs(0).GroupName)
        Assert.Equal("OWNER", favs(0).OwnershipType)
        Assert.EndsWith("Liked.XML", favs(0).ReportPath)
        DeleteFavourites(server)
    End Sub

    <Fact>
    Public Sub FolderPicker_FocusesThePresetFolderAndReturnsTheOnePicked()
        Dim root As New BlueSkyDirectoryNode With {.Name = "World", .FullPath = "H:\World", .Type = BlueSkyDirectoryNode.NodeTypes.Directory}
        Dim sales As New BlueSkyDirectoryNode With {.Name = "Sales", .FullPath = "H:\World\Sales", .Type = BlueSkyDirectoryNode.NodeTypes.Directory}
        Dim east As New BlueSkyDirectoryNode With {.Name = "East", .FullPath = "H:\World\Sales\East", .Type = BlueSkyDirectoryNode.NodeTypes.Directory}
        root.Nodes.Add(sales)
        sales.Nodes.Add(east)
        Using f As New SelectFromDirectoryTree(root, "World")
            f.SelectedNode = east
            f.Show()
            Application.DoEvents()
            Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
            Assert.Equal("East", CStr(tree.FocusedNode(0)))
            tree.FocusedNode = tree.FocusedNode.ParentNode
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {EventArgs.Empty})
            Assert.True(f.Status)
            Assert.Same(sales, f.SelectedNode)
        End Using
    End Sub

    <Fact>
    Public Sub LocalSaveDialog_RefusesAnExistingFileAndGivesThePathOfANewOne()
        Dim root As String = Path.Combine(Path.GetTempPath(), "local" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "Plans"))
        IO.File.WriteAllText(Path.Combine(root, "Plans", "Budget.XML"), "<x/>")
        Try
            Using f As New LocalOpenSaveFormV2(root, LocalOpenSaveFormV2.DialogTypes.SaveAs, "*.XML", ".XML")
                f.Show()
                Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
                Assert.True(PumpUntil(Function() tree.Nodes.Count > 0), "the folder tree did not load")
                tree.FocusedNode = tree.Nodes(0).Nodes(0)
                Application.DoEvents()
                Find(Of TextBox)(f, "txtFileName").Text = "Budget"
                Dim refused = AnswerNextMessageBox("btnOK")
                Find(Of Button)(f, "btnOK").PerformClick()
                Assert.Equal("Budget already exists.  You cannot overwrite an existing file", refused())
                Assert.False(f.Status)
                Find(Of TextBox)(f, "txtFileName").Text = "Forecast"
                Find(Of Button)(f, "btnOK").PerformClick()
                Assert.True(f.Status)
                Assert.EndsWith("Plans\Forecast.XML", f.FullPath.Replace("/", "\"))
            End Using
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

    <Fact>
    Public Sub Explorer_DroppingAWorldOnAFolder_MovesItOnTheServer()
        S.AddDocument("WORLD", "/World/From/Moving.XML", "Moving", S.AdminId)
        Directory.CreateDirectory(S.Home & "/World/To")
        Using f As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Explorer, S.Url)
            f.CurrentUserId = S.AdminId
            f.Show()
            Dim tree = Find(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
            Assert.True(PumpUntil(Function() tree.Nodes.Count > 0), "the world tree did not load")
            Dim folder = Function(name As String) (From n As DevExpress.XtraTreeList.Nodes.TreeListNode In tree.Nodes(0).Nodes Where CStr(n(0)) = name).Single
            tree.FocusedNode = folder("From")
            Dim grid = Find(Of DevExpress.XtraGrid.GridControl)(f, "grd")
            Assert.True(PumpUntil(Function() grid.Rows.Count > 0), "the folder was not listed")
            Dim moving = CType(DirectCast(grid.MainView, DevExpress.XtraGrid.Views.Grid.GridView).GetDataRow(0)("BSDirNode"), BlueSkyDirectoryNode)
            Dim target = folder("To").Bounds
            Dim drop As Drawing.Point = tree.PointToScreen(New Drawing.Point(target.Left + 2, target.Top + target.Height \ 2))
            Dim e As New DragEventArgs(New DataObject(moving), 0, drop.X, drop.Y, DragDropEffects.Move, DragDropEffects.Move)
            GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, {e})
            f.Close()
        End Using
        Assert.True(IO.File.Exists(S.Home & "/World/To/Moving.XML"))
        Assert.False(IO.File.Exists(S.Home & "/World/From/Moving.XML"))
    End Sub

End Class
