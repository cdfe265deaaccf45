''' <summary>
''' Manages the unique values/count as part of generating a unique vaules count.
''' </summary>
Public Class CountDistinct

    ''' <summary>
    ''' Holds one CountDistinctElement per distinct value, ignoring case. Values returns this same
    ''' list, so changes made through it alter the tallies.
    ''' </summary>
    Private al As New ArrayList

    ''' <summary>
    ''' Gets the unique count values.
    ''' </summary>
    ''' <value>The values.</value>
    Public ReadOnly Property Values() As ArrayList
        Get
            Return Me.al
        End Get
    End Property

    ''' <summary>
    ''' Gets the max count value.
    ''' </summary>
    Public Function GetMaxValue() As String
        Dim cdv As QueryDesigner.CountDistinctElement
        Dim maxcount As Integer
        Dim str As String

        str = ""
        maxcount = 0
        cdv = Nothing

        If Not al Is Nothing Then
            For Each cdv In al
                ' The strict comparison keeps the first element added when counts tie. An empty
                ' list returns "".
                If cdv.Count > maxcount Then
                    maxcount = cdv.Count
                    str = cdv.Value
                End If
            Next
        End If
        Return str
    End Function

    ''' <summary>
    '''  Gets the min count value.
    ''' </summary>
    Public Function GetMinValue() As String
        Dim cdv As QueryDesigner.CountDistinctElement
        Dim mincount As Integer
        Dim str As String

        str = ""
        ' Counts at or above this are never picked. Ties keep the earliest element, and an empty
        ' list returns "".
        mincount = 999999999
        cdv = Nothing

        If Not al Is Nothing Then
            For Each cdv In al
                If cdv.Count < mincount Then
                    mincount = cdv.Count
                    str = cdv.Value
                End If
            Next
        End If
        Return str
    End Function

    ''' <summary>
    ''' Add a count value.
    ''' </summary>
    ''' <param name="value">The value.</param>
    Public Sub Add(ByVal value As String)
        Dim found As Boolean
        Dim cdv As QueryDesigner.CountDistinctElement

        found = False

        'Check the array list to see if the value has already been added
        For Each cdv In al
            ' Matching is case-insensitive, but the stored Value keeps the casing of its first
            ' occurrence. For example, "Apple" then "APPLE" gives Value "Apple" with Count 2.
            If cdv.Value.ToUpper = value.ToUpper Then
                found = True
                cdv.Count = cdv.Count + 1
                Exit For
            End If
        Next

        ' Only the first occurrence of a value creates an element, so the list never holds two
        ' case-insensitive duplicates.
        If Not found Then
            'add new element to array list
            cdv = New QueryDesigner.CountDistinctElement()
            cdv.Value = value
            cdv.Count = 1
            al.Add(cdv)
        End If
    End Sub

End Class


''' <summary>
''' Count Distinct Element Class
''' </summary>
Public Class CountDistinctElement

    Public Value As String
    Public Count As Integer

End Class
