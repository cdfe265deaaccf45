' Lets the user pick a display format for one field and manage the highlight rules tied to that
' field and view. The constructor only stores its inputs. FormatData_Load then sets the category,
' decimal count, negative style and preview from them, while m_IsLoading keeps the change handlers
' quiet. Afterwards the sample list, decimal spinner, thousands check box, currency symbol and
' free-text format box each rebuild m_CurrentNumberFormat or m_CurrentDateFormat, refresh
' lblSample and set m_FormatChangedFlag. OK copies the working format into FormatString and
' FormatType only when that flag is set, then sets Status for the caller, and a second tab lists,
' adds, edits, toggles and deletes highlights in the shared ExceptionHighlightObjects collection.
#Region "Imports"

Imports BrasaZa
Imports NorteVo
Imports DevExpress.Data.PivotGrid

#End Region 'Imports

Public Class FormatData

#Region "Public Constructors"

    ''' <summary>
    ''' Only records the inputs; the controls are filled in FormatData_Load. OrigFormat seeds
    ''' m_CurrentNumberFormat only for type "Numeric" and m_CurrentDateFormat only for "DateTime".
    ''' For any other type both stay Nothing until Load or a later edit fills them.
    ''' </summary>
    Public Sub New(ByVal FieldName As String, ByVal OrigFormat As String, _
                        ByVal OrigType As String, _
                        ByVal HighlightObjects As QueryDesigner.Documents.ExceptionHighlightObjects, _
                        ByVal CurrentViewName As String, _
                        ByVal StartingTab As Integer)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_FormatChangedFlag = False

        ' Field initializers run before this body, so these values, not the ones on the field
        ' declarations, drive every preview. The string literals reach Date and Decimal through
        ' Visual Basic's implicit conversion.
        m_TestNumber = 12345.34
        m_TestDate = "07/05/2008 12:00:00 AM"
        m_TestPercent = ".4523"

        'If the OlderFormat is Numeric, then it will contain
        'a custom VB format description. So use it
        If (OrigType = "Numeric" AndAlso OrigFormat.Trim <> "") Then
            m_CurrentNumberFormat = OrigFormat
        End If

        'If the OlderFormat is DateTime, then it will contain
        'a custom VB format description. So use it
        If (OrigType = "DateTime" AndAlso OrigFormat.Trim <> "") Then
            m_CurrentDateFormat = OrigFormat
        End If

        ' Stays True until the Finally block of FormatData_Load, so handlers that test it ignore
        ' the control changes Load makes.
        m_IsLoading = True

        m_OrigFormat = OrigFormat
        m_OrigFormatType = OrigType
        m_FieldName = FieldName
        m_HighlightObjects = HighlightObjects
        m_CurrentViewName = CurrentViewName
        m_StartingTab = StartingTab

	End Sub

#End Region 'Public Constructors

#Region "Private Methods"

    ''' <summary>
    ''' Maps the incoming format type to a category: "Numeric" inspects the stored format for "$"
    ''' and "%", "None" falls back to a two-decimal default, "Custom" shows the raw string in the
    ''' editable box, and "DateTime" selects the date panel. Any other type leaves the Number
    ''' category with a blank sample.
    ''' </summary>
    Private Sub FormatData_Load _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles MyBase.Load

        Dim tmpDate As Date
        Dim tmpStr As String = ""

        tmpDate = Now

        ' Any exception in this block is reported and skips the later format steps, but the
        ' starting tab and the highlight list are still set up. For example, a "Numeric" type with a blank format
        ' fails at the Contains call on m_CurrentNumberFormat.
        Try

            ' Reset so the caller sees no result unless btnOK_Click later sets it.
            m_Status = False

            'Start off a blank preview value
            lblSample.Text = ""

            'Start off with the number category
            lstFormatTypes.SelectedIndex = 0

            'Create a hash table of the data and samples.
            BuildFormatTypesHash()

            'Set the current sub panel visibility to that of the
            'selected category.
            SetFormatPanel("Number")

            ' Plain-minus style by default; after the Select, a ";(" section in the original
            ' format switches this to the parentheses style.
            lstNegativeNumbers.SelectedIndex = 0

            ' Only the Custom category makes the format box editable; SetFormatPanel applies the
            ' same rule whenever the panel changes.
            txtFormatString.ReadOnly = True

            Select Case m_OrigFormatType

                ' NumDecimals is set while m_IsLoading is True, so NumDecimals_ValueChanged
                ' returns early and the passed format is kept exactly as given rather than
                ' rebuilt.
                Case "Numeric"

                    'Figure out the number of decimals from the passed in format string
                    'such as the "###,##0.00" of ";(###,##0.00)" type strings.
                    NumDecimals.Value = GuessDecimals(m_CurrentNumberFormat)

                    'Set the sample text
                    lblSample.Text = m_TestNumber.ToString(m_CurrentNumberFormat)

                    'Does the format string have a currency symbol in it?
                    If m_CurrentNumberFormat.Contains("$") Then
                        ' A "$" anywhere moves to Currency, but the "%" check runs after it, so a
                        ' format holding both ends on Percentage. For example "#0.00%" gives 2
                        ' decimals, the Percentage panel and the sample "45.23%" from .4523.
                        lstFormatTypes.SelectedIndex = 1
                        SetFormatPanel("Currency")
                    End If

                    If m_CurrentNumberFormat.Contains("%") Then
                        lstFormatTypes.SelectedIndex = 2
                        SetFormatPanel("Percentage")
                        lblSample.Text = m_TestPercent.ToString(m_CurrentNumberFormat)
                    End If

                ' The category stays Number from the earlier selection. A Nothing or blank
                ' m_CurrentNumberFormat becomes "###,###,##0.00", which previews 12345.34 as
                ' "12,345.34".
                Case "None"

                    NumDecimals.Value = 2

                    If m_CurrentNumberFormat Is Nothing Then
                        m_CurrentNumberFormat = ""
                    End If

                    If m_CurrentNumberFormat.Trim = "" Then
                        m_CurrentNumberFormat = "###,###,##0.00"
                    End If

                    lblSample.Text = m_TestNumber.ToString(m_CurrentNumberFormat)

                ' The original string is shown as typed and classified the same way as in
                ' txtFormatString_EditValueChanged, so it lands in either m_CurrentDateFormat or
                ' m_CurrentNumberFormat. A Nothing or blank original becomes "###,###,##0.00"
                ' first.
                Case "Custom"

                    txtFormatString.ReadOnly = False

                    SetFormatPanel("Custom")

                    lstFormatTypes.SelectedIndex = 4

                    If m_CurrentNumberFormat Is Nothing Then
                        m_CurrentNumberFormat = ""
                    End If

                    If m_CurrentNumberFormat.Trim = "" Then
                        m_CurrentNumberFormat = "###,###,##0.00"
                    End If

                    If m_OrigFormat Is Nothing Then
                        m_OrigFormat = ""
                    End If

                    If m_OrigFormat.Trim = "" Then
                        m_OrigFormat = "###,###,##0.00"
                    End If

                    'Apply either the passed in number or date format
                    txtFormatString.Text = m_OrigFormat

                    ' The letter test runs on upper-cased text, so d, m, y, h, s or t in either
                    ' case marks a date format. "dd-MMM-yyyy" previews the test date, while
                    ' "#,##0.00" has none of them and previews the test number.
                    tmpStr = txtFormatString.Text.ToUpper

                    'See whether a date type flag is in the format string
                    If tmpStr.Contains("D") _
                    Or tmpStr.Contains("M") _
                    Or tmpStr.Contains("Y") _
                    Or tmpStr.Contains("H") _
                    Or tmpStr.Contains("S") _
                    Or tmpStr.Contains("T") Then

                        'Yes
                        tmpDate = m_TestDate
                        lblSample.Text = tmpDate.ToString(txtFormatString.Text)

                        'Store this string with the other custom date
                        'format
                        m_CurrentDateFormat = txtFormatString.Text

                    Else

                        lblSample.Text = m_TestNumber.ToString(txtFormatString.Text)

                        'Store this string with the other custom number
                        'format
                        m_CurrentNumberFormat = txtFormatString.Text

                    End If

                ' m_CurrentDateFormat came from the constructor. SetFormatPanel fills the sample
                ' list, but its first entry is not applied because lstSamples_SelectedIndexChanged
                ' returns while m_IsLoading is True.
                Case "DateTime"

                    lstFormatTypes.SelectedIndex = 3

                    SetFormatPanel("DateTime")

                    lblSample.Text = m_TestDate.ToString(m_CurrentDateFormat)

            End Select

            If m_OrigFormat Is Nothing Then
                m_OrigFormat = ""
            End If

            ' A blank original counts as a change, so OK builds FormatString from the current
            ' category even if the user edits nothing.
            If m_OrigFormat.Trim = "" Then
                m_FormatChangedFlag = True
            End If

            ' InStr returns 0 when the text is absent. "###,##0.00;(###,##0.00)" selects index 1,
            ' the parentheses style that btnOK_Click rebuilds.
            If InStr(m_OrigFormat, ";(") <> 0 Then
                lstNegativeNumbers.SelectedIndex = 1
            Else
                lstNegativeNumbers.SelectedIndex = 0
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox _
            (ex.Message, _
             bsMsgBox.Buttons.VBOKOnly, _
             bsMsgBox.MsgBoxStyle.VBInformation, "Error")

        Finally

            ' Runs even after an error, so the requested tab and the highlight list still appear.
            ' m_IsLoading is cleared last so change handlers respond only once every control holds
            ' its starting value.
            XtraTabControl1.SelectedTabPageIndex = m_StartingTab

            RefreshExceptionHighlightList()

            m_IsLoading = False

        End Try

    End Sub

#End Region 'Private Methods

#Region "Public Properties"

    ''' <summary>
    ''' Creates, replaces, status toggles and removals made on the highlight tab are applied to the
    ''' collection held here.
    ''' </summary>
    Public Property ExceptionHighlights() As QueryDesigner.Documents.ExceptionHighlightObjects
        Get
            Return m_HighlightObjects
        End Get
        Set(ByVal value As QueryDesigner.Documents.ExceptionHighlightObjects)
            m_HighlightObjects = value
        End Set
    End Property

    ''' <summary>
    ''' True only after OK; Load and Cancel set it False.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Set by a blank original format and by the sample, decimal, format-text, summary-type and
    ''' negative-style handlers. btnOK_Click builds FormatString only when it is True.
    ''' </summary>
    Public ReadOnly Property FormatChanged() As Boolean
        Get
            Return m_FormatChangedFlag
        End Get
    End Property

    ''' <summary>
    ''' Nothing until btnOK_Click assigns it, which happens only when FormatChanged is True.
    ''' </summary>
    Public ReadOnly Property FormatString() As String
        Get
            Return m_FinalFormat
        End Get
    End Property

    ''' <summary>
    ''' "Number" covers the Number, Currency and Percentage categories; the others report "DateTime"
    ''' or "Custom".
    ''' </summary>
    Public ReadOnly Property FormatType() As String
        Get
            Return m_FinalFormatType
        End Get
    End Property

    ''' <summary>
    ''' The combo box holds Sum, Average, Min, Max, Count, StdDev, StdDevp, Var and Varp at indexes
    ''' 0 to 8. The getter and setter must keep the same table, and any unmatched index or value
    ''' maps to Sum at index 0.
    ''' </summary>
    Public Property SummaryAggregationType() As PivotSummaryType
        Get


            Select Case cboSummaryType.SelectedIndex
                Case 1
                    Return PivotSummaryType.Average
                Case 2
                    Return PivotSummaryType.Min
                Case 3
                    Return PivotSummaryType.Max
                Case 4
                    Return PivotSummaryType.Count
                Case 5
                    Return PivotSummaryType.StdDev
                Case 6
                    Return PivotSummaryType.StdDevp
                Case 7
                    Return PivotSummaryType.Var
                Case 8
                    Return PivotSummaryType.Varp
                Case Else
                    Return PivotSummaryType.Sum
            End Select

        End Get
        Set(ByVal value As PivotSummaryType)
            Select Case value
                Case PivotSummaryType.Average
                    cboSummaryType.SelectedIndex = 1
                Case PivotSummaryType.Count
                    cboSummaryType.SelectedIndex = 4
                Case PivotSummaryType.Max
                    cboSummaryType.SelectedIndex = 3
                Case PivotSummaryType.Min
                    cboSummaryType.SelectedIndex = 2
                Case PivotSummaryType.StdDev
                    cboSummaryType.SelectedIndex = 5
                Case PivotSummaryType.StdDevp
                    cboSummaryType.SelectedIndex = 6
                Case PivotSummaryType.Sum
                    cboSummaryType.SelectedIndex = 0
                Case PivotSummaryType.Var
                    cboSummaryType.SelectedIndex = 7
                Case PivotSummaryType.Varp
                    cboSummaryType.SelectedIndex = 8
                Case Else
                    cboSummaryType.SelectedIndex = 0
            End Select
        End Set
    End Property
#End Region 'Public Properties

#Region "Private Methods"

    ''' <summary>
    ''' Collects every highlight name in the current view, across all fields, for the child form. On
    ''' success it stores the result as active and tagged with this view before rebuilding the list.
    ''' </summary>
    Private Sub btnNewHighlight_Click _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles btnNewHighlight.Click

        Dim NameList As ArrayList
        Dim frm As ExceptionHighlightForm

        NameList = GetCurrentExceptionHighlightNames(m_CurrentViewName)

        frm = New ExceptionHighlightForm(m_FieldName, NameList)
        frm.ShowDialog()

        If frm.Status Then

            frm.HighlightObject.Active = True
            frm.HighlightObject.ViewName = m_CurrentViewName
            m_HighlightObjects.CreateOrReplaceExceptionHighlightObject(frm.OrigName, frm.HighlightObject)
            RefreshExceptionHighlightList()

        End If

    End Sub

    ''' <summary>
    ''' Looks the selected entry up by name and view, and returns without opening a form when
    ''' nothing is selected or the lookup finds nothing. frm.OrigName and the edited object are then
    ''' passed to the create-or-replace call for this view.
    ''' </summary>
    Private Sub btnEditHighlight_Click _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles btnEditHighlight.Click

        Dim OrigName As String
        Dim HighlightObject As Documents.ExceptionHighlightObject
        Dim NameList As ArrayList
        Dim frm As ExceptionHighlightForm

        NameList = GetCurrentExceptionHighlightNames(m_CurrentViewName)

        If lstHighlights.SelectedItem Is Nothing Then
            Exit Sub
        End If

        OrigName = lstHighlights.SelectedItem.Value
        HighlightObject = m_HighlightObjects.ItemData(OrigName, m_CurrentViewName)

        If HighlightObject Is Nothing Then
            Exit Sub
        End If

        frm = New ExceptionHighlightForm(HighlightObject, NameList)
        frm.ShowDialog()

        If frm.Status Then

            frm.HighlightObject.ViewName = m_CurrentViewName
            m_HighlightObjects.CreateOrReplaceExceptionHighlightObject(frm.OrigName, frm.HighlightObject)
            RefreshExceptionHighlightList()

        End If

    End Sub


    ''' <summary>
    ''' Compares view names without regard to case and skips Nothing entries and nameless
    ''' highlights. The list spans all fields in the view, unlike RefreshExceptionHighlightList,
    ''' which also filters by field. A Nothing collection gives an empty list.
    ''' </summary>
    Private Function GetCurrentExceptionHighlightNames(ByVal ViewName As String) As ArrayList

        Dim NameList As ArrayList
        Dim EH As Documents.ExceptionHighlightObject

        NameList = New ArrayList

        If m_HighlightObjects Is Nothing Then
            Return NameList
        End If


        For Each EH In m_HighlightObjects
            If EH Is Nothing Then
                Continue For
            End If
            If EH.ViewName.ToUpper = ViewName.ToUpper Then
                If EH.Name Is Nothing = False Then
                    NameList.Add(EH.Name)
                End If
            End If
        Next

        Return NameList

    End Function

    ''' <summary>
    ''' Clears and refills lstHighlights with the highlights whose field name and view name both
    ''' match with a case-sensitive comparison, ticking each box from its Active value. Called at
    ''' the end of Load and after each create, edit or delete.
    ''' </summary>
    Private Sub RefreshExceptionHighlightList()

        Dim ex As QueryDesigner.Documents.ExceptionHighlightObject

        lstHighlights.Items.Clear()

        If m_HighlightObjects Is Nothing Then
            Exit Sub
        End If

        For Each ex In m_HighlightObjects
            If ex.FieldName = m_FieldName Then
                If ex.ViewName = m_CurrentViewName Then
                    lstHighlights.Items.Add(ex.Name, _
                                            IIf(ex.Active, CheckState.Checked, CheckState.Unchecked))
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' The item's Value is the highlight name added by RefreshExceptionHighlightList. e.State is
    ''' the state being applied, and it is written straight to the collection for this view.
    ''' </summary>
    Private Sub lstHighlights_ItemCheck _
    (ByVal sender As Object, _
     ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) _
    Handles lstHighlights.ItemCheck

        Dim ItemName As String

        ItemName = lstHighlights.Items(e.Index).Value

        If e.State = CheckState.Checked Then
            m_HighlightObjects.UpdateStatus(ItemName, m_CurrentViewName, True)
        Else
            m_HighlightObjects.UpdateStatus(ItemName, m_CurrentViewName, False)
        End If

    End Sub

    ''' <summary>
    ''' The highlight is removed only when the message box returns 0; any other result leaves the
    ''' collection and the list unchanged.
    ''' </summary>
    Private Sub btnDeleteHighlight_Click _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles btnDeleteHighlight.Click

        Dim sID As String
        Dim msgResult As Integer

        If lstHighlights.SelectedItem Is Nothing Then
            Exit Sub
        End If

        sID = lstHighlights.SelectedItem.Value

        msgResult = NorteVo.Globals.bsMessageBox _
        ("Delete " & sID & "?", _
        bsMsgBox.Buttons.VBYesNo, _
        bsMsgBox.MsgBoxStyle.VBExclamation, _
        "Delete?")

        If msgResult = 0 Then

            m_HighlightObjects.Remove(sID, m_CurrentViewName)
            RefreshExceptionHighlightList()

        End If

    End Sub

    ''' <summary>
    ''' Hides the second tab page, at index 1.
    ''' </summary>
    Public Sub HideExceptionsTab()
        XtraTabControl1.TabPages.Item(1).Hide()
    End Sub

    ''' <summary>
    ''' Counts the characters after the last "." in the first section of the format. For example,
    ''' "###,##0.00;(###,##0.00)" gives 2. A trailing "%" is not counted, so "#0.00%" gives 2. No "."
    ''' or a Nothing string gives 0.
    ''' </summary>
    Private Function GuessDecimals _
        (ByVal sFormatString As String) As Integer

        Dim parts() As String
        Dim temp As String = ""

        Try
            If sFormatString.Contains(".") = False Then
                Return 0
            Else
                If sFormatString.Contains(";") Then
                    parts = sFormatString.Split(";")
                    temp = parts(0)
                Else
                    temp = sFormatString
                End If
                parts = temp.Split(".")
                temp = parts(parts.GetUpperBound(0)).TrimEnd("%"c)
                Return temp.Length
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' Shows one of two panels. Number, Currency and Percentage share pnlNumberFormatting and
    ''' differ only in whether the currency symbol controls show. DateTime and Custom share
    ''' pnlCustom and refill the sample list with the ten DateTime entries or, for "*", all sixteen.
    ''' Any other pType changes only the read-only flag.
    ''' </summary>
    Public Sub SetFormatPanel(ByVal pType As String)

        Dim LowerPoint As New Point(132, 73)

        'Default this to read-only. Change it only if it is currently
        'a custom number format
        txtFormatString.ReadOnly = True

        Select Case pType

            Case "Number"

                pnlNumberFormatting.Visible = True
                pnlNumberFormatting.Height = 249
                pnlNumberFormatting.BringToFront()

                lblCurrencySymbol.Visible = False
                txtCurrencySymbol.Visible = False

                lblNegativeNumbers.Visible = True
                lstNegativeNumbers.Visible = True

                pnlCustom.Visible = False

            Case "Currency"

                pnlNumberFormatting.Visible = True
                pnlNumberFormatting.Height = 249
                pnlNumberFormatting.BringToFront()

                lblCurrencySymbol.Visible = True
                txtCurrencySymbol.Visible = True

                lblNegativeNumbers.Visible = True
                lstNegativeNumbers.Visible = True

                pnlCustom.Visible = False

            Case "Percentage"

                pnlNumberFormatting.Visible = True
                pnlNumberFormatting.Height = 249
                pnlNumberFormatting.BringToFront()

                lblCurrencySymbol.Visible = False
                txtCurrencySymbol.Visible = False

                lblNegativeNumbers.Visible = True
                lstNegativeNumbers.Visible = True

                pnlCustom.Visible = False

            Case "DateTime"

                pnlCustom.Visible = True
                pnlCustom.Height = 249
                pnlCustom.BringToFront()

                pnlNumberFormatting.Visible = False

                'Load the sample list
                FillSamplesList("DateTime")

            Case "Custom"
                txtFormatString.ReadOnly = False
                pnlCustom.Visible = True
                pnlCustom.Height = 249
                pnlCustom.BringToFront()

                pnlNumberFormatting.Visible = False

                'Load the sample list
                FillSamplesList("*")

        End Select

    End Sub

