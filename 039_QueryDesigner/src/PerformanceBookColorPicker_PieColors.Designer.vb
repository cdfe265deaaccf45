Partial Class PerformanceBookColorPicker
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents PieColorTo3 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorTo2 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorTo1 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents txtPieColorTo12 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo11 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo10 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo9 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo8 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo7 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo6 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPieColorTo1 As System.Windows.Forms.TextBox
    Friend WithEvents PieColorFrom12 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom11 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom10 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom9 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom8 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom7 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom6 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom5 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom4 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom3 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom2 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents PieColorFrom1 As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom12 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom11 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom10 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom9 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom8 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom7 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom6 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom5 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
