' A dialog that collects a from/to date pair and a date format, and returns them as quoted,
' formatted strings. Callers seed it with Setup (quoted strings) or SetupAsDateTime (Date values,
' with the format picker hidden), and may preset a format with SetDateFormat. When the form
' closes, they read Status and then either FromDate/ToDate or the two DateTime properties. OK
' checks both dates, formats them with the chosen format (MM/dd/yyyy if none), wraps each in
' single quotes and sets Status True. Cancel leaves Status False.
Imports NorteVo.Globals
Imports NorteVo.bsMsgBox
Public Class GetDateRange
    ''' <summary>
    ''' Becomes True only after OK passes validation; Load and Cancel reset it to False.
    ''' </summary>
    Dim m_Status As Boolean

    Private Sub GetDateRange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_Status = False
    End Sub

    Public Sub Setup(ByVal FromDate As String, ByVal ToDate As String)
        'The strings passed in currently have '''' surrounding them to indicate strings in the date filter
        'so lets remove 1 set of ''
        FromDate = FromDate.Replace("'", "")
        ToDate = ToDate.Replace("'", "")

        ' The bare strings go straight into EditValue, so the editors themselves interpret the
        ' text as dates.
        FromDateControl.EditValue = FromDate
        ToDateControl.EditValue = ToDate

    End Sub
    Public Sub SetupAsDateTime(ByVal FromDate As Date, ByVal ToDate As Date)
        FromDateControl.DateTime = FromDate
        ToDateControl.DateTime = ToDate
        ' Date values need no format choice, so the picker is hidden; the DateTime properties
        ' return the dates without any formatting.
        lblDateFormat.Visible = False
        cboDateFormat.Visible = False
    End Sub
    Public ReadOnly Property DateFormatSelected() As String
        Get
            ' Returns the combo's value as it is, which may be Nothing; only OK applies the
            ' MM/dd/yyyy fallback.
            DateFormatSelected = cboDateFormat.EditValue
        End Get
    End Property
    Public Property Status() As Boolean
        Get
            Return m_Status
        End Get
        Set(ByVal Value As Boolean)
            m_Status = Value
        End Set
    End Property
    Private m_FromDate As String
    ''' <summary>
    ''' After a successful OK this holds the formatted date wrapped in single quotes; Setup does not
    ''' read or write it.
    ''' </summary>
    Public Property FromDate() As String
        Get
            Return m_FromDate
        End Get
        Set(ByVal Value As String)
            m_FromDate = Value
        End Set
    End Property
    Private m_ToDate As String
    Public Property ToDate() As String
        Get
            Return m_ToDate
        End Get
        Set(ByVal Value As String)
            m_ToDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the editor directly, with no formatting and no quotes.
    ''' </summary>
    Public Property FromDateAsDateTime() As Date
        Get
            Return FromDateControl.DateTime
        End Get
        Set(ByVal Value As Date)
            FromDateControl.DateTime = Value
        End Set
    End Property
    Public Property ToDateAsDateTime() As Date
        Get
            Return ToDateControl.DateTime
        End Get
        Set(ByVal Value As Date)
            ToDateControl.DateTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Applies one format to both the display and the edit masks of both editors, then selects it
    ''' in the combo so that OK formats with it too.
    ''' </summary>
    Public Sub SetDateFormat(ByVal DateFormat As String)
        FromDateControl.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        FromDateControl.Properties.DisplayFormat.FormatString = DateFormat
        FromDateControl.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        FromDateControl.Properties.EditFormat.FormatString = DateFormat

        ToDateControl.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ToDateControl.Properties.DisplayFormat.FormatString = DateFormat
        ToDateControl.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ToDateControl.Properties.EditFormat.FormatString = DateFormat

        cboDateFormat.EditValue = DateFormat

    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strFormat As String = ""

        strFormat = cboDateFormat.EditValue
        ' A missing or blank selection falls back to month/day/year.
        If strFormat Is Nothing Then strFormat = "MM/dd/yyyy"
        If strFormat.Trim = "" Then strFormat = "MM/dd/yyyy"

        m_FromDate = Format(FromDateControl.DateTime, strFormat)
        m_ToDate = Format(ToDateControl.DateTime, strFormat)

        ' An empty editor reports Date.MinValue, which is treated as no date so that the checks
        ' below reject it.
        If m_FromDate Is Nothing OrElse FromDateControl.DateTime = Date.MinValue Then m_FromDate = ""
        If m_ToDate Is Nothing OrElse ToDateControl.DateTime = Date.MinValue Then m_ToDate = ""

        ' Returning without closing leaves Status False, so the user can correct the dates and
        ' press OK again.
        If m_FromDate.Trim = "" Then
            bsMessageBox("Please enter a valid date...", Buttons.OK, MsgBoxStyle.Exclamation, "Error")
            Return
        End If
        If m_ToDate.Trim = "" Then
            bsMessageBox("Please enter a valid date...", Buttons.OK, MsgBoxStyle.Exclamation, "Error")
            Return
        End If

        ' The quotes mark the dates as string literals in the date filter, matching what Setup
        ' strips on the way in.
        m_FromDate = "'" & m_FromDate & "'"
        m_ToDate = "'" & m_ToDate & "'"

        m_Status = True

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        m_Status = False
        Me.Close()

    End Sub

    Private Sub cboDateFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDateFormat.SelectedIndexChanged
        ' Repeats SetDateFormat's mask changes live whenever the user picks another format.
        FromDateControl.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        FromDateControl.Properties.DisplayFormat.FormatString = cboDateFormat.EditValue.ToString
        FromDateControl.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        FromDateControl.Properties.EditFormat.FormatString = cboDateFormat.EditValue.ToString

        ToDateControl.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ToDateControl.Properties.DisplayFormat.FormatString = cboDateFormat.EditValue.ToString
        ToDateControl.Properties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        ToDateControl.Properties.EditFormat.FormatString = cboDateFormat.EditValue.ToString

    End Sub
End Class
