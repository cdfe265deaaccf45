''' <summary>
''' Shows a dialog where each field in a PBDataFormats collection gets a data type, column header,
''' precision, thousands separator and currency symbol settings. Callers fill the collection through
''' DataFormats or the add methods, show the form, and then read Status and the edited collection.
''' On load the field names fill lstFields and the first field's settings fill the editors.
''' CurrentIndex holds the index of the field now on screen, so each selection change first writes
''' the editors back into that field and then loads the newly chosen one. The OK button saves the
''' field on screen in the same way before closing.
''' </summary>
Public Class PerformanceBooksFieldFormats

  Private m_Status As Boolean
  Private m_Fields As PBDataFormats
  Private m_IsLoading As Boolean

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()
    ' Status stays False unless OK closes the form, so closing it any other way counts as a
    ' cancel.
    m_Status = False
    m_Fields = New PBDataFormats()

  End Sub

  Private Sub PerformanceBooksFieldFormats_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Try
      ' Setting SelectedIndex below raises lstFields_SelectedIndexChanged, and this flag keeps
      ' that handler from saving empty editors into the first field before LoadSelected fills
      ' them.
      m_IsLoading = True
      If Not m_Fields Is Nothing AndAlso m_Fields.Count > 0 Then
        For Each df As PBDataFormat In m_Fields
          lstFields.Items.Add(df.fieldName)
        Next
      End If
      If lstFields.Items.Count > 0 Then
        ' Marks field 0 as the one on screen, so the next UpdateCurrent writes back to it.
        CurrentIndex.Text = "0"
        lstFields.SelectedIndex = 0
        LoadSelected(0)
        HideShow()
      End If
    Catch ex As Exception

    Finally
      m_IsLoading = False
    End Try
  End Sub

  Public Property DataFormats() As PBDataFormats
    Get
      Return m_Fields
    End Get
    Set(ByVal value As PBDataFormats)
      m_Fields = value
    End Set
  End Property

  Public ReadOnly Property Status() As Boolean
    Get
      Return m_Status
    End Get
  End Property

  Public Sub AddField(ByVal df As PBDataFormat)
    If Me.m_Fields Is Nothing Then Me.m_Fields = New PBDataFormats
    Me.m_Fields.Add(df)
  End Sub

  ''' <summary>
  ''' A field whose name ItemData already finds is left as it is, so a second add with the same name
  ''' keeps the first settings.
  ''' </summary>
  Public Sub AddFieldIfNotExists(ByVal df As PBDataFormat)
    Dim testField As PBDataFormat = m_Fields.ItemData(df.fieldName)
    If testField Is Nothing Then
      m_Fields.Add(df)
    End If
  End Sub

  Public Sub UpdateColumnHeader(ByVal FieldName As String, ByVal ColumnHeader As String)
    ' Only the first field with a matching name is changed, and a name with no match changes
    ' nothing.
    For Each df As PBDataFormat In m_Fields
      If df.fieldName = FieldName Then
        df.columnHeader = ColumnHeader
        Exit Sub
      End If
    Next
  End Sub

  Public Function GetColumnHeader(ByVal FieldName As String) As String
    For Each df As PBDataFormat In m_Fields
      If df.fieldName = FieldName Then
        Return df.columnHeader
      End If
    Next
    ' Callers get Nothing, not an empty string, when no field has that name.
    Return Nothing
  End Function

  Public Sub ClearFields()
    m_Fields.Clear()
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    UpdateCurrent()
    m_Status = True
    Me.Close()
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    m_Status = False
    Me.Close()
  End Sub

  Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
    If Not m_IsLoading Then
      ' The order matters: edits go into the field named by the old CurrentIndex before the new
      ' field's values replace them in the editors.
      UpdateCurrent()
      LoadSelected(lstFields.SelectedIndex)
      CurrentIndex.Text = lstFields.SelectedIndex.ToString
      HideShow()
    End If
  End Sub

  Private Sub UpdateCurrent()
    Dim cIdx As Integer
    Dim cField As String = ""
    If lstFields.Items.Count = 0 Then Exit Sub
    If CurrentIndex.Text = "" Then CurrentIndex.Text = "0"
    cIdx = CInt(CurrentIndex.Text)
    cField = lstFields.Items(cIdx)
    For Each df As PBDataFormat In m_Fields
      If df.fieldName = cField Then
        ' The type is stored first, so the checks below use the type just chosen. For example, a
        ' field changed from numeric to general gets precision 0, separator True, symbol "" and
        ' alignment "left".
        df.dataType = DataType.Text
        df.columnHeader = ColumnHeader.Text
        ' Precision and separator are kept only for numeric and currency fields; otherwise 0 and
        ' True are stored.
        If df.dataType = "numeric" OrElse df.dataType = "currency" Then
          df.precision = CInt(Precision.Value)
          df.useThousandSeparator = UseThousandsSeparator.Checked
        Else
          df.precision = 0
          df.useThousandSeparator = True
        End If
        If df.dataType = "currency" Then
          df.currencySymbol = CurrencySymbol.Text
          df.symbolAlign = AlignSymbol.Text
        Else
          df.currencySymbol = ""
          df.symbolAlign = "left"
        End If
        df.columnHeader = ColumnHeader.Text
      End If
    Next
  End Sub

  Public Sub LoadSelected(ByVal Index As Integer)
    Dim cIdx As Integer
    Dim cField As String = ""
    If lstFields.Items.Count = 0 Then Exit Sub
    ' The row comes from lstFields.SelectedIndex, not from Index, so the list's selection must
    ' already point at the field to show.
    cIdx = lstFields.SelectedIndex
    cField = lstFields.Items(cIdx)
    For Each df As PBDataFormat In m_Fields
      If df.fieldName = cField Then
        Select Case df.dataType
          Case "general"
            DataType.SelectedIndex = 0
          Case "numeric"
            DataType.SelectedIndex = 1
          Case "currency"
            DataType.SelectedIndex = 2
          ' Any data type other than the three known names is shown as the first choice.
          Case Else
            DataType.SelectedIndex = 0
        End Select
        ColumnHeader.Text = df.columnHeader
        ' This checks the combo text set just above, not the stored dataType.
        If DataType.Text = "numeric" OrElse DataType.Text = "currency" Then
          Precision.Value = CDec(df.precision)
          UseThousandsSeparator.Checked = df.useThousandSeparator
        Else
          Precision.Value = 0D
          UseThousandsSeparator.Checked = True
        End If
        If df.dataType = "currency" Then
          CurrencySymbol.Text = df.currencySymbol
          Select Case df.symbolAlign
            Case "left"
              AlignSymbol.SelectedIndex = 0
            Case "right"
              AlignSymbol.SelectedIndex = 1
            ' Any alignment other than "left" or "right" is shown as the first choice.
            Case Else
              AlignSymbol.SelectedIndex = 0
          End Select
        Else
          CurrencySymbol.Text = ""
          AlignSymbol.SelectedIndex = 0
        End If
      End If
    Next
  End Sub

  Public Sub HideShow()
    ' Any other type text matches none of these blocks and leaves every control's visibility as it
    ' was.
    If DataType.Text = "general" Then
      lblPrecision.Visible = False
      Precision.Visible = False
      UseThousandsSeparator.Visible = False
      CurrencySymbol.Visible = False
      lblCurrencySymbol.Visible = False
      lblAlignSymbol.Visible = False
      AlignSymbol.Visible = False
    End If
    If DataType.Text = "numeric" Then
      lblPrecision.Visible = True
      Precision.Visible = True
      UseThousandsSeparator.Visible = True
      CurrencySymbol.Visible = False
      lblCurrencySymbol.Visible = False
      lblAlignSymbol.Visible = False
      AlignSymbol.Visible = False
    End If
    If DataType.Text = "currency" Then
      lblPrecision.Visible = True
      Precision.Visible = True
      UseThousandsSeparator.Visible = True
      CurrencySymbol.Visible = True
      lblCurrencySymbol.Visible = True
      lblAlignSymbol.Visible = True
      AlignSymbol.Visible = True
    End If
  End Sub

  Private Sub DataType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataType.SelectedIndexChanged
    HideShow()
  End Sub

End Class
