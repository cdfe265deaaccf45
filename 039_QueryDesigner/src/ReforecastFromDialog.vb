''' <summary>
''' Dialog that asks for the date to re-run a forecast from. It shows the filtering WHERE text and
''' the forecast's horizon in its units. The caller sets or reads FromDate and checks Status after
''' the dialog closes to learn whether OK was pressed.
''' </summary>
Public Class ReforecastFromDialog

    Private m_Definition As ForecastDefinition
    Private m_WHERE As String
    Private m_Status As Boolean

    Public Sub New(ByVal Def As ForecastDefinition, ByVal WHEREClause As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Definition = Def
        m_WHERE = WHEREClause
        ' Status stays False unless the OK button is clicked.
        m_Status = False
    End Sub

    Private Sub ReforecastFromDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strHoriz As String = ""
        Dim strVal As String = ""

        lblWHERE.Text = m_WHERE

        ' Combines the horizon with a unit from the grouping type. For example, Horizon 6 with
        ' MonthlyBuckets reads "forward for 6 Months". A grouping type not listed here leaves the
        ' unit blank.
        strVal = m_Definition.Horizon.ToString()
        Select Case m_Definition.GroupedIntoType
            Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                strHoriz = "Days"
            Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                strHoriz = "Months"
            Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                strHoriz = "Quarters"
            Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                strHoriz = "Weeks"
            Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                strHoriz = "Years"
        End Select

        lblForwardFor.Text = "forward for " & strVal & " " & strHoriz

    End Sub

    Public Property FromDate() As Date
        Get
            ' Reads and writes the date control directly, so a value can be set before the dialog
            ' is shown.
            Return dtFromDate.DateTime
        End Get
        Set(ByVal value As Date)
            dtFromDate.DateTime = value
        End Set
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' The only place Status becomes True. Closing the dialog any other way leaves it False.
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub


End Class
