''' <summary>
''' The Forecast Wizard: the fields a forecast definition reads picked from the columns of its data source (the date,
''' the group fields, the customer and product ids, units, dollars and cost), with its grouping, periods per year,
''' years of history, horizon and padding. It opens on the definition's own values; OK writes the picks into the
''' definition and Cancel leaves it as it was. The caller reads Status.
''' </summary>
Public Class ForecastWizard

    ''' <summary>What a definition holds for no dollars or cost field (ForecastDefinition.Init).</summary>
    Private Const NoField As String = "None"

    Private m_Definition As ForecastDefinition
    Private m_Status As Boolean

    Public Sub New(ByVal Definition As ForecastDefinition, ByVal Columns As IEnumerable(Of String))
        InitializeComponent()
        m_Definition = Definition
        For Each cbo As DevExpress.XtraEditors.ComboBoxEdit In {cboDateField, cboCustomerIdField, cboProductIdField, cboUnitsField, cboDollarsField, cboCostField}
            If cbo Is cboDollarsField OrElse cbo Is cboCostField Then cbo.Properties.Items.Add(NoField)
            For Each c As String In Columns
                cbo.Properties.Items.Add(c)
            Next
        Next
        For Each c As String In Columns
            lstGroupFields.Items.Add(c, Definition.GroupFields.Contains(c))
        Next
        cboGroupedInto.Properties.Items.AddRange([Enum].GetNames(GetType(ForecastDefinition.GroupedIntoTypes)))

        cboDateField.EditValue = Definition.DateField
        cboCustomerIdField.EditValue = Definition.CustomerIdField
        cboProductIdField.EditValue = Definition.ProductIdField
        cboUnitsField.EditValue = Definition.SalesUnitsField
        cboDollarsField.EditValue = Definition.SalesDollarsField
        cboCostField.EditValue = Definition.SalesCostField
        cboGroupedInto.EditValue = Definition.GroupedIntoType.ToString
        spnPPY.EditValue = Definition.PPY
        spnYearsOfHistory.EditValue = Definition.YearsOfHistory
        spnHorizon.EditValue = Definition.Horizon
        chkPadMissingBuckets.Checked = Definition.PadMissingBucketsWithZeros
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>The periods per cycle go with the periods per year, as the definition's defaults have them.</summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_Definition.DateField = CStr(cboDateField.EditValue)
        m_Definition.GroupFields.Clear()
        For i As Integer = 0 To lstGroupFields.Items.Count - 1
            If lstGroupFields.Items(i).CheckState = CheckState.Checked Then m_Definition.GroupFields.Add(CStr(lstGroupFields.Items(i).Value))
        Next
        m_Definition.CustomerIdField = CStr(cboCustomerIdField.EditValue)
        m_Definition.ProductIdField = CStr(cboProductIdField.EditValue)
        m_Definition.SalesUnitsField = CStr(cboUnitsField.EditValue)
        m_Definition.SalesDollarsField = CStr(cboDollarsField.EditValue)
        m_Definition.SalesCostField = CStr(cboCostField.EditValue)
        m_Definition.GroupedIntoType = CType([Enum].Parse(GetType(ForecastDefinition.GroupedIntoTypes), CStr(cboGroupedInto.EditValue)), ForecastDefinition.GroupedIntoTypes)
        m_Definition.PPY = CInt(spnPPY.EditValue)
        m_Definition.PPC = m_Definition.PPY
        m_Definition.YearsOfHistory = CInt(spnYearsOfHistory.EditValue)
        m_Definition.Horizon = CInt(spnHorizon.EditValue)
        m_Definition.PadMissingBucketsWithZeros = chkPadMissingBuckets.Checked
        m_Definition.IsDirty = True
        m_Status = True
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Close()
    End Sub

End Class
