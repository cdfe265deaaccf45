' A confirmation dialog that shows a DataTable in a grid and records whether the user pressed Yes
' or No. The caller sets DataTable, shows the dialog, and reads Status after it closes; closing by
' any other means leaves Status False.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid

Public Class QueriesAffected
    Private m_Status As Boolean
    Private m_DataTable As DataTable

    Private Sub QueriesAffected_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
    End Sub

    ''' <summary>
    ''' Returns the Boolean boxed as Object, so callers must convert it before testing it.
    ''' </summary>
    Public ReadOnly Property Status As Object
        Get
            Return m_Status
        End Get
    End Property

    Public Property DataTable() As DataTable
        Get
            Return m_DataTable
        End Get
        Set(ByVal value As DataTable)
            m_DataTable = value
            ' Binds the grid on every assignment, so the grid shows whatever table was set last.
            QueryGrid.DataSource = m_DataTable
        End Set
    End Property


    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
