''' <summary>
''' Asks how a value is allocated over cells whose current total is zero: spread evenly or in
''' proportion to the forecast. Closing without OK gives None.
''' </summary>
Public Class GetAllocationMethod

    Private m_AllocationMethod As ForecastDocumentUI.AllocationMethods = ForecastDocumentUI.AllocationMethods.None

    Private Sub GetAllocationMethod_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_AllocationMethod = ForecastDocumentUI.AllocationMethods.None
    End Sub

    Public ReadOnly Property AllocationMethod() As ForecastDocumentUI.AllocationMethods
        Get
            Return m_AllocationMethod
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If rdoMethod.SelectedIndex = 1 Then
            m_AllocationMethod = ForecastDocumentUI.AllocationMethods.BaseOnForecast
        Else
            m_AllocationMethod = ForecastDocumentUI.AllocationMethods.SpreadEvenly
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_AllocationMethod = ForecastDocumentUI.AllocationMethods.None
        Me.Close()
    End Sub

End Class
