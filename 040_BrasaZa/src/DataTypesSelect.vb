''' <summary>
''' A dialog that lets the user pick a column data type from a fixed list, preselecting the entry
''' passed in through SelectedItem when it opens. The caller sets SelectedItem, shows the form, then
''' reads Status and SelectedItem. OK sets Status to True and returns the chosen name, turning the
''' "&lt;None&gt;" entry into an empty string. Cancel leaves Status False and clears SelectedItem.
''' </summary>
Public Class DataTypesSelect

    Dim m_Status As Boolean
    Dim m_SelectedItem As String = ""

    '*************************************************************************************************************************************************
    Private Sub DataTypesSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer = 0

        ' Reset on every load, so closing the window without pressing either button still reports
        ' False and leaves SelectedItem at its preset value.
        m_Status = False

        ' The list must be filled before the search below, because the preset is matched against
        ' the list's items; an empty preset selects index 0, the "<None>" entry.
        FillList()

        'Look for the item to be selected, if specified
        If (m_SelectedItem <> "") Then
            ' The match is case-insensitive, so a preset of "varchar" selects "VARCHAR"; a preset
            ' matching no entry leaves the list with no selection.
            For i = 0 To lstDataTypes.Items.Count - 1
                If (CStr(lstDataTypes.Items(i)).ToUpper = m_SelectedItem.ToUpper) Then
                    'Found it
                    lstDataTypes.SelectedIndex = i
                    Exit For
                End If
            Next
        Else
            'Don't have a current item
            lstDataTypes.SelectedIndex = 0
        End If

    End Sub
    '*************************************************************************************************************************************************
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    '*************************************************************************************************************************************************
    Public Property SelectedItem() As String
        Get
            Return m_SelectedItem
        End Get
        Set(ByVal Value As String)
            m_SelectedItem = Value
        End Set
    End Property
    '*************************************************************************************************************************************************
    Private Sub FillList()
        ' "<None>" must stay first, because Load selects index 0 when no preset is given and btnOK
        ' maps this text back to an empty string.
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
    '*************************************************************************************************************************************************
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_Status = True
        ' The "<None>" placeholder becomes an empty string, so the caller sees "no type chosen"
        ' rather than the placeholder text.
        m_SelectedItem = CStr(lstDataTypes.SelectedItem)
        If (m_SelectedItem = "<None>") Then m_SelectedItem = ""
        Me.Close()
    End Sub
    '*************************************************************************************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel also clears the preset, so callers must check Status before using SelectedItem;
        ' otherwise a cancelled edit looks like a choice of no type.
        m_Status = False
        m_SelectedItem = ""
        Me.Close()
    End Sub
    '*************************************************************************************************************************************************
End Class