#End Region 'Private Methods

#Region "Private Methods"

    ''' <summary>
    ''' Copies the working format into m_FinalFormat for the selected category. Status becomes True
    ''' and the form closes even after an error message, and with no change flagged the final values
    ''' are left as they were.
    ''' </summary>
    Private Sub btnOK_Click _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles btnOK.Click

        Dim tmpDate As String = ""

        Try

            If m_FormatChangedFlag Then

                Select Case lstFormatTypes.SelectedValue.ToString

                    Case "Number"

                        m_FinalFormat = m_CurrentNumberFormat

                        'Do they want to put the negative numbers in ( ) ?
                        If lstNegativeNumbers.SelectedIndex = 1 Then
                            ' Keeps only the first section so an existing negative section is not
                            ' doubled. "###,##0.00;(###,##0.00)" reduces to "###,##0.00" and is
                            ' rebuilt to the same string, which shows -12345.34 as "(12,345.34)".
                            m_FinalFormat = Split(m_FinalFormat, ";")(0)
                            m_FinalFormat = m_FinalFormat & ";(" & m_FinalFormat & ")"
                        End If

                        m_FinalFormatType = "Number"

                    Case "Currency"

                        m_FinalFormat = m_CurrentNumberFormat

                        'Do they want to put the negative numbers in ( ) ?
                        If lstNegativeNumbers.SelectedIndex = 1 Then
                            m_FinalFormat = Split(m_FinalFormat, ";")(0)
                            m_FinalFormat = m_FinalFormat & ";(" & m_FinalFormat & ")"
                        End If

                        m_FinalFormatType = "Number"

                    Case "Percentage"

                        m_FinalFormat = m_CurrentNumberFormat

                        'Do they want to put the negative numbers in ( ) ?
                        If lstNegativeNumbers.SelectedIndex = 1 Then
                            m_FinalFormat = Split(m_FinalFormat, ";")(0)
                            m_FinalFormat = m_FinalFormat & ";(" & m_FinalFormat & ")"
                        End If

                        m_FinalFormatType = "Number"

                    Case "DateTime"

                        ' The date format from the constructor, a sample pick or the format box.
                        m_FinalFormat = m_CurrentDateFormat

                        m_FinalFormatType = "DateTime"

                    Case "Custom"

                        tmpDate = txtFormatString.Text.ToUpper

                        ' Custom keeps the text exactly as typed, whether it is a date or a number
                        ' pattern.
                        m_FinalFormat = txtFormatString.Text

                        m_FinalFormatType = "Custom"

                End Select

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox _
            (ex.Message, _
             bsMsgBox.Buttons.VBOKOnly, _
             bsMsgBox.MsgBoxStyle.VBInformation, "Error")
        End Try

        m_Status = True

        Me.Close()

    End Sub

    Private Sub btnCancel_Click _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles btnCancel.Click

        ' Leaves FormatString and FormatType as they were.
        m_Status = False
        Me.Close()

    End Sub


    ''' <summary>
    ''' Returns "." followed by one "0" per decimal place, or an empty string for zero. For 3 it
    ''' gives ".000", so "##########0.000" formats 12345.34 as "12345.340".
    ''' </summary>
    Private Function BuildDecimals() As String

        Dim DecStr As String = ""
        Dim I As Integer

        If NumDecimals.Value > 0 Then

            'The little arbitrary point
            DecStr = "."

            'Now see whether there need to be 0 or 9 values for any decimal values
            For I = 1 To CType(NumDecimals.Value, Integer)
                DecStr = DecStr & "0"
            Next

        Else
            DecStr = ""
        End If

        Return DecStr

    End Function

#End Region 'Private Methods


    Private m_Status As Boolean

    ''' <summary>
    ''' Maps sample text to its dotNetFormatType for lstSamples_SelectedIndexChanged. Keys must be
    ''' unique, because Hashtable.Add throws on a duplicate key.
    ''' </summary>
    Private m_TypesHash As Hashtable

    'A more reliable ordered list
    Private al As ArrayList

    ''' <summary>
    ''' The constructor assigns 12345.34, the 07/05/2008 date and .4523 after these initializers
    ''' run.
    ''' </summary>
    Private m_TestNumber As Decimal = 12345.99
    Private m_TestDate As Date = "07/05/2008 12:00:00 AM"
    Private m_TestPercent As Decimal = ".4523"

    'The current number format to use. Changed when a custom
    'format is seleted.
    Private m_CurrentNumberFormat As String

    ''' <summary>
    ''' Working date format; btnOK_Click reads it for the DateTime category.
    ''' </summary>
    Private m_CurrentDateFormat As String

    'Either the old format, or the new one
    Private m_FinalFormat As String

    Private m_FinalFormatType As String

    ''' <summary>
    ''' Set by the constructor. Load turns Nothing into an empty string and, for Custom, a blank
    ''' value into "###,###,##0.00".
    ''' </summary>
    Private m_OrigFormat As String
    Private m_OrigFormatType As String

    'Flag to indicate whether a new format was selected or created.
    Private m_FormatChangedFlag As Boolean

    Private m_IsLoading As Boolean

    Private m_FieldName As String

    'Private members for the Exception Highlight tab
    Private m_HighlightObjects As Documents.ExceptionHighlightObjects
    ''' <summary>
    ''' View name used both to filter highlights and to tag new or edited ones.
    ''' </summary>
    Private m_CurrentViewName As String
    ''' <summary>
    ''' Tab page index selected at the end of Load.
    ''' </summary>
    Private m_StartingTab As Integer

    ''' <summary>
    ''' Adds the SampleString of each entry in al, in the order BuildFormatTypesHash added them,
    ''' keeping only entries whose FormatType equals Filter unless Filter is "*". It needs al, so
    ''' BuildFormatTypesHash must run first, and Load calls it before any SetFormatPanel. Selecting
    ''' index 0 lets lstSamples_SelectedIndexChanged apply the first sample when the form is not
    ''' loading.
    ''' </summary>
    Private Sub FillSamplesList(ByVal Filter As String)

        Dim dft As dotNetFormatType

        'Fill the sample data for the specific category.
        lstSamples.Items.Clear()

        For Each dft In al
            If Filter <> "*" Then
                If dft.FormatType = Filter Then
                    lstSamples.Items.Add(dft.SampleString)
                End If
            Else
                lstSamples.Items.Add(dft.SampleString)
            End If
        Next

        If lstSamples.Items.Count > 0 Then
            'Set the selected index to be the first item in the list
            lstSamples.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Each entry holds the sample text shown to the user, the format string, the category and the
    ''' test value for its preview. The sample text is both the hashtable key and the list entry, so
    ''' the two collections stay in step only if every Add pairs them as here.
    ''' </summary>
    Private Sub BuildFormatTypesHash()

        Dim dft As dotNetFormatType

        'Build a hash table of the formatting types
        m_TypesHash = New Hashtable

        'And a more reliable ordered list
        al = New ArrayList

        dft = New dotNetFormatType("12345", "#####", "Number", "12345.44")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("12345.40", "####0.00", "Number", "12345.44")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("123,456.44", "###,##0.00", "Number", "12345.44")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("$123,456.44", "$###,##0.00", "Currency", "12345.44")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("45.23%", "#0.00%", "Percentage", ".453")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("1,234%", "#,##0%", "Percentage", "12.34")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("07/05/2008", "MM/dd/yyyy", "DateTime", "07/05/2008 12:00:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("Saturday July 5, 2008", "dddd MMMM dd, yyyy", "DateTime", "07/05/2008 12:00:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("Saturday", "dddd", "DateTime", "07/05/2008 12:00:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("07/05/08", "MM/dd/yy", "DateTime", "07/05/2008 12:00:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("7/5", "MM/dd", "DateTime", "07/05/2008 12:00:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("Jul 5, 2008", "MMM dd, yyyy", "DateTime", "07/05/2008 12:00:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("Jul, 2008", "MMM, yyyy", "DateTime", "07/05/2008 12:00:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("05-Jul-2008", "dd-MMM-yyyy", "DateTime", "07/05/2008 12:00:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("07/05/2008 1:30 PM", "MM/dd/yyyy hh:mm tt", "DateTime", "07/05/2008 01:30:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

        dft = New dotNetFormatType("07/05/2008 00:00:00", "MM/dd/yyyy HH:mm:ss", "DateTime", "07/05/2008 12:00:00 AM")
        m_TypesHash.Add(dft.SampleString, dft)
        al.Add(dft)

    End Sub

    ''' <summary>
    ''' The selected sample text is the key back into m_TypesHash. Number, Currency and Percentage
    ''' entries store their format in m_CurrentNumberFormat, and DateTime entries in
    ''' m_CurrentDateFormat; for example "45.23%" stores "#0.00%". Setting txtFormatString.Text can
    ''' also raise txtFormatString_EditValueChanged, which classifies the same string by its
    ''' letters.
    ''' </summary>
    Private Sub lstSamples_SelectedIndexChanged _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles lstSamples.SelectedIndexChanged

        Dim key As String = ""
        Dim dft As dotNetFormatType
        Dim tmpDate As New Date

        If m_IsLoading Then
            Exit Sub
        End If

        Try
            'Get the current value index from the listbox.
            key = lstSamples.SelectedValue

            If key Is Nothing = False Then

                'Look for this value in the hashtable
                dft = CType(m_TypesHash(key), dotNetFormatType)
                If dft Is Nothing = False Then

                    'Found it.
                    'Now set the format control values to match.
                    txtFormatString.Text = dft.FormatString

                    Select Case dft.FormatType

                        Case "Number"
                            lblSample.Text = CDec(dft.TestData).ToString(dft.FormatString)

                            m_CurrentNumberFormat = dft.FormatString

                            m_FormatChangedFlag = True

                        Case "Currency"
                            lblSample.Text = CDec(dft.TestData).ToString(dft.FormatString)

                            m_CurrentNumberFormat = dft.FormatString

                            m_FormatChangedFlag = True

                        Case "Percentage"
                            lblSample.Text = CDec(dft.TestData).ToString(dft.FormatString)

                            m_CurrentNumberFormat = dft.FormatString

                            m_FormatChangedFlag = True

                        Case "DateTime"
                            tmpDate = CDate(dft.TestData)
                            lblSample.Text = tmpDate.ToString(dft.FormatString)

                            m_CurrentDateFormat = dft.FormatString

                            m_FormatChangedFlag = True

                    End Select

                End If

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox _
            (ex.Message, _
             bsMsgBox.Buttons.VBOKOnly, _
             bsMsgBox.MsgBoxStyle.VBInformation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Rejects a negative decimal count by cancelling validation, which keeps focus in the control.
    ''' </summary>
    Private Sub NumDecimals_Validating _
    (ByVal sender As Object, _
     ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles NumDecimals.Validating

        If NumDecimals.Value < 0 Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds m_CurrentNumberFormat from the thousands check box, currency symbol and decimal
    ''' count, previews it, and refills lstNegativeNumbers with a plain and a parenthesised
    ''' rendering of the negated test value. It is also called by the thousands, currency and
    ''' category handlers. For DateTime and Custom only the changed flag is set.
    ''' </summary>
    Private Sub NumDecimals_ValueChanged _
    (ByVal sender As Object, _
     ByVal e As System.EventArgs) _
    Handles NumDecimals.ValueChanged

        Dim SampleNum As Decimal
        Dim ItemInx As Integer

        Try
            If m_IsLoading Then
                Exit Sub
            End If

            ItemInx = lstNegativeNumbers.SelectedIndex

            m_FormatChangedFlag = True

            Select Case CStr(lstFormatTypes.SelectedValue)

                Case "Number"

                    'Build up the format type
                    SampleNum = (m_TestNumber - (m_TestNumber * 2))

                    'Does the user want the thousands separator used?
                    If chkUseThousandsSep.Checked = True Then

                        ' With 2 decimals this is "##,###,###,##0.00", which previews "12,345.34";
                        ' the second negative entry renders "(12,345.34)".
                        m_CurrentNumberFormat = "##,###,###,##0" & BuildDecimals()

                    Else

                        m_CurrentNumberFormat = "##########0" & BuildDecimals()

                    End If

                    lblSample.Text = m_TestNumber.ToString(m_CurrentNumberFormat)

                    'The negative list members have to be dynamically updated
                    lstNegativeNumbers.Items.Clear()
                    lstNegativeNumbers.Items.Add(SampleNum.ToString(m_CurrentNumberFormat))
                    lstNegativeNumbers.Items.Add(SampleNum.ToString(m_CurrentNumberFormat & ";(" & m_CurrentNumberFormat & ")"))

                    ' Restores the index read before Clear. The items are rebuilt in the same
                    ' order, so index 0 stays plain and index 1 stays parenthesised.
                    lstNegativeNumbers.SelectedIndex = ItemInx

                Case "Currency"

                    'Build up the format type
                    SampleNum = (m_TestNumber - (m_TestNumber * 2))

                    'Does the user want the thousands separator used?
                    If chkUseThousandsSep.Checked = True Then
                        'Yes. Now lets see about the currency symbol
                        'and decimals. 
                        m_CurrentNumberFormat = txtCurrencySymbol.Text & "##,###,###,##0" & BuildDecimals()
                    Else
                        ' The currency symbol text is placed literally at the front, so "$" with 2
                        ' decimals and no separator shows 12345.34 as "$12345.34".
                        m_CurrentNumberFormat = txtCurrencySymbol.Text & "##########0" & BuildDecimals()

                    End If

                    lblSample.Text = m_TestNumber.ToString(m_CurrentNumberFormat)

                    'The negative list members have to be dynamically updated
                    lstNegativeNumbers.Items.Clear()
                    lstNegativeNumbers.Items.Add(SampleNum.ToString(m_CurrentNumberFormat))
                    lstNegativeNumbers.Items.Add(SampleNum.ToString(m_CurrentNumberFormat & ";(" & m_CurrentNumberFormat & ")"))

                    lstNegativeNumbers.SelectedIndex = ItemInx

                Case "Percentage"

                    'Build up the format type
                    SampleNum = (m_TestPercent - (m_TestPercent * 2))

                    'Does the user want the thousands separator used?
                    If chkUseThousandsSep.Checked = True Then
                        ' The trailing "%" multiplies by 100, so .4523 with 2 decimals shows
                        ' "45.23%", and the negated value shows "-45.23%" or "(45.23%)".
                        m_CurrentNumberFormat = "###,###,##0" & BuildDecimals() & "%"
                    Else
                        m_CurrentNumberFormat = "########0" & BuildDecimals() & "%"
                    End If

                    lblSample.Text = m_TestPercent.ToString(m_CurrentNumberFormat)

                    'The negative list members have to be dynamically updated
                    lstNegativeNumbers.Items.Clear()
                    lstNegativeNumbers.Items.Add(SampleNum.ToString(m_CurrentNumberFormat))
                    lstNegativeNumbers.Items.Add(SampleNum.ToString(m_CurrentNumberFormat & ";(" & m_CurrentNumberFormat & ")"))

                    lstNegativeNumbers.SelectedIndex = ItemInx

            End Select

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox _
            (ex.Message, _
             bsMsgBox.Buttons.VBOKOnly, _
             bsMsgBox.MsgBoxStyle.VBInformation, "Error")
        End Try

    End Sub

    Private Sub chkUseThousandsSep_CheckedChanged _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles chkUseThousandsSep.CheckedChanged

        If m_IsLoading Then
            Exit Sub
        End If

        ' Re-runs the number rebuild so the separator choice takes effect at once.
        NumDecimals_ValueChanged(sender, e)

    End Sub

    Private Sub txtCurrencySymbol_TextChanged _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles txtCurrencySymbol.TextChanged

        If m_IsLoading Then
            Exit Sub
        End If

        ' Re-runs the number rebuild so the new symbol appears in the format and the previews.
        NumDecimals_ValueChanged(sender, e)

    End Sub

    ''' <summary>
    ''' Any edit marks the format changed. An invalid pattern throws in ToString before the
    ''' assignment, so the error is shown and the earlier working format stays in place.
    ''' </summary>
    Private Sub txtFormatString_EditValueChanged _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles txtFormatString.EditValueChanged

        Dim tmpStr As String = ""
        Dim tmpDate As Date

        Try
            If m_IsLoading Then
                Exit Sub
            End If

            tmpStr = txtFormatString.Text.ToUpper.Trim

            m_FormatChangedFlag = True

            'See whether this is a date or number format string.
            If tmpStr.Contains("D") _
            Or tmpStr.Contains("M") _
            Or tmpStr.Contains("Y") _
            Or tmpStr.Contains("H") _
            Or tmpStr.Contains("S") _
            Or tmpStr.Contains("T") Then

                'Yes
                tmpDate = m_TestDate
                lblSample.Text = tmpDate.ToString(txtFormatString.Text)

                'Store this string with the other custom date
                'format
                m_CurrentDateFormat = txtFormatString.Text
            Else

                'No
                lblSample.Text = m_TestNumber.ToString(txtFormatString.Text)

                'Store this string with the other custom number
                'format
                m_CurrentNumberFormat = txtFormatString.Text
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox _
            (ex.Message, _
             bsMsgBox.Buttons.VBOKOnly, _
             bsMsgBox.MsgBoxStyle.VBInformation, "Error")
        End Try

    End Sub

    Private Sub txtFormatString_LostFocus _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles txtFormatString.LostFocus

        If m_IsLoading Then
            Exit Sub
        End If

        ' Repeats the preview and classification when the box loses focus.
        txtFormatString_EditValueChanged(sender, e)

    End Sub

    Private Sub txtFormatString_Validating _
    (ByVal sender As Object, _
    ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtFormatString.Validating


    End Sub

    Private Sub cboSummaryType_SelectedIndexChanged _
    (ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles cboSummaryType.SelectedIndexChanged

        ' A summary change alone counts as a format change for OK.
        m_FormatChangedFlag = True

    End Sub

    Private Sub lstNegativeNumbers_SelectedIndexChanged _
    (ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles lstNegativeNumbers.SelectedIndexChanged

        ' Has no m_IsLoading check, so any selection change, including ones made in code, sets the
        ' flag.
        m_FormatChangedFlag = True

    End Sub

    Private Sub lstFormatTypes_SelectedIndexChanged _
    (ByVal sender As Object, _
    ByVal e As System.EventArgs) _
    Handles lstFormatTypes.SelectedIndexChanged

        If m_IsLoading Then
            Exit Sub
        End If

        ' The selected item text is passed as the panel name, so the list's items must read
        ' Number, Currency, Percentage, DateTime or Custom for a panel to change. The rebuild that
        ' follows reformats the number categories only.
        SetFormatPanel(lstFormatTypes.SelectedItem)

        NumDecimals_ValueChanged(sender, e)

    End Sub

End Class
