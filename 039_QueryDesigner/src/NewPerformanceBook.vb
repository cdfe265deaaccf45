''' <summary>
''' A dialog that collects a name and description for a new performance book and accepts the name
''' only after it passes several checks. OK rejects a blank name, then any name containing a space,
''' "&amp;" or "?". It then fetches the existing books from the web service at the URL given to the
''' constructor and rejects a name that already exists. Status becomes True only when every check
''' passes, and callers read it together with BookName and Description after the form closes.
''' </summary>
Public Class NewPerformanceBook
    Dim m_Status As Boolean
    ''' <summary>
    ''' This is used only in btnOK_Click to reach the service that lists existing books.
    ''' </summary>
    Dim m_WebServiceURL As String

    Public Sub New(ByVal WebServiceURL As String)
        InitializeComponent()
        m_WebServiceURL = WebServiceURL
    End Sub
    Private Sub NewPerformanceBook_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        m_Status = False
        txtName.Focus()
    End Sub
    Public Property BookName() As String
        Get
            Return txtName.Text
        End Get
        Set(ByVal value As String)
            txtName.Text = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return txtDescription.text
        End Get
        Set(ByVal value As String)
            txtDescription.text = value
        End Set
    End Property
    ''' <summary>
    ''' This is writable, but Load resets it to False, so a value set before showing the form does
    ''' not survive.
    ''' </summary>
    Public Property [Status]() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal value As Boolean)
            m_Status = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strErrMsg As String
        Dim strCr As String
        Dim pbDataRow As System.Data.DataRow
        Dim pbDataset As System.Data.DataSet
        Dim blnBookAlreadyExists As Boolean
        Dim strPBName As String

        strErrMsg = ""
        strCr = System.Environment.NewLine

        'Check for empty
        If txtName.Text.Trim = "" Then
            NorteVo.Globals.bsMessageBox("Please enter a name for this Performance Book", NorteVo.bsMsgBox.Buttons.bsOK, NorteVo.bsMsgBox.MsgBoxStyle.bsCritical, "Validation")
            Return
        End If
        'We use the .XML web package to hold our reports
        If InStr(txtName.Text, Chr(32)) > 0 Or InStr(txtName.Text, "&") > 0 Or InStr(txtName.Text, "?") > 0 Then
            ' The check runs on the untrimmed text, so " Sales" is rejected for its leading space,
            ' while "Q1_Sales" passes.
            strErrMsg = strErrMsg & "Performance Book Reports are XML files that are served " & strCr
            strErrMsg = strErrMsg & "via the web. Spaces and special characters in the " & strCr
            strErrMsg = strErrMsg & "filename are not permitted for this reason"
            NorteVo.Globals.bsMessageBox(strErrMsg, NorteVo.bsMsgBox.Buttons.bsOK, NorteVo.bsMsgBox.MsgBoxStyle.bsCritical, "Validation")
            Return
        End If

        pbDataset = Nothing
        pbDataRow = Nothing
        strPBName = ""
        blnBookAlreadyExists = False
        ' Using disposes the proxy on every path, including the Return inside the Catch.
        Using iWebServices As New LanreVex.LanreVexWebServices
            Try
                iWebServices.Url = m_WebServiceURL
                iWebServices.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
                pbDataset = iWebServices.GetPerformanceBooks(NorteVo.Globals.GenCert("GetPerformanceBooks"))
            Catch ex As Exception
                NorteVo.Globals.bsMessageBox("Unable to check existing Performance Book names:" & strCr & ex.Message, NorteVo.bsMsgBox.Buttons.bsOK, NorteVo.bsMsgBox.MsgBoxStyle.bsCritical, "Validation")
                Return
            End Try
        End Using
        ' The duplicate check runs only when the reply holds exactly one table named
        ' PERFORMANCEBOOKS. Any other shape accepts the name unchecked. A failing call shows a
        ' message and leaves the dialog open.
        If pbDataset.Tables.Count = 1 Then
            If pbDataset.Tables(0).TableName = "PERFORMANCEBOOKS" Then
                For Each pbDataRow In pbDataset.Tables(0).Rows
                    ' Null names are skipped. The match ignores case and trims only the typed
                    ' text, so a stored "Sales" matches a typed " SALES " after trimming. The loop
                    ' stops at the first match.
                    If Not IsDBNull(pbDataRow("PB_NAME")) Then
                        strPBName = pbDataRow("PB_NAME").ToString
                        If strPBName.ToUpper = txtName.Text.Trim.ToUpper Then
                            blnBookAlreadyExists = True
                            Exit For
                        End If
                    End If
                Next
            End If
        End If
        If blnBookAlreadyExists Then
            ' The message quotes the text exactly as typed, without trimming.
            NorteVo.Globals.bsMessageBox("A book with the name """ & txtName.Text & """ already exists. Please choose another name", NorteVo.bsMsgBox.Buttons.bsOK, NorteVo.bsMsgBox.MsgBoxStyle.bsCritical, "Validation")
            Return
        End If

        ' Spaces were already rejected above, but Trim also removes tabs or line breaks at either
        ' end, so BookName returns the cleaned value.
        txtName.Text = txtName.Text.Trim

        ' This is the only place Status becomes True, reached after every validation has passed.
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes the form with Status False, so callers discard the entered values.
        m_Status = False
        Me.Close()
    End Sub
End Class
