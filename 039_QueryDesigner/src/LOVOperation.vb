''' <summary>
''' Dialog that lets the user choose Define, View or Clear. OK maps the radio group's index to
''' Selections, sets Status to True and closes the form, while Cancel sets Status to False. Callers
''' should check Status before they read Selection.
''' </summary>
Public Class LOVOperation
    Private m_Status As Boolean
    Private m_Selection As Selections
    Public Enum Selections
        Define
        View
        Clear
    End Enum

    Private Sub LOVOperation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    Public ReadOnly Property Selection() As Selections
        Get
            Return m_Selection
        End Get
    End Property


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' An index outside 0 to 2 leaves m_Selection at its previous value, which is Define (the
        ' enum's zero) at first, yet Status still becomes True.
        Select Case rdoGroup1.SelectedIndex

            Case 0
                m_Selection = Selections.Define
            Case 1
                m_Selection = Selections.View
            Case 2
                m_Selection = Selections.Clear
        End Select


        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
