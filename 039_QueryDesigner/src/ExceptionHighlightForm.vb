' A dialog for editing one exception-highlight rule on a data field. The first constructor starts
' a blank rule, and the second fills the controls from an existing ExceptionHighlightObject. Any
' change to a colour or to the gradient mode repaints a preview panel. The OK button checks that
' the name is not blank and is unique within the supplied name list, then builds a new
' ExceptionHighlightObject from the controls and closes. Callers read Status, HighlightObject,
' OrigName and NewName after the dialog closes.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports DevExpress
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Data
Imports DevExpress.Utils
Imports NorteVo
Imports QueryDesigner.Documents


Public Class ExceptionHighlightForm

	''' <summary>
	''' This becomes True only after OK passes validation. Load and Cancel set it to False.
	''' </summary>
	Private m_Status As Boolean
	''' <summary>
	''' This is the rule's name when the dialog opened. The duplicate check skips this name, so an
	''' edited rule can keep its own name.
	''' </summary>
	Private m_OrigName As String
	Private m_NewName As String
	Private m_Field As String
	Private m_BackgroundColor1 As Color
	Private m_BackgroundColor2 As Color
	Private m_ForegroundColor As Color
	Private m_GradientMode As LinearGradientMode
	Private m_ApplyToCell As Boolean
	Private m_ApplyToTotalCell As Boolean
	Private m_ApplyToCustomCell As Boolean
	Private m_ApplyToGrandTotalCell As Boolean
	''' <summary>
	''' These are existing highlight names, used for the uniqueness check. Both constructors replace
	''' Nothing with an empty list.
	''' </summary>
	Private m_CurrentNamesList As ArrayList
	''' <summary>
	''' This is set only in btnOK_Click, so it stays Nothing after Cancel.
	''' </summary>
	Private m_HighlightObject As ExceptionHighlightObject

	''' <summary>
	''' Creates a new rule. Because m_OrigName is empty, the duplicate check compares every
	''' non-empty listed name with the typed one.
	''' </summary>
	Public Sub New(ByVal FieldName As String, ByVal CurrentNamesList As ArrayList)

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		m_OrigName = ""
		m_NewName = ""
		m_Field = FieldName
		lblDataFieldName.Text = m_Field
		m_ApplyToCell = True
		m_ApplyToTotalCell = False
		m_ApplyToCustomCell = False
		m_ApplyToGrandTotalCell = False
		cboGradientMode.SelectedItem = 0
		m_CurrentNamesList = CurrentNamesList
		If m_CurrentNamesList Is Nothing = True Then m_CurrentNamesList = New ArrayList

	End Sub

	''' <summary>
	''' Edits an existing rule. Value2 is loaded before the operator is selected, so a
	''' SelectedIndexChanged event that picks an operator other than Between clears it again.
	''' </summary>
	Public Sub New(ByVal ho As ExceptionHighlightObject, ByVal CurrentNamesList As ArrayList)

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		m_Field = ho.FieldName
		m_OrigName = ho.Name
		m_NewName = ho.Name
		Me.txtName.Text = OrigName
		lblDataFieldName.Text = m_Field
		m_CurrentNamesList = CurrentNamesList
		If m_CurrentNamesList Is Nothing = True Then m_CurrentNamesList = New ArrayList
		BackgroundColor1.Color = ho.BackColor
		BackgroundColor2.Color = ho.BackColor2
		ForegroundColor.Color = ho.ForeColor
		BorderColor.Color = ho.BorderColor
		chkCell.Checked = ho.ApplyToCell
		chkTotalCell.Checked = ho.ApplyToTotalCell
		chkCustomCell.Checked = ho.ApplyToCustomTotalCell
		chkGrandTotalCell.Checked = ho.ApplyToGrandTotalCell
		txtValue1.Text = ho.Value1
		txtValue2.Text = ho.Value2

		' Condition text maps to operator indexes in the combo's item order. Text that matches no
		' case leaves the current selection in place.
		Select Case ho.Condition
			Case "Between"
				cboOperator.SelectedIndex = 0
			Case "Equal To"
				cboOperator.SelectedIndex = 1
			Case "Greater Than"
				cboOperator.SelectedIndex = 2
			Case "Greater Than or Equal To"
				cboOperator.SelectedIndex = 3
			Case "Less Than"
				cboOperator.SelectedIndex = 4
			Case "Less Than Or Equal To"
				cboOperator.SelectedIndex = 5
			Case "Not Between"
				cboOperator.SelectedIndex = 6
			Case "Not Equal To"
				cboOperator.SelectedIndex = 7
		End Select

		' Unknown gradient text falls back to index 2, which is Horizontal in this mapping.
		Select Case ho.GradientMode
			Case "None"
				cboGradientMode.SelectedIndex = 0
			Case "Vertical"
				cboGradientMode.SelectedIndex = 1
			Case "Horizontal"
				cboGradientMode.SelectedIndex = 2
			Case "BackwardDiagonal"
				cboGradientMode.SelectedIndex = 3
			Case "ForwardDiagonal"
				cboGradientMode.SelectedIndex = 4
			Case Else
				cboGradientMode.SelectedIndex = 2
		End Select

	End Sub

	Private Sub ExceptionHighlightForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		m_Status = False
	End Sub

