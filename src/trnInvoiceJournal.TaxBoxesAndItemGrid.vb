' Handles data entry in the invoice journal form's tax boxes and loads the item-detail grid for
' the current body line. Pressing Enter in a tax amount box formats its value, enables the
' matching registration-number box only when the amount is positive, recomputes TxtTotalTaxes from
' all four tax boxes, and moves on. The other boxes only move on when Enter is pressed, and every
' box switches between InColor and OutColor as focus enters and leaves. AttachGridBodyItemDetail
' queries the undeleted item rows for the transaction, body ledger codes and currency, then binds
' the grid and configures it by pVoucherMode and pUserType. It then calls GetGridBodyTotalsItem,
' which runs the same filter as sums for the footers and amount fields; both reuse the shared
' sqlDataSet, sqlCommand and sqlAdapter.
Imports System.Data.SqlClient

Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the custom duty box to OutColor as focus leaves, the same pattern every box here
    ''' follows.
    ''' </summary>
    Private Sub txtijCustomTotal_LostFocus(sender As Object, e As System.EventArgs) Handles txtijCustomTotal.LostFocus
        txtijCustomTotal.BackColor = OutColor
    End Sub

    ''' <summary>
    ''' Highlights the box with InColor while it has focus; the LostFocus handler below sets
    ''' OutColor back.
    ''' </summary>
    Private Sub txtijVATTotal_GotFocus(sender As Object, e As System.EventArgs) Handles txtijVATTotal.GotFocus
        txtijVATTotal.BackColor = InColor
    End Sub

    ''' <summary>
    ''' Enter commits the VAT amount: it decides whether a VAT number is needed, normalises the
    ''' text, refreshes the tax total and moves on. Other keys reach the box as typed.
    ''' </summary>
    Private Sub txtijVATTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtijVATTotal.KeyPress
        If e.KeyChar = Chr(13) Then
            ' Val reads only the leading number, so blank or non-numeric text gives 0 and keeps
            ' the VAT number box disabled; for example 12.5 enables it, while 0 or -3 disables it.
            If Val(txtijVATTotal.Text) > 0 Then
                txtijVATNo.Enabled = True
            Else
                txtijVATNo.Enabled = False
            End If

            ' INR amounts are shown with two decimals and any other currency with three, matching
            ' the grid's number formats; e.g. 7.5 becomes 7.50 for INR and 7.500 otherwise. The
            ' IsNumeric check leaves text that does not parse as a whole number exactly as typed.
            If pCurrencyCode = "INR" Then
                If IsNumeric(txtijVATTotal.Text) Then txtijVATTotal.Text = String.Format("{0:F2}", Val(txtijVATTotal.Text))
            Else
                If IsNumeric(txtijVATTotal.Text) Then txtijVATTotal.Text = String.Format("{0:F3}", Val(txtijVATTotal.Text))
            End If
            ' Sum of the four tax boxes, each read with Val, so a blank box counts as 0. For
            ' example, 10 + 5.5 + 0 + 2 gives 17.50.
            TxtTotalTaxes.Text = String.Format("{0:F2}", Val(txtijCustomTotal.Text) + Val(txtijVATTotal.Text) + Val(txtijServiceTotal.Text) + Val(txtijOtherTaxTotal.Text))

            ' Sending TAB after Enter moves focus to the next control in tab order, so Enter works
            ' like Tab for keyboard entry.
            SendKeys.Send("{TAB}")
        Else
            If IsNumeric(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = 8 Then
                e.Handled = False
            Else
                e.Handled = False
            End If
        End If
    End Sub

    Private Sub txtijVATTotal_LostFocus(sender As Object, e As System.EventArgs) Handles txtijVATTotal.LostFocus
        txtijVATTotal.BackColor = OutColor
    End Sub

    Private Sub txtijServiceTotal_GotFocus(sender As Object, e As System.EventArgs) Handles txtijServiceTotal.GotFocus
        txtijServiceTotal.BackColor = InColor
    End Sub

    ''' <summary>
    ''' Same Enter handling as the VAT box, applied to the service tax amount and its service number
    ''' box.
    ''' </summary>
    Private Sub txtijServiceTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtijServiceTotal.KeyPress
        If e.KeyChar = Chr(13) Then
            ' A positive amount enables txtijServiceNo; zero, blank or negative disables it, so a
            ' service number can only be typed once an amount exists.
            If Val(txtijServiceTotal.Text) > 0 Then
                txtijServiceNo.Enabled = True
            Else
                txtijServiceNo.Enabled = False
            End If

            If pCurrencyCode = "INR" Then
                If IsNumeric(txtijServiceTotal.Text) Then txtijServiceTotal.Text = String.Format("{0:F2}", Val(txtijServiceTotal.Text))
            Else
                If IsNumeric(txtijServiceTotal.Text) Then txtijServiceTotal.Text = String.Format("{0:F3}", Val(txtijServiceTotal.Text))
            End If
            ' The total is recomputed from all four boxes, not just this one, so it stays correct
            ' whichever box changed last; it always shows two decimals, even in non-INR mode.
            TxtTotalTaxes.Text = String.Format("{0:F2}", Val(txtijCustomTotal.Text) + Val(txtijVATTotal.Text) + Val(txtijServiceTotal.Text) + Val(txtijOtherTaxTotal.Text))

            SendKeys.Send("{TAB}")
        Else
            If IsNumeric(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = 8 Then
                e.Handled = False
            Else
                e.Handled = False
            End If
        End If
    End Sub

    Private Sub txtijServiceTotal_LostFocus(sender As Object, e As System.EventArgs) Handles txtijServiceTotal.LostFocus
        txtijServiceTotal.BackColor = OutColor
    End Sub

    Private Sub txtijCustomRegnNo_GotFocus(sender As Object, e As System.EventArgs) Handles txtijCustomRegnNo.GotFocus
        txtijCustomRegnNo.BackColor = InColor
    End Sub

    ''' <summary>
    ''' Registration number boxes take free text: Enter only advances focus, with no formatting or
    ''' validation.
    ''' </summary>
    Private Sub txtijCustomRegnNo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtijCustomRegnNo.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtijCustomRegnNo_LostFocus(sender As Object, e As System.EventArgs) Handles txtijCustomRegnNo.LostFocus
        txtijCustomRegnNo.BackColor = OutColor
    End Sub

    Private Sub txtijVATNo_GotFocus(sender As Object, e As System.EventArgs) Handles txtijVATNo.GotFocus
        txtijVATNo.BackColor = InColor
    End Sub

    ''' <summary>
    ''' Enter advances to the next control, as in the other number boxes.
    ''' </summary>
    Private Sub txtijVATNo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtijVATNo.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtijVATNo_LostFocus(sender As Object, e As System.EventArgs) Handles txtijVATNo.LostFocus
        txtijVATNo.BackColor = OutColor
    End Sub

    Private Sub txtijOtherTaxRegnNo_GotFocus(sender As Object, e As System.EventArgs) Handles txtijOtherTaxRegnNo.GotFocus
        txtijOtherTaxRegnNo.BackColor = InColor
    End Sub

    Private Sub txtijOtherTaxRegnNo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtijOtherTaxRegnNo.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtijOtherTaxRegnNo_LostFocus(sender As Object, e As System.EventArgs) Handles txtijOtherTaxRegnNo.LostFocus
        txtijOtherTaxRegnNo.BackColor = OutColor
    End Sub

    Private Sub txtijServiceNo_GotFocus(sender As Object, e As System.EventArgs) Handles txtijServiceNo.GotFocus
        txtijServiceNo.BackColor = InColor
    End Sub

    ''' <summary>
    ''' Enter advances focus like the other registration boxes.
    ''' </summary>
    Private Sub txtijServiceNo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtijServiceNo.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtijServiceNo_LostFocus(sender As Object, e As System.EventArgs) Handles txtijServiceNo.LostFocus
        txtijServiceNo.BackColor = OutColor
    End Sub

    Private Sub txtijOtherTaxTotal_GotFocus(sender As Object, e As System.EventArgs) Handles txtijOtherTaxTotal.GotFocus
        txtijOtherTaxTotal.BackColor = InColor
    End Sub

    ''' <summary>
    ''' The other-tax amount follows the same Enter rules; a positive value unlocks
    ''' txtijOtherTaxRegnNo.
    ''' </summary>
    Private Sub txtijOtherTaxTotal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtijOtherTaxTotal.KeyPress
        If e.KeyChar = Chr(13) Then
            If Val(txtijOtherTaxTotal.Text) > 0 Then
                txtijOtherTaxRegnNo.Enabled = True
            Else
                txtijOtherTaxRegnNo.Enabled = False
            End If

            If pCurrencyCode = "INR" Then
                If IsNumeric(txtijOtherTaxTotal.Text) Then txtijOtherTaxTotal.Text = String.Format("{0:F2}", Val(txtijOtherTaxTotal.Text))
            Else
                If IsNumeric(txtijOtherTaxTotal.Text) Then txtijOtherTaxTotal.Text = String.Format("{0:F3}", Val(txtijOtherTaxTotal.Text))
            End If

            ' Recomputing here uses this box's freshly formatted value; e.g. 3.456 in non-INR mode
            ' stays 3.456 in the box but shows as 3.46 in the two-decimal total.
            TxtTotalTaxes.Text = String.Format("{0:F2}", Val(txtijCustomTotal.Text) + Val(txtijVATTotal.Text) + Val(txtijServiceTotal.Text) + Val(txtijOtherTaxTotal.Text))

            SendKeys.Send("{TAB}")
        Else
            If IsNumeric(e.KeyChar) Or e.KeyChar = "." Or Asc(e.KeyChar) = 8 Then
                e.Handled = False
            Else
                e.Handled = False
            End If
        End If
    End Sub

    Private Sub txtijOtherTaxTotal_LostFocus(sender As Object, e As System.EventArgs) Handles txtijOtherTaxTotal.LostFocus
        txtijOtherTaxTotal.BackColor = OutColor
    End Sub

    ''' <summary>
    ''' Loads the item rows for the current transaction and debit body line into
    ''' TrueDBGridItemDetail and prepares the grid for editing. txtijTrnIDNo, the mDebit codes and
    ''' pCurrencyCode must be set beforehand, since they form the query filter; the method also
    ''' resets mSLNo and mItemQty and recalculates mMaxSLNo.
    ''' </summary>
    Protected Sub AttachGridBodyItemDetail()
        mSLNo = 0
        mItemQty = 0
        Dim tProp As Data.DataTable = Nothing
        TrueDBGridItemDetail.Visible = True
        Dim r As Integer
        ' A row counts only when its DeleteCode is null or empty. A1 holds this body line's item
        ' rows; A2 adds currency names, B2 adds issue year and country (only from undeleted item
        ' codes of 12 or more characters), and D2 adds country names. All joins are left joins, so
        ' an item with no master match still appears, with null lookup fields. C2 computes MaxSL
        ' over every body line of the transaction in this currency, not only the filtered one.
        ' CoinStamp comes from the code prefix: 'STA0001' gives STAMP, anything else COIN.
        sqlString1 = "SElect ijiTrnIDNo,ijiSerial,ijiItemCode,ijiItemName,ItemCountry,CoinCountryName,ItemIssueYear,ijiItemUnit,ijiItemQuantity,ijiItemOtherCurrencyCode,CurrencyName,ijiItemOtherRate," & _
                      "          ijiItemOtherAmount,ijiItemOtherDiscountAmount,ijiItemOtherNetAmount,ijiItemOtherConv,ijiItemINRRate," & _
                      "          ijiItemINRAmount,ijiItemINRDiscountAmount,ijiItemINRNetAmount," & _
                      "          Case When (Left(ijiItemCode,3)='STA') Then 'STAMP' Else 'COIN' End CoinStamp,MaxSL," & _
                      "          IsNull(ijiCoinStampQty,0) As ijiCoinStampQty,IsNull(ijiCoinStampINRRate,0) As ijiCoinStampINRRate," & _
                      "          IsNull(ijiItemQuantityOld,0) As ijiItemQuantityOld,IsNull(ijiItemINRRateOld,0) As ijiItemINRRateOld" & _
                      " from (SELECT * From (SELECT * From (SELECT * From (SELECT ijiTrnIDNo,ijiItemCode,ijiItemName,ijiItemUnit,ijiItemQuantity,ijiItemOtherCurrencyCode,ijiItemOtherRate," & _
                      "          ijiItemOtherConv,ijiItemOtherAmount,ijiItemOtherDiscountAmount,ijiItemOtherNetAmount,ijiItemINRRate," & _
                      "          ijiItemINRAmount,ijiItemINRDiscountAmount,ijiItemINRNetAmount,ijiBodySLCode,ijiBodyDCode,ijiBodyCostCode," & _
                      "          ijiSerial,ijiCoinStampQty,ijiCoinStampINRRate,ijiItemQuantityOld,ijiItemINRRateOld  " & _
                      "          FROM trnInvoiceJournalItemDetail Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                      "          ijiTrnIDNo=@TrnIDNo And " & _
                      "          ijiBodyLCode=@BodyLCode  And " & _
                      "          ijiBodySLCode=@BodySLCode  And " & _
                      "          ijiBodyDCode=@BodyDCode  And " & _
                      "          ijiBodyCostCode=@BodyCostCode  And " & _
                      "          ijiCurrencyCode=@CurrencyCode) As A1 Left Join ( Select Distinct CurrencyCode,CurrencyName From mstCoinCurrency ) As A2 " & _
                      "          on A1.ijiItemOtherCurrencyCode=A2.CurrencyCode) As B1 Left Join (Select Distinct ItemCode,ItemName,ItemIssueYear,ItemCountry From mstItem Where (Len(DeleteCode)=0 OR DeleteCode Is Null) and Len(ItemCode)>=12) As B2 " & _
                      "          on B1.ijiItemCode=B2.ItemCode) As C1 Left Join (SELECT ijiTrnIDNo As sId,Max(ijiSerial) As MaxSL " & _
                      "           FROM trnInvoiceJournalItemDetail Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                      "          ijiTrnIDNo=@TrnIDNo And " & _
                      "          ijiCurrencyCode=@CurrencyCode Group By ijiTrnIDNo) As C2 " & _
                      "          on C1.ijiTrnIDNo=C2.sID) As D1 Left Join ( Select distinct CoinCountryName,CoinCountryCode From mstCoinCountry ) As D2 " & _
                      "          on D1.ItemCountry=D2.CoinCountryCode ORDER BY ijiSerial,ijiItemCode"

        ' sqlDataSet is shared with GetGridBodyTotalsItem, so its tables are cleared before
        ' mAccBody is filled.
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString1, sqlPrimaryCon)
        ' Nothing values are sent as empty strings, so an unset code matches only rows whose
        ' stored code is empty.
        sqlCommand.Parameters.AddWithValue("@TrnIDNo", If(txtijTrnIDNo.Text, ""))
        sqlCommand.Parameters.AddWithValue("@BodyLCode", If(mDebitLCode, ""))
        sqlCommand.Parameters.AddWithValue("@BodySLCode", If(mDebitSLCode, ""))
        sqlCommand.Parameters.AddWithValue("@BodyDCode", If(mDebitDCode, ""))
        sqlCommand.Parameters.AddWithValue("@BodyCostCode", If(mDebitCostCode, ""))
        sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mAccBody")
        ' Every row carries the same MaxSL because C2 joins on the transaction ID alone, so row 0
        ' is enough; when there are no rows mMaxSLNo is 0, and a null MaxSL also gives 0 through
        ' Val of empty text.
        If sqlDataSet.Tables("mAccBody").Rows.Count > 0 Then
            mMaxSLNo = Val(sqlDataSet.Tables("mAccBody").Rows(0).Item("MaxSL").ToString)
        Else
            mMaxSLNo = 0
        End If

        With TrueDBGridItemDetail
            ' In VIEW mode only ADMIN may edit and delete; other users can still move between rows
            ' and add them but cannot change or remove them. Every other mode allows all four
            ' actions.
            Select Case pVoucherMode
                Case "VIEW"
                    If pUserType = "ADMIN" Then
                        .AllowUpdate = True
                        .AllowArrows = True
                        .AllowAddNew = True
                        .AllowDelete = True
                    Else
                        .AllowUpdate = False
                        .AllowArrows = True
                        .AllowAddNew = True
                        .AllowDelete = False
                    End If

                Case Else
                    .AllowUpdate = True
                    .AllowArrows = True
                    .AllowAddNew = True
                    .AllowDelete = True
            End Select

            .Splits(0).Caption = "Item Detail"
            .Splits(0).CaptionStyle.HorizontalAlignment = C1.Win.C1TrueDBGrid.AlignHorzEnum.Center
            .Splits(0).CaptionStyle.VerticalAlignment = C1.Win.C1TrueDBGrid.AlignVertEnum.Center
            .HScrollBar.Visible = True
            .VScrollBar.Visible = True
            .WrapCellPointer = True
            .TabAction = C1.Win.C1TrueDBGrid.TabActionEnum.ColumnNavigation
            .DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight
            ' The grid is bound before the column setup below, because the Columns and
            ' DisplayColumns it configures come from the bound table.
            .DataSource = sqlDataSet.Tables("mAccBody")

            .Refresh()

            ' Captions are assigned by index in the SELECT's column order, and the lines below
            ' then look up columns by these captions. Reordering the query or renaming a caption
            ' breaks those lookups. Column 4 holds the item's country code and column 5 the joined
            ' country name.
            .Columns(0).Caption = "ijiTrnIDNo"
            .Columns(1).Caption = "SLNo"
                .Columns(2).Caption = "Item Code"
            .Columns(3).Caption = "Item Name"
            .Columns(4).Caption = "CountryCode"
                .Columns(5).Caption = "Country"
                .Columns(6).Caption = "IssueYear"
                .Columns(7).Caption = "Unit"
                .Columns(8).Caption = "Qty"
            .Columns(9).Caption = "CurrCode"
            .Columns(10).Caption = "CurrName"
            .Columns(11).Caption = "OtherRate"
            .Columns(12).Caption = "OtherAmt"
            .Columns(13).Caption = "OtherDisc"
            .Columns(14).Caption = "OtherNetAmt"
            .Columns(15).Caption = "OtherConv"
            .Columns(16).Caption = "INR Rate"
            .Columns(17).Caption = "INR Amt"
            .Columns(18).Caption = "INR Disc"
            .Columns(19).Caption = "INRNetAmt"
            .Columns(20).Caption = "CoinStamp"
            .Columns(21).Caption = "MaxSL"
            .Columns(22).Caption = "CoinStampQty"
            .Columns(23).Caption = "CoinStampPurINR"
            .Columns(24).Caption = "OldQty"
            .Columns(25).Caption = "OldINR"

            ' Hidden columns stay in the bound table. Locked, unfocusable columns such as SLNo,
            ' OldQty, OldINR and the converted and INR amounts are for reading only, leaving item,
            ' country, issue year, quantity, currency and foreign rate among the editable columns.
            .Splits(0).DisplayColumns("ijiTrnIDNo").Visible = False
            .Splits(0).DisplayColumns("CountryCode").Visible = False
            .Splits(0).DisplayColumns("SLNo").AllowFocus = False
            .Splits(0).DisplayColumns("SLNo").Locked = True
            .Splits(0).DisplayColumns("MaxSL").Visible = False
            .Splits(0).DisplayColumns("Unit").Visible = False
            .Splits(0).DisplayColumns("CurrCode").Visible = False
            .Splits(0).DisplayColumns("OtherDisc").Visible = False
            .Splits(0).DisplayColumns("INR Disc").Visible = False
            .Splits(0).DisplayColumns("INRNetAmt").Visible = False
            .Splits(0).DisplayColumns("OtherNetAmt").Visible = False
            .Splits(0).DisplayColumns("OldQty").Visible = True
            .Splits(0).DisplayColumns("OldQty").Locked = True
            .Splits(0).DisplayColumns("OldQty").AllowFocus = False
            .Splits(0).DisplayColumns("OldINR").Visible = True
            .Splits(0).DisplayColumns("OldINR").Locked = True
            .Splits(0).DisplayColumns("OldINR").AllowFocus = False
                .Splits(0).DisplayColumns("OtherAmt").AllowFocus = False
                .Splits(0).DisplayColumns("OtherAmt").Locked = True
                .Splits(0).DisplayColumns("OtherNetAmt").AllowFocus = False
                .Splits(0).DisplayColumns("OtherNetAmt").Locked = True
                .Splits(0).DisplayColumns("OtherConv").Locked = True
                .Splits(0).DisplayColumns("OtherConv").AllowFocus = False
                .Splits(0).DisplayColumns("INR Rate").AllowFocus = False
            .Splits(0).DisplayColumns("INR Rate").Locked = True
            .Splits(0).DisplayColumns("INR Amt").AllowFocus = False
            .Splits(0).DisplayColumns("INR Amt").Locked = True
            .Splits(0).DisplayColumns("INRNetAmt").AllowFocus = False
            .Splits(0).DisplayColumns("INRNetAmt").Locked = True
            .Splits(0).DisplayColumns("CoinStampPurINR").AllowFocus = False
            .Splits(0).DisplayColumns("CoinStampQty").AllowFocus = False
                .Splits(0).DisplayColumns("CoinStampPurINR").Locked = True
                .Splits(0).DisplayColumns("CoinStampQty").Locked = True
                ' The item code, item name, currency name, country and coin/stamp columns take
                ' their values from drop-down grids, which open and autocomplete as the user
                ' types.
                .Columns("Item Code").DropDown = TDDItemCodeDet
                .Columns("Item Name").DropDown = TDDItemNameDet
                .Columns("CurrName").DropDown = TDDCurrencyDet
                .Columns("Country").DropDown = TDDCountryDet
                .Columns("CoinStamp").DropDown = TDDCoinStamp
            .Splits(0).DisplayColumns("Item Code").AutoDropDown = True
            .Splits(0).DisplayColumns("Item Name").AutoDropDown = True
                .Splits(0).DisplayColumns("Country").AutoDropDown = True
                .Splits(0).DisplayColumns("CurrName").AutoDropDown = True
                .Splits(0).DisplayColumns("CoinStamp").AutoDropDown = True
                .Splits(0).DisplayColumns("Item Code").AutoComplete = True
                .Splits(0).DisplayColumns("Item Name").AutoComplete = True
                .Splits(0).DisplayColumns("Country").AutoComplete = True
                .Splits(0).DisplayColumns("CurrName").AutoComplete = True
                .Splits(0).DisplayColumns("CoinStamp").AutoComplete = True
                .Splits(0).DisplayColumns("SLNo").Width = 30
                .Splits(0).DisplayColumns("Item Code").Width = 150
                .Splits(0).DisplayColumns("Item Name").Width = 264
                .Splits(0).DisplayColumns("Country").Width = 100
                .Splits(0).DisplayColumns("IssueYear").Width = 50
            .Splits(0).DisplayColumns("Unit").Width = 70
            .Splits(0).DisplayColumns("Qty").Width = 80
            .Splits(0).DisplayColumns("CurrName").Width = 70
            .Splits(0).DisplayColumns("OtherRate").Width = 80
            .Splits(0).DisplayColumns("OtherConv").Width = 80
                .Splits(0).DisplayColumns("OtherAmt").Width = 80
                .Splits(0).DisplayColumns("OtherDisc").Width = 80
                .Splits(0).DisplayColumns("OtherNetAmt").Width = 80
                .Splits(0).DisplayColumns("INR Rate").Width = 80
                .Splits(0).DisplayColumns("INR Amt").Width = 80
                .Splits(0).DisplayColumns("INR Disc").Width = 80
                .Splits(0).DisplayColumns("INRNetAmt").Width = 80
            .Splits(0).DisplayColumns("CoinStamp").Width = 80
            ' INR mode shows the INR columns to two decimals and the foreign-currency columns to
            ' three; any other currency shows every amount column to three. This matches the F2/F3
            ' formatting of the tax boxes.
            If pCurrencyCode = "INR" Then
                    .Splits(0).DisplayColumns("OtherRate").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("OtherConv").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("OtherAmt").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("OtherDisc").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("OtherNetAmt").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("INR Rate").DataColumn.NumberFormat = "0.00"
                    .Splits(0).DisplayColumns("INR Amt").DataColumn.NumberFormat = "0.00"
                    .Splits(0).DisplayColumns("INR Disc").DataColumn.NumberFormat = "0.00"
                    .Splits(0).DisplayColumns("INRNetAmt").DataColumn.NumberFormat = "0.00"
                    .Splits(0).DisplayColumns("CoinStampPurINR").DataColumn.NumberFormat = "0.00"
                    .Splits(0).DisplayColumns("CoinStampQty").DataColumn.NumberFormat = "0.00"
            Else
                    .Splits(0).DisplayColumns("OtherRate").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("OtherConv").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("OtherAmt").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("OtherDisc").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("OtherNetAmt").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("INR Rate").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("INR Amt").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("INR Disc").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("INRNetAmt").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("CoinStampPurINR").DataColumn.NumberFormat = "0.000"
                    .Splits(0).DisplayColumns("CoinStampQty").DataColumn.NumberFormat = "0.000"
            End If
                ' In VIEW mode a non-ADMIN user also gets display columns 0 to 19 locked, from
                ' ijiTrnIDNo through INRNetAmt. CoinStamp at 20 is left unlocked, and columns 21
                ' to 25 were already hidden or locked above.
                If pVoucherMode = "VIEW" Then
                    If pUserType = "ADMIN" Then

                    Else
                        For r = 0 To 19
                            .Splits(0).DisplayColumns(r).Locked = True
                        Next r
                    End If
                Else
                End If

                ' Moving to the last record and then one row further puts the cursor on the
                ' add-new row, ready for a fresh item; e.g. with 5 rows, MoveLast sets Row to 4
                ' and the step makes it 5.
                Call .Refresh()
                Call .MoveLast()
                .Row = .Row + 1
                ' mBodyAddItem is cleared so the next row starts as not yet added, and the footers
                ' are then refreshed from the database rather than from the grid.
                mBodyAddItem = False
                Call GetGridBodyTotalsItem()
        End With
    End Sub

    ''' <summary>
    ''' Sums quantity and amounts over the same undeleted item rows the grid shows, using an
    ''' identical filter, and puts the results in the footers and the mItem amount fields. The
    ''' footers are set by column caption, so this has to run after AttachGridBodyItemDetail has
    ''' bound and captioned the grid.
    ''' </summary>
    Private Sub GetGridBodyTotalsItem()
        Dim Totalfield As String = ""

        Totalfield = "ijbTrnIDNo"

        sqlString = "SELECT Sum(ijiItemQuantity) As tQty,Sum(ijiItemOtherAmount) As tOthAmt,Sum(ijiItemOtherNetAmount) As tOthNet," & _
                    "       Sum(ijiItemINRAmount) As tInrAmt,Sum(ijiItemINRNetAmount) As tInrNetAmt " & _
                    "           FROM trnInvoiceJournalItemDetail Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                    "          ijiTrnIDNo=@TrnIDNo And " & _
                    "          ijiBodyLCode=@BodyLCode  And " & _
                    "          ijiBodySLCode=@BodySLCode  And " & _
                    "          ijiBodyDCode=@BodyDCode  And " & _
                    "          ijiBodyCostCode=@BodyCostCode  And " & _
                    "          ijiCurrencyCode=@CurrencyCode "

        ' The data set is cleared again so that mBodyTotal is its only table.
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@TrnIDNo", If(txtijTrnIDNo.Text, ""))
        sqlCommand.Parameters.AddWithValue("@BodyLCode", If(mDebitLCode, ""))
        sqlCommand.Parameters.AddWithValue("@BodySLCode", If(mDebitSLCode, ""))
        sqlCommand.Parameters.AddWithValue("@BodyDCode", If(mDebitDCode, ""))
        sqlCommand.Parameters.AddWithValue("@BodyCostCode", If(mDebitCostCode, ""))
        sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        ' An aggregate query without GROUP BY returns exactly one row even when nothing matches,
        ' so Rows(0) always exists; the sums are then null, and the IIf calls turn them into 0.
        sqlAdapter.Fill(sqlDataSet, "mBodyTotal")
        mItemOtherAmt = IIf(IsDBNull(sqlDataSet.Tables("mBodyTotal").Rows(0)("tOthAmt")), 0, sqlDataSet.Tables("mBodyTotal").Rows(0)("tOthAmt"))
        mItemOtherNetAmt = IIf(IsDBNull(sqlDataSet.Tables("mBodyTotal").Rows(0)("tOthNet")), 0, sqlDataSet.Tables("mBodyTotal").Rows(0)("tOthNet"))
        mItemInrAmt = IIf(IsDBNull(sqlDataSet.Tables("mBodyTotal").Rows(0)("tInrAmt")), 0, sqlDataSet.Tables("mBodyTotal").Rows(0)("tInrAmt"))
        mItemInrNetAmt = IIf(IsDBNull(sqlDataSet.Tables("mBodyTotal").Rows(0)("tInrNetAmt")), 0, sqlDataSet.Tables("mBodyTotal").Rows(0)("tInrNetAmt"))
        ' Only quantity, INR amount and foreign amount appear as footers; the net totals are kept
        ' only in mItemOtherNetAmt and mItemInrNetAmt.
        TrueDBGridItemDetail.Columns("QTY").FooterText = IIf(IsDBNull(sqlDataSet.Tables("mBodyTotal").Rows(0)("tQty")), 0, sqlDataSet.Tables("mBodyTotal").Rows(0)("tQty"))
        TrueDBGridItemDetail.Columns("INR Amt").FooterText = mItemInrAmt
        TrueDBGridItemDetail.Columns("OtherAmt").FooterText = mItemOtherAmt

    End Sub

End Class
