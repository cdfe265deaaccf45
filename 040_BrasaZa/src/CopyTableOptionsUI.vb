''' <summary>
''' Edits a CopyTablesOptions object through a dialog: loading the form copies the object's values
''' into the controls, and OK writes the controls back into that same object and sets Status to
''' True. Cancel closes without writing, and Status stays False.
''' </summary>
Public Class CopyTableOptionsUI
    Dim m_Options As CopyTablesOptions
    Dim m_Status As Boolean

    Public Sub New(ByVal options As CopyTablesOptions)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_Options = options
        ' A Nothing argument is replaced by a new default instance, so LoadOptions has an object
        ' to read.
        If m_Options Is Nothing Then m_Options = New CopyTablesOptions
        ' Only btnOK_Click sets this True, so closing the form any other way also leaves it False.
        m_Status = False

    End Sub

    Private Sub CopyTableOptionsUI_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadOptions()
    End Sub
    Public Property Options() As CopyTablesOptions
        Get
            Return m_Options
        End Get
        Set(ByVal Val As CopyTablesOptions)
            ' Assigning after the form has loaded does not refresh the controls; call LoadOptions
            ' again to show the new values.
            m_Options = Val
        End Set
    End Property
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    Public Sub LoadOptions()
        txtMaxParallelProcesses.Value = m_Options.MaxNumberOfParallelProcesses()
        txtRowsPerTransaction.Value = m_Options.RowsPerTransaction()
        txtSQLTimeout.Value = m_Options.SQLTimeoutSeconds()
        txtSourceBeginQuotedIdentifier.Text = m_Options.SourceBeginQuotedIdentifier()
        txtSourceEndQuotedIdentifier.Text = m_Options.SourceEndQuotedIdentifier()
        txtDestBeginQuotedIdentifier.Text = m_Options.DestBeginQuotedIdentifier()
        txtDestEndQuotedIdentifier.Text = m_Options.DestEndQuotedIdentifier()
        chkCreateIndexes.Checked = m_Options.CreateIndexes()
    End Sub
    ''' <summary>
    ''' Writes into the object held by m_Options, so anyone holding that same reference sees the
    ''' changes.
    ''' </summary>
    Public Sub SaveOptions()
        m_Options.MaxNumberOfParallelProcesses = txtMaxParallelProcesses.Value
        m_Options.RowsPerTransaction = txtRowsPerTransaction.Value
        m_Options.SQLTimeoutSeconds = txtSQLTimeout.Value
        m_Options.SourceBeginQuotedIdentifier = txtSourceBeginQuotedIdentifier.Text()
        m_Options.SourceEndQuotedIdentifier = txtSourceEndQuotedIdentifier.Text()
        m_Options.DestBeginQuotedIdentifier = txtDestBeginQuotedIdentifier.Text()
        m_Options.DestEndQuotedIdentifier = txtDestEndQuotedIdentifier.Text()
        m_Options.CreateIndexes = chkCreateIndexes.Checked()
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        SaveOptions()
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
