''' <summary>
''' Holds per-column display settings (field name, data type, header, decimal precision, thousand
''' separator, currency symbol and its alignment) and a typed list of them. PBDataFormats stores
''' entries in CollectionBase's InnerList, skips Nothing when adding, and looks up or removes
''' entries by fieldName using the first match in list order. Clone gives a separate object whose
''' fields can be reassigned without touching the source.
''' </summary>
Public Class PBDataFormat
    Public fieldName As String
    Public dataType As String
    Public columnHeader As String
    Public precision As Integer
    Public useThousandSeparator As Boolean
    Public currencySymbol As String
    Public symbolAlign As String

    Public Function Clone() As PBDataFormat
        Dim b As New PBDataFormat
        b.fieldName = Me.fieldName
        b.dataType = Me.dataType
        b.columnHeader = Me.columnHeader
        b.precision = Me.precision
        b.useThousandSeparator = Me.useThousandSeparator
        b.currencySymbol = Me.currencySymbol
        b.symbolAlign = Me.symbolAlign
        Return b
    End Function

End Class
Public Class PBDataFormats
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Nothing is ignored; any other non-PBDataFormat value makes DirectCast throw
    ''' InvalidCastException.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        If Not Value Is Nothing Then
            Me.InnerList.Add(DirectCast(Value, PBDataFormat))
        End If
    End Sub

    ''' <summary>
    ''' Returns its argument even when it was Nothing and nothing was added.
    ''' </summary>
    Public Function Add(ByVal Value As PBDataFormat) As PBDataFormat
        If Not Value Is Nothing Then
            Me.InnerList.Add(Value)
        End If
        Return Value
    End Function

    Public Function DataFormatCount() As Integer
        Return Me.InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As PBDataFormat
        Get
            Return DirectCast(Me.InnerList(idx), PBDataFormat)
        End Get
        Set(ByVal value As PBDataFormat)
            Me.InnerList(idx) = value
        End Set
    End Property

    Public Function ItemData(ByVal FieldName As String) As PBDataFormat
        Dim b As PBDataFormat = Nothing
        Dim idx As Integer = -1
        ' Nothing entries are skipped and the first fieldName match wins, so duplicates after it
        ' are never returned.
        For Each b In Me.InnerList
            If (Not b Is Nothing) AndAlso b.fieldName = FieldName Then
                idx = InnerList.IndexOf(b)
                Exit For
            End If
        Next
        If idx >= 0 Then
            Return DirectCast(Me.InnerList(idx), PBDataFormat)
        End If
        Return Nothing
    End Function

    Public Function IndexOf(ByVal df As PBDataFormat) As Integer
        Return InnerList.IndexOf(df)
    End Function

    Public Sub Remove(ByVal df As PBDataFormat)
        InnerList.Remove(df)
    End Sub

    ''' <summary>
    ''' Removes only the first entry with that fieldName, swallows any exception, and always returns
    ''' Nothing.
    ''' </summary>
    Public Function Remove(ByVal FieldName As String) As PBDataFormat
        Dim idx As Integer = -1
        Try
            Dim df As PBDataFormat
            For Each df In Me.InnerList
                If (Not df Is Nothing) AndAlso df.fieldName = FieldName Then
                    idx = InnerList.IndexOf(df)
                    Exit For
                End If
            Next
            If idx >= 0 Then
                df = Me.InnerList(idx)
                If Not df Is Nothing Then
                    InnerList.Remove(df)
                End If
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' An out-of-range Index throws. Because InnerList.Remove drops the first occurrence, if the
    ''' same instance sits at indexes 0 and 3, Remove(3) removes index 0. A Nothing slot is left in
    ''' place.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim df As PBDataFormat
        df = Me.InnerList(Index)
        If Not df Is Nothing Then
            InnerList.Remove(df)
        End If
    End Sub


End Class
