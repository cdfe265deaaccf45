Imports QueryDesigner.Documents

''' <summary>
''' Edits one join of the world designer: its type, the one/many level of each end and whether the
''' join is forced. The caller fills the table and field names, calls SetJoinType, shows the dialog
''' and reads the values back only when Status is True.
''' </summary>
Public Class GetJoinTypeForm

    Private m_Status As Boolean
    Private m_FromTable As String = ""
    Private m_SimpleFromTable As String = ""
    Private m_ToTable As String = ""
    Private m_SimpleToTable As String = ""
    Private m_FromField As String = ""
    Private m_ToField As String = ""

    Private Sub GetJoinTypeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
        ' The first table is the from end, so "All rows from the first table" is a left outer join.
        lblJoin.Text = m_SimpleFromTable & "." & m_FromField & " = " & m_SimpleToTable & "." & m_ToField
        lblFromLevel.Text = m_SimpleFromTable
        lblToLevel.Text = m_SimpleToTable
        ToolTip1.SetToolTip(lblFromLevel, m_FromTable)
        ToolTip1.SetToolTip(lblToLevel, m_ToTable)
    End Sub

    ''' <summary>
    ''' The radio items follow the order of cLine.JoinTypes.
    ''' </summary>
    Public Sub SetJoinType(ByVal JoinType As cLine.JoinTypes, ByVal ForceJoin As Boolean)
        rdoJoinType.SelectedIndex = CInt(JoinType)
        chkForceJoin.Checked = ForceJoin
    End Sub

    Public Function GetJoinType() As cLine.JoinTypes
        Return CType(rdoJoinType.SelectedIndex, cLine.JoinTypes)
    End Function

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public ReadOnly Property ForceJoin() As Boolean
        Get
            Return chkForceJoin.Checked
        End Get
    End Property

    Public Property FromTable() As String
        Get
            Return m_FromTable
        End Get
        Set(ByVal value As String)
            m_FromTable = value
        End Set
    End Property

    Public Property SimpleFromTable() As String
        Get
            Return m_SimpleFromTable
        End Get
        Set(ByVal value As String)
            m_SimpleFromTable = value
        End Set
    End Property

    Public Property ToTable() As String
        Get
            Return m_ToTable
        End Get
        Set(ByVal value As String)
            m_ToTable = value
        End Set
    End Property

    Public Property SimpleToTable() As String
        Get
            Return m_SimpleToTable
        End Get
        Set(ByVal value As String)
            m_SimpleToTable = value
        End Set
    End Property

    Public Property FromField() As String
        Get
            Return m_FromField
        End Get
        Set(ByVal value As String)
            m_FromField = value
        End Set
    End Property

    Public Property ToField() As String
        Get
            Return m_ToField
        End Get
        Set(ByVal value As String)
            m_ToField = value
        End Set
    End Property

    ''' <summary>
    ''' "One" or "Many", as the join line draws its ends. An empty level shows as the line's
    ''' default, Many for the from end and One for the to end.
    ''' </summary>
    Public Property FromTableLevel() As String
        Get
            Return cboFromLevel.Text
        End Get
        Set(ByVal value As String)
            cboFromLevel.Text = IIf(value Is Nothing OrElse value = "", "Many", value)
        End Set
    End Property

    Public Property ToTableLevel() As String
        Get
            Return cboToLevel.Text
        End Get
        Set(ByVal value As String)
            cboToLevel.Text = IIf(value Is Nothing OrElse value = "", "One", value)
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

End Class
