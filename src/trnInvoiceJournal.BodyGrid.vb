' Loads the saved body lines of one invoice journal entry into the TrueDBGrid and sets up the
' columns, drop-downs, number formats and editing rights by voucher mode and user type.
' AttachGridBody fills mTableBody with a nested query that joins each body line to its ledger,
' ledger detail, sub-ledger and cost names. It then calls GetGridBodyTotals, which sums the stored
' rows and writes the grid footers and tax text boxes. CalculateAmount and CalculateTotal run
' after the footers are set. Every query here reuses the shared sqlDataSet, sqlCommand and
' sqlAdapter fields, and each one clears the data set first.
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    '*** string variables ***> 
    '*** End of string variables ***<

    '*** Table for TDBG Body> 
    '*** End of Table for TDBG Body< 

    '*** String Body defination *** >
    '   BodyTotals Variables

    '*** String Body defination *** <

    '*** TDBG Form GridBody Procedures>

    Protected Sub AttachGridBody()
        Dim mTransactionType As String = ""
        xIJNOmodify = ""
        '----------------
        mTransactionType = "ijbTrnIDNo"
        '----------------
        TrueDBGridBody.Visible = True
        ' Resets the remembered debit codes and the bill-detail flag before a reload. mBodyAdd is
        ' set back to False here, and the grid's OnAddNew handler sets it to True again.
        mDebitLCode = ""
        mDebitSLCode = ""
        mDebitDCode = ""
        mDebitItemCode = ""
        mDebitXtraDesc = ""
        mDebitCostCode = ""
        mLedgerBillDetailF = ""
        mBodyAdd = False
        ' The innermost select keeps undeleted body lines that match the transaction number, the
        ' date (both sides converted with style 103, day/month/year) and the currency. Every join
        ' after that is a left join, so a line still appears when its master record is missing;
        ' its name columns are then null. SubLedFlag is the ledger's own code when its sub-type is
        ' LEDGER, and otherwise the sub-type text. For example, a PARTY ledger matches union rows
        ' where SLType and SubLedgerACode are both 'PARTY', and then PartyCode must equal
        ' ijbDebitSubAccount. The 'BOOKS  ' literal still matches 'BOOKS' because SQL Server
        ' ignores trailing spaces in = comparisons.
        sqlString1 = "Select ijbpohNo         , ijbpohDate       ," &
                 "ijbDebitAccount As 'LedgerCode',LedgerName As 'Ledger'," &
                 "        LedgerSubType As 'SubLedgerType',ijbDebitSubAccount As 'SubLedgerCode',SubLedgerName As 'SubL Name'," &
                 "        ijbDebitDetailCode As 'DCode',LedgerDetailName As 'Detail',       " &
                 "ijbDebitCostCode As Cost,Case When (CostName Is Null Or Len(CostName)=0) Then '' Else CostName End As 'CostName',           " &
                 "ijbIndentNo,ijbItemUnit,ijbItemQuantity,ijbItemRate,ijbItemAmount,ijbDiscount,ijbItemNetAmount,ijbItemExtraDescription,ijbDespatchTo," &
                 "        IsNull(ijbServiceTaxMRate,0) As ijbServiceTaxMRate,IsNull(ijbServiceTaxMAmt,0) As ijbServiceTaxMAmt,LedgerBillDetailFlag,ijbGrossAmount       " &
                 " From " &
                 "(  Select * From " &
                 "(Select * From (Select *,Case When LedgerSubType='LEDGER' Then LedgerACode Else LedgerSubType End As 'SubLedFlag' From " &
                 "(Select * From (Select * From (" &
                 " SELECT ijbNo,ijbDate,ijbDocNo,ijbDebitAccount,ijbDebitSubAccount,ijbDebitDetailCode,ijbDebitCostCode,ijbType,ijbpohNo,ijbpohDate,      " &
                 " ijbProjectCode,ijbIndentNo,ijbItemCode,      " &
                 " ijbItemUnit,ijbItemQuantity,ijbItemRate,ijbItemAmount,ijbItemExtraDescription,      " &
                 " ijbExciseType,ijbExcise,ijbExciseAmt,ijbCustomType,ijbCustom,ijbCustomAmt,      " &
                 " ijbVATType,ijbVAT,ijbVATAmt,ijbCSTType,ijbCST,ijbCSTAmt,ijbDiscount,ijbItemNetAmount,      " &
                 " ijbServiceTaxType,ijbServiceTax,ijbServiceTaxAmt,ijbpoTotalAmount, ijbCurrencyCode,ijbGrossAmount,     " &
                 " ijbDespatchTo,ijbServiceTaxMRate,ijbServiceTaxMAmt        " &
                 " From trnInvoiceJournalBody " &
                 " Where  " & mTransactionType & "=@TrnIDNo" &
                         " And      " &
                         " Convert(DateTime,ijbTrnIDDate,103)=Convert(Datetime,@TrnIDDate,103)" &
                         " And      " &
                         " ijbCurrencyCode=@CurrencyCode" &
                         " And " &
                         "(Len(DeleteCode)=0 Or DeleteCode Is Null)) A1 " &
                 "Left Join " &
                 "( Select ItemCode,ItemName,ItemQtyFlag From mstItem " &
                 " Where (Len(DeleteCode)=0 Or DeleteCode Is Null)) As A2 " &
                 " On A1.ijbItemCode=A2.ItemCode) As B1" &
                 " Left Join " &
                 "( Select LedgerACode,LedgerName,LedgerSubType,LedgerDetailFlag,LedgerExciseFlag,LedgerVatFlag As VatFlag,LedgerBillDetailFlag From mstLedger " &
                 " Where (Len(DeleteCode)=0 Or DeleteCode Is Null)) As B2" &
                 " On B1.ijbDebitAccount=B2.LedgerACode) As C1" &
                 " Left Join " &
                 "( Select LedgerDetailACode,LedgerDetailPCode,LedgerDetailName" &
                 " From mstLedgerDetail Where (Len(DeleteCode)=0 Or DeleteCode Is Null)) As C2 " &
                 "On C1.ijbDebitAccount=C2.LedgerDetailACode " &
                 " And C1.ijbDebitDetailCode=C2.LedgerDetailPCode)  As E1 " &
                 "Left Join " &
                 "( Select SlType,SubLedgerACode,SubLedgerPCode,SubLedgerName From ( Select 'LEDGER' As SLType,SubLedgerACode,SubLedgerPCode,SubLedgerName From mstSubLedger   " &
                 " Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) Union All " &
                 " Select 'PARTY'           ,'PARTY'       ,PartyCode,PartyName          From mstParty        " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) Union All Select 'EMPLOYEES'       ,'EMPLOYEES'   ,EmpCode  ,EmpFullName        From mstEmployee     " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) Union All Select 'ITEMR'           ,'ITEMR'       ,ItemCode ,ItemName           From mstItem         " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) Union All Select 'ITEME'           ,'ITEME'       ,ItemCode ,ItemName           From mstItem         " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) Union All Select 'ITEML'           ,'ITEML'       ,ItemCode ,ItemName           From mstItem         " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) Union All Select 'ITEM'            ,'ITEM'        ,ItemCode ,ItemName           From mstItem         " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) Union All Select 'DAYBOOK'         ,'DAYBOOK'     ,LedgerACode   ,LedgerName         From mstLedger       " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) And LedgerACode Not In (Select Distinct dbBookCode From mstDayBook Where dbProjectCode=@SiteCode) And LedgerCashBank In ('CASH','BANK') Union All " &
                 "Select 'BOOKS'           ,'BOOKS  '     ,LedgerACode   ,LedgerName         From mstLedger       " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) And LedgerACode Not In (Select Distinct dbBookCode From mstDayBook Where dbProjectCode=@SiteCode) And LedgerCashBank Not In ('CASH','BANK')  Union All " &
                 " Select 'GATEWAY'         ,'GATEWAY'     ,gCode   ,gName         From mstGATEWAY " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) Union All Select 'PROJECT'         ,'PROJECT'     ,ProjectCode   ,ProjectName        From mstProject      " &
                 "Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0)) As AA) As E2 On  E1.LedgerSubType=E2.SlType And E1.SubLedFlag=E2.SubLedgerACode And E1.ijbDebitSubAccount=E2.SubLedgerPCode) AS AA) As G1" &
                 " Left Join (Select CostCode,CostName from mstCost Where (DeleteCode Is Null or Len(DeleteCode)=0)) As G2" & vbTab & "      On G1.ijbDebitCostCode=G2.CostCode" &
                 " Order By ijbDebitAccount,ijbDebitSubAccount,ijbDebitDetailCode"

        ' Clearing the tables makes Fill build a new mAccBody table instead of adding rows to one
        ' left from an earlier load.
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString1, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text.Trim)
        sqlCommand.Parameters.AddWithValue("@TrnIDDate", txtijTrnIDDate.Text)
        ' A currency or site code of Nothing is sent as an empty string, so the query still
        ' receives a value for the parameter.
        sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
        sqlCommand.Parameters.AddWithValue("@SiteCode", If(pSiteCode, ""))
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mAccBody")
        mTableBody = sqlDataSet.Tables("mAccBody")

        With TrueDBGridBody

            If pVoucherMode = "VIEW" Then
                If pUserType = "ADMIN" Then
                    .AllowDelete = True
                Else
                    .AllowDelete = False
                End If
            End If

            ' These flags run after the view-mode check above. Any view-mode limit that remains in
            ' force comes from the block near the end of this With, which runs last.
            .AllowAddNew = True
            .AllowDelete = True
            .AllowUpdate = True
            .AllowArrows = True

            .Splits(0).Caption = "Invoice Journal Detail"
            .Splits(0).CaptionStyle.HorizontalAlignment = AlignHorzEnum.Center
            .Splits(0).CaptionStyle.VerticalAlignment = AlignVertEnum.Center
            .HScrollBar.Visible = True
            .VScrollBar.Visible = True
            .WrapCellPointer = True

            ' With these settings, Tab moves from column to column and Enter moves right, so
            ' keying moves along a row.
            .TabAction = C1.Win.C1TrueDBGrid.TabActionEnum.ColumnNavigation
            .DirectionAfterEnter = C1.Win.C1TrueDBGrid.DirectionAfterEnterEnum.MoveRight
            ' The grid columns follow the order of the SELECT list. Index 19 is ijbDespatchTo, 20
            ' is ijbServiceTaxMRate, 21 is ijbServiceTaxMAmt, 22 is LedgerBillDetailFlag and 23 is
            ' ijbGrossAmount. Changing the query's column order shifts every caption below.
            .DataSource = mTableBody
            .Refresh()
            ' Every name-based lookup below (for example Columns("LCode"), where the data field is
            ' LedgerCode) relies on these captions. The captions must therefore be set before any
            ' of those lookups run.
            .Columns(0).Caption = "pohNo"
            .Columns(1).Caption = "pohDate"
            .Columns(2).Caption = "LCode"
            .Columns(3).Caption = "Ledger"
            .Columns(4).Caption = "SubLedgerType"
            .Columns(5).Caption = "SLCode"
            .Columns(6).Caption = "SubLedger"
            .Columns(7).Caption = "DCode"
            .Columns(8).Caption = "Detail"
            .Columns(9).Caption = "Cost"
            .Columns(10).Caption = "CostName"
            .Columns(11).Caption = "Indent No"
            .Columns(12).Caption = "Unit"
            .Columns(13).Caption = "Quantity"
            .Columns(14).Caption = "Rate"
            .Columns(15).Caption = "Amount"
            .Columns(16).Caption = "Discount%"
            .Columns(17).Caption = "Net Amount"
            .Columns(18).Caption = "Extra Description"
            .Columns(19).Caption = "HSCODE"
            .Columns(20).Caption = "GSTRate"
            .Columns(21).Caption = "GSTAmt"
            .Columns(22).Caption = "LedgerBillDetailFlag"
            .Columns(23).Caption = "ItemGrossAmt"
            '------------------------------------

            .Columns("LCode").DropDown = BodyLCode
            .Columns("Ledger").DropDown = BodyLedger
            .Columns("SLCode").DropDown = BodySlCode
            .Columns("SubLedger").DropDown = BodySubLedger
            .Columns("DCode").DropDown = BodyDCode
            .Columns("Detail").DropDown = BodyDetail
            .Columns("Cost").DropDown = BodyDDCostCode
            .Columns("CostName").DropDown = BodyDDCostName
            .Columns("HSCODE").DropDown = BodySTaxStatus

            .Splits(0).DisplayColumns("LCode").AutoDropDown = True
            .Splits(0).DisplayColumns("Ledger").AutoDropDown = True
            .Splits(0).DisplayColumns("LCode").AutoComplete = True
            .Splits(0).DisplayColumns("Ledger").AutoComplete = True
            .Splits(0).DisplayColumns("SLCode").AutoDropDown = True
            .Splits(0).DisplayColumns("SubLedger").AutoDropDown = True
            .Splits(0).DisplayColumns("SLCode").AutoComplete = True
            .Splits(0).DisplayColumns("SubLedger").AutoComplete = True
            .Splits(0).DisplayColumns("DCode").AutoDropDown = True
            .Splits(0).DisplayColumns("Detail").AutoDropDown = True
            .Splits(0).DisplayColumns("DCode").AutoComplete = True
            .Splits(0).DisplayColumns("Detail").AutoComplete = True
            .Splits(0).DisplayColumns("Cost").AutoDropDown = True
            .Splits(0).DisplayColumns("CostName").AutoDropDown = True
            .Splits(0).DisplayColumns("Cost").AutoComplete = True
            .Splits(0).DisplayColumns("CostName").AutoComplete = True
            .Splits(0).DisplayColumns("HSCODE").AutoComplete = True
            .Splits(0).DisplayColumns("HSCODE").AutoDropDown = True


            ' The order number, order date, sub-ledger type, indent number and bill-detail flag
            ' stay in the bound table but are hidden from view.
            .Splits(0).DisplayColumns("pohNo").Visible = False

            .Splits(0).DisplayColumns("pohDate").Visible = False
            .Splits(0).DisplayColumns("SubLedgerType").Visible = False
            .Splits(0).DisplayColumns("Indent No").AllowFocus = False
            .Splits(0).DisplayColumns("LedgerBillDetailFlag").Visible = False
            .Splits(0).DisplayColumns("Quantity").AllowFocus = True
            .Splits(0).DisplayColumns("Amount").AllowFocus = True
            .Splits(0).DisplayColumns("Net Amount").AllowFocus = False
            .Splits(0).DisplayColumns("Indent No").Visible = False

            ' Net Amount is locked and cannot take focus, so users can only change it through
            ' code, such as the OnAddNew defaults.
            .Splits(0).DisplayColumns("Net Amount").Locked = True
            .Splits(0).DisplayColumns("Rate").Locked = False

            .Splits(0).DisplayColumns("LCode").Width = 50
            .Splits(0).DisplayColumns("Ledger").Width = 90
            .Splits(0).DisplayColumns("SLCode").Width = 100
            .Splits(0).DisplayColumns("SubLedger").Width = 90
            .Splits(0).DisplayColumns("DCode").Width = 50
            .Splits(0).DisplayColumns("Detail").Width = 90
            .Splits(0).DisplayColumns("Cost").Width = 50
            .Splits(0).DisplayColumns("CostName").Width = 90
            .Splits(0).DisplayColumns("Indent No").Width = 80
            .Splits(0).DisplayColumns("Unit").Width = 50
            .Splits(0).DisplayColumns("Quantity").Width = 50
            .Splits(0).DisplayColumns("Rate").Width = 50
            .Splits(0).DisplayColumns("Amount").Width = 60
            .Splits(0).DisplayColumns("Discount%").Width = 80
            .Splits(0).DisplayColumns("Net Amount").Width = 80
            .Splits(0).DisplayColumns("Extra Description").Width = 150
            .Splits(0).DisplayColumns("ItemGrossAmt").Width = 80
            .Splits(0).DisplayColumns("ItemGrossAmt").AllowFocus = False
            .Splits(0).DisplayColumns("ItemGrossAmt").Locked = True
            .Splits(0).DisplayColumns("HSCODE").Width = 65
            .Splits(0).DisplayColumns("GSTAmt").Width = 70
            .Splits(0).DisplayColumns("GSTRate").Width = 55
            .Splits(0).DisplayColumns("GSTAmt").AllowFocus = False
            .Splits(0).DisplayColumns("GSTAmt").Locked = True

            .Columns("Quantity").FooterText = "Totals"

            ' INR amounts show two decimals and every other currency shows three. The footer text
            ' further down follows the same rule.
            If pCurrencyCode = "INR" Then
                .Splits(0).DisplayColumns("Amount").DataColumn.NumberFormat = "0.00"
                .Splits(0).DisplayColumns("Discount%").DataColumn.NumberFormat = "0.00"
                .Splits(0).DisplayColumns("Net Amount").DataColumn.NumberFormat = "0.00"
                .Splits(0).DisplayColumns("Net Amount").DataColumn.NumberFormat = "0.00"
                .Splits(0).DisplayColumns("ItemGrossAmt").DataColumn.NumberFormat = "0.00"
                .Splits(0).DisplayColumns("GSTRate").DataColumn.NumberFormat = "0.00"
                .Splits(0).DisplayColumns("GSTAmt").DataColumn.NumberFormat = "0.00"

            Else
                .Splits(0).DisplayColumns("Amount").DataColumn.NumberFormat = "0.000"
                .Splits(0).DisplayColumns("Discount%").DataColumn.NumberFormat = "0.000"
                .Splits(0).DisplayColumns("Net Amount").DataColumn.NumberFormat = "0.000"
                .Splits(0).DisplayColumns("Net Amount").DataColumn.NumberFormat = "0.000"
                .Splits(0).DisplayColumns("ItemGrossAmt").DataColumn.NumberFormat = "0.000"
                .Splits(0).DisplayColumns("GSTRate").DataColumn.NumberFormat = "0.000"
                .Splits(0).DisplayColumns("GSTAmt").DataColumn.NumberFormat = "0.000"
            End If

            ' In VIEW and VIEWCS modes, admins can edit columns 0 to 18. Other users find those
            ' columns locked and cannot delete rows. Columns 19 to 23 (HSCODE to ItemGrossAmt)
            ' keep the settings made above in every mode.
            If pVoucherMode = "VIEW" Or pVoucherMode = "VIEWCS" Then
                If pUserType = "ADMIN" Then
                    For X As Integer = 0 To 18
                        .Splits(0).DisplayColumns(X).Locked = False
                    Next
                Else
                    For X As Integer = 0 To 18
                        .Splits(0).DisplayColumns(X).Locked = True
                    Next
                    .AllowDelete = False
                End If
            End If

            ' Moving one row past the last record puts the cursor on the add-new row, since
            ' AllowAddNew is on. Select then gives the grid focus so typing can start at once.
            .MoveLast()
            .Row = .Row + 1
            .Select()
        End With

        ' The totals come from the rows stored in the database, not from the grid, so edits that
        ' are not yet saved are not included. The footer text is then written again with the same
        ' values.
        GetGridBodyTotals()

        If pCurrencyCode = "INR" Then
            TrueDBGridBody.Columns("Amount").FooterText = String.Format("{0:F2}", mBodyTotal)
            TrueDBGridBody.Columns("Net Amount").FooterText = String.Format("{0:F2}", mNetBodyAmount)
            TrueDBGridBody.Columns("ItemGrossAmt").FooterText = String.Format("{0:F2}", mItemGrTotal)
        Else
            TrueDBGridBody.Columns("Amount").FooterText = String.Format("{0:F3}", mBodyTotal)
            TrueDBGridBody.Columns("Net Amount").FooterText = String.Format("{0:F3}", mNetBodyAmount)
            TrueDBGridBody.Columns("ItemGrossAmt").FooterText = String.Format("{0:F3}", mItemGrTotal)
        End If
        AttachGridBodyItemDetail()
        CalculateTotal()
    End Sub

    ''' <summary>
    ''' Works out a charge from the Net Amount footer and writes it, rounded to a whole number, into
    ''' the given text box. Rate type R treats xRateAmt as a percentage: a footer of "1500.00" with
    ''' a rate of 18 gives 1500 × 0.18 = 270. Type N writes 0. Any other type writes xRateAmt itself
    ''' as a flat amount.
    ''' </summary>
    Private Sub CalculateAmount(ByVal xRateType As String, ByVal xRateAmt As Decimal, ByVal xTxtBox As TextBox)
        Dim xNetAmount As Decimal

        ' Val reads the footer's leading digits. The footer must already hold a plain number (as
        ' GetGridBodyTotals writes it) for this base to be right.
        xNetAmount = Val(TrueDBGridBody.Columns("Net Amount").FooterText)
        If xRateType = "R" Then
            xTxtBox.Text = Math.Round(Val(xNetAmount) * (xRateAmt / 100), 0)
        ElseIf xRateType = "N" Then
            xTxtBox.Text = 0
        Else
            xTxtBox.Text = Math.Round(xRateAmt, 0)
        End If
        CalculateTotal()
    End Sub

    ''' <summary>
    ''' Sums the undeleted body rows stored for the current transaction number. The filter here uses
    ''' the number and delete code only, not the date or currency used by the grid query. The sums
    ''' fill the module totals, the footers and the tax boxes.
    ''' </summary>
    Private Sub GetGridBodyTotals()
        Dim mTransactionType As String = ""
        '----------------
        mTransactionType = "ijbTrnIDNo"
        '----------------
        sqlString = "Select Sum(ijbItemAmount) As mDrAmt,Sum(ijbItemNetAmount) As mNetAmt, " &
                      "      Sum(Case When (ijbVAT Is Null Or ijbCST>0) Then ijbCSTAmt Else ijbVATAmt End) As mCSTVATAmt,  " &
                      "      Sum(ijbExciseAmt) As ExciseAmt ,  " &
                      "      Sum(ijbServiceTaxAmt) As ServiceTaxAmt ,  " &
                      "      Sum(IsNull(ijbServiceTaxMAmt,0)) As ijbServiceTaxMAmt ,  " &
                      "      Sum(ijbServiceTaxMDednAmt) As ijbServiceTaxMDednAmt ,  " &
                      "      Sum(ijbGrossAmount) As ItemGR, " &
                      "      Sum(ijbServiceTaxMDednPartyAmt) As PDedSTax" &
                      " From trnInvoiceJournalBody " &
                      "Where " & mTransactionType & "=@TrnIDNo And (Len(DeleteCode)=0 OR DeleteCode Is Null)"

        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mBodyTotal")
        ' An aggregate with no GROUP BY always returns exactly one row, so Rows(0) exists even
        ' when there are no lines. Each SUM over no rows is null, and the DBNull check turns it
        ' into 0.
        mBodyTotal = IIf(IsDBNull(sqlDataSet.Tables("mBodyTotal").Rows(0)("mDrAmt")), 0, sqlDataSet.Tables("mBodyTotal").Rows(0)("mDrAmt"))
        mNetBodyAmount = IIf(IsDBNull(sqlDataSet.Tables("mBodyTotal").Rows(0)("mNetAmt")), 0, sqlDataSet.Tables("mBodyTotal").Rows(0)("mNetAmt"))
        mItemGrTotal = IIf(IsDBNull(sqlDataSet.Tables("mBodyTotal").Rows(0)("ItemGR")), 0, sqlDataSet.Tables("mBodyTotal").Rows(0)("ItemGR"))
        mItemGstTotal = IIf(IsDBNull(sqlDataSet.Tables("mBodyTotal").Rows(0)("ijbServiceTaxMAmt")), 0, sqlDataSet.Tables("mBodyTotal").Rows(0)("ijbServiceTaxMAmt"))
        ' The other-tax box uses two decimals in both branches. Only the grid footers switch to
        ' three decimals for currencies other than INR.
        If pCurrencyCode = "INR" Then
            TrueDBGridBody.Columns("Amount").FooterText = String.Format("{0:F2}", mBodyTotal)
            TrueDBGridBody.Columns("Net Amount").FooterText = String.Format("{0:F2}", mNetBodyAmount)
            TrueDBGridBody.Columns("ItemGrossAmt").FooterText = String.Format("{0:F2}", mItemGrTotal)
            TrueDBGridBody.Columns("GSTAmt").FooterText = String.Format("{0:F2}", mItemGstTotal)
            txtijOtherTaxTotal.Text = String.Format("{0:F2}", mItemGstTotal)
        Else
            TrueDBGridBody.Columns("Amount").FooterText = String.Format("{0:F3}", mBodyTotal)
            TrueDBGridBody.Columns("Net Amount").FooterText = String.Format("{0:F3}", mNetBodyAmount)
            TrueDBGridBody.Columns("ItemGrossAmt").FooterText = String.Format("{0:F3}", mItemGrTotal)
            TrueDBGridBody.Columns("GSTAmt").FooterText = String.Format("{0:F3}", mItemGstTotal)
            txtijOtherTaxTotal.Text = mItemGstTotal
            txtijOtherTaxTotal.Text = String.Format("{0:F2}", mItemGstTotal)
        End If

        ' Val stops at the first character that is not part of a number. A box holding "1,200.00"
        ' therefore adds 1, not 1200, to the total taxes.
        TxtTotalTaxes.Text = String.Format("{0:F2}", Val(txtijCustomTotal.Text) + Val(txtijVATTotal.Text) + Val(txtijServiceTotal.Text) + Val(txtijOtherTaxTotal.Text))
    End Sub

    Private Sub DisplayDednTotals()

    End Sub

    Private Sub CalculateTotal()
        Dim mCustom, mExcise, mVATCST, mServiceTax, mOtherTaxTotal, mGRTotal, mItemGRTotal,
            mNetAmount As Decimal
        Dim mDDSTaxPartyAmt As Decimal
        '------------------------------------
        mCustom = 0
        mExcise = 0
        mVATCST = 0
        mServiceTax = 0
        mOtherTaxTotal = 0
        mGRTotal = 0
        mItemGRTotal = 0
        mNetAmount = 0
        mDDSTaxPartyAmt = 0
    End Sub

    ''' <summary>
    ''' Returns RoundNumber rounded to a whole number, worked out as the value plus its round-off.
    ''' For example, 1234.56 gives a round-off of 0.44 and a result of 1235. Math.Round uses
    ''' banker's rounding, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Public Function CalculateRoundOff(ByVal RoundNumber As Decimal) As Decimal
        Dim mRoundOff As Decimal
        Dim mDecRoundOff As Decimal

        ' Val passes the Decimal through a Double, which can change digits far past the decimal
        ' point.
        mDecRoundOff = Val(RoundNumber)
        mRoundOff = Math.Round(mDecRoundOff, 0) - mDecRoundOff
        RoundNumber = mDecRoundOff
        CalculateRoundOff = mDecRoundOff + mRoundOff
    End Function

    ''' <summary>
    ''' Fills in defaults on a new grid row: cost 9999 (GENERAL), the selected order number,
    ''' quantity 1 and rate 0. Amount and Net Amount start at the debit amount box's value. It also
    ''' sets mBodyAdd, which AttachGridBody clears on each reload.
    ''' </summary>
    Private Sub TrueDBGridBody_OnAddNew(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrueDBGridBody.OnAddNew
        TrueDBGridBody.Columns("Cost").Text = "9999"
        TrueDBGridBody.Columns("CostName").Text = "GENERAL"
        TrueDBGridBody.Columns("pohNo").Text = ddlijOrderNo.Text
        TrueDBGridBody.Columns("Quantity").Text = 1
        TrueDBGridBody.Columns("Rate").Text = 0.0#
        TrueDBGridBody.Columns("Amount").Text = Val(txtijDebitAmount.Text)
        TrueDBGridBody.Columns("Net Amount").Text = Val(txtijDebitAmount.Text)
        mBodyAdd = True
    End Sub
End Class
