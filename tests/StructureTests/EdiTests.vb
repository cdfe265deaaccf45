Imports System.IO
Imports Xunit
Imports EvmeLio.PelroDor.EvmeLio
Imports PelmeRix.CRTextFiles

' 037: an EDI file turned into a delimited text file through an EDI schema, and read back.
Public Class EdiTests

    ' A purchase order schema: the order number, the ship-to name (only from an N1 whose qualifier
    ' is ST, and cleared by each new order) and, per line, the line number, quantity and price; the
    ' product description in the PID segment below PO1 writes the row.
    Private Const Schema As String = _
        "<?xml version=""1.0""?>" & vbCrLf & _
        "<Message>" & vbCrLf & _
        " <Segments>" & vbCrLf & _
        "  <Segment name=""Beginning"" startTag=""BEG"">" & vbCrLf & _
        "   <Elements><Element name=""PO number"" position=""3"" size=""10"" dataType=""String"" mappedColumnName=""PONUMBER"" /></Elements>" & vbCrLf & _
        "  </Segment>" & vbCrLf & _
        "  <Segment name=""Name"" startTag=""N1"">" & vbCrLf & _
        "   <Elements><Element name=""Name"" position=""2"" size=""20"" dataType=""String"" mappedColumnName=""SHIPTO"" OutputIfFlag=""true"" IfPosition=""1"" IfEquals=""ST"" clearvalue=""true"" clearonsegment=""BEG"" /></Elements>" & vbCrLf & _
        "  </Segment>" & vbCrLf & _
        "  <Segment name=""Line item"" startTag=""PO1"">" & vbCrLf & _
        "   <Segments>" & vbCrLf & _
        "    <Segment name=""Description"" startTag=""PID"">" & vbCrLf & _
        "     <Elements><Element name=""Text"" position=""5"" size=""20"" dataType=""String"" mappedColumnName=""DESCRIPTION"" writeflag=""true"" /></Elements>" & vbCrLf & _
        "    </Segment>" & vbCrLf & _
        "   </Segments>" & vbCrLf & _
        "   <Elements>" & vbCrLf & _
        "    <Element name=""Line"" position=""1"" size=""4"" dataType=""Integer"" mappedColumnName=""LINE"" />" & vbCrLf & _
        "    <Element name=""Quantity"" position=""2"" size=""6"" dataType=""Integer"" mappedColumnName=""QTY"" />" & vbCrLf & _
        "    <Element name=""Price"" position=""4"" size=""10"" dataType=""Decimal"" mappedColumnName=""PRICE"" />" & vbCrLf & _
        "   </Elements>" & vbCrLf & _
        "  </Segment>" & vbCrLf & _
        " </Segments>" & vbCrLf & _
        "</Message>" & vbCrLf

    Private m_Folder As String

    Public Sub New()
        m_Folder = Path.Combine(Path.GetTempPath(), "edi_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(m_Folder)
        File.WriteAllText(Path.Combine(m_Folder, "po.xml"), Schema)
    End Sub

    Private Function Transformer(ByVal edi As String) As MessageTransformer
        File.WriteAllText(Path.Combine(m_Folder, "po.edi"), edi)
        Dim mt As New MessageTransformer(Path.Combine(m_Folder, "po.xml"), Path.Combine(m_Folder, "po.edi"), Path.Combine(m_Folder, "po.txt"))
        mt.EDIDelimiter = EDITextParser.DelimiterTypes.OTHER
        mt.EDIDelimiterOther = AscW("*"c)
        mt.EDIEOLMarker = EDITextParser.EOLMarkers.OTHER
        mt.EDIEOLMarkerOther = AscW("~"c)
        mt.TextDelimiter = CRTextClass.DelimiterTypes.Comma
        Return mt
    End Function

    <Fact>
    Public Sub PurchaseOrder_BecomesOneTextRowPerLineWithTheOrderValuesRepeated()
        Dim mt As MessageTransformer = Transformer( _
            "ISA*00*SENDER~" & vbCrLf & "BEG*00*SA*PO1001**20240105~" & vbCrLf & "N1*ST*ACME STORES~" & vbCrLf & _
            "PO1*1*10*EA*2.50~" & vbCrLf & "PID*F****WIDGET~" & vbCrLf & "PO1*2*4*EA*10.00~" & vbCrLf & "PID*F****GADGET~" & vbCrLf & "SE*7~" & vbCrLf)
        Dim written As Long = 0
        AddHandler mt.OnWriteLine, Sub(count As Long) written = count

        Assert.True(mt.RunConversion(), mt.LastError)
        Assert.Equal(2L, written)
        Assert.Equal(New String() {"PO1001,ACME STORES,1,10,2.50,WIDGET", "PO1001,ACME STORES,2,4,10.00,GADGET"}, _
                     File.ReadAllLines(Path.Combine(m_Folder, "po.txt")))

        Dim dt As DataTable = mt.GetOutputDataTable()
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal(10D, CDec(dt.Rows(1)("PRICE")))

        Dim columns As New List(Of String)
        For Each col As TextFileStructure In mt.GetFileStructure()
            columns.Add(col.AliasColumnName & ":" & col.Datatype)
        Next
        Assert.Equal(New String() {"PONUMBER:String", "SHIPTO:String", "LINE:Integer", "QTY:Integer", "PRICE:Decimal", "DESCRIPTION:String"}, columns.ToArray())
    End Sub

    <Fact>
    Public Sub ShipTo_IsTakenOnlyFromItsQualifierAndClearedByTheNextOrder()
        Dim mt As MessageTransformer = Transformer( _
            "BEG*00*SA*PO1~N1*ST*ACME~PO1*1*1*EA*1~PID*F****A~" & _
            "BEG*00*SA*PO2~N1*BT*BILLING~PO1*1*x*EA*~PID*F****B~")
        Assert.True(mt.RunConversion(), mt.LastError)
        Assert.Equal(New String() {"PO1,ACME,1,1,1,A", "PO2,,1,0,0,B"}, File.ReadAllLines(Path.Combine(m_Folder, "po.txt")))
    End Sub

    <Fact>
    Public Sub NameMappedByItsQualifierToTwoColumns_OfOnePositionWithLineNumbers_IsConverted()
        File.WriteAllText(Path.Combine(m_Folder, "po.xml"), Schema.Replace("clearonsegment=""BEG"" />", _
            "clearonsegment=""BEG"" lineNumber=""1"" /><Element name=""Bill to"" position=""2"" size=""20"" dataType=""String"" " & _
            "mappedColumnName=""BILLTO"" OutputIfFlag=""true"" IfPosition=""1"" IfEquals=""BT"" lineNumber=""2"" />"))
        Dim mt As MessageTransformer = Transformer("BEG*00*SA*PO1~N1*ST*ACME~N1*BT*BILLING~PO1*1*1*EA*1~PID*F****A~")
        Assert.True(mt.RunConversion(), mt.LastError)
        Assert.Equal(New String() {"PO1,ACME,BILLING,1,1,1,A"}, File.ReadAllLines(Path.Combine(m_Folder, "po.txt")))
    End Sub

    <Fact>
    Public Sub Conversion_OfAMissingEdiFile_FailsWithItsReason()
        Dim mt As New MessageTransformer(Path.Combine(m_Folder, "po.xml"), Path.Combine(m_Folder, "none.edi"), Path.Combine(m_Folder, "po.txt"))
        Assert.False(mt.RunConversion())
        Assert.True(mt.IsError)
        Assert.Equal("Specified EDI file does not exist", mt.LastError)
    End Sub

End Class
