Imports ELDENIA.QueryDesigner
Imports ELDENIA.Framework
Imports ELDENIA.Framework.Extensions
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports Infragistics.Documents.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.XtraReports.Design
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraCharts
Imports Infragistics.Win.UltraWinChart
Imports Infragistics.UltraChart.Shared.Styles

Namespace QueryDesignObjects
    Partial Public Class PivotReportForm
        Inherits DevExpress.XtraEditors.XtraForm

#Region " Component Declarations "

#End Region

    End Class

End Namespace
