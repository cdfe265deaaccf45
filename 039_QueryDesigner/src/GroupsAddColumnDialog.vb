' Dialog that asks for a column name and a data type, validates the entry and reports the outcome
' through Status. The caller constructs it, optionally with a starting name and type, and may set
' ExistingColumns and the header labels before showing it. After it closes, the caller reads
' Status, ColumnName and DataType. Load copies the stored name and type into the controls; OK
' validates them and writes them back, while Cancel only clears Status.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports NorteVo
Imports QueryDesigner.Documents
Imports QueryDesigner.Base

Public Class GroupsAddColumnDialog
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Members "

    Private m_ColumnName As String
    Private m_DataType As ValtaTecGroup.GroupFieldTypes
    ''' <summary>
    ''' Stays False unless OK passes validation, so closing the window any other way reports a
    ''' cancel.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Names the new column must not duplicate. Entries are compared case-insensitively after
    ''' trimming, and entries that are Nothing or blank are ignored; a Nothing or empty list
    ''' disables the check.
    ''' </summary>
    Private m_ExistingColumns As ArrayList

#End Region

#Region " Constructors "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        m_Status = False
        m_ColumnName = ""
        m_ExistingColumns = New ArrayList
        m_DataType = ValtaTecGroup.GroupFieldTypes.String

    End Sub

    Public Sub New(ByVal ColumnName As String, ByVal DataType As ValtaTecGroup.GroupFieldTypes)
        MyBase.New()

        InitializeComponent()

        m_Status = False
        m_ColumnName = ColumnName
        m_ExistingColumns = New ArrayList
        m_DataType = DataType

    End Sub

#End Region

#Region " Form Event Handlers "

    ''' <summary>
    ''' Runs when the form first loads, so ColumnName or DataType set after that point do not reach
    ''' the controls.
    ''' </summary>
    Private Sub GroupsAddColumnDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtColumnName.Text = m_ColumnName
        SetComboValue(m_DataType)
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' This index mapping must mirror GetComboValue and the item order of cboDataTypes. For
    ''' example, Decimal selects index 2 and index 2 reads back as Decimal. Any other type selects
    ''' index 0, which is String.
    ''' </summary>
    Private Sub SetComboValue(ByVal DataType As ValtaTecGroup.GroupFieldTypes)
        Select Case DataType
            Case ValtaTecGroup.GroupFieldTypes.String
                cboDataTypes.SelectedIndex = 0
            Case ValtaTecGroup.GroupFieldTypes.Integer
                cboDataTypes.SelectedIndex = 1
            Case ValtaTecGroup.GroupFieldTypes.Decimal
                cboDataTypes.SelectedIndex = 2
            Case ValtaTecGroup.GroupFieldTypes.Date
                cboDataTypes.SelectedIndex = 3
            Case Else
                cboDataTypes.SelectedIndex = 0
        End Select
    End Sub

    ''' <summary>
    ''' Index -1 (no selection) or any index beyond 3 yields String.
    ''' </summary>
    Private Function GetComboValue() As ValtaTecGroup.GroupFieldTypes
        Dim retVal As ValtaTecGroup.GroupFieldTypes = ValtaTecGroup.GroupFieldTypes.String

        Select Case cboDataTypes.SelectedIndex
            Case 0
                retVal = ValtaTecGroup.GroupFieldTypes.String
            Case 1
                retVal = ValtaTecGroup.GroupFieldTypes.Integer
            Case 2
                retVal = ValtaTecGroup.GroupFieldTypes.Decimal
            Case 3
                retVal = ValtaTecGroup.GroupFieldTypes.Date
            Case Else
                retVal = ValtaTecGroup.GroupFieldTypes.String
        End Select

        Return retVal

    End Function

#End Region

#Region " Public Properties "

    Public Property ColumnName() As String
        Get
            Return m_ColumnName
        End Get
        Set(ByVal Value As String)
            m_ColumnName = Value
        End Set
    End Property
    Public Property DataType() As ValtaTecGroup.GroupFieldTypes
        Get
            Return m_DataType
        End Get
        Set(ByVal Value As ValtaTecGroup.GroupFieldTypes)
            m_DataType = Value
        End Set
    End Property
    Public Property HeaderText() As String
        Get
            Return lblHeaderText.Text
        End Get
        Set(ByVal Value As String)
            lblHeaderText.Text = Value
        End Set
    End Property
    Public Property HeaderDescription() As String
        Get
            Return lblHeaderDescription.Text
        End Get
        Set(ByVal Value As String)
            lblHeaderDescription.Text = Value
        End Set
    End Property
    Public Property ExistingColumns() As ArrayList
        Get
            Return m_ExistingColumns
        End Get
        Set(ByVal Value As ArrayList)
            m_ExistingColumns = Value
        End Set
    End Property
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

#End Region

#Region " User Control Event Handlers "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim tempColumnName As String = ""
        ' Whitespace-only input such as "   " counts as blank, and the dialog stays open with
        ' Status still False.
        If txtColumnName.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Column Name cannot be blank", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Validation")
            Exit Sub
        Else
            ' Both fields are updated before the duplicate check, so after a rejected entry they
            ' hold that entry while Status stays False. The name is stored untrimmed.
            m_ColumnName = txtColumnName.Text
            m_DataType = GetComboValue()

            'Check to make sure this column name isn't already used.
            If (Not m_ExistingColumns Is Nothing) AndAlso (m_ExistingColumns.Count > 0) Then
                For Each tempColumnName In m_ExistingColumns
                    ' Example: an existing " total " and an entered "Total" both become "TOTAL",
                    ' so the entry is refused.
                    If Not tempColumnName Is Nothing AndAlso tempColumnName.Trim <> "" AndAlso tempColumnName.ToUpper.Trim = m_ColumnName.ToUpper.Trim Then
                        NorteVo.Globals.bsMessageBox("The column name entered already exists.  Please enter a unique column name", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
                        Exit Sub
                    End If
                Next
            End If
        End If
        m_Status = True
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

#End Region

End Class