#Region "Properties"

	Public ReadOnly Property HighlightObject() As ExceptionHighlightObject
		Get
			Return m_HighlightObject
		End Get
	End Property

	Public Property OrigName() As String
		Get
			Return m_OrigName
		End Get
		Set(ByVal Value As String)
			m_OrigName = Value
		End Set
	End Property

	Public Property NewName() As String
		Get
			Return m_NewName
		End Get
		Set(ByVal Value As String)
			m_NewName = Value
		End Set
	End Property

	Public Property Field() As String
		Get
			Return m_Field
		End Get
		Set(ByVal Value As String)
			m_Field = Value
		End Set
	End Property

	Public ReadOnly Property Status() As Boolean
		Get
			Return m_Status
		End Get
	End Property

#End Region

	''' <summary>
	''' Fills the panel with a gradient from BackgroundColor1 to BackgroundColor2. It then draws a
	''' one-pixel border in BorderColor on all four sides, and sample text in ForegroundColor at
	''' offset (3,3).
	''' </summary>
	Private Sub SamplePanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles SamplePanel.Paint

		Dim g As Graphics = e.Graphics
		Dim GradBrush As LinearGradientBrush
		Dim SampleRect As Rectangle = New Rectangle(0, 0, SamplePanel.Width, SamplePanel.Height)
		' Vertical is the default because the brush always needs a mode. It covers "None", and any
		' selection that matches no case.
		Dim Gmode As LinearGradientMode = LinearGradientMode.Vertical
		Dim ForeBrush As Brush = Nothing

		Select Case CType(cboGradientMode.SelectedItem, String)
			Case "Vertical"
				Gmode = LinearGradientMode.Vertical
			Case "Horizontal"
				Gmode = LinearGradientMode.Horizontal
			Case "BackwardDiagonal"
				Gmode = LinearGradientMode.BackwardDiagonal
			Case "ForwardDiagonal"
				Gmode = LinearGradientMode.ForwardDiagonal
		End Select

		' With "None", both gradient stops use BackgroundColor1, so the fill comes out as one
		' solid colour.
		If CType(cboGradientMode.SelectedItem, String) = "None" Then
			GradBrush = New LinearGradientBrush(SampleRect, BackgroundColor1.Color, BackgroundColor1.Color, Gmode)
		Else
			GradBrush = New LinearGradientBrush(SampleRect, BackgroundColor1.Color, BackgroundColor2.Color, Gmode)
		End If
		g.FillRectangle(GradBrush, SampleRect)
		' Both brushes are disposed within each paint call, because the panel repaints after every
		' edit.
		GradBrush.Dispose()
		ControlPaint.DrawBorder(g, SampleRect, BorderColor.Color, 1, ButtonBorderStyle.Solid, BorderColor.Color, 1, ButtonBorderStyle.Solid, BorderColor.Color, 1, ButtonBorderStyle.Solid, BorderColor.Color, 1, ButtonBorderStyle.Solid)
		ForeBrush = New SolidBrush(ForegroundColor.Color)
		g.DrawString("7570.38", lblAnd.Font, ForeBrush, 3, 3)
		ForeBrush.Dispose()

	End Sub

	''' <summary>
	''' Each colour or gradient handler only invalidates the panel, so the preview redraws through
	''' SamplePanel_Paint.
	''' </summary>
	Private Sub ForegroundColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForegroundColor.EditValueChanged
		SamplePanel.Invalidate()
	End Sub

	Private Sub BackgroundColor1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundColor1.EditValueChanged
		SamplePanel.Invalidate()
	End Sub

	Private Sub BackgroundColor2_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackgroundColor2.EditValueChanged
		SamplePanel.Invalidate()
	End Sub

	Private Sub cboGradientMode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboGradientMode.SelectedIndexChanged
		SamplePanel.Invalidate()
	End Sub

	Private Sub BorderColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorderColor.EditValueChanged
		SamplePanel.Invalidate()
	End Sub

	Private Sub cboOperator_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboOperator.SelectedIndexChanged

		' Only Between and Not Between use a second value. Any other operator hides txtValue2 and
		' empties it, so the saved Value2 is blank.
		If CType(cboOperator.SelectedItem, String) = "Between" Or CType(cboOperator.SelectedItem, String) = "Not Between" Then
			lblAnd.Visible = True
			txtValue2.Visible = True
		Else
			lblAnd.Visible = False
			txtValue2.Text = ""
			txtValue2.Visible = False
		End If

	End Sub

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

		' Trimming applies only to this emptiness test. The name is compared and stored untrimmed.
		If txtName.Text.Trim = "" Then
			NorteVo.Globals.bsMessageBox("Please enter a name for this Exception Highlight", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
			txtName.Focus()
			Exit Sub
		End If

		Dim Name As String = ""

		If m_CurrentNamesList Is Nothing = False Then

			For Each Name In m_CurrentNamesList
				' Skips the list entry equal to the original name, ignoring case. Example: with
				' original "High" and list {"High","Low"}, typing "LOW" skips "High", matches
				' "Low", and is rejected.
				If Name.ToUpper = m_OrigName.ToUpper = False Then
					If Name.ToUpper = txtName.Text.ToUpper = True Then
						NorteVo.Globals.bsMessageBox("There is already Exception Highlight by this name, please enter a unique name", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
						Exit Sub
					End If
				End If
			Next

		End If

		m_HighlightObject = New ExceptionHighlightObject
		m_HighlightObject.Name = txtName.Text
		m_NewName = txtName.Text
		' For a new rule, OrigName takes the entered name, so OrigName and NewName both hold a
		' value after OK.
		If m_OrigName Is Nothing Then m_OrigName = txtName.Text
		If m_OrigName.Trim = "" Then m_OrigName = txtName.Text
		m_HighlightObject.FieldName = m_Field
		' Condition and GradientMode are stored as the combos' display text, which is the same
		' text the editing constructor maps back to indexes.
		m_HighlightObject.Condition = cboOperator.Text
		m_HighlightObject.Value1 = txtValue1.Text
		m_HighlightObject.Value2 = txtValue2.Text
		m_HighlightObject.BackColor = BackgroundColor1.Color
		m_HighlightObject.BackColor2 = BackgroundColor2.Color
		m_HighlightObject.ForeColor = ForegroundColor.Color
		m_HighlightObject.BorderColor = BorderColor.Color
		m_HighlightObject.GradientMode = cboGradientMode.Text
		m_HighlightObject.ApplyToCell = chkCell.Checked
		m_HighlightObject.ApplyToTotalCell = chkTotalCell.Checked
		m_HighlightObject.ApplyToCustomTotalCell = chkCustomCell.Checked
		m_HighlightObject.ApplyToGrandTotalCell = chkGrandTotalCell.Checked

		m_Status = True
		Me.Close()

	End Sub

	''' <summary>
	''' Closes without building HighlightObject, so Status reports False.
	''' </summary>
	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		m_Status = False
		Me.Close()
	End Sub

End Class
