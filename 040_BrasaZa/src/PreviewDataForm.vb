' Shows a data source in a DevExpress grid dialog with a formatted row count and a caller-set
' title, plus buttons to close, export through the export wizard, and best-fit the columns.
' Callers fill it with SetDataSource and SetTitle before showing it.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports NorteVo

Public Class PreviewDataForm

    Private Sub PreviewDataForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The label is cleared first, so a Nothing source leaves it empty while the grid keeps any
    ''' earlier data. RowCount is shown as given, not read from the grid; 1234567 shows as
    ''' "1,234,567" and 0 as "0".
    ''' </summary>
    Public Sub SetDataSource(ByVal ds As Object, ByVal RowCount As Integer)
        llRows.Text = ""
        If ds IsNot Nothing Then
            grd.DataSource = ds
            llRows.Text = "Row Count: " & Format(RowCount, "###,###,###,##0")
        End If

    End Sub

    ''' <summary>
    ''' A Nothing title gives an empty caption.
    ''' </summary>
    Public Sub SetTitle(ByVal TitleMsg As String)
        If TitleMsg IsNot Nothing Then
            Me.Text = TitleMsg
        Else
            Me.Text = ""
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        ' An empty default view shows a warning and never opens the wizard.
        If grd.DefaultView.RowCount = 0 Then
            NorteVo.Globals.bsMessageBox("Nothing to export...", Nothing, bsMsgBox.MsgBoxStyle.Exclamation, "Warning")
            Return
        End If
        ' The wizard receives this grid itself and runs modally.
        Dim f As New BrasaZa.ExportGridDataWizard
        f.Grid = grd
        f.ShowDialog()
        f = Nothing

    End Sub

    ''' <summary>
    ''' Any error from best-fitting is swallowed, so the button never raises one.
    ''' </summary>
    Private Sub btnBestFitColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBestFitColumns.Click
        Try
            GridView1.BestFitColumns()
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
End Class
