' Fills and saves item rows for the invoice journal's item-detail grid. When the item-code or
' item-name drop-down closes, the chosen row is copied into the grid's current row and the item's
' first unit is looked up; the name drop-down also loads coin/stamp quantity and purchase price
' through shared form fields. AddItemAccount then upserts the item into mstItem, and
' AddItemCoinMaster either reuses a matching title in the stamp or coin master or inserts a new
' row with fixed defaults. All database methods share the form-level sqlCommand, sqlAdapter,
' sqlDataSet, sqlReader and sqlString fields, so each call overwrites what the last one left
' there.
Imports System.Data.SqlClient

Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The code drop-down's columns are read as 0 code, 1 name, 2 issue year, 3 country code and 4
    ''' country. Country and country code are copied only when non-empty, so a blank drop-down value
    ''' keeps what the grid row already had. On success this handler does not refresh
    ''' CoinStampPurINR or CoinStampQty, unlike the name drop-down.
    ''' </summary>
    Private Sub TDDItemCodeDet_DropDownClose(sender As Object, e As EventArgs) Handles TDDItemCodeDet.DropDownClose
        ' With no rows to pick from, the grid row's item code is cleared and its coin/stamp price
        ' and quantity are set to 0.
        If TDDItemCodeDet.RowCount > 0 Then
            If Not TDDItemCodeDet.Columns(4).Text = "" Then
                TrueDBGridItemDetail.Columns("Country").Text = TDDItemCodeDet.Columns(4).Text
            End If
            If Not TDDItemCodeDet.Columns(3).Text = "" Then
                TrueDBGridItemDetail.Columns("CountryCode").Text = TDDItemCodeDet.Columns(3).Text
            End If
            TrueDBGridItemDetail.Columns("IssueYear").Text = TDDItemCodeDet.Columns(2).Text
            TrueDBGridItemDetail.Columns("Item Name").Text = TDDItemCodeDet.Columns(1).Text
            TrueDBGridItemDetail.Columns("Item Code").Text = TDDItemCodeDet.Columns(0).Text
            ' GetItem1stUnit reads the Item Code cell written on the line above, so these two
            ' steps must stay in this order.
            TrueDBGridItemDetail.Columns("Unit").Text = GetItem1stUnit(TrueDBGridItemDetail.Columns("Item Code").Text)
        Else
            TrueDBGridItemDetail.Columns("Item Code").Text = ""
            TrueDBGridItemDetail.Columns("CoinStampPurINR").Text = 0
            TrueDBGridItemDetail.Columns("CoinStampQty").Text = 0
        End If
    End Sub

    Private Sub TDDItemNameDet_BackgroundImageLayoutChanged(sender As Object, e As EventArgs) Handles TDDItemNameDet.BackgroundImageLayoutChanged

    End Sub

    ''' <summary>
    ''' Same flow as the code drop-down, but columns 0 and 1 are swapped (0 name, 1 code), and a row
    ''' must also be selected. GetCurrentSelIndex of -1 sends control to the clearing branch.
    ''' </summary>
    Private Sub TDDItemNameDet_DropDownClose(sender As Object, e As EventArgs) Handles TDDItemNameDet.DropDownClose
        If TDDItemNameDet.RowCount > 0 And TDDItemNameDet.GetCurrentSelIndex <> -1 Then
            If Not TDDItemNameDet.Columns(4).Text = "" Then
                TrueDBGridItemDetail.Columns("Country").Text = TDDItemNameDet.Columns(4).Text
            End If
            If Not TDDItemNameDet.Columns(3).Text = "" Then
                TrueDBGridItemDetail.Columns("CountryCode").Text = TDDItemNameDet.Columns(3).Text
            End If
            TrueDBGridItemDetail.Columns("IssueYear").Text = TDDItemNameDet.Columns(2).Text
            TrueDBGridItemDetail.Columns("Item Code").Text = TDDItemNameDet.Columns(1).Text
            TrueDBGridItemDetail.Columns("Item Name").Text = TDDItemNameDet.Columns(0).Text
            TrueDBGridItemDetail.Columns("Unit").Text = GetItem1stUnit(TrueDBGridItemDetail.Columns("Item Code").Text)
            ' The purchase price and quantity are read from pStampCoinPurPrice and pStampCoinQty
            ' right after this call, so the call is expected to fill those shared fields for the
            ' item code just set.
            GetCoinStampQtyPurPrice(TrueDBGridItemDetail.Columns("Item Code").Text, "")
            TrueDBGridItemDetail.Columns("CoinStampPurINR").Text = pStampCoinPurPrice
            TrueDBGridItemDetail.Columns("CoinStampQty").Text = pStampCoinQty
        Else
            TrueDBGridItemDetail.Columns("Item Code").Text = ""
            TrueDBGridItemDetail.Columns("CoinStampPurINR").Text = 0
            TrueDBGridItemDetail.Columns("CoinStampQty").Text = 0
        End If
    End Sub

    ''' <summary>
    ''' Upserts the current grid row into mstItem on the primary connection, reopening it each time
    ''' from pSQLConnection. A live row with the same code gets only its name and country code
    ''' updated, both upper-cased. Otherwise a new row is inserted with ItemPending 1 and
    ''' server-side entry and transaction dates. The connection is left open on return.
    ''' </summary>
    Private Sub AddItemAccount()
        If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
        sqlPrimaryCon.ConnectionString = pSQLConnection
        sqlPrimaryCon.Open()
        ' A row counts as live only when DeleteCode is null or has length 0. A code that exists
        ' only as a deleted row therefore falls through to the insert.
        sqlString = "Select ItemCode From mstItem Where        ItemCode=@ItemCode " & _
        " And        (Len(DeleteCode)=0 OR DeleteCode Is Null) "
        ' Clearing first makes Fill build a fresh trnCheck table; otherwise rows from an earlier
        ' lookup would stay and inflate Rows.Count.
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail.Columns("Item Code").Text)
        sqlAdapter = New SqlClient.SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "trnCheck")
        If sqlDataSet.Tables("trnCheck").Rows.Count > 0 Then
            sqlString1 = "Update mstItem Set       ItemName=@ItemName, " & _
       "       ItemCountry=@ItemCountry " & _
        "        Where ItemCode=@ItemCode " & _
          "And        (Len(DeleteCode)=0 OR DeleteCode Is Null) "

            sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryCon)
            sqlCommand.Parameters.AddWithValue("@ItemName", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
            sqlCommand.Parameters.AddWithValue("@ItemCountry", TrueDBGridItemDetail.Columns("CountryCode").Text.ToUpper)
            sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail.Columns("Item Code").Text)
            ' The update runs through a reader that is closed at once, which frees the shared
            ' connection for the next command.
            sqlReader = sqlCommand.ExecuteReader()
            sqlReader.Close()
        Else
            sqlString1 = "Insert Into mstItem (       ItemCode,ItemName,ItemIssueYear,ItemPending,ItemCountry,EntryCode,EntryDate,TransDate" & _
        ") Values (       @ItemCode, " & _
        "       @ItemName, " & _
        "       @ItemIssueYear,1, " & _
        "      @ItemCountry, " & _
        "       @EntryCode,GetDate(),GetDate())"
            sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryCon)
            sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail.Columns("Item Code").Text)
            sqlCommand.Parameters.AddWithValue("@ItemName", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
            sqlCommand.Parameters.AddWithValue("@ItemIssueYear", TrueDBGridItemDetail.Columns("IssueYear").Text)
            sqlCommand.Parameters.AddWithValue("@ItemCountry", TrueDBGridItemDetail.Columns("CountryCode").Text.ToUpper)
            ' The two-argument If passes an empty code when pUserCode is Nothing.
            sqlCommand.Parameters.AddWithValue("@EntryCode", If(pUserCode, ""))
            sqlReader = sqlCommand.ExecuteReader()
            sqlReader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Registers the grid row's item in a separate master database. The exact, case-sensitive text
    ''' STAMP in the CoinStamp cell selects the stamp database; any other value, blank included,
    ''' selects the coin database. Each branch first looks the item up by upper-cased title. If
    ''' found, the master's code replaces the grid's Item Code and nothing is inserted. If not, a
    ''' row is inserted with fixed defaults (MINT, RECTANGULAR, weights 100/250/500 GRAMS, MM, NO
    ''' flags) and a fixed HS code literal that differs per branch.
    ''' </summary>
    Private Sub AddItemCoinMaster()
        If TrueDBGridItemDetail.Columns("CoinStamp").Text = "STAMP" Then
            If sqlPrimaryConStamp.State = ConnectionState.Open Then sqlPrimaryConStamp.Close()
            sqlPrimaryConStamp.ConnectionString = pSQLConnectionStamp
            sqlPrimaryConStamp.Open()
            ' Matching is by title, not code, so two grid rows whose names upper-case to the same
            ' text resolve to one master code.
            sqlString = "Select ItemCode From mstItemStamp Where        ItemTitle=@ItemTitle "
            sqlDataSet.Tables.Clear()
            sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryConStamp)
            sqlCommand.Parameters.AddWithValue("@ItemTitle", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
            sqlAdapter = New SqlClient.SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "trnCheck")
            If sqlDataSet.Tables("trnCheck").Rows.Count > 0 Then
                ' Later steps then work with the master's existing code rather than the one typed
                ' in the grid. In this branch the stamp connection stays open.
                TrueDBGridItemDetail.Columns("Item Code").Text = sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemCode").ToString
            Else
                sqlString1 = "Insert Into mstItemStamp (       ItemCode,ItemTitle,ItemIssueYear,ItemQuality,ItemShape,ItemMainMetal,ItemMetalPurity," & _
       "       ItemOtherMetal, ItemFaceValue, ItemFaceValueCurrency, ItemWeight, ItemPktWeight, ItemShipingWeight, ItemWeightUnit, ItemSizeLength," & _
       "       ItemSizeWidth, ItemSizeUnit, ItemMintage, ItemDescription, ItemPurchaseSource, ItemPurchaseDate, ItemPurchasePriceINR, ItemPurchasePriceUSD," & _
       "       ItemStockLocation, ItemPreBookingPriceINR, ItemPreBookingPriceUSD, ItemSalePriceINR, ItemSalePriceUSD, ItemSalePriceBFDiscINR, ItemSalePriceBFDiscUSD," & _
       "       ItemSeries, ItemPcsInSeries, ItemSeriesDescription, ItemCertificate, ItemBox, ItemRemarks, ItemBookingQuantity, ItemBookedQuantity," & _
       "       ItemStockQuantity, ItemSaleQuantity, ItemBookingOpen, ItemBookingClose, ItemBookingDelivery, ItemMintName, ItemMintCode, ItemSet," & _
       "       ItemPcsInSet, ItemSerialPad, ItemSerial, ItemEntryDate, ItemTableName, ItemDescriptionDetail, ItemIndia, ItemVat, ItemCst, " & _
       "       ItemUTubeLink,ItemPending,ItemInclusiveTax,ItemCountry,ItemContactUs,ItemHSCode" & _
       "        ) Values (       @ItemCode, " & _
        "       @ItemTitle, " & _
        "       @ItemIssueYear, " & _
        "       'MINT', " & _
        "       'RECTANGULAR'," & _
        "       NULL, " & _
        "       0, " & _
        "       NULL, " & _
        "       NULL, " & _
        "       NULL, " & _
        "       100, " & _
        "       250, " & _
        "       500, " & _
        "       'GRAMS', " & _
        "       0, " & _
        "       0, " & _
        "       'MM', " & _
        "       0, " & _
        "       NULL, " & _
        "       @ItemPurchaseSource, " & _
        "       Convert(Datetime,@ItemPurchaseDate,103), " & _
        "       @ItemPurchasePriceINR, " & _
        "       @ItemPurchasePriceUSD, " & _
        "       NULL, " & _
        "       0, " & _
        "       0, " & _
        "       0, " & _
        "       0, " & _
        "       0, " & _
        "       0, " & _
        "       'NO', " & _
        "       0, " & _
        "       NULL," & _
        "       'NO', " & _
        "       'NO', " & _
        "       NULL, " & _
        "       0, " & _
        "       0, " & _
        "       @ItemStockQuantity, " & _
        "       0, " & _
        "       'NO', " & _
        "       'NO', " & _
        "       NULL, " & _
        "       '', " & _
        "       '', " & _
        "       'NO', " & _
        "       0, " & _
        "       NULL, " & _
        "       @ItemSerial, " & _
        "       GetDate(), " & _
        "       '', " & _
        "       @ItemDescriptionDetail, " & _
        "       @ItemIndia, " & _
        "       0, " & _
        "       0, " & _
        "       NULL, " & _
        "       1, " & _
        "       1, " & _
        "       @ItemCountry, " & _
        "       0,'9704')"

                sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryConStamp)
                sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail.Columns("Item Code").Text)
                sqlCommand.Parameters.AddWithValue("@ItemTitle", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
                sqlCommand.Parameters.AddWithValue("@ItemIssueYear", TrueDBGridItemDetail.Columns("IssueYear").Text)
                sqlCommand.Parameters.AddWithValue("@ItemPurchaseSource", txtijServiceNo.Text)
                ' Uses the party bill date, falls back to the order date when that is DBNull, and
                ' uses DBNull when both are. IIf evaluates all its arguments before choosing. The
                ' text is converted with SQL Server style 103, so it must be in day/month/year
                ' order.
                sqlCommand.Parameters.AddWithValue("@ItemPurchaseDate", "" & IIf(IsDBNull(txtijPartyBillDate.Value), IIf(IsDBNull(txtijOrderDate.Value), DBNull.Value, txtijOrderDate.Text), txtijPartyBillDate.Text))
                ' Val reads the leading numeric part of the text and gives 0 for non-numeric
                ' input. For example, "12.5abc" becomes 12.5 and "abc" becomes 0.
                sqlCommand.Parameters.AddWithValue("@ItemPurchasePriceINR", Val(TrueDBGridItemDetail.Columns("INR Rate").Text))
                sqlCommand.Parameters.AddWithValue("@ItemPurchasePriceUSD", Val(TrueDBGridItemDetail.Columns("OtherRate").Text))
                sqlCommand.Parameters.AddWithValue("@ItemStockQuantity", Val(TrueDBGridItemDetail.Columns("Qty").Text))
                ' Substring(13, 6) takes zero-based characters 13 through 18 of the item code. The
                ' code must be at least 19 characters long, or this throws
                ' ArgumentOutOfRangeException before the insert runs. For a 19-character code,
                ' this yields its last six characters.
                sqlCommand.Parameters.AddWithValue("@ItemSerial", TrueDBGridItemDetail.Columns("Item Code").Text.Substring(13, 6))
                sqlCommand.Parameters.AddWithValue("@ItemDescriptionDetail", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
                ' ItemIndia is taken from the UNIT cell of the current TrueDBGridBody row, not
                ' from the item-detail grid.
                sqlCommand.Parameters.AddWithValue("@ItemIndia", TrueDBGridBody.Columns("UNIT").Text.ToUpper)
                ' The stamp master stores the country name, while mstItem in AddItemAccount stores
                ' the country code.
                sqlCommand.Parameters.AddWithValue("@ItemCountry", TrueDBGridItemDetail.Columns("Country").Text.ToUpper)
                sqlReader = sqlCommand.ExecuteReader()
                sqlReader.Close()
                ' The connection is closed only after an insert; the found branch above returns
                ' with it still open.
                sqlPrimaryConStamp.Close()
            End If
        Else
            ' Coin branch: same lookup-or-insert flow against mstItemCoin on its own connection
            ' string.
            If sqlPrimaryConCoin.State = ConnectionState.Open Then sqlPrimaryConCoin.Close()
            sqlPrimaryConCoin.ConnectionString = pSQLConnectionCoin
            sqlPrimaryConCoin.Open()
            sqlString = "Select ItemCode From mstItemCoin Where        ItemTitle=@ItemTitle "
            sqlDataSet.Tables.Clear()
            sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryConCoin)
            sqlCommand.Parameters.AddWithValue("@ItemTitle", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
            sqlAdapter = New SqlClient.SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "trnCheck")
            If sqlDataSet.Tables("trnCheck").Rows.Count > 0 Then
                TrueDBGridItemDetail.Columns("Item Code").Text = sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemCode").ToString
            Else
                ' The coin column list has no ItemInclusiveTax or ItemCountry, so no country
                ' parameter is bound. ItemVat and ItemCst are inserted as 1, where the stamp
                ' insert uses 0.
                sqlString1 = "Insert Into mstItemCoin (       ItemCode,ItemTitle,ItemIssueYear,ItemQuality,ItemShape,ItemMainMetal,ItemMetalPurity," & _
       "       ItemOtherMetal, ItemFaceValue, ItemFaceValueCurrency, ItemWeight, ItemPktWeight, ItemShipingWeight, ItemWeightUnit, ItemSizeLength," & _
       "       ItemSizeWidth, ItemSizeUnit, ItemMintage, ItemDescription, ItemPurchaseSource, ItemPurchaseDate, ItemPurchasePriceINR, ItemPurchasePriceUSD," & _
       "       ItemStockLocation, ItemPreBookingPriceINR, ItemPreBookingPriceUSD, ItemSalePriceINR, ItemSalePriceUSD, ItemSalePriceBFDiscINR, ItemSalePriceBFDiscUSD," & _
       "       ItemSeries, ItemPcsInSeries, ItemSeriesDescription, ItemCertificate, ItemBox, ItemRemarks, ItemBookingQuantity, ItemBookedQuantity," & _
       "       ItemStockQuantity, ItemSaleQuantity, ItemBookingOpen, ItemBookingClose, ItemBookingDelivery, ItemMintName, ItemMintCode, ItemSet," & _
       "ItemPcsInSet, ItemSerialPad, " & _
       "       ItemSerial, ItemEntryDate, ItemTableName, ItemDescriptionDetail, ItemIndia, ItemVat, ItemCst, ItemUTubeLink,ItemPending,ItemContactUs,ItemHSCode" & _
       "        ) Values (       @ItemCode, " & _
        "       @ItemTitle, " & _
        "       @ItemIssueYear, " & _
        "       'MINT', " & _
        "       'RECTANGULAR'," & _
        "       NULL, " & _
        "       0, " & _
        "       NULL, " & _
        "       0, " & _
        "       NULL, " & _
        "       100, " & _
        "       250, " & _
        "       500, " & _
        "       'GRAMS', " & _
        "       0, " & _
        "       0, " & _
        "       'MM', " & _
        "       0, " & _
        "       NULL, " & _
        "       @ItemPurchaseSource, " & _
        "       Convert(Datetime,@ItemPurchaseDate,103), " & _
        "       @ItemPurchasePriceINR, " & _
        "       @ItemPurchasePriceUSD, " & _
        "       NULL, " & _
        "       0, " & _
        "       0, " & _
        "       0, " & _
        "       0, " & _
        "       0, " & _
        "       0, " & _
        "       'NO', " & _
        "       0, " & _
        "       NULL," & _
        "       'NO', " & _
        "       'NO', " & _
        "       NULL, " & _
        "       0, " & _
        "       0, " & _
        "       @ItemStockQuantity, " & _
        "       0, " & _
        "       'NO', " & _
        "       'NO', " & _
        "       NULL, " & _
        "       '', " & _
        "       '', " & _
        "       'NO', " & _
        "       0, " & _
        "       NULL, " & _
        "       @ItemSerial, " & _
        "       GetDate(), " & _
        "       '', " & _
        "       @ItemDescriptionDetail, " & _
        "       @ItemIndia, " & _
        "       1, " & _
        "       1, " & _
        "       NULL,1,0,'7118')"

                sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryConCoin)
                sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail.Columns("Item Code").Text)
                sqlCommand.Parameters.AddWithValue("@ItemTitle", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
                sqlCommand.Parameters.AddWithValue("@ItemIssueYear", TrueDBGridItemDetail.Columns("IssueYear").Text)
                sqlCommand.Parameters.AddWithValue("@ItemPurchaseSource", txtijServiceNo.Text)
                sqlCommand.Parameters.AddWithValue("@ItemPurchaseDate", "" & IIf(IsDBNull(txtijPartyBillDate.Value), IIf(IsDBNull(txtijOrderDate.Value), DBNull.Value, txtijOrderDate.Text), txtijPartyBillDate.Text))
                sqlCommand.Parameters.AddWithValue("@ItemPurchasePriceINR", Val(TrueDBGridItemDetail.Columns("INR Rate").Text))
                sqlCommand.Parameters.AddWithValue("@ItemPurchasePriceUSD", Val(TrueDBGridItemDetail.Columns("OtherRate").Text))
                sqlCommand.Parameters.AddWithValue("@ItemStockQuantity", Val(TrueDBGridItemDetail.Columns("Qty").Text))
                ' Same 19-character minimum on the item code as in the stamp branch.
                sqlCommand.Parameters.AddWithValue("@ItemSerial", TrueDBGridItemDetail.Columns("Item Code").Text.Substring(13, 6))
                sqlCommand.Parameters.AddWithValue("@ItemDescriptionDetail", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
                sqlCommand.Parameters.AddWithValue("@ItemIndia", TrueDBGridBody.Columns("UNIT").Text.ToUpper)
                sqlReader = sqlCommand.ExecuteReader()
                sqlReader.Close()
                ' As with stamps, the coin connection is closed only when a new row was inserted.
                sqlPrimaryConCoin.Close()
            End If
        End If
    End Sub

    Private Sub ModifyCoinMaster()
        Dim i As Integer
        i = 0
    End Sub

    Private Sub TDDCoinStamp_DropDownClose(sender As Object, e As EventArgs) Handles TDDCoinStamp.DropDownClose
    End Sub

End Class
