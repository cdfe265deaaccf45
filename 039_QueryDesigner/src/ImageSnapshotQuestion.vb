''' <summary>
''' Asks whether to snapshot the chart, the grid or both. The form closes on any button press. The
''' Chart, Grid and Both buttons set Status to True and record the matching Selection. Cancel sets
''' Status to False. Load resets Status to False, so closing the window any other way also reads as
''' cancelled. Callers should check Status before using Selection, because a cancel leaves Selection
''' at whatever value it held before.
''' </summary>
Public Class ImageSnapshotQuestion

    Enum Selections
        Chart
        Grid
        Both
    End Enum

    Private m_Selection As Selections
    Private m_Status As Boolean

    Private Sub ImageSnapshotQuestion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        m_Status = False

    End Sub

    Public Property Selection() As Selections
        Get
            Return m_Selection
        End Get
        Set(ByVal value As Selections)
            m_Selection = value
        End Set
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private Sub btnChart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChart.Click

        m_Status = True
        m_Selection = Selections.Chart
        Me.Close()

    End Sub

    Private Sub btnGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrid.Click
        m_Status = True
        m_Selection = Selections.Grid
        Me.Close()
    End Sub

    Private Sub btnBoth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBoth.Click
        m_Status = True
        m_Selection = Selections.Both
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

End Class
