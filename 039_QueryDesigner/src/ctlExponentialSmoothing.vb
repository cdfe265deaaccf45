''' <summary>
''' Edits one fmExponentialSmoothing through a radio group of smoothing types. SaveData changes and
''' returns the same instance LoadData received.
''' </summary>
Public Class ctlExponentialSmoothing
  Private m_ObjectData As fmExponentialSmoothing

  Public Sub LoadData(ByVal obj As fmExponentialSmoothing)
    m_ObjectData = obj
    rdoSmoothingTypes.SelectedIndex = CInt(obj.SmoothingType)
  End Sub

  Public Function SaveData() As fmExponentialSmoothing
    ' Without LoadData, a new object starts from the class defaults.
    If m_ObjectData Is Nothing Then
      m_ObjectData = New fmExponentialSmoothing
    End If

    ' An index of -1 keeps the previous value.
    If rdoSmoothingTypes.SelectedIndex >= 0 Then
      m_ObjectData.SmoothingType = CType(rdoSmoothingTypes.SelectedIndex, fmExponentialSmoothing.SmoothingTypes)
    End If
    Return m_ObjectData
  End Function

End Class
