' Dialog that lets the user pick a source database from a supplied list and name a new target
' database. The caller passes the list to the constructor, shows the form, then reads Status,
' FromDatabase and ToDatabase after it closes; Status is True only after OK passes every check.
Imports NorteVo.Globals

Public Class CopyTablesGetCopyDatabaseInfo

    Public Status As Boolean
    Private m_Databases As ArrayList

    Public Sub New(ByVal Databases As ArrayList)
        MyBase.New()
        InitializeComponent()
        ' Status starts False, so closing the form any way other than a valid OK reads as
        ' cancelled.
        Status = False
        ' The same list fills the combo on load and is used for the duplicate-name check on OK.
        m_Databases = Databases
    End Sub

    Private Sub CopyTablesGetCopyDatabaseInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sDbName As String

        If Not m_Databases Is Nothing Then
            For Each sDbName In m_Databases
                Me.cboFromDatabase.Properties.Items.Add(sDbName)
            Next
            ' The first database is preselected only when the list is non-empty.
            If Me.cboFromDatabase.Properties.Items.Count > 0 Then
                Me.cboFromDatabase.SelectedIndex = 0
            End If
        End If
    End Sub

    Public ReadOnly Property FromDatabase() As String
        Get
            Return CStr(Me.cboFromDatabase.EditValue)
        End Get
    End Property

    Public ReadOnly Property ToDatabase() As String
        Get
            Return Me.txtToDatabase.Text
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sDbName As String = ""

        If Me.cboFromDatabase.EditValue = "" Then
            bsMessageBox("Please select the From Database", vbOKOnly, vbOKOnly, "Error")
            Exit Sub
        End If

        If Me.txtToDatabase.EditValue = "" Then
            bsMessageBox("Please enter the New Database name", vbOKOnly, vbOKOnly, "Error")
            Exit Sub
        End If

        If Not m_Databases Is Nothing Then
            For Each sDbName In m_Databases
                ' Both sides are upper-cased, so "Sales" and "SALES" count as the same name.
                If sDbName.ToUpper = Me.txtToDatabase.EditValue.ToString.ToUpper Then
                    bsMessageBox("The New Database already exists, please enter a different name", vbOKOnly, vbOKOnly, "Error")
                    Exit Sub
                End If
            Next
        End If

        ' Status is set before Close so the caller sees True once the form has shut.
        Me.Status = True
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Status = False
        Me.Close()
    End Sub

End Class
