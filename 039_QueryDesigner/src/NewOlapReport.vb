' Dialog form that collects a new OLAP report's description, report type, layout type and
' hide-chart choice, exposing each as a property the caller sets before showing the form and reads
' after it closes. Status starts false on load and becomes true only through the OK button, so the
' caller can tell accepted input from cancelled input. Choosing the second layout (GRID) hides the
' hide-chart box and forces it checked, and Cancel repeats that forcing whenever the box is
' hidden. LockFields turns the form into a read-only view with a single Close button.
Imports QueryDesigner.Documents
Public Class NewOlapReport
    ''' <summary>
    ''' Set true only by btnOK_Click; every other way of closing leaves it false.
    ''' </summary>
    Private m_Status As Boolean

    Private Sub NewOlapReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Gets and sets the value of the txtDescription.Text property
    ''' </summary>
    ''' <value>Any string value</value>
    ''' <returns>String</returns>
    Public Property Description() As String
        Get
            Return txtDescription.Text
        End Get
        Set(ByVal value As String)
            txtDescription.Text = value
        End Set
    End Property

    ''' <summary>
    ''' The setter writes both the window caption and the first label, but the getter reads only the
    ''' label.
    ''' </summary>
    Public Property WorkbookDialogHeader() As String
        Get
            Return lblHeader1.Text
        End Get
        Set(ByVal WorkbookDialogHeader As String)
            Me.Text = WorkbookDialogHeader
            lblHeader1.Text = WorkbookDialogHeader
        End Set
    End Property

    Public Property WorkbookDialogHeader2() As String
        Get
            Return lblHeader2.Text
        End Get
        Set(ByVal WorkbookDialogHeader As String)
            lblHeader2.Text = WorkbookDialogHeader
        End Set
    End Property

    ''' <summary>
    ''' Under the GRID layout the box is hidden but checked, so this still reports true.
    ''' </summary>
    Public ReadOnly Property HideChart() As Boolean
        Get
            Return Me.chkHideChart.Checked
        End Get
    End Property

    ''' <summary>
    ''' Hiding the box does not check it; only Cancel or a layout change forces it checked.
    ''' </summary>
    Public Sub HideChartCheckVisible(ByVal value As Boolean)
        Me.chkHideChart.Visible = value
    End Sub

    ''' <summary>
    ''' False disables editing, hides OK and relabels Cancel as Close; True re-enables the inputs
    ''' but restores neither the OK button nor the caption.
    ''' </summary>
    Public Sub LockFields(ByVal value As Boolean)
        rdoReportType.Properties.enabled = value
        txtDescription.Enabled = value

        If value = False Then
            Me.btnOK.Visible = False
            Me.btnCancel.Text = "Close"
        End If
    End Sub

    ''' <summary>
    ''' Gets and sets the value of the rdoReportType.SelectedIndex property
    ''' </summary>
    ''' <value>ValtaTecOlapReport.BlueSkyOlapReportTypes</value>
    ''' <returns>Olap report type</returns>
    Public Property ReportType() As QueryDesigner.Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes
        Get
            ' Index 0 maps to User and 1 to Group; any other index exits the Select without a
            ' Return, so the getter yields the enum's default value.
            Select Case rdoReportType.SelectedIndex
                Case 0
                    Return ValtaTecOlapReport.BlueSkyOlapReportTypes.User
                Case 1
                    Return ValtaTecOlapReport.BlueSkyOlapReportTypes.Group
            End Select
        End Get
        Set(ByVal value As QueryDesigner.Documents.BlueSkyOlapReport.BlueSkyOlapReportTypes)
            ' Values other than User and Group leave the current selection unchanged.
            Select Case value
                Case ValtaTecOlapReport.BlueSkyOlapReportTypes.User
                    rdoReportType.SelectedIndex = 0
                Case ValtaTecOlapReport.BlueSkyOlapReportTypes.Group
                    rdoReportType.SelectedIndex = 1
            End Select
        End Set
    End Property

    Public Property LayoutType() As QueryDesigner.Documents.BlueSkyOlapReport.LayoutTypes
        Get
            ' Same mapping: index 0 is OLAP and 1 is GRID, and any other index returns the enum's
            ' default value.
            Select Case rdoLayoutTypes.SelectedIndex
                Case 0
                    Return ValtaTecOlapReport.LayoutTypes.OLAP
                Case 1
                    Return ValtaTecOlapReport.LayoutTypes.GRID
            End Select
        End Get
        Set(ByVal value As QueryDesigner.Documents.BlueSkyOlapReport.LayoutTypes)
            Select Case value
                Case ValtaTecOlapReport.LayoutTypes.OLAP
                    rdoLayoutTypes.SelectedIndex = 0
                Case ValtaTecOlapReport.LayoutTypes.GRID
                    rdoLayoutTypes.SelectedIndex = 1
            End Select
        End Set
    End Property

    Public Sub LayoutTypeEnabled(ByVal value As Boolean)
        rdoLayoutTypes.Enabled = value
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Keeps HideChart true whenever the box is hidden, matching what the layout handler
        ' enforces for GRID.
        If Me.chkHideChart.Visible = False Then
            Me.chkHideChart.Checked = True
        End If
        m_Status = False
        Me.Close()
    End Sub

    Private Sub rdoLayoutTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoLayoutTypes.SelectedIndexChanged
        ' GRID offers no chart choice, so the box is hidden and checked; switching back to OLAP
        ' shows the box and clears it, which discards any earlier choice the user made.
        If rdoLayoutTypes.SelectedIndex = 1 Then
            Me.chkHideChart.Visible = False
            Me.chkHideChart.Checked = True
        Else
            Me.chkHideChart.Visible = True
            Me.chkHideChart.Checked = False
        End If
    End Sub
End Class
