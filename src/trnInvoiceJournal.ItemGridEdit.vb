' Handles edits on the invoice journal's item-detail grid. New rows get the current transaction ID
' and the next serial number. Quantity or rate edits recompute that row's amounts, and a row
' delete soft-marks the matching database row. The handlers share form-level state: the debit
' ledger codes chosen in the body grid, the mMaxSLNo serial counter, the mBodyAddItem flag, and
' the shared sqlString, sqlCommand and sqlReader on sqlPrimaryCon. OnAddNew sets mBodyAddItem, and
' a committed row or a real row change clears it.
Imports C1.Win.C1TrueDBGrid
Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form


    Private Sub TrueDBGridItemDetail_AfterColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TrueDBGridItemDetail.AfterColUpdate
    End Sub

    ''' <summary>
    ''' Runs once a row is committed: it ends the add state begun in OnAddNew and recomputes the
    ''' totals.
    ''' </summary>
    Private Sub TrueDBGridItemDetail_AfterUpdate(sender As Object, e As EventArgs) Handles TrueDBGridItemDetail.AfterUpdate
        mBodyAddItem = False
        GetGridBodyTotalsItem()
    End Sub

    Private Sub TrueDBGridItemDetail_OnAddNew(sender As Object, e As EventArgs) Handles TrueDBGridItemDetail.OnAddNew

        ' Item rows belong to the debit ledger picked in the body grid, and the delete query
        ' matches on those codes, so adding is refused until a ledger is chosen.
        If mDebitLCode = "" Then
            MsgBox("Select Any Ledger Above")
            TrueDBGridBody.Focus()
            Exit Sub
        End If

        TrueDBGridItemDetail.Columns("ijiTrnIDNo").Text = txtijTrnIDNo.Text
        ' The serial is one past the highest issued so far. For example, mMaxSLNo 4 gives SLNo 5,
        ' and the counter then reads back 5 from the cell.
        TrueDBGridItemDetail.Columns("SLNo").Text = mMaxSLNo + 1
        mMaxSLNo = TrueDBGridItemDetail.Columns("SLNo").Text
        mBodyAddItem = True
    End Sub

    ''' <summary>
    ''' Soft delete: it stamps the current user, DeleteDate and TransDate only on a row whose
    ''' DeleteCode is still empty or null. The row is matched by transaction ID, the four debit
    ''' codes and the serial. The grid delete itself goes ahead, since e is never cancelled.
    ''' </summary>
    Private Sub TrueDBGridItemDetail_BeforeDelete(ByVal sender As System.Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles TrueDBGridItemDetail.BeforeDelete
        sqlString = "Update trnInvoiceJournalItemDetail Set DeleteCode=@DeleteCode, " &
            "      DeleteDate=GetDate(), " &
            "      TransDate=GetDate() Where " &
            "       (Len(DeleteCode)=0 OR DeleteCode Is Null) And " &
            "       ijiTrnIDNo=@TrnIDNo And " &
            "       ijiBodyLCode=@BodyLCode  And " & _
            "       ijiBodySLCode=@BodySLCode  And " & _
            "       ijiBodyDCode=@BodyDCode  And " & _
            "       ijiBodyCostCode=@BodyCostCode  And " & _
            "       ijiSerial=@Serial  "

        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        ' If(x, "") sends an empty string when a form variable is Nothing.
        sqlCommand.Parameters.AddWithValue("@DeleteCode", If(mUserCode, ""))
        sqlCommand.Parameters.AddWithValue("@TrnIDNo", If(txtijTrnIDNo.Text, ""))
        sqlCommand.Parameters.AddWithValue("@BodyLCode", If(mDebitLCode, ""))
        sqlCommand.Parameters.AddWithValue("@BodySLCode", If(mDebitSLCode, ""))
        sqlCommand.Parameters.AddWithValue("@BodyDCode", If(mDebitDCode, ""))
        sqlCommand.Parameters.AddWithValue("@BodyCostCode", If(mDebitCostCode, ""))
        ' Val turns non-numeric serial text into 0, so "7" is sent as "7" and a blank as "0".
        sqlCommand.Parameters.AddWithValue("@Serial", CStr(Val(TrueDBGridItemDetail.Columns("SLNo").Text)))
        ' The update runs through ExecuteReader, and the reader is closed at once because no rows
        ' come back.
        sqlReader = sqlCommand.ExecuteReader()
        sqlReader.Close()

    End Sub

    Private Sub TrueDBGridItemDetail_BeforeColUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TrueDBGridItemDetail.BeforeColUpdate
        Select Case e.Column.Name.ToString
            Case "Ext Code"
            Case "Item Description"
                ' The description is upper-cased before the value is committed.
                TrueDBGridItemDetail.Columns("Item Description").Text = TrueDBGridItemDetail.Columns("Item Description").Text.ToUpper

        End Select
    End Sub

    Private Sub TrueDBGridItemDetail_AfterColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TrueDBGridItemDetail.AfterColEdit
        Select Case e.Column.Name.ToString
            Case "Item Code"

            Case "Item Name"
                Exit Sub
            Case "Qty"
                ' Each amount is rate times quantity, and the net amount is set to the same value.
                ' For example, Qty 3 and OtherRate 2.5 give 7.5 for both. Val treats a blank cell
                ' as 0.
                TrueDBGridItemDetail.Columns("OtherAmt").Text = Val(TrueDBGridItemDetail.Columns("OtherRate").Text) * Val(TrueDBGridItemDetail.Columns("Qty").Text)
                TrueDBGridItemDetail.Columns("OtherNetAmt").Text = Val(TrueDBGridItemDetail.Columns("OtherRate").Text) * Val(TrueDBGridItemDetail.Columns("Qty").Text)
                TrueDBGridItemDetail.Columns("INR Amt").Text = Val(TrueDBGridItemDetail.Columns("INR Rate").Text) * Val(TrueDBGridItemDetail.Columns("Qty").Text)
                TrueDBGridItemDetail.Columns("INRNetAmt").Text = Val(TrueDBGridItemDetail.Columns("INR Rate").Text) * Val(TrueDBGridItemDetail.Columns("Qty").Text)

            ' A rate change recomputes only the amounts for that currency.
            Case "OtherRate"
                TrueDBGridItemDetail.Columns("OtherAmt").Text = Val(TrueDBGridItemDetail.Columns("OtherRate").Text) * Val(TrueDBGridItemDetail.Columns("Qty").Text)
                TrueDBGridItemDetail.Columns("OtherNetAmt").Text = Val(TrueDBGridItemDetail.Columns("OtherRate").Text) * Val(TrueDBGridItemDetail.Columns("Qty").Text)
            Case "INR Rate"
                TrueDBGridItemDetail.Columns("INR Amt").Text = Val(TrueDBGridItemDetail.Columns("INR Rate").Text) * Val(TrueDBGridItemDetail.Columns("Qty").Text)
                TrueDBGridItemDetail.Columns("INRNetAmt").Text = Val(TrueDBGridItemDetail.Columns("INR Rate").Text) * Val(TrueDBGridItemDetail.Columns("Qty").Text)

        End Select
    End Sub

    Private Sub TrueDBGridItemDetail_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TrueDBGridItemDetail.RowColChange
        Dim mLstRow As String
        ' Comparing the last row with the current bookmark means a move between columns of the
        ' same row does nothing.
        If IsDBNull(e.LastRow) Then
            mLstRow = ""
        Else
            mLstRow = e.LastRow
        End If
        If mLstRow <> CStr(TrueDBGridItemDetail.Bookmark) Then
            mBodyAddItem = False
            If TrueDBGridItemDetail.RowCount = 0 Then : Exit Sub : End If
            ' Row values are only loaded when the third column carries the caption "Item Code".
            If TrueDBGridItemDetail.Columns(2).Caption = "Item Code" Then
                mSLNo = IIf(IsDBNull(TrueDBGridItemDetail.Columns("SLNo").Text), 1, Val(TrueDBGridItemDetail.Columns("SLNo").Text))
                mIItemName = IIf(IsDBNull(TrueDBGridItemDetail.Columns("Item Name").Text), "", TrueDBGridItemDetail.Columns("Item Name").Text)
                mIItemC = IIf(IsDBNull(TrueDBGridItemDetail.Columns("Item Code").Text), "", TrueDBGridItemDetail.Columns("Item Code").Text)
                mItemQty = IIf(IsDBNull(TrueDBGridItemDetail.Columns("Qty").Text), 0, Val(TrueDBGridItemDetail.Columns("Qty").Text))
                ' The item's stock quantity and purchase price are fetched first, then passed with
                ' the row's quantity, rate and stored coin-stamp values. The resulting text boxes
                ' are formatted, for example 12.5 as "12.50" and quantity 2 as "2.000".
                If TrueDBGridItemDetail.Columns("Item Code").Text <> "" Then
                    GetCoinStampQtyPurPrice(TrueDBGridItemDetail.Columns("Item Code").Text, "")
                    getCurrentStampCoinQtyRate(pStampCoinStockQty, pStampCoinPurPrice, TrueDBGridItemDetail.Columns("Qty").Text, TrueDBGridItemDetail.Columns("Inr Rate").Text, TrueDBGridItemDetail.Columns("CoinStampQty").Text, TrueDBGridItemDetail.Columns("CoinStampPurINR").Text)
                    txtStampCoinNewRate.Text = String.Format("{0:F2}", Val(txtStampCoinNewRate.Text))
                    txtStampCoinQty.Text = String.Format("{0:F3}", Val(txtStampCoinQty.Text))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The column's string form is matched against GrCode, GrName and IssueYear, but no case
    ''' changes the cell or cancels the edit.
    ''' </summary>
    Private Sub TrueDBGridItemDetail_BeforeColEdit(sender As Object, e As BeforeColEditEventArgs) Handles TrueDBGridItemDetail.BeforeColEdit
        Dim cmd As System.Data.SqlClient.SqlDataAdapter = New System.Data.SqlClient.SqlDataAdapter
        Select Case e.Column.ToString
            Case "GrCode"
            Case "GrName"
                Exit Sub
            Case "IssueYear"
        End Select
    End Sub
End Class
