''' <summary>
''' Binds one fmVerySimpleModels object to the form's controls. The model type is shown as a
''' four-entry radio list, and each type's parameters are shown in numeric boxes and check boxes.
''' LoadData copies the object into the controls, and SaveData copies the controls back into that
''' same object. HideShowItems enables only the inputs that the selected type uses. It runs after
''' LoadData and again whenever the selection changes, so the enabled state follows the type.
''' </summary>
Public Class ctlVerySimpleModels
    ''' <summary>
    ''' Holds the instance passed to LoadData, so SaveData changes and returns the caller's own
    ''' object.
    ''' </summary>
    Dim m_ObjectData As fmVerySimpleModels

    Private Sub ctlVerySimpleModels_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Sub LoadData(ByVal obj As fmVerySimpleModels)
        m_ObjectData = obj
        ' The order index 0 to 3 must match the Select Case blocks in SaveData and HideShowItems.
        ' A type outside these four leaves SelectedIndex at its previous value.
        Select Case obj.VerySimpleModelType
            Case fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYear
                rdoVerySimpleModelTypes.SelectedIndex = 0
            Case fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusPercent
                rdoVerySimpleModelTypes.SelectedIndex = 1
            Case fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusIncrement
                rdoVerySimpleModelTypes.SelectedIndex = 2
            Case fmVerySimpleModels.VerySimpleModelTypes.FixedForecastValue
                rdoVerySimpleModelTypes.SelectedIndex = 3
        End Select
        numPlusPercent.Value = obj.PlusPercent
        chkPlusPercentUsePrevYear.Checked = obj.PlusPercentUsePrevYear
        numPlusIncrement.Value = obj.PlusIncrement
        chkPlusIncrementUsePrevYear.Checked = obj.PlusIncrementUsePrevYear
        numFixedForecastValue.Value = obj.FixedForecastValue
        ' Called directly because assigning an unchanged SelectedIndex raises no
        ' SelectedIndexChanged, so the enabled state would otherwise stay stale.
        HideShowItems()
    End Sub

    Public Function SaveData() As fmVerySimpleModels
        ' If LoadData was never called, a new object is created here, and later saves keep filling
        ' that same instance.
        If m_ObjectData Is Nothing Then
            m_ObjectData = New fmVerySimpleModels
        End If
        ' With no selection (index -1), VerySimpleModelType keeps whatever the object already
        ' held.
        Select Case rdoVerySimpleModelTypes.SelectedIndex
            Case 0
                m_ObjectData.VerySimpleModelType = fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYear
            Case 1
                m_ObjectData.VerySimpleModelType = fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusPercent
            Case 2
                m_ObjectData.VerySimpleModelType = fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusIncrement
            Case 3
                m_ObjectData.VerySimpleModelType = fmVerySimpleModels.VerySimpleModelTypes.FixedForecastValue
        End Select
        ' Every parameter is saved, including values in inputs disabled for the chosen type.
        m_ObjectData.PlusPercent = numPlusPercent.Value()
        m_ObjectData.PlusPercentUsePrevYear = chkPlusPercentUsePrevYear.Checked()
        m_ObjectData.PlusIncrement = numPlusIncrement.Value
        m_ObjectData.PlusIncrementUsePrevYear = chkPlusIncrementUsePrevYear.Checked()
        m_ObjectData.FixedForecastValue = numFixedForecastValue.Value()

        Return m_ObjectData
    End Function

    Private Sub HideShowItems()
        ' Everything is re-enabled first, so with no selection or an unknown index all inputs stay
        ' usable.
        numPlusPercent.Enabled = True
        chkPlusPercentUsePrevYear.Enabled = True
        numPlusIncrement.Enabled = True
        chkPlusIncrementUsePrevYear.Enabled = True
        numFixedForecastValue.Enabled = True

        Select Case rdoVerySimpleModelTypes.SelectedIndex
            Case 0
                numPlusPercent.Enabled = False
                chkPlusPercentUsePrevYear.Enabled = False
                numPlusIncrement.Enabled = False
                chkPlusIncrementUsePrevYear.Enabled = False
                numFixedForecastValue.Enabled = False
            Case 1
                numPlusPercent.Enabled = True
                chkPlusPercentUsePrevYear.Enabled = True
                numPlusIncrement.Enabled = False
                chkPlusIncrementUsePrevYear.Enabled = False
                numFixedForecastValue.Enabled = False
            Case 2
                numPlusPercent.Enabled = False
                chkPlusPercentUsePrevYear.Enabled = False
                numPlusIncrement.Enabled = True
                chkPlusIncrementUsePrevYear.Enabled = True
                numFixedForecastValue.Enabled = False
            Case 3
                numPlusPercent.Enabled = False
                chkPlusPercentUsePrevYear.Enabled = False
                numPlusIncrement.Enabled = False
                chkPlusIncrementUsePrevYear.Enabled = False
                numFixedForecastValue.Enabled = True
        End Select
    End Sub
    Private Sub rdoVerySimpleModelTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoVerySimpleModelTypes.SelectedIndexChanged
        HideShowItems()
    End Sub
End Class
