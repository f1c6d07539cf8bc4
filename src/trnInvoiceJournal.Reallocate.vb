' Reallocates an invoice journal's other-currency amounts into INR, then refreshes purchase price
' and stock for the journal's coin and stamp items. The first pass walks the body grid rows and
' sums the matching undeleted item detail rows for each. It turns the row's Net Amount into a
' ratio and rewrites the INR rate, amount and net amount of those detail rows. The second pass
' walks the item detail grid and, for STAMP or COIN lines, reads the item's stock and INR price
' over that item type's own connection. It works out a weighted average rate and writes it to the
' item master and back to the journal rows. Every step reuses the form-level sqlString,
' sqlCommand, sqlAdapter, sqlDataSet and sqlReader fields.
Imports System.Data.SqlClient
Imports SellaTec.SPL_Module
Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs in two ordered passes: INR amounts are rewritten per body row first, then item prices
    ''' and stock are recomputed from the item detail grid.
    ''' </summary>
    Private Sub reallocated_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' tOthNet, tQty and tOldQty keep the totals read for the current body row; cOrgQty keeps
        ' the current item line's quantity change.
        Dim tOthNet As Decimal, tQty As Decimal, tOldQty As Decimal, cOrgQty As Decimal
        tOthNet = 0 : tQty = 0 : tOldQty = 0 : cOrgQty = 0
        Dim cOthConv As Decimal
        cOthConv = 0
        Dim rCount As Integer
        ' Closing first lets the connection string be reassigned and the connection opened fresh,
        ' whatever state an earlier step left it in.
        If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
        sqlPrimaryCon.ConnectionString = pSQLConnection
        sqlPrimaryCon.Open()
        For rCount = 0 To TrueDBGridBody.RowCount - 1
            ' SUM with no GROUP BY always returns exactly one row; when no detail rows match, the
            ' sums are NULL, so they read back as 0 below. ijiCoinStampQty is wrapped in a CASE so
            ' it alone comes back as 0 instead of NULL.
            sqlString = "Select Sum(ijiItemOtherNetAmount) As tOthNet,Sum(ijiItemQuantity) As tQty, " & _
                        "      Case When Sum(ijiCoinStampQty) is Null Then 0 Else Sum(ijiCoinStampQty) End As tOldQty " & _
                        "       From trnInvoiceJournalItemDetail " & _
                        "       Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                        "       ijiTrnIDNo=@TrnIDNo And " & _
                        "       ijiBodyLCode=@LCode And " & _
                        "       ijiBodySLCode=@SLCode And " & _
                        "       ijiBodyDCode=@DCode And " & _
                        "       ijiBodyCostCode=@CostCode And " & _
                        "       ijiTrnIDNo=@TrnIDNo"
            ' Clearing the tables makes each Fill create a fresh trnCheckO table, so Rows(0) holds
            ' this body row's totals and not rows appended to an earlier result.
            sqlDataSet.Tables.Clear()
            sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
            ' The detail rows are matched by the journal number plus the body row's LCode, SLCode,
            ' DCode and Cost columns.
            sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
            sqlCommand.Parameters.AddWithValue("@LCode", TrueDBGridBody(rCount, "LCode").ToString)
            sqlCommand.Parameters.AddWithValue("@SLCode", TrueDBGridBody(rCount, "SLCode").ToString)
            sqlCommand.Parameters.AddWithValue("@DCode", TrueDBGridBody(rCount, "DCode").ToString)
            sqlCommand.Parameters.AddWithValue("@CostCode", TrueDBGridBody(rCount, "Cost").ToString)
            sqlAdapter = New SqlClient.SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "trnCheckO")
            ' Val of an empty string is 0, so NULL sums become zero here.
            If sqlDataSet.Tables("trnCheckO").Rows.Count > 0 Then
                tOthNet = Val(sqlDataSet.Tables("trnCheckO").Rows(0).Item("tOthNet").ToString)
                tQty = Val(sqlDataSet.Tables("trnCheckO").Rows(0).Item("tQty").ToString)
                tOldQty = Val(sqlDataSet.Tables("trnCheckO").Rows(0).Item("tOldQty").ToString)
            End If
            ' If any body row has no positive other-currency total or quantity, or the bill amount
            ' is not positive, the whole method returns. Later body rows and the entire item pass
            ' are skipped, and rows already rewritten keep their new values. For example, a body
            ' row with no matching detail rows gives tOthNet = 0 and ends the method.
            If tOthNet <= 0 Or Val(txtijBillAmount.Text) <= 0 Or tQty <= 0 Then Exit Sub
            ' The ratio is the body row's Net Amount over the summed other-currency net amount,
            ' rounded to 3 places. For example, Net Amount 8300 and tOthNet 100 give cOthConv =
            ' 83.000.
            cOthConv = Math.Round(Val(TrueDBGridBody(rCount, "Net Amount").ToString) / IIf(tOthNet = 0, 1, tOthNet), 3)
            ' Each matching detail row's INR figures are rebuilt from its own other-currency rate
            ' times the ratio, and the INR discount is reset to 0, so INR net equals INR amount.
            ' With cOthConv 83 and ijiItemOtherRate 2.5, ijiItemINRRate becomes 207.50; with
            ' quantity 4, amount and net both become 830.00.
            sqlString = "Update trnInvoiceJournalItemDetail Set " & _
                        "       ijiItemOtherConv='" & cOthConv & "', " & _
                        "       ijiItemINRRate=Round(Convert(Decimal(18,2),ijiItemOtherRate * '" & Val(cOthConv) & "' ),2), " & _
                        "       ijiItemINRAmount=Round(Convert(Decimal(18,2),ijiItemOtherRate * '" & Val(cOthConv) & "' * ijiItemQuantity),2), " & _
                        "       ijiItemINRDiscountAmount=0, " & _
                        "       ijiItemINRNetAmount=Round(Convert(Decimal(18,2),ijiItemOtherRate * '" & Val(cOthConv) & "' * ijiItemQuantity),2), " & _
                        "       EditCode=@UserCode," & _
                        "       EditDate=GetDate()," & _
                        "       TransDate=GetDate() " & _
                        "        Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                        "       ijiTrnIDNo=@TrnIDNo And " & _
                        "       ijiBodyLCode=@LCode  And " & _
                        "       ijiBodySLCode=@SLCode  And " & _
                        "       ijiBodyDCode=@DCode  And " & _
                        "       ijiBodyCostCode=@CostCode  And " & _
                        "       ijiTrnIDNo=@TrnIDNo "
            sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
            ' A Nothing mUserCode is sent as an empty string; AddWithValue needs a non-null value
            ' here.
            sqlCommand.Parameters.AddWithValue("@UserCode", If(mUserCode, ""))
            sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
            sqlCommand.Parameters.AddWithValue("@LCode", TrueDBGridBody(rCount, "LCode").ToString)
            sqlCommand.Parameters.AddWithValue("@SLCode", TrueDBGridBody(rCount, "SLCode").ToString)
            sqlCommand.Parameters.AddWithValue("@DCode", TrueDBGridBody(rCount, "DCode").ToString)
            sqlCommand.Parameters.AddWithValue("@CostCode", TrueDBGridBody(rCount, "Cost").ToString)
            ' The UPDATE runs through ExecuteReader, and the reader is closed at once because the
            ' shared connection can't run the next command while a reader is still open on it.
            sqlReader = sqlCommand.ExecuteReader
            sqlReader.Close()
        Next

        Dim rcCount As Integer
        Dim cInrRate As Decimal
        ' Called before TrueDBGridItemDetail is read here and again after all item writes at the
        ' end.
        AttachGridBodyItemDetail()
        For rcCount = 0 To TrueDBGridItemDetail.RowCount - 1
            ' Each item line runs in its own Try, so an exception on one line shows its message
            ' and moves on to the next. Any writes already done for that line stay in place.
            Try
                ' cOrgQty is the grid's Qty minus its OldQty, the quantity change this line adds
                ' to stock. For example, Qty 6 and OldQty 2 give 4.
                cOrgQty = Val(TrueDBGridItemDetail(rcCount, "Qty").ToString) - Val(TrueDBGridItemDetail(rcCount, "OldQty").ToString)
                ' Only lines whose CoinStamp column is exactly STAMP or COIN are processed; any
                ' other value leaves the line untouched.
                If TrueDBGridItemDetail(rcCount, "CoinStamp").ToString = "STAMP" Then
                    ' The stamp lookup and item master update go through sqlPrimaryConStamp, which
                    ' is reopened on pSQLConnectionStamp for each STAMP line.
                    If sqlPrimaryConStamp.State = ConnectionState.Open Then sqlPrimaryConStamp.Close()
                    sqlPrimaryConStamp.ConnectionString = pSQLConnectionStamp
                    sqlPrimaryConStamp.Open()
                    sqlString = "Select ItemCode,ItemPurchasePriceINR, ItemPurchasePriceUSD,ItemStockQuantity From mstItemStamp Where " & _
                        "        ItemCode=@ItemCode "
                    ' The table is cleared so trnCheck holds only this item's lookup row.
                    sqlDataSet.Tables.Clear()
                    sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryConStamp)
                    sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                    sqlAdapter = New SqlClient.SqlDataAdapter
                    sqlAdapter.SelectCommand = sqlCommand
                    sqlAdapter.Fill(sqlDataSet, "trnCheck")
                    ' When the item code isn't found, nothing is written for this line.
                    If sqlDataSet.Tables("trnCheck").Rows.Count > 0 Then
                        ' xQty is an Integer, so the quantity sum below is rounded to a whole
                        ' number when stored.
                        Dim xQty As Integer, xInrA As Decimal, xInrR As Integer, xOldN As Integer
                        xQty = 0 : xInrA = 0 : xInrR = 0 : xOldN = 0
                        If Val(TrueDBGridItemDetail(rcCount, "CoinStampQty").ToString) > 0 And Val(TrueDBGridItemDetail(rcCount, "CoinStampPurINR").ToString) > 0 Then
                        End If
                        ' With stock on hand, the new rate is a weighted average of existing stock
                        ' at its master price and the added quantity at the line's INR Rate.
                        If Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemStockQuantity").ToString) > 0 Then
                            ' For example, stock 10 at 50 plus cOrgQty 4 at 60 gives xQty 14 and
                            ' xInrA 500 + 240 = 740.
                            xQty = Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemStockQuantity").ToString) + cOrgQty + xOldN
                            xInrA = Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemStockQuantity").ToString) * Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemPurchasePriceINR").ToString) + (cOrgQty * Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString)) + xInrR
                        Else
                            ' With no positive stock, only the added quantity counts, so the rate
                            ' works out to the line's INR Rate. When cOrgQty is 0, it works out to
                            ' 0.
                            xQty = Val(cOrgQty)
                            xInrA = cOrgQty * Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString)
                        End If
                        ' A zero quantity is divided as 1 to avoid division by zero. From the
                        ' example above, 740 / 14 = 52.857, rounded to 52.86.
                        cInrRate = Math.Round(Val(xInrA / IIf(xQty = 0, 1, xQty)), 2)
                        ' chkUpdateItem chooses between also moving stock quantity and the
                        ' journal's old-value columns, or updating only price and country.
                        If chkUpdateItem.Checked Then
                            ' The stored price falls back to the line's INR Rate when there is no
                            ' quantity change or the master price is 0, so a 0 average is never
                            ' written then. A positive stock grows by cOrgQty; otherwise stock is
                            ' set to the line's full Qty.
                            sqlString1 = "Update mstItems Set " & _
                                    "       ItemCountry =@Country, " & _
                                    "       ItemPurchasePriceINR =Convert(Decimal(18,3)," & IIf(cOrgQty = 0 Or Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemPurchasePriceINR").ToString) = 0, Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString), Val(cInrRate)) & "), " & _
                                    "       ItemStockQuantity =case When (IsNull(ItemStockQuantity,0)>0) Then IsNull(ItemStockQuantity,0)+" & Val(cOrgQty) & " Else " & _
                                             "                                   " & Val(TrueDBGridItemDetail(rcCount, "Qty").ToString) & " End ," & _
                                    "       ItemEntryDate=GetDate() Where " & _
                                    "       ItemCode=@ItemCode  "
                            ' The master update runs on the stamp connection, which is then closed
                            ' before the journal write.
                            sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryConStamp)
                            sqlCommand.Parameters.AddWithValue("@Country", TrueDBGridItemDetail(rcCount, "Country").ToString)
                            sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                            sqlReader = sqlCommand.ExecuteReader
                            sqlReader.Close()
                            sqlPrimaryConStamp.Close()
                            ' sqlPrimaryCon is reopened on pSQLConnection so the journal item
                            ' update below runs against the main database.
                            If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
                            sqlPrimaryCon.ConnectionString = pSQLConnection
                            sqlPrimaryCon.Open()
                            ' Stores the line's Qty and INR Rate as the old values and records Qty
                            ' and the computed rate as the coin/stamp figures on the matching
                            ' journal item rows.
                            sqlString1 = "Update trnInvoiceJournalItemDetail Set " & _
                                   "       ijiItemQuantityOld =" & Val(TrueDBGridItemDetail(rcCount, "Qty").ToString) & " , " & _
                                   "       ijiItemINRRateOld =Convert(Decimal(18,3)," & Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString) & "), " & _
                                   "       ijiCoinStampQty =" & Val(TrueDBGridItemDetail(rcCount, "Qty").ToString) & " , " & _
                                   "       ijiCoinStampINRRate =Convert(Decimal(18,3)," & Val(cInrRate) & ")" & _
                                   "        Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                                   "       ijiTrnIDNo=@TrnIDNo And " & _
                                   "       ijiBodyLCode=@LCode  And " & _
                                   "       ijiBodySLCode=@SLCode  And " & _
                                   "       ijiBodyDCode=@DCode  And " & _
                                   "       ijiBodyCostCode=@CostCode  And " & _
                                   "       ijiItemCode=@ItemCode  "
                            sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryCon)
                            sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                            ' Journal item rows here are matched by the form's mDebit code fields
                            ' and the item code, not by the body grid row values used in the first
                            ' pass. Nothing values are sent as empty strings.
                            sqlCommand.Parameters.AddWithValue("@LCode", If(mDebitLCode, ""))
                            sqlCommand.Parameters.AddWithValue("@SLCode", If(mDebitSLCode, ""))
                            sqlCommand.Parameters.AddWithValue("@DCode", If(mDebitDCode, ""))
                            sqlCommand.Parameters.AddWithValue("@CostCode", If(mDebitCostCode, ""))
                            sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                            sqlReader = sqlCommand.ExecuteReader
                            sqlReader.Close()
                        Else
                            ' With chkUpdateItem cleared, the master gets only country and price
                            ' under the same fallback rule; stock quantity is left alone.
                            sqlString1 = "Update mstItems Set " & _
                                   "       ItemCountry =@Country, " & _
                                   "       ItemPurchasePriceINR =Convert(Decimal(18,3)," & IIf(cOrgQty = 0 Or Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemPurchasePriceINR").ToString) = 0, Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString), Val(cInrRate)) & "), " & _
                                   "       ItemEntryDate=GetDate() Where " & _
                                   "       ItemCode=@ItemCode  "
                            sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryConStamp)
                            sqlCommand.Parameters.AddWithValue("@Country", TrueDBGridItemDetail(rcCount, "Country").ToString)
                            sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                            sqlReader = sqlCommand.ExecuteReader
                            sqlReader.Close()
                            sqlPrimaryConStamp.Close()
                            If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
                            sqlPrimaryCon.ConnectionString = pSQLConnection
                            sqlPrimaryCon.Open()
                            ' Only the coin/stamp quantity and rate are written here; the
                            ' old-value columns keep their stored values.
                            sqlString1 = "Update trnInvoiceJournalItemDetail Set " & _
                                   "       ijiCoinStampQty =" & Val(TrueDBGridItemDetail(rcCount, "Qty").ToString) & " , " & _
                                   "       ijiCoinStampINRRate =Convert(Decimal(18,3)," & Val(cInrRate) & ")" & _
                                   "        Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                                   "       ijiTrnIDNo=@TrnIDNo And " & _
                                   "       ijiBodyLCode=@LCode  And " & _
                                   "       ijiBodySLCode=@SLCode  And " & _
                                   "       ijiBodyDCode=@DCode  And " & _
                                   "       ijiBodyCostCode=@CostCode  And " & _
                                   "       ijiItemCode=@ItemCode  "
                            sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryCon)
                            sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                            sqlCommand.Parameters.AddWithValue("@LCode", If(mDebitLCode, ""))
                            sqlCommand.Parameters.AddWithValue("@SLCode", If(mDebitSLCode, ""))
                            sqlCommand.Parameters.AddWithValue("@DCode", If(mDebitDCode, ""))
                            sqlCommand.Parameters.AddWithValue("@CostCode", If(mDebitCostCode, ""))
                            sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                            sqlReader = sqlCommand.ExecuteReader
                            sqlReader.Close()
                        End If
                    End If
                Else
                    ' COIN lines follow the same steps as STAMP but use sqlPrimaryConCoin on
                    ' pSQLConnectionCoin and look the item up in mstItemCoin.
                    If TrueDBGridItemDetail(rcCount, "CoinStamp").ToString = "COIN" Then
                        If sqlPrimaryConCoin.State = ConnectionState.Open Then sqlPrimaryConCoin.Close()
                        sqlPrimaryConCoin.ConnectionString = pSQLConnectionCoin
                        sqlPrimaryConCoin.Open()
                        sqlString = "Select ItemCode,ItemPurchasePriceINR, ItemPurchasePriceUSD,ItemStockQuantity From mstItemCoin Where " & _
                                    "        ItemCode=@ItemCode "
                        sqlDataSet.Tables.Clear()
                        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryConCoin)
                        sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                        sqlAdapter = New SqlClient.SqlDataAdapter
                        sqlAdapter.SelectCommand = sqlCommand
                        sqlAdapter.Fill(sqlDataSet, "trnCheck")
                        ' An item code missing from mstItemCoin leaves this line unchanged.
                        If sqlDataSet.Tables("trnCheck").Rows.Count > 0 Then
                            Dim xQty As Integer, xInrA As Decimal, xInrR As Integer, xOldN As Integer
                            xQty = 0 : xInrA = 0 : xInrR = 0 : xOldN = 0
                            If Val(TrueDBGridItemDetail(rcCount, "CoinStampQty").ToString) > 0 And Val(TrueDBGridItemDetail(rcCount, "CoinStampPurINR").ToString) > 0 Then
                            End If
                            ' Same weighted average as the stamp branch: existing stock at master
                            ' price plus cOrgQty at the line's INR Rate, over the combined
                            ' quantity.
                            If Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemStockQuantity").ToString) > 0 Then
                                xQty = Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemStockQuantity").ToString) + cOrgQty + xOldN
                                xInrA = Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemStockQuantity").ToString) * Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemPurchasePriceINR").ToString) + (cOrgQty * Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString)) + xInrR
                            Else
                                xQty = Val(cOrgQty)
                                xInrA = cOrgQty * Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString)
                            End If
                            ' A zero combined quantity divides by 1, giving a rate of 0 when there
                            ' is no stock and no change.
                            cInrRate = Math.Round(Val(xInrA / IIf(xQty = 0, 1, xQty)), 2)
                            ' chkUpdateItem here also decides whether stock and old-value columns
                            ' move or only price and country change.
                            If chkUpdateItem.Checked Then
                                ' As in the stamp branch, the price falls back to the line's INR
                                ' Rate when cOrgQty or the master price is 0. Positive stock grows
                                ' by cOrgQty; otherwise stock is set to Qty.
                                sqlString1 = "Update mstItems Set " & _
                                        "       ItemCountry =@Country, " & _
                                        "       ItemPurchasePriceINR =Convert(Decimal(18,3)," & IIf(cOrgQty = 0 Or Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemPurchasePriceINR").ToString) = 0, Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString), Val(cInrRate)) & "), " & _
                                        "       ItemStockQuantity =case When (IsNull(ItemStockQuantity,0)>0) Then IsNull(ItemStockQuantity,0)+" & Val(cOrgQty) & " Else " & _
                                                 "                                   " & Val(TrueDBGridItemDetail(rcCount, "Qty").ToString) & " End ," & _
                                        "       ItemEntryDate=GetDate() Where " & _
                                        "       ItemCode=@ItemCode"
                                sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryConCoin)
                                sqlCommand.Parameters.AddWithValue("@Country", TrueDBGridItemDetail(rcCount, "Country").ToString)
                                sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                                sqlReader = sqlCommand.ExecuteReader
                                sqlReader.Close()
                                ' The coin connection is closed, and the main connection reopened,
                                ' before the journal item rows are written.
                                sqlPrimaryConCoin.Close()
                                If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
                                sqlPrimaryCon.ConnectionString = pSQLConnection
                                sqlPrimaryCon.Open()
                                ' Copies the line's Qty and INR Rate into the old-value columns
                                ' and sets the coin/stamp quantity and computed rate on the
                                ' matching journal item rows.
                                sqlString1 = "Update trnInvoiceJournalItemDetail Set " & _
                                       "       ijiItemQuantityOld =" & Val(TrueDBGridItemDetail(rcCount, "Qty").ToString) & " , " & _
                                       "       ijiItemINRRateOld =Convert(Decimal(18,3)," & Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString) & "), " & _
                                       "       ijiCoinStampQty =" & Val(TrueDBGridItemDetail(rcCount, "Qty").ToString) & " , " & _
                                       "       ijiCoinStampINRRate =Convert(Decimal(18,3)," & Val(cInrRate) & ")" & _
                                       "        Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                                       "       ijiTrnIDNo=@TrnIDNo And " & _
                                       "       ijiBodyLCode=@LCode  And " & _
                                       "       ijiBodySLCode=@SLCode  And " & _
                                       "       ijiBodyDCode=@DCode  And " & _
                                       "       ijiBodyCostCode=@CostCode  And " & _
                                       "       ijiItemCode=@ItemCode  "
                                sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryCon)
                                sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                                sqlCommand.Parameters.AddWithValue("@LCode", If(mDebitLCode, ""))
                                sqlCommand.Parameters.AddWithValue("@SLCode", If(mDebitSLCode, ""))
                                sqlCommand.Parameters.AddWithValue("@DCode", If(mDebitDCode, ""))
                                sqlCommand.Parameters.AddWithValue("@CostCode", If(mDebitCostCode, ""))
                                sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                                sqlReader = sqlCommand.ExecuteReader
                                sqlReader.Close()
                            Else
                                ' Price and country only; stock quantity isn't touched when
                                ' chkUpdateItem is cleared.
                                sqlString1 = "Update mstItems Set " & _
                                       "       ItemCountry =@Country, " & _
                                       "       ItemPurchasePriceINR =Convert(Decimal(18,3)," & IIf(cOrgQty = 0 Or Val(sqlDataSet.Tables("trnCheck").Rows(0).Item("ItemPurchasePriceINR").ToString) = 0, Val(TrueDBGridItemDetail(rcCount, "INR Rate").ToString), Val(cInrRate)) & "), " & _
                                       "       ItemEntryDate=GetDate() Where " & _
                                       "       ItemCode=@ItemCode"
                                sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryConCoin)
                                sqlCommand.Parameters.AddWithValue("@Country", TrueDBGridItemDetail(rcCount, "Country").ToString)
                                sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                                sqlReader = sqlCommand.ExecuteReader
                                sqlReader.Close()
                                sqlPrimaryConCoin.Close()
                                If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
                                sqlPrimaryCon.ConnectionString = pSQLConnection
                                sqlPrimaryCon.Open()
                                ' Records only the coin/stamp quantity and computed rate, matched
                                ' on the mDebit codes and item code.
                                sqlString1 = "Update trnInvoiceJournalItemDetail Set " & _
                                       "       ijiCoinStampQty =" & Val(TrueDBGridItemDetail(rcCount, "Qty").ToString) & " , " & _
                                       "       ijiCoinStampINRRate =Convert(Decimal(18,3)," & Val(cInrRate) & ")" & _
                                       "        Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                                       "       ijiTrnIDNo=@TrnIDNo And " & _
                                       "       ijiBodyLCode=@LCode  And " & _
                                       "       ijiBodySLCode=@SLCode  And " & _
                                       "       ijiBodyDCode=@DCode  And " & _
                                       "       ijiBodyCostCode=@CostCode  And " & _
                                       "       ijiItemCode=@ItemCode  "
                                sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryCon)
                                sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                                sqlCommand.Parameters.AddWithValue("@LCode", If(mDebitLCode, ""))
                                sqlCommand.Parameters.AddWithValue("@SLCode", If(mDebitSLCode, ""))
                                sqlCommand.Parameters.AddWithValue("@DCode", If(mDebitDCode, ""))
                                sqlCommand.Parameters.AddWithValue("@CostCode", If(mDebitCostCode, ""))
                                sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail(rcCount, "Item Code").ToString)
                                sqlReader = sqlCommand.ExecuteReader
                                sqlReader.Close()
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The error is only shown; the loop goes on to the next item line.
                MsgBox(ex.Message)
            End Try
        Next
        ' Called again once every item line has been processed, after all the item and journal
        ' writes.
        AttachGridBodyItemDetail()
    End Sub

End Class
