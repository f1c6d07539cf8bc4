' Event handlers for an invoice journal form: its header entry boxes, the pick lists inside the
' body grid, deleting a body row, choosing a party, and picking a print layout. Each body pick
' list fills a code and name pair of grid cells and keeps its partner list's text in step. Header
' boxes switch between InColor and OutColor on focus, turn Enter into Tab, and the amount boxes
' drop keys that are not part of a number. Deleting a grid row marks the matching database row as
' deleted and then recomputes the totals. Choosing a party loads that party's registration
' numbers. All database work reuses the form-level sqlString, sqlCommand, sqlReader, sqlAdapter
' and sqlDataSet fields on sqlPrimaryCon, and every method that uses them overwrites them.
Imports C1.Win.C1List
Imports C1.Win.C1TrueDBGrid
Imports C1.Win.C1Input
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once an edited or new grid row is committed: clears the mBodyAdd flag and recomputes
    ''' totals from the grid.
    ''' </summary>
    Private Sub TrueDBGridBody_AfterUpdate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrueDBGridBody.AfterUpdate
        mBodyAdd = False : GetGridBodyTotals()
    End Sub
    Private Sub TrueDBGridBody_BeforeDelete(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles TrueDBGridBody.BeforeDelete
        ' xIJNOmodify is reset to empty each time a body row is about to be deleted.
        Dim tStrDeleteCode As String = "" : xIJNOmodify = ""
        tStrDeleteCode = "ijbTrnIDNo"
        ' Takes the row's amount off the footer before the row goes, so the footer is right even
        ' before totals are recomputed; for example, footer 1500 minus a row amount of 200 leaves
        ' 1300. Val reads a blank value as 0.
        TrueDBGridBody.Columns("Amount").FooterText = Val(TrueDBGridBody.Columns("Amount").FooterText) - Val(TrueDBGridBody.Columns("Amount").Text)
        ' Marks the row as deleted instead of removing it: DeleteCode gets the current user and
        ' both dates are stamped. It matches only rows not already marked (DeleteCode empty or
        ' null) with the same transaction number, currency and four debit keys, so every body row
        ' that shares all those keys is marked together. The key column name is pasted into the
        ' text from a fixed literal, and all values go in as parameters.
        sqlString = "Update trnInvoiceJournalBody Set DeleteCode=@DeleteCode, " & _
                    "      DeleteDate=GetDate(), " & _
                    "      TransDate=GetDate() Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                    "       " & tStrDeleteCode & "=@TrnIDNo And " & _
                    "        ijbCurrencyCode=@CurrencyCode And " & _
                    "       ijbDebitAccount=@DebitAccount And " & _
                    "        ijbDebitSubAccount=@DebitSubAccount And " & _
                    "       ijbDebitDetailCode=@DebitDetailCode And " & _
                    "       ijbDebitCostCode=@DebitCostCode  "
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        ' Appending "" turns a Nothing value into an empty string, so each parameter always
        ' carries a string value.
        sqlCommand.Parameters.AddWithValue("@DeleteCode", mUserCode & "")
        sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text & "")
        sqlCommand.Parameters.AddWithValue("@CurrencyCode", pCurrencyCode & "")
        sqlCommand.Parameters.AddWithValue("@DebitAccount", TrueDBGridBody.Columns("LCode").Text & "")
        sqlCommand.Parameters.AddWithValue("@DebitSubAccount", TrueDBGridBody.Columns("SLCode").Text & "")
        sqlCommand.Parameters.AddWithValue("@DebitDetailCode", TrueDBGridBody.Columns("DCode").Text & "")
        sqlCommand.Parameters.AddWithValue("@DebitCostCode", TrueDBGridBody.Columns("Cost").Text & "")
        ' The update runs through ExecuteReader, and the reader is closed at once so the shared
        ' connection is free for the next command.
        sqlReader = sqlCommand.ExecuteReader : sqlReader.Close()  'for delete body record
        ' Recomputes totals after the database row is marked, on top of the footer change made
        ' above.
        GetGridBodyTotals()
    End Sub
    ''' <summary>
    ''' In the ledger code list, column 0 is the code, column 1 the name and column 4 the
    ''' bill-detail flag. The RowCount check skips the copy when the list is empty, so no columns
    ''' are read from an empty list.
    ''' </summary>
    Private Sub BodyLCode_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodyLCode.DropDownClose
        If BodyLCode.RowCount > 0 Then
            TrueDBGridBody.Columns("LedgerBillDetailFlag").Text = BodyLCode.Columns(4).Text
            TrueDBGridBody.Columns("Ledger").Text = BodyLCode.Columns(1).Text
            TrueDBGridBody.Columns("LCode").Text = BodyLCode.Columns(0).Text
            BodyLCode.Text = BodyLCode.Columns(0).Text
            BodyLedger.Text = BodyLCode.Columns(1).Text
        End If
    End Sub
    ''' <summary>
    ''' Mirrors the code list, but here column 0 holds the name and column 1 the code, so the
    ''' indexes are swapped while the same grid cells and both list texts are filled.
    ''' </summary>
    Private Sub BodyLedger_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodyLedger.DropDownClose
        If BodyLedger.RowCount > 0 Then
            TrueDBGridBody.Columns("LedgerBillDetailFlag").Text = BodyLedger.Columns(4).Text
            TrueDBGridBody.Columns("Ledger").Text = BodyLedger.Columns(0).Text
            TrueDBGridBody.Columns("LCode").Text = BodyLedger.Columns(1).Text
            BodyLCode.Text = BodyLedger.Columns(1).Text
            BodyLedger.Text = BodyLedger.Columns(0).Text
        End If
    End Sub
    ''' <summary>
    ''' Sub-ledger code list: column 0 is the code and column 1 the name. Both go into the row, and
    ''' the name list is synced.
    ''' </summary>
    Private Sub BodySLCode_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodySlCode.DropDownClose
        If BodySlCode.RowCount > 0 Then
            TrueDBGridBody.Columns("SLCode").Text = BodySlCode.Columns(0).Text
            TrueDBGridBody.Columns("SubLedger").Text = BodySlCode.Columns(1).Text
            BodySubLedger.Text = BodySlCode.Columns(1).Text
            BodySlCode.Text = BodySlCode.Columns(0).Text
        End If
    End Sub
    ''' <summary>
    ''' The name list holds the name in column 0 and the code in column 1, the reverse of the code
    ''' list.
    ''' </summary>
    Private Sub BodySubLedger_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodySubLedger.DropDownClose
        If BodySubLedger.RowCount > 0 Then
            TrueDBGridBody.Columns("SLCode").Text = BodySubLedger.Columns(1).Text
            TrueDBGridBody.Columns("SubLedger").Text = BodySubLedger.Columns(0).Text
            BodySubLedger.Text = BodySubLedger.Columns(0).Text
            BodySlCode.Text = BodySubLedger.Columns(1).Text
        End If
    End Sub
    ''' <summary>
    ''' Detail code list: column 0 is the code and column 1 the name. This follows the same pattern
    ''' as the ledger pair.
    ''' </summary>
    Private Sub BodyDCode_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodyDCode.DropDownClose
        If BodyDCode.RowCount > 0 Then
            TrueDBGridBody.Columns("DCode").Text = BodyDCode.Columns(0).Text
            TrueDBGridBody.Columns("Detail").Text = BodyDCode.Columns(1).Text
            BodyDetail.Text = BodyDCode.Columns(1).Text
            BodyDCode.Text = BodyDCode.Columns(0).Text
        End If
    End Sub
    ''' <summary>
    ''' Reverse layout of the detail code list: name in column 0, code in column 1.
    ''' </summary>
    Private Sub BodyDetail_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodyDetail.DropDownClose
        If BodyDetail.RowCount > 0 Then
            TrueDBGridBody.Columns("DCode").Text = BodyDetail.Columns(1).Text
            TrueDBGridBody.Columns("Detail").Text = BodyDetail.Columns(0).Text
            BodyDetail.Text = BodyDetail.Columns(0).Text
            BodyDCode.Text = BodyDetail.Columns(1).Text
        End If
    End Sub
    ''' <summary>
    ''' Cost code list: column 0 is the code and column 1 the name. Columns(n).Text is a String, so
    ''' the IsDBNull test comes out false and each target takes the text as it is.
    ''' </summary>
    Private Sub BodyDDCostCode_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodyDDCostCode.DropDownClose
        If BodyDDCostCode.RowCount > 0 Then
            TrueDBGridBody.Columns("CostName").Text = IIf(IsDBNull(BodyDDCostCode.Columns(1).Text), DBNull.Value, BodyDDCostCode.Columns(1).Text)
            BodyDDCostName.Text = IIf(IsDBNull(BodyDDCostCode.Columns(1).Text), DBNull.Value, BodyDDCostCode.Columns(1).Text)
            TrueDBGridBody.Columns("Cost").Text = IIf(IsDBNull(BodyDDCostCode.Columns(0).Text), DBNull.Value, BodyDDCostCode.Columns(0).Text)
            BodyDDCostCode.Text = IIf(IsDBNull(BodyDDCostCode.Columns(0).Text), DBNull.Value, BodyDDCostCode.Columns(0).Text)
        End If
    End Sub
    ''' <summary>
    ''' Handles the cost name list, where column 0 is the name and column 1 the code, so the same
    ''' four targets as the cost code handler are filled from swapped columns.
    ''' </summary>
    Private Sub BodyProjectCost_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodyDDCostName.DropDownClose
        If BodyDDCostName.RowCount > 0 Then
            TrueDBGridBody.Columns("Cost").Text = IIf(IsDBNull(BodyDDCostName.Columns(1).Text), DBNull.Value, BodyDDCostName.Columns(1).Text)
            BodyDDCostCode.Text = IIf(IsDBNull(BodyDDCostName.Columns(1).Text), DBNull.Value, BodyDDCostName.Columns(1).Text)
            TrueDBGridBody.Columns("CostName").Text = IIf(IsDBNull(BodyDDCostName.Columns(0).Text), DBNull.Value, BodyDDCostName.Columns(0).Text)
            BodyDDCostName.Text = IIf(IsDBNull(BodyDDCostName.Columns(0).Text), DBNull.Value, BodyDDCostName.Columns(0).Text)
        End If
    End Sub
    ''' <summary>
    ''' Column 0 of the tax status list goes to the HSCODE cell and column 1 to GSTRate. Only grid
    ''' cells are set; no partner list text is synced.
    ''' </summary>
    Private Sub BodySTaxStatus_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodySTaxStatus.DropDownClose
        If BodySTaxStatus.RowCount > 0 Then
            TrueDBGridBody.Columns("GSTRate").Text = BodySTaxStatus.Columns(1).Text
            TrueDBGridBody.Columns("HSCODE").Text = BodySTaxStatus.Columns(0).Text
        End If
    End Sub
    ''' <summary>
    ''' Focus colouring pattern used by every header box below: InColor while the box has focus,
    ''' OutColor once it leaves.
    ''' </summary>
    Private Sub ddlijPartyCode_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ddlijPartyCode.GotFocus
        With ddlijPartyCode : .EditorBackColor = InColor : End With
    End Sub
    Private Sub ddlijPartyCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ddlijPartyCode.KeyPress
        ' Enter (character 13) is turned into a Tab keystroke so focus moves to the next control;
        ' SendKeys posts it to the active window.
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' When a row was picked, the name box and the normalised code text are filled, then the
    ''' party's registration numbers are loaded. The OTHER block runs even with no pick: it copies
    ''' order number and date into the party bill fields, takes the receipt date from the journal
    ''' date and sets the receipt number to NIL.
    ''' </summary>
    Private Sub ddlijPartyCode_Close(ByVal sender As Object, ByVal e As EventArgs) Handles ddlijPartyCode.Close
        If ddlijPartyCode.SelectedIndex <> -1 Then
            ddlijPartyName.Text = ddlijPartyCode.Columns(1).Text
            ddlijPartyCode.Text = ddlijPartyCode.Columns(0).Text
            VATCSTOtherDetail()
        End If
        If ddlijType.Text = "OTHER" Then
            txtijPartyBillNo.Text = ddlijOrderNo.Text
            txtijPartyBillDate.Value = txtijOrderDate.Value
            txtijReceiptDate.Value = txtijDate.Value
            txtijReceiptNo.Text = "NIL"
        End If
    End Sub
    Private Sub ddlijPartyCode_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ddlijPartyCode.LostFocus
        ddlijPartyCode.EditorBackColor = OutColor
    End Sub
    Private Sub ddlijPartyName_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ddlijPartyName.GotFocus
        With ddlijPartyName : .EditorBackColor = InColor : End With
    End Sub
    Private Sub ddlijPartyName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ddlijPartyName.KeyPress
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Reverse of the party code handler: this list holds the name in column 0 and the code in
    ''' column 1.
    ''' </summary>
    Private Sub ddlijPartyName_Close(ByVal sender As Object, ByVal e As EventArgs) Handles ddlijPartyName.Close
        If ddlijPartyName.SelectedIndex <> -1 Then
            ddlijPartyCode.Text = ddlijPartyName.Columns(1).Text
            ddlijPartyName.Text = ddlijPartyName.Columns(0).Text
            VATCSTOtherDetail()
        End If
        If ddlijType.Text = "OTHER" Then
            txtijPartyBillNo.Text = ddlijOrderNo.Text
            txtijPartyBillDate.Value = txtijOrderDate.Value
            txtijReceiptDate.Value = txtijDate.Value
            txtijReceiptNo.Text = "NIL"
        End If
    End Sub
    Private Sub ddlijPartyName_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles ddlijPartyName.LostFocus
        ddlijPartyName.EditorBackColor = OutColor
    End Sub
    ''' <summary>
    ''' Plain header text box: focus colouring, and Enter moves on with Tab.
    ''' </summary>
    Private Sub txtijBilllDescription_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtijBilllDescription.GotFocus
        With txtijBilllDescription : .BackColor = InColor : End With
    End Sub
    Private Sub txtijBilllDescription_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijBilllDescription.KeyPress
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtijBilllDescription_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijBilllDescription.LostFocus
        txtijBilllDescription.BackColor = OutColor
    End Sub
    Private Sub txtijPartyBillNo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtijPartyBillNo.GotFocus
        With txtijPartyBillNo : .BackColor = InColor : End With
    End Sub
    Private Sub txtijPartyBillNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijPartyBillNo.KeyPress
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtijPartyBillNo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijPartyBillNo.LostFocus
        txtijPartyBillNo.BackColor = OutColor
    End Sub
    Private Sub txtijPartyBillDate_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtijPartyBillDate.GotFocus
        With txtijPartyBillDate : .BackColor = InColor : End With
    End Sub
    Private Sub txtijPartyBillDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijPartyBillDate.KeyPress
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtijPartyBillDate_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijPartyBillDate.LostFocus
        txtijPartyBillDate.BackColor = OutColor
    End Sub
    Private Sub txtijBillAmount_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtijBillAmount.GotFocus
        With txtijBillAmount : .BackColor = InColor : End With
    End Sub
    Private Sub txtijBillAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijBillAmount.KeyPress
        ' On Enter the bill amount is copied into the payable, total and debit amount boxes, so
        ' all four start equal before focus moves on.
        If e.KeyChar = Chr(13) Then
            txtijPayableAmount.Text = txtijBillAmount.Text : txtTotalAmount.Text = txtijBillAmount.Text : txtijDebitAmount.Text = txtijBillAmount.Text
            SendKeys.Send("{TAB}")
        Else
            ' Only digits, the decimal point and backspace (character 8) get through; setting
            ' Handled drops any other key before it reaches the box.
            If IsNumeric(e.KeyChar) = True Or e.KeyChar = "." Or Asc(e.KeyChar) = 8 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub txtijBillAmount_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijBillAmount.LostFocus
        ' Repeats the copy when focus leaves by mouse or Tab. After Enter the copy runs twice with
        ' the same value, which changes nothing.
        txtijPayableAmount.Text = txtijBillAmount.Text : txtTotalAmount.Text = txtijBillAmount.Text : txtijDebitAmount.Text = txtijBillAmount.Text
        txtijBillAmount.BackColor = OutColor
    End Sub
    Private Sub txtijExcise_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtijExciseTotal.GotFocus
        With txtijExciseTotal : .BackColor = InColor : End With
    End Sub
    Private Sub txtijExcise_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijExciseTotal.KeyPress
        ' Exit Sub stops the Enter key from running through the key filter below.
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}") : Exit Sub
        If IsNumeric(e.KeyChar) = True Or e.KeyChar = "." Or Asc(e.KeyChar) = 8 Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtijExcise_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijExciseTotal.LostFocus
        txtijExciseTotal.BackColor = OutColor
    End Sub
    Private Sub txtijExciseNo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtijCustomRegnNo.GotFocus
        With txtijCustomRegnNo : .BackColor = InColor : End With
    End Sub
    Private Sub txtijExciseNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijCustomRegnNo.KeyPress
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtijExciseNo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijCustomRegnNo.LostFocus
        txtijCustomRegnNo.BackColor = OutColor
    End Sub
    Private Sub txtijDebitAmount_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtijDebitAmount.GotFocus
        With txtijDebitAmount : .BackColor = InColor : End With
    End Sub
    Private Sub txtijDebitAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijDebitAmount.KeyPress
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}") : Exit Sub
        ' Unlike the other amount boxes, this filter has no decimal point, so only digits and
        ' backspace can be typed. Text copied in from the bill amount is not filtered.
        If IsNumeric(e.KeyChar) = True Or Asc(e.KeyChar) = 8 Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtijDebitAmount_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijDebitAmount.LostFocus
        txtijDebitAmount.BackColor = OutColor
    End Sub
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Picks the report layout by journal date: dates before the cutoff literal use IJPrint and
        ' later ones IJPrintGST. CDate reads the box text with the current culture.
        If CDate(txtijDate.Text) < #7/1/2017# Then
            pReportName = "IJPrint"
        Else
            pReportName = "IJPrintGST"
        End If
    End Sub
    Private Sub txtijIDDate_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijIDDate.LostFocus
    End Sub
    ''' <summary>
    ''' Item code list: column 0 is the code and column 1 the name. Both go into the grid row, and
    ''' the item name list is synced.
    ''' </summary>
    Private Sub BodyItemCode_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodyItemCode.DropDownClose
        If BodyItemCode.RowCount > 0 Then
            TrueDBGridBody.Columns("Item Code").Text = BodyItemCode.Columns(0).Text
            TrueDBGridBody.Columns("Item Name").Text = BodyItemCode.Columns(1).Text
            BodyItemCode.Text = BodyItemCode.Columns(0).Text
            BodyItemName.Text = BodyItemCode.Columns(1).Text
        End If
    End Sub
    ''' <summary>
    ''' Reverse layout of the item code list: name in column 0, code in column 1.
    ''' </summary>
    Private Sub BodyItemName_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles BodyItemName.DropDownClose
        If BodyItemName.RowCount > 0 Then
            TrueDBGridBody.Columns("Item Name").Text = BodyItemName.Columns(0).Text
            TrueDBGridBody.Columns("Item Code").Text = BodyItemName.Columns(1).Text
            BodyItemCode.Text = BodyItemName.Columns(1).Text
            BodyItemName.Text = BodyItemName.Columns(0).Text
        End If
    End Sub
    Private Sub TxtRoundOff_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtRoundOff.GotFocus
        With TxtRoundOff : .BackColor = InColor : End With
    End Sub
    Private Sub TxtRoundOff_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtRoundOff.KeyPress
        ' CalculateTotal runs before the box is reformatted, so it sees the text as typed. The
        ' value is then shown with 2 decimals for INR and 3 otherwise; for example, 12.5 becomes
        ' 12.50 for INR and 12.500 for another currency.
        If e.KeyChar = Chr(13) Then
            CalculateTotal()
            If pCurrencyCode = "INR" Then
                TxtRoundOff.Text = String.Format("{0:F2}", Val(TxtRoundOff.Text))
            Else
                TxtRoundOff.Text = String.Format("{0:F3}", Val(TxtRoundOff.Text))
            End If
            SendKeys.Send("{TAB}")
        Else
            ' The minus sign is allowed here so a negative round-off can be entered.
            If IsNumeric(e.KeyChar) = True Or e.KeyChar = "." Or Asc(e.KeyChar) = 8 Or e.KeyChar = "-" Then '-is added because Facility to put negative Value 
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub TxtRoundOff_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtRoundOff.LostFocus
        TxtRoundOff.BackColor = OutColor
    End Sub
    Private Sub TxtDiscount_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDiscount.GotFocus
        With TxtDiscount : .BackColor = InColor : End With
    End Sub
    Private Sub TxtDiscount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscount.KeyPress
        ' Same flow as round-off: totals first, then currency-based decimals. The minus sign is
        ' not accepted, so the discount cannot be typed as a negative value.
        If e.KeyChar = Chr(13) Then
            CalculateTotal()
            If pCurrencyCode = "INR" Then
                TxtDiscount.Text = String.Format("{0:F2}", Val(TxtDiscount.Text))
            Else
                TxtDiscount.Text = String.Format("{0:F3}", Val(TxtDiscount.Text))
            End If
            SendKeys.Send("{TAB}")
        Else
            If IsNumeric(e.KeyChar) = True Or e.KeyChar = "." Or Asc(e.KeyChar) = 8 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub TxtDiscount_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TxtDiscount.LostFocus
        TxtDiscount.BackColor = OutColor
    End Sub
    ''' <summary>
    ''' A blank transaction number only shows a message and leaves pReportName unchanged. A null
    ''' journal date falls back to IJPrint. Otherwise dates on or after the parsed cutoff use
    ''' IJPrintGST.
    ''' </summary>
    Private Sub cmdPrintAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If txtijTrnIDNo.Text <> "" Then
            If IsDBNull(txtijDate.Value) = True Then
                pReportName = "IJPrint"
            Else
                If CDate(txtijDate.Text) >= Date.Parse("01/07/2017") Then
                    pReportName = "IJPrintGST"
                Else
                    pReportName = "IJPrint"
                End If

            End If
        Else
            MsgBox("Invoice Journal Number Can't Be Blank ?")
        End If
    End Sub
    Private Sub txtijReceiptNo_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijReceiptNo.GotFocus
        txtijReceiptNo.BackColor = InColor
    End Sub
    Private Sub txtijReceiptNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijReceiptNo.KeyPress
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtijReceiptNo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijReceiptNo.LostFocus
        txtijReceiptNo.BackColor = OutColor
    End Sub
    Private Sub txtijReceiptDate_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijReceiptDate.GotFocus
        txtijReceiptDate.BackColor = InColor
    End Sub
    Private Sub txtijReceiptDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijReceiptDate.KeyPress
        If e.KeyChar = Chr(13) Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub txtijReceiptDate_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijReceiptDate.LostFocus
        txtijReceiptDate.BackColor = OutColor
    End Sub
    ''' <summary>
    ''' Looks up the selected party code among parties not marked deleted and copies its VAT, excise
    ''' and service tax registration numbers from the first row returned. When no row matches, the
    ''' three boxes keep their previous values.
    ''' </summary>
    Private Sub VATCSTOtherDetail()
        sqlString = "Select PartyName,PartyCode,PartyVatRegnNumber,PartyServiceTaxRegnNumber,PartyExciseRegnNumber,PartyCSTRegnNumber " & _
                    "       From mstParty Where (Len(DeleteCode)=0 Or DeleteCode Is Null) And " & _
                    "PartyCode=@PartyCode"
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@PartyCode", ddlijPartyCode.Text & "")
        sqlAdapter = New SqlDataAdapter : sqlAdapter.SelectCommand = sqlCommand
        ' Fill appends to an existing table, so the old rows are cleared first. Without this,
        ' Rows(0) would still be the first party ever loaded.
        If sqlDataSet.Tables.Contains("mVAT") Then sqlDataSet.Tables("mVAT").Clear()
        sqlAdapter.Fill(sqlDataSet, "mVAT")
        If sqlDataSet.Tables("mVAT").Rows.Count > 0 Then
            ' ToString turns a database null into an empty string, so the IsDBNull test is false
            ' and the box gets that string. The excise number goes into the custom registration
            ' box.
            txtijVATNo.Text = IIf(IsDBNull(sqlDataSet.Tables("mVAT").Rows(0).Item("PartyVatRegnNumber").ToString), DBNull.Value, sqlDataSet.Tables("mVAT").Rows(0).Item("PartyVatRegnNumber").ToString)
            txtijCustomRegnNo.Text = IIf(IsDBNull(sqlDataSet.Tables("mVAT").Rows(0).Item("PartyExciseRegnNumber").ToString), DBNull.Value, sqlDataSet.Tables("mVAT").Rows(0).Item("PartyExciseRegnNumber").ToString)
            txtijServiceNo.Text = IIf(IsDBNull(sqlDataSet.Tables("mVAT").Rows(0).Item("PartyServiceTaxRegnNumber").ToString), DBNull.Value, sqlDataSet.Tables("mVAT").Rows(0).Item("PartyServiceTaxRegnNumber").ToString)
        End If
    End Sub
    Private Sub txtijCustomTotal_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtijCustomTotal.GotFocus
        txtijCustomTotal.BackColor = InColor
    End Sub
    Private Sub txtijCustomTotal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijCustomTotal.KeyPress
        ' On Enter a numeric custom total is reformatted with 2 or 3 decimals by currency, and
        ' left as typed otherwise. TxtTotalTaxes then gets the sum of the custom, VAT, service and
        ' other tax totals, always with 2 decimals; for example, 10 + 5.5 + blank (0) + 2 gives
        ' 17.50.
        If e.KeyChar = Chr(13) Then
            If pCurrencyCode = "INR" Then
                If IsNumeric(txtijCustomTotal.Text) = True Then txtijCustomTotal.Text = String.Format("{0:F2}", Val(txtijCustomTotal.Text))
            Else
                If IsNumeric(txtijCustomTotal.Text) = True Then txtijCustomTotal.Text = String.Format("{0:F3}", Val(txtijCustomTotal.Text))
            End If
            TxtTotalTaxes.Text = String.Format("{0:F2}", Val(txtijCustomTotal.Text) + Val(txtijVATTotal.Text) + Val(txtijServiceTotal.Text) + Val(txtijOtherTaxTotal.Text))
            SendKeys.Send("{TAB}")
        Else
            ' Same filter as the other amount boxes: digits, the decimal point and backspace pass,
            ' and everything else is dropped.
            If IsNumeric(e.KeyChar) = True Or e.KeyChar = "." Or Asc(e.KeyChar) = 8 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        End If
    End Sub
End Class
