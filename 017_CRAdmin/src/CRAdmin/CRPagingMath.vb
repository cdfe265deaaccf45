Namespace CRAdmin
''' <summary>
''' Tracks a 1-based inclusive window Start to End over Total records, Increment records per page.
''' </summary>
Public Class CRPagingMath

  ' Variables to assist with paging calculations 
  ' for display of partial object lists that page
  Private pStart As Long
  Private pEnd As Long
  Private pTotal As Long
  Private pIncrement As Long

  Public Sub New(ByVal Total As Long, ByVal Increment As Long)
    pTotal = Total
    pIncrement = Increment
    pStart = 1
    ' Validate is not called here, so End may exceed Total until the first move.
    pEnd = Increment
  End Sub

  ' Property to return the start record
  Public Property Start() As Long
    Get
      Return pStart
    End Get
    Set(Value As Long)
      pStart = Value
    End Set
  End Property

  ' Property to return the end record
  Public Property [End]() As Long
    Get
      Return pEnd
    End Get
    Set(Value As Long)
      pEnd = Value
    End Set
  End Property

  ' Property to return the total records
  Public Property Total() As Long
    Get
      Return pTotal
    End Get
    Set(Value As Long)
      pTotal = Value
    End Set
  End Property

  ' Property to return the increment size of pages
  Public Property Increment() As Long
    Get
      Return pIncrement
    End Get
    Set(Value As Long)
      pIncrement = Value
    End Set
  End Property

  ' Procedure to augment paging forward one
  Public Sub PageForward()
    ' Each move shifts both ends and lets Validate pull them back into range.
    pStart = pStart + Increment
    pEnd = pEnd + Increment
    Validate()
  End Sub

  ' Procedure to augment paging backward one
  Public Sub PageBack()
    pStart = pStart - Increment
    pEnd = pEnd - Increment
    Validate()
  End Sub

  ' Procedure to jump to the start of the list
  Public Sub PageTop()
    pStart = 1
    pEnd = pIncrement
    Validate()
  End Sub

  ' Procedure to jump to the end of the list
  Public Sub PageEnd()
    pEnd = pTotal
    ' Start is Increment - 1 below Total, so the last window holds Increment records. Example:
    ' Total 100, Increment 10 gives 91 to 100.
    pStart = pEnd - pIncrement + 1
    Validate()
  End Sub

  ' Procedure to validate values start, end, total and increment
  Public Sub Validate()

    ' note: assumes pTotal, pIncrement and pStart and pEnd have been initialized
    If pTotal <= pIncrement + (pIncrement / 2) Then
      pStart = 1
      pEnd = pTotal
    Else

      ' validate start value - must be between 1 and total
      If pStart <= 0 Then
        pStart = 1
        pEnd = pIncrement
      End If
      ' A Start at or beyond Total wraps to the first page.
      If pStart >= pTotal Then
        pStart = 1
        pEnd = pIncrement
      End If

      ' validate end value - must be between 1 and total
      If pEnd > pTotal Then
        pEnd = pTotal
        pStart = pEnd - Increment + 1
        If pStart <= 0 Then pStart = 1
      End If
      If pEnd <= 0 Then
        pEnd = pIncrement
        pStart = 1
        If pEnd > pTotal Then
          pEnd = pTotal
        End If
      End If

      ' validate that start to end is at least equal to increment
      If pStart < pIncrement Then pStart = 1
      If pTotal - pEnd < pIncrement Then pEnd = pTotal
    End If

  End Sub

End Class
End Namespace
