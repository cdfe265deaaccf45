' Partial half of a DevExpress XtraForm that declares its controls: four TextBoxes, twelve sample
' Panels, Labels, a favorites ComboBoxEdit with two SimpleButtons, and a public Boolean Status.
' Dispose releases the components container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PerformanceBookColorPicker
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in the class attach to these controls through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents txtPieColorFrom4 As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom3 As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom2 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtPieColorFrom1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The twelve panels are declared out of numeric order, which has no effect on how they behave.
    ''' </summary>
    Friend WithEvents SamplePieColor10 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor11 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor9 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor8 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor7 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor6 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor5 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor4 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor3 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor2 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor1 As System.Windows.Forms.Panel
    Friend WithEvents SamplePieColor12 As System.Windows.Forms.Panel
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cboFavorites As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents BtnAddFavorite As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnDeleteFavorite As DevExpress.XtraEditors.SimpleButton

    ''' <summary>
    ''' No initializer, so Status starts as False until code sets it.
    ''' </summary>
    Public Status As Boolean

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only when disposing is True, and only if the container
        ' was created; otherwise components.Dispose would throw on Nothing.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, so the base form is released on both paths.
        MyBase.Dispose(disposing)
    End Sub
End Class
