''' <summary>
''' A picker form for a column data type. Load fills a fixed list of SQL type names and preselects
''' the entry that matches SelectedItem, ignoring case. OK stores the chosen name in SelectedItem,
''' mapping "&lt;None&gt;" to an empty string, and sets Status to True. Cancel clears SelectedItem
''' and leaves Status False. Callers set SelectedItem before showing the form and read Status and
''' SelectedItem after it closes.
''' </summary>
Public Class DataTypesSelect

    Private Sub DataTypesSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lCounter As Integer = 0

        ' Status stays False unless OK is pressed, so closing the form any other way reads as
        ' cancelled.
        m_Status = False
        FillList()
        ' In VB a null SelectedItem compares equal to "", so both select the first entry,
        ' "<None>". A name not in the list leaves nothing selected.
        If m_SelectedItem = "" = False Then
            For lCounter = 0 To lstDataTypes.Items.Count - 1
                If CStr(lstDataTypes.Items(lCounter)).ToUpper = m_SelectedItem.ToUpper Then
                    lstDataTypes.SelectedIndex = lCounter
                    Exit For
                End If
            Next lCounter
        Else
            lstDataTypes.SelectedIndex = 0
        End If
    End Sub
    Private m_Status As Boolean
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get

    End Property

    Private m_SelectedItem As String
    Public Property SelectedItem() As String
        Get
            Return m_SelectedItem
        End Get
        Set(ByVal Value As String)
            m_SelectedItem = Value
        End Set
    End Property

    Private Sub FillList()
        ' "<None>" must stay first, because Load selects index 0 for an empty SelectedItem.
        lstDataTypes.Items.Add("<None>")
        lstDataTypes.Items.Add("BIGINT")
        lstDataTypes.Items.Add("BINARY")
        lstDataTypes.Items.Add("BIT")
        lstDataTypes.Items.Add("BLOB")
        lstDataTypes.Items.Add("BOOL")
        lstDataTypes.Items.Add("BOOLEAN")
        lstDataTypes.Items.Add("BYTE")
        lstDataTypes.Items.Add("CHAR")
        lstDataTypes.Items.Add("CLOB")
        lstDataTypes.Items.Add("CURRENCY")
        lstDataTypes.Items.Add("DATE")
        lstDataTypes.Items.Add("DATETIME")
        lstDataTypes.Items.Add("DEC")
        lstDataTypes.Items.Add("DECIMAL")
        lstDataTypes.Items.Add("DOUBLE NULL")
        lstDataTypes.Items.Add("DOUBLE PRECISION")
        lstDataTypes.Items.Add("DOUBLE")
        lstDataTypes.Items.Add("FLOAT")
        lstDataTypes.Items.Add("IMAGE")
        lstDataTypes.Items.Add("INT")
        lstDataTypes.Items.Add("INT8")
        lstDataTypes.Items.Add("INTEGER")
        lstDataTypes.Items.Add("LONG")
        lstDataTypes.Items.Add("MEMO")
        lstDataTypes.Items.Add("MONEY")
        lstDataTypes.Items.Add("NCHAR")
        lstDataTypes.Items.Add("NTEXT")
        lstDataTypes.Items.Add("NUMBER")
        lstDataTypes.Items.Add("NUMERIC")
        lstDataTypes.Items.Add("NVARCHAR")
        lstDataTypes.Items.Add("REAL")
        lstDataTypes.Items.Add("SHORTINT")
        lstDataTypes.Items.Add("SMALLINT")
        lstDataTypes.Items.Add("TEXT")
        lstDataTypes.Items.Add("TIME")
        lstDataTypes.Items.Add("TINYINT")
        lstDataTypes.Items.Add("UCHAR")
        lstDataTypes.Items.Add("VARCHAR")
        lstDataTypes.Items.Add("VARCHAR2")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_Status = True
        m_SelectedItem = CStr(lstDataTypes.SelectedItem)
        ' "<None>" is only a display placeholder, so callers see an empty string when no type is
        ' chosen.
        If m_SelectedItem = "<None>" Then
            m_SelectedItem = ""
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        m_SelectedItem = ""
        Me.Close()
    End Sub
End Class
