' Holds an ordered list of custom axis labels, each pairing a numeric value with display text.
' Labels can be found or removed by position, by instance or by display text. GetDataTable and
' SetFromDataTable convert the list to and from a two-column table with columns Value and
' DisplayText. Clone makes a deep copy by binary-serializing the whole collection and reading it
' back.
Imports System.Runtime.Serialization.Formatters

Namespace Documents
  '*****************************************************************
  '*****************************************************************
  'Strongly typed collection of CustomAxisLabel
  '*****************************************************************
  '*****************************************************************
  <Serializable(), System.Xml.Serialization.XmlInclude(GetType(CustomAxisLabel))> _
  Public Class CustomAxisLabels
    Inherits CollectionBase

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The cast throws InvalidCastException for an object of any other type. Nothing passes the
    ''' cast and is stored as an empty entry.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)

      InnerList.Add(CType(Value, CustomAxisLabel))

    End Sub

    ''' <summary>
    ''' Returns the same instance it was given, so the caller can keep working with the label it
    ''' just added.
    ''' </summary>
    Public Function Add(ByVal Value As CustomAxisLabel) As CustomAxisLabel

      InnerList.Add(Value)
      Return Value

    End Function

    Public Function Clone() As CustomAxisLabels

      ' The round trip requires the collection and every label in it to be serializable; the copy
      ' shares no label instances with the original.
      Dim binaryFormatter As New Binary.BinaryFormatter
      Dim ms As New System.IO.MemoryStream
      binaryFormatter.Serialize(ms, Me)
      ' The stream must be rewound to position 0, because Deserialize reads from the current
      ' position, which is the end after writing.
      ms.Seek(0, System.IO.SeekOrigin.Begin)
      Return CType(binaryFormatter.Deserialize(ms), CustomAxisLabels)

    End Function

    Public Function LabelCount() As Integer

      Return InnerList.Count

    End Function

    Default Public Property Item(ByVal idx As Integer) As CustomAxisLabel

      Get
        Return CType(InnerList(idx), CustomAxisLabel)
      End Get

      Set(ByVal Value As CustomAxisLabel)
        InnerList.Item(idx) = Value
      End Set

    End Property


    ' this allows access to the members of the collection by DisplayText
    Public Function ItemData(ByVal DisplayText As String) As CustomAxisLabel
      Dim ct As CustomAxisLabel = Nothing
      Dim i As Integer = -1

      ' The loop does not stop at a match, so if two labels share display text, the last one wins.
      For Each ct In InnerList
        If ct.DisplayText = DisplayText Then
          i = InnerList.IndexOf(ct)
        End If
      Next
      ' i stays -1 when no label matches, and in that case the method returns Nothing.
      If i >= 0 Then
        ct = CType(InnerList(i), CustomAxisLabel)
      Else
        ct = Nothing
      End If
      Return ct

    End Function

    Public Function IndexOf(ByVal jn As CustomAxisLabel) As Integer

      IndexOf = Me.InnerList.IndexOf(jn)

    End Function

    Public Sub Remove(ByVal jn As CustomAxisLabel)
      InnerList.Remove(jn)
    End Sub

    Public Sub Remove(ByVal DisplayText As String)

      Dim ct As CustomAxisLabel
      Dim i As Integer = -1
      ' Same last-match search as ItemData; when nothing matches, the collection is left
      ' unchanged.
      For Each ct In InnerList
        If ct.DisplayText = DisplayText Then
          i = InnerList.IndexOf(ct)
        End If
      Next

      If i >= 0 Then
        ct = CType(InnerList(i), CustomAxisLabel)

        If Not (ct Is Nothing) Then
          InnerList.Remove(ct)
        End If
      End If

    End Sub

    Public Sub Remove(ByVal Index As Integer)

      Dim ct As CustomAxisLabel

      ' An index outside 0 to Count-1 throws here before anything is removed.
      ct = CType(InnerList(Index), CustomAxisLabel)
      If Not (ct Is Nothing) Then
        InnerList.Remove(ct)
      End If

    End Sub

    Public Function GetDataTable() As DataTable

      Dim dt As New DataTable("CustomLabels")
      Dim dc As DataColumn
      Dim dr As DataRow

      ' The Value column is typed Double, while SetFromDataTable reads it back as Decimal.
      dc = New DataColumn("Value", GetType(System.Double))
      dc.Caption = "Value"
      dt.Columns.Add(dc)

      dc = New DataColumn("DisplayText", GetType(System.String))
      dc.Caption = "Display Text"
      dt.Columns.Add(dc)

      Dim lbl As CustomAxisLabel
      ' One row is added per label, in list order, so row order mirrors the collection.
      For Each lbl In InnerList
        dr = dt.NewRow
        dr("Value") = lbl.Value
        dr("DisplayText") = lbl.DisplayText
        dt.Rows.Add(dr)
      Next

      Return dt
    End Function

    Public Sub SetFromDataTable(ByVal dt As DataTable)

      Dim lbl As CustomAxisLabel
      Dim DisplayText As String
      Dim dr As DataRow
      Dim aValue As Decimal
      aValue = 0
      DisplayText = ""

      ' The list is cleared first, so passing Nothing or an empty table leaves the collection
      ' empty.
      Me.InnerList.Clear()

      If (Not (dt Is Nothing)) AndAlso dt.Rows.Count > 0 Then

        For Each dr In dt.Rows
          aValue = 0
          DisplayText = ""
          If Not (dr Is Nothing) Then
            ' A DBNull value becomes 0, and DBNull text becomes an empty string. The table must
            ' have columns named Value and DisplayText, or the lookup throws.
            If Not (IsDBNull(dr("Value"))) Then
              aValue = CType(dr("Value"), Decimal)
            End If
            If Not (IsDBNull(dr("DisplayText"))) Then
              DisplayText = CType(dr("DisplayText"), String)
            End If
          End If

          If DisplayText Is Nothing Then DisplayText = ""
          ' Rows whose text is blank after trimming are dropped. For example, rows (10,"Low"),
          ' (20,"  ") and (DBNull,"Zero") produce the labels (10,"Low") and (0,"Zero").
          If DisplayText.Trim <> "" Then
            lbl = New CustomAxisLabel
            lbl.Value = aValue
            lbl.DisplayText = DisplayText

            InnerList.Add(lbl)

          End If

        Next

      End If

    End Sub

  End Class


End Namespace
