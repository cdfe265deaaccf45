' Runs a small dialog that edits one pivot grid data field's caption, source field name and
' summary display type. Each property reads or writes its control directly, so values set before
' the form is shown appear in the controls, and values read after it closes reflect the user's
' edits. Status tells the caller whether the user confirmed with a non-blank caption or left the
' dialog some other way.
#Region "Imports"

Imports NorteVo

Imports DevExpress

#End Region

Public Class BlueSkyOlapReportSummaryVariation

#Region "Form Events"

    ''' <summary>
    ''' Stays False unless OK passes validation, so closing the window by any other means reports
    ''' the dialog as not confirmed.
    ''' </summary>
    Private m_Status As Boolean

    Private Sub BlueSkyOlapReportSummaryVariation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset on every load, so a form instance that is shown again starts unconfirmed.
        m_Status = False
        Me.ActiveControl = Me.txtHeaderCaption
    End Sub

#End Region

#Region "Properties"

    Public Property DataFieldName() As String
        Get
            Return Me.txtDataField.Text
        End Get
        Set(ByVal value As String)
            Me.txtDataField.Text = value
        End Set
    End Property

    Public Property HeaderCaption() As String
        Get
            Return Me.txtHeaderCaption.Text
        End Get
        Set(ByVal value As String)
            Me.txtHeaderCaption.Text = value
        End Set
    End Property

    Public Property VariationType() As DevExpress.Data.PivotGrid.PivotSummaryDisplayType
        Get
            ' The combo box items must stay in this order, because each index 0 to 3 maps to one
            ' display type and the setter below uses the same mapping.
            Select Case Me.cboCalculationType.SelectedIndex
                Case 0
                    Return DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentVariation
                Case 1
                    Return DevExpress.Data.PivotGrid.PivotSummaryDisplayType.AbsoluteVariation
                Case 2
                    Return DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRow
                Case 3
                    Return DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn
            End Select
        End Get
        Set(ByVal value As DevExpress.Data.PivotGrid.PivotSummaryDisplayType)
            ' A display type outside these four leaves the current selection unchanged.
            Select Case value
                Case DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentVariation
                    Me.cboCalculationType.SelectedIndex = 0
                Case DevExpress.Data.PivotGrid.PivotSummaryDisplayType.AbsoluteVariation
                    Me.cboCalculationType.SelectedIndex = 1
                Case DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfRow
                    Me.cboCalculationType.SelectedIndex = 2
                Case DevExpress.Data.PivotGrid.PivotSummaryDisplayType.PercentOfColumn
                    Me.cboCalculationType.SelectedIndex = 3
            End Select
        End Set
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

#End Region

#Region "Form Click Events"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Trim makes a caption of only spaces count as empty, and the dialog stays open so the
        ' user can correct it.
        If Me.txtHeaderCaption.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Please enter a Header Caption", NorteVo.bsMsgBox.Buttons.bsOKOnly, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
        Else
            m_Status = True
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

#End Region

End Class
