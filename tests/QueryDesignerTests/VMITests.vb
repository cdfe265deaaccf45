Imports System.Windows.Forms
Imports QueryDesigner
Imports Xunit

''' <summary>039's VMI console from the main window, on the NorteNix tables it reads, made in MariaDB (the stand-in's settings name it).</summary>
Public Class VMITests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
        Exec("CREATE TABLE IF NOT EXISTS VMI_PARAMETERS (PARAMETER_NAME VARCHAR(60) PRIMARY KEY, PARAMETER_VALUE VARCHAR(200))")
        Exec("CREATE TABLE IF NOT EXISTS VMI_SUMMARY (CUSTOMER_ID VARCHAR(40), PROCESS_DATE DATETIME, PCT_COMPLETE INT, PCT_VALID DECIMAL(9,2)," &
             " NUM_FILES_RCVD INT, NUM_RECS_RCVD INT, IS_VALID_TO_PROCESS CHAR(1), SENT_TO_VMI DATETIME, WRITTEN CHAR(1))")
        Exec("CREATE TABLE IF NOT EXISTS VMI_QUEUE_PROCESS (CUSTOMER_ID VARCHAR(40), SUBMITTED_BY VARCHAR(40), DATE_SUBMITTED DATETIME," &
             " STATUS VARCHAR(20), DATE_COMPLETED DATETIME, ORDINAL INT, PROCESS_DATE DATETIME)")
        Exec("CREATE TABLE IF NOT EXISTS VMI_HOLD_HEADER (LOAD_ID INT, CUSTOMER_ID VARCHAR(40), PROCESS_DATE DATE, ORIG_DUNS VARCHAR(20)," &
             " VMI_LOCATION VARCHAR(20), ORIG_GTIN VARCHAR(20), ITEM_NUMBER VARCHAR(20))")
        Exec("CREATE TABLE IF NOT EXISTS VMI_HOLD_DETAIL (REC_ID INT AUTO_INCREMENT PRIMARY KEY, LOAD_ID INT, REC_DATE DATE, CUSTOMER_ID VARCHAR(40)," &
             " FILENAME VARCHAR(80), PROCESS_DATE DATE, QUANTITY INT)")
        Exec("CREATE TABLE IF NOT EXISTS VMI_DUNS_LOOKUP (DUNS_NUMBER VARCHAR(20), VMI_LOCATION VARCHAR(20))")
        Exec("CREATE TABLE IF NOT EXISTS VMI_ITEM_LOOKUP (ITEM_NUMBER VARCHAR(20))")
        Exec("REPLACE INTO VMI_PARAMETERS VALUES ('VMI_SUMMARY_SHOW_MAX_DAYS', '30'), ('VMI_QUEUE_SHOW_MAX_DAYS', '30'), ('VMI_DETAIL_DISPLAY_TYPE', 'ALL')")
    End Sub

    <Fact>
    Public Sub Console_ShowsTheRecentLoadsAndTheQueueOfTheNorteNixDatabase()
        Dim customer As String = NewTableName()
        Exec("INSERT INTO VMI_SUMMARY VALUES ('" & customer & "', NOW(), 150, 87.5, 2, 1234, 'Y', NULL, 'N')," &
             " ('" & customer & "', NOW() - INTERVAL 90 DAY, 100, 100, 1, 1, 'N', NULL, 'Y')")
        Exec("INSERT INTO VMI_QUEUE_PROCESS VALUES ('" & customer & "', 'admin', NOW(), 'Queued', NULL, 7, CURDATE())")
        Dim messages = Answer()
        Using m = SignOn(S)
            Field(Of ToolStripMenuItem)(m, "mnuVMIConsole").PerformClick()
            Dim f As VMIConsoleMain = m.MdiChildren.OfType(Of VMIConsoleMain).Single
            Dim loads = DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(f, "grd").DataSource, DataTable).Select("CUSTOMER_ID = '" & customer & "'")
            Assert.Equal({"150|87.50%|2|1,234|Yes"}, From r In loads Select String.Join("|", r("PCT_COMPLETE"), r("PCT_VALID"), r("NUM_FILES_RCVD"), r("NUM_RECS_RCVD"), r("IS_VALID_TO_PROCESS")))
            Dim queue = DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(f, "grdProcesses").DataSource, DataTable).Select("CUSTOMER_ID = '" & customer & "'")
            Assert.Equal({"Queued|7"}, From r In queue Select r("STATUS") & "|" & r("ORDINAL"))
            Assert.Contains(customer, Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "cboCustomers").Properties.Items.Cast(Of Object).Select(Function(o) CStr(o)))
        End Using
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub Details_OfALoadOpenFromTheConsoleAndAnEditIsSavedWhenTheyClose()
        Dim customer As String = NewTableName()
        Exec("INSERT INTO VMI_SUMMARY VALUES ('" & customer & "', CURDATE(), 100, 100, 1, 2, 'Y', NULL, 'N')")
        Exec("INSERT INTO VMI_HOLD_HEADER (LOAD_ID, CUSTOMER_ID, PROCESS_DATE, ORIG_DUNS, VMI_LOCATION, ORIG_GTIN, ITEM_NUMBER) VALUES (8, '" & customer & "', CURDATE(), 'D1', 'L1', 'G1', 'A1')")
        Exec("INSERT INTO VMI_HOLD_DETAIL (LOAD_ID, REC_DATE, CUSTOMER_ID, FILENAME, PROCESS_DATE, QUANTITY) VALUES (8, CURDATE(), '" & customer & "', 'in.csv', CURDATE(), 4), (8, CURDATE(), '" & customer & "', 'in.csv', CURDATE(), 6)")
        Dim messages = Answer(yes:=True)
        Using m = SignOn(S)
            Field(Of ToolStripMenuItem)(m, "mnuVMIConsole").PerformClick()
            Dim f As VMIConsoleMain = m.MdiChildren.OfType(Of VMIConsoleMain).Single
            Dim summary = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "gvSummary")
            For i As Integer = 0 To summary.RowCount - 1
                If CStr(summary.GetRowCellValue(i, "CUSTOMER_ID")) = customer Then summary.FocusedRowHandle = i
            Next
            Raise(Field(Of Control)(f, "grd"), "OnDoubleClick")
            Dim d As VMIConsoleDetails = m.MdiChildren.OfType(Of VMIConsoleDetails).Single
            Dim header = DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(d, "grdHeader").DataSource, DataTable)
            Dim detail = DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(d, "grdDetail").DataSource, DataTable)
            Assert.Equal({"A1"}, From r As DataRow In header.Rows Select r("ITEM_NUMBER"))
            Assert.Equal({4, 6}, From r As DataRow In detail.Rows Select CInt(r("QUANTITY")))
            header.Rows(0)("ITEM_NUMBER") = "A2"
            d.Close()
        End Using
        Assert.Equal("A2", Scalar("SELECT ITEM_NUMBER FROM VMI_HOLD_HEADER WHERE CUSTOMER_ID = '" & customer & "'"))
        Assert.Equal({"You have uncommitted changes in the data, would you like to save these changes before refreshing from the database?"}, messages)
    End Sub

    <Fact>
    Public Sub MatchAnalysis_SplitsTheCustomersItemLocationsIntoArrivedAndMissing_TheExportStopsAtTheRefusedLicence()
        Exec("CREATE TABLE IF NOT EXISTS vmi_item_org (CUSTOMER VARCHAR(40), JMSITEM VARCHAR(20), VMILOCATION VARCHAR(20), ACTIVE CHAR(1), SEASONAL CHAR(1))")
        Exec("CREATE TABLE IF NOT EXISTS VW_VMI_HOLD_DENORMALIZED (CUSTOMER_ID VARCHAR(40), ITEM_NUMBER VARCHAR(20), VMI_LOCATION VARCHAR(20), PROCESS_DATE DATE)")
        Exec("CREATE OR REPLACE VIEW vw_vmi_item_org_console AS SELECT * FROM vmi_item_org")
        Dim customer As String = NewTableName()
        Exec("INSERT INTO VMI_SUMMARY VALUES ('" & customer & "', CURDATE(), 50, 50, 1, 1, 'N', NULL, 'N')")
        Exec("INSERT INTO vmi_item_org VALUES ('" & customer & "', 'A1', 'L1', 'Y', 'N'), ('" & customer & "', 'B2', 'L2', 'Y', 'N'), ('" & customer & "', 'C3', 'L3', 'N', 'N')")
        Exec("INSERT INTO VW_VMI_HOLD_DENORMALIZED VALUES ('" & customer & "', 'A1', 'L1', CURDATE()), ('" & customer & "', 'A1', 'L1', CURDATE())")
        Dim messages = Answer()
        Dim xls As String = IO.Path.Combine(S.Folder, customer & ".xls")
        Using m = SignOn(S)
            Field(Of ToolStripMenuItem)(m, "mnuVMIConsole").PerformClick()
            Dim f As VMIConsoleMain = m.MdiChildren.OfType(Of VMIConsoleMain).Single
            Dim summary = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "gvSummary")
            For i As Integer = 0 To summary.RowCount - 1
                If CStr(summary.GetRowCellValue(i, "CUSTOMER_ID")) = customer Then summary.FocusedRowHandle = i
            Next
            Field(Of ToolStripMenuItem)(f, "mnuAnalyzeMissingData").PerformClick()
            Dim a As VMIItemLocMatchAnalysis = Application.OpenForms.OfType(Of VMIItemLocMatchAnalysis).Single
            Dim rows = Function(grid As String) DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(a, grid).DataSource, DataTable)
            Assert.True(PumpUntil(Function() rows("grdFullList") IsNot Nothing, 20), String.Join("; ", messages))
            Assert.Equal({"FOUND A1 L1"}, From r As DataRow In rows("grdFound").Rows Select r("Indicator") & " " & r("ITEM_NUMBER") & " " & r("VMI_LOCATION"))
            Assert.Equal({"MISSING B2 L2", "MISSING C3 L3"}, From r As DataRow In rows("grdNotFound").Rows Select r("Indicator") & " " & r("ITEM_NUMBER") & " " & r("VMI_LOCATION"))
            Assert.Equal(3, rows("grdFullList").Rows.Count)
            Assert.False(a.ExportRawData(xls))
            a.Close()
        End Using
        Assert.False(IO.File.Exists(xls))
        Assert.Equal({"Sheet1: Cannot find license 'Aspose.Cells.lic'."}, messages)
    End Sub

    ''' <summary>Remove Loads (the VMI console's navigation bar) on the row that choose picks; the customers of the rows
    ''' chosen.</summary>
    Private Function RemoveLoads(ByVal choose As Func(Of DevExpress.XtraGrid.Views.Grid.GridView, Integer, Boolean)) As String()
        Dim chosen() As String = Nothing
        Using m = SignOn(S)
            Field(Of ToolStripMenuItem)(m, "mnuVMIConsole").PerformClick()
            Dim f As VMIConsoleMain = m.MdiChildren.OfType(Of VMIConsoleMain).Single
            AnswerNext(Of VMIRemoveLoads)(
                Sub(dlg)
                    Dim view = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(dlg, "GridView1")
                    For i As Integer = 0 To view.RowCount - 1
                        If choose(view, i) Then view.FocusedRowHandle = i
                    Next
                    chosen = (From i In view.GetSelectedRows Select CStr(view.GetRowCellValue(i, "CUSTOMER_ID"))).ToArray
                    AnswerNext(Of ViewText)(Sub(log) log.Close())
                    Field(Of DevExpress.XtraEditors.SimpleButton)(dlg, "btnRemoveLoads").PerformClick()
                    dlg.Close()
                End Sub)
            Click(Field(Of DevExpress.XtraNavBar.NavBarItem)(f, "nbDeleteLoads"))
        End Using
        Return chosen
    End Function

    <Fact>
    Public Sub RemoveLoads_DeletesTheChosenLoadsDetailAndHeader()
        Dim gone As String = NewTableName(), kept As String = NewTableName()
        For Each c As String In {gone, kept}
            Exec("INSERT INTO VMI_HOLD_HEADER (LOAD_ID, CUSTOMER_ID) VALUES (5, '" & c & "')")
            Exec("INSERT INTO VMI_HOLD_DETAIL (LOAD_ID, REC_DATE, CUSTOMER_ID, FILENAME) VALUES (5, CURDATE(), '" & c & "', 'in.csv'), (5, CURDATE(), '" & c & "', 'in.csv')")
        Next
        Dim messages = Answer(yes:=True)
        Assert.Equal({gone}, RemoveLoads(Function(view, i) CStr(view.GetRowCellValue(i, "CUSTOMER_ID")) = gone))
        Assert.Equal({"0 0", "1 2"}, From c In {gone, kept} Select Scalar("SELECT COUNT(*) FROM VMI_HOLD_HEADER WHERE CUSTOMER_ID = '" & c & "'") & " " &
                                                                   Scalar("SELECT COUNT(*) FROM VMI_HOLD_DETAIL WHERE CUSTOMER_ID = '" & c & "'"))
        Assert.Single(messages)
    End Sub

    <Fact>
    Public Sub RemoveLoads_OneFileOfALoadKeepsTheHeaderWhileAnotherFileOfItRemains()
        Dim customer As String = NewTableName()
        Exec("INSERT INTO VMI_HOLD_HEADER (LOAD_ID, CUSTOMER_ID) VALUES (6, '" & customer & "')")
        Exec("INSERT INTO VMI_HOLD_DETAIL (LOAD_ID, REC_DATE, CUSTOMER_ID, FILENAME) VALUES (6, CURDATE(), '" & customer & "', 'a.csv'), (6, CURDATE(), '" & customer & "', 'b.csv')")
        Dim messages = Answer(yes:=True)
        RemoveLoads(Function(view, i) CStr(view.GetRowCellValue(i, "CUSTOMER_ID")) = customer AndAlso CStr(view.GetRowCellValue(i, "FILENAME")) = "a.csv")
        Assert.Equal("1 b.csv", Scalar("SELECT COUNT(*) FROM VMI_HOLD_HEADER WHERE CUSTOMER_ID = '" & customer & "'") & " " &
                                Scalar("SELECT GROUP_CONCAT(FILENAME) FROM VMI_HOLD_DETAIL WHERE CUSTOMER_ID = '" & customer & "'"))
        Assert.Single(messages)
    End Sub

    <Fact>
    Public Sub Console_AMissingParameterIsToldAndTheQueueShowsItsLast30Days()
        Dim customer As String = NewTableName()
        Exec("DELETE FROM VMI_PARAMETERS WHERE PARAMETER_NAME = 'VMI_QUEUE_SHOW_MAX_DAYS'")
        Exec("INSERT INTO VMI_QUEUE_PROCESS VALUES ('" & customer & "', 'admin', NOW() - INTERVAL 20 DAY, 'Done', NULL, 1, NULL)," &
             " ('" & customer & "', 'admin', NOW() - INTERVAL 40 DAY, 'Done', NULL, 2, NULL)")
        Dim messages = Answer()
        Using m = SignOn(S)
            Field(Of ToolStripMenuItem)(m, "mnuVMIConsole").PerformClick()
            Dim f As VMIConsoleMain = m.MdiChildren.OfType(Of VMIConsoleMain).Single
            Dim queue = DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(f, "grdProcesses").DataSource, DataTable).Select("CUSTOMER_ID = '" & customer & "'")
            Assert.Equal({1}, From r In queue Select CInt(r("ORDINAL")))
        End Using
        Assert.Equal({"Parameter Name does not exist in VMI_PARAMETERS table: [VMI_QUEUE_SHOW_MAX_DAYS]"}, messages)
    End Sub
End Class
