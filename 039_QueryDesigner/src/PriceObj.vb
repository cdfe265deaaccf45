''' <summary>
''' One selling price and cost for a customer and product, valid from EffFromDate to EffToDate
''' inclusive.
''' </summary>
Public Class PriceClass
    Public CustomerId As String = ""
    Public ProductId As String = ""
    Public SellingPrice As Decimal = 0
    Public Cost As Decimal = 0
    Public EffFromDate As Date = "01/01/1990"
    Public EffToDate As Date = "01/01/2020"

End Class

''' <summary>
''' Keyed by customer id (after its length) followed by product id and the dates, so prices for
''' one pair sit next to each other, which GetPrice relies on.
''' </summary>
Public Class PriceList
    Inherits SortedList

    Public Overloads Function Add(ByVal Value As PriceClass) As PriceClass
        ' Dates are part of the key, so only a second price for the same customer, product and
        ' dates repeats a key and SortedList.Add throws.
        Add(BuildKey(Value), Value)
        Return Value
    End Function

    Function BuildKey(ByVal value As PriceClass) As String
        ' Null ids become empty strings so the key can be built; this changes the stored object as
        ' well.
        If (value.CustomerId Is Nothing) Then
            value.CustomerId = ""
        End If
        If (value.ProductId Is Nothing) Then
            value.ProductId = ""
        End If
        Return (value.CustomerId.Length & ":" & value.CustomerId & value.ProductId & ":" & _
            value.EffFromDate.ToString("yyyyMMddHHmmss", System.Globalization.CultureInfo.InvariantCulture) & _
            value.EffToDate.ToString("yyyyMMddHHmmss", System.Globalization.CultureInfo.InvariantCulture))
    End Function

    Public Function CountOf() As Integer
        Return Me.Count
    End Function

    Public Function GetPrice(ByVal Customer As String, ByVal Product As String, ByVal ForDate As Date) As PriceClass
        Dim PricesForCustomerAndProduct As New ArrayList
        Dim prcCls As PriceClass
        Dim found As Boolean = False

        'Build a list of the items for the customer in question
        For Each prcCls In Me.Values
            ' Only the arguments are upper-cased, so stored ids must already be upper-case to
            ' match; a null argument throws.
            If prcCls.CustomerId = Customer.ToUpper And prcCls.ProductId = Product.ToUpper Then
                found = True
                PricesForCustomerAndProduct.Add(prcCls)
            ElseIf found Then
                'Since the list should be sorted on customer then product, if the customer had been found and the current record
                'customer does not match, we can assume that we are past the last record for the customer so we can exit the loop
                Exit For
            End If
        Next

        'Now we need to decide which price to use.  This will either be a price that falls on the requested date, the price
        'that is in place if the ForDate param = nothing or '00:00:00' or the latest price if no prices are before or
        'including the ForDate param
        Dim prcValue As PriceClass = Nothing
        'If the ForDate is empty, go with the last one.  If the arraylist only contains 1, then use the first one, otherwise if
        'the forDate is emty, then the last record contains the latest price.....
        If PricesForCustomerAndProduct.Count = 0 Then
            ' Callers get Nothing when the customer and product have no price.
            prcValue = Nothing
        ElseIf PricesForCustomerAndProduct.Count = 1 Then
            prcValue = PricesForCustomerAndProduct.Item(0)
        ElseIf ForDate = #00:00:00# Then
            'if we are here, then we have more than 1 price for this item/customer and we do not want a price for any
            'particular date.  So we want the last price which is the entry in the array list with the highest count
            If prcValue Is Nothing Then
                ' The last entry in key order, not the one with the latest EffToDate.
                prcValue = PricesForCustomerAndProduct.Item(PricesForCustomerAndProduct.Count - 1)
            End If
        Else
            'We have more than 1 value and we are interested in a price for a specific date.  See if a match can be found.
            For Each prcCls In PricesForCustomerAndProduct
                ' Both ends are inclusive, and when ranges overlap the last match in list order
                ' wins.
                If ForDate >= prcCls.EffFromDate And ForDate <= prcCls.EffToDate Then
                    prcValue = prcCls
                End If
            Next

            'If the date does not fall within the date range for any of the prices, just use the latest
            If prcValue Is Nothing Then prcValue = PricesForCustomerAndProduct.Item(PricesForCustomerAndProduct.Count - 1)
        End If

        Return prcValue

    End Function

   
End Class
