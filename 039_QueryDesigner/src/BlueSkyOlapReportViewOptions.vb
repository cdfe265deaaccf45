''' <summary>
''' Holds the on/off display settings for a pivot report view, each starting with the default shown
''' on its field. Clone copies all of the Boolean fields into a new instance, so the copy can be
''' edited without changing the original. The class is marked Serializable and uses public fields,
''' so these fields are exactly what gets stored. Renaming or removing a field therefore changes the
''' stored data.
''' </summary>
<Serializable()> _
Public Class BlueSkyOlapReportViewOptions

  ''' <summary>
  ''' By default, totals and grand totals are shown for both rows and columns, and row totals are
  ''' placed at the bottom.
  ''' </summary>
  Public ShowColumnGrandTotals As Boolean = True
  Public ShowColumnTotals As Boolean = True
  Public ShowRowGrandTotals As Boolean = True
  Public ShowRowTotals As Boolean = True
  Public ShowRowTotalsAtBottom As Boolean = True
  Public ShowGrandTotalsForSingleValues As Boolean = False
  Public ShowSubTotalsForSingleValues As Boolean = False
  Public ShowCustomTotalsForSingleValues As Boolean = False
  Public ShowColumnHeaders As Boolean = True
  Public ShowRowHeaders As Boolean = True
  Public ShowDataHeader As Boolean = True
  Public ShowFilterHeader As Boolean = True
  Public ShowHorizontalLines As Boolean = True
  Public ShowVerticalLines As Boolean = True
  ''' <summary>
  ''' By default, data fields are laid out across the column area rather than the row area.
  ''' </summary>
  Public ShowDataInColumnArea As Boolean = True
  Public ShowDataInRowArea As Boolean = False
  Public ShowCompactHierarchy As Boolean = False
  Public HighlightEvenRows As Boolean = False
  Public HighlightOddRows As Boolean = False
  Public ShowFooter As Boolean = False
  ''' <summary>
  ''' By default, totals sit on the far side, not the near side.
  ''' </summary>
  Public ShowTotalsFar As Boolean = True
  Public ShowTotalsNear As Boolean = False

  Public Function Clone() As BlueSkyOlapReportViewOptions
    ' Starting from New means that any field missing from the assignments below would silently
    ' take its declared default in the copy. A field added to the class must therefore also be
    ' copied here.
    Dim newObject As New BlueSkyOlapReportViewOptions

    newObject.ShowColumnGrandTotals = Me.ShowColumnGrandTotals
    newObject.ShowColumnHeaders = Me.ShowColumnHeaders
    newObject.ShowColumnTotals = Me.ShowColumnTotals
    newObject.ShowCustomTotalsForSingleValues = Me.ShowCustomTotalsForSingleValues
    newObject.ShowDataHeader = Me.ShowDataHeader
    newObject.ShowFilterHeader = Me.ShowFilterHeader
    newObject.ShowGrandTotalsForSingleValues = Me.ShowGrandTotalsForSingleValues
    newObject.ShowHorizontalLines = Me.ShowHorizontalLines
    newObject.ShowRowGrandTotals = Me.ShowRowGrandTotals
    newObject.ShowRowHeaders = Me.ShowRowHeaders
    newObject.ShowRowTotals = Me.ShowRowTotals
    newObject.ShowRowTotalsAtBottom = Me.ShowRowTotalsAtBottom
    newObject.ShowSubTotalsForSingleValues = Me.ShowSubTotalsForSingleValues
    newObject.ShowVerticalLines = Me.ShowVerticalLines
    newObject.ShowDataInColumnArea = Me.ShowDataInColumnArea
    newObject.ShowDataInRowArea = Me.ShowDataInRowArea
    newObject.HighlightEvenRows = Me.HighlightEvenRows
    newObject.HighlightOddRows = Me.HighlightOddRows
    newObject.ShowFooter = Me.ShowFooter
    newObject.ShowTotalsFar = Me.ShowTotalsFar
    newObject.ShowTotalsNear = Me.ShowTotalsNear
    newObject.ShowCompactHierarchy = Me.ShowCompactHierarchy

    Return newObject
  End Function

End Class
