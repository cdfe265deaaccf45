''' <summary>
''' Shows a DataTable of log events in a grid; the table is handed in through the constructor and
''' bound only when the form loads. Moving the focused row copies that row's LogEventMessage into
''' the text box. LogEventType cells reading ERROR or FATAL, in any letter case, are painted with a
''' vertical white-to-red gradient.
''' </summary>
Public Class ZENTAVIOLogViewer
    Private m_DataTable As DataTable

    Public Sub New(ByVal dt As DataTable)
        InitializeComponent()
        m_DataTable = dt
    End Sub

    Private Sub ZENTAVIOLogViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        grd.DataSource = m_DataTable
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles GridView1.CustomColumnDisplayText
    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        Dim dr As DataRow = GridView1.GetDataRow(e.FocusedRowHandle)
        ' Clearing first means that when no DataRow comes back, or the message is DBNull, the box
        ' is left empty rather than showing the previous row's text.
        txtLogText.Text = ""
        If dr IsNot Nothing AndAlso Not IsDBNull(dr("LogEventMessage")) Then txtLogText.Text = CStr(dr("LogEventMessage"))
    End Sub

    Private Sub GridView1_RowCellStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If e.Column.FieldName = "LogEventType" Then
            ' The match uses the cell's display text rather than its raw value, so any formatting
            ' applied to the column affects whether it matches.
            Dim sTemp As String = View.GetRowCellDisplayText(e.RowHandle, View.Columns("LogEventType"))
            If sTemp Is Nothing Then sTemp = ""
            If sTemp.ToUpper = "ERROR" Or sTemp.ToUpper = "FATAL" Then
                e.Appearance.BackColor = Color.White
                e.Appearance.BackColor2 = Color.Red
                e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
            End If
        End If
    End Sub

End Class
