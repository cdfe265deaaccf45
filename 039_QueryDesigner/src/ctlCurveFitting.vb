''' <summary>
''' Binds a fmCurveFit object to two radio lists. LoadData copies its two enum values into list
''' indexes, and SaveData copies the indexes back into that same held object, or into a new one if
''' none was loaded. HideShowItems locks the custom list whenever Automatic is selected.
''' </summary>
Public Class ctlCurveFitting
  Private m_ObjectData As fmCurveFit

  Private Sub ctlCurveFitting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

  End Sub

  Public Sub LoadData(ByVal obj As fmCurveFit)
    m_ObjectData = obj

    Select Case obj.CurveFittingType
      Case fmCurveFit.CurveFittingTypes.Automatic
        rdoCurveFittingTypes.SelectedIndex = 0
      Case fmCurveFit.CurveFittingTypes.Custom
        rdoCurveFittingTypes.SelectedIndex = 1
    End Select

    Select Case obj.CurveFittingCustomType
      Case fmCurveFit.CurveFittingCustomTypes.StraightLine
        rdoCurveFittingCustomTypes.SelectedIndex = 0
      Case fmCurveFit.CurveFittingCustomTypes.Quadratic
        rdoCurveFittingCustomTypes.SelectedIndex = 1
      Case fmCurveFit.CurveFittingCustomTypes.Exponential
        rdoCurveFittingCustomTypes.SelectedIndex = 2
      Case fmCurveFit.CurveFittingCustomTypes.GrowthCurve
        rdoCurveFittingCustomTypes.SelectedIndex = 3
    End Select
    ' Runs last, so with Automatic chosen the custom list ends at index 2 (Exponential) and
    ' disabled, overriding the stored custom type.
    HideShowItems()
  End Sub

  ''' <summary>
  ''' Indexes outside the listed cases, such as -1 for no selection, leave the matching property
  ''' unchanged.
  ''' </summary>
  Public Function SaveData() As fmCurveFit
    If m_ObjectData Is Nothing Then
      m_ObjectData = New fmCurveFit
    End If

    Select Case rdoCurveFittingTypes.SelectedIndex
      Case 0
        m_ObjectData.CurveFittingType = fmCurveFit.CurveFittingTypes.Automatic
      Case 1
        m_ObjectData.CurveFittingType = fmCurveFit.CurveFittingTypes.Custom
    End Select

    Select Case rdoCurveFittingCustomTypes.SelectedIndex
      Case 0
        m_ObjectData.CurveFittingCustomType = fmCurveFit.CurveFittingCustomTypes.StraightLine
      Case 1
        m_ObjectData.CurveFittingCustomType = fmCurveFit.CurveFittingCustomTypes.Quadratic
      Case 2
        m_ObjectData.CurveFittingCustomType = fmCurveFit.CurveFittingCustomTypes.Exponential
      Case 3
        m_ObjectData.CurveFittingCustomType = fmCurveFit.CurveFittingCustomTypes.GrowthCurve
    End Select
    Return m_ObjectData
  End Function

  ''' <summary>
  ''' Index 0 is Automatic. Forcing index 2 makes SaveData record Exponential, which matches
  ''' fmCurveFit's default.
  ''' </summary>
  Private Sub HideShowItems()
    If rdoCurveFittingTypes.SelectedIndex = 0 Then
      rdoCurveFittingCustomTypes.SelectedIndex = 2
      rdoCurveFittingCustomTypes.Enabled = False
    Else
      rdoCurveFittingCustomTypes.Enabled = True
    End If
  End Sub

  ''' <summary>
  ''' Keeps the custom list's enabled state in step with user changes.
  ''' </summary>
  Private Sub rdoCurveFittingTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoCurveFittingTypes.SelectedIndexChanged
    HideShowItems()
  End Sub
End Class
