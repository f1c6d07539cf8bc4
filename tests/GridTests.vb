' Ledger lines in the body grid and coin and stamp lines in the item grid, driven through the window.
Public Class GridTests
    Implements IDisposable

    ''' <summary>
    ''' Not ReadOnly, because Open assigns it and tests that seed extra rows call Open again to
    ''' start a new window over that data; Cell, Locked and ItemCell all read through it.
    ''' </summary>
    Private f As SellaTec.trnInvoiceJournal

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test empties the tables, seeds the same
    ''' masters and opens its own window. Ledger 1100 has sub-type NONE, detail NO and bill detail
    ''' YES; ledger 1200 has sub-type PARTY and detail YES; the costs are 9999 and C0001; HSN 7118
    ''' carries 18 percent. The rows are inserted before Open.
    ''' </summary>
    Public Sub New()
        Empty()
        Exec("Insert Into mstParty (PartyCode,PartyName,PartyType) Values ('AB001','ABC TRADERS','SUPPLIER')")
        Exec("Insert Into mstLedger (LedgerACode,LedgerName,LedgerSubType,LedgerDetailFlag,LedgerBillDetailFlag) Values " &
             "('1100','COIN PURCHASE','NONE','NO','YES'),('1200','FREIGHT','PARTY','YES','NO'),('2511','CASH REMITTANCE','NONE','NO','NO')")
        Exec("Insert Into mstLedgerDetail (LedgerDetailACode,LedgerDetailPCode,LedgerDetailName) Values ('1200','D1','ROAD')")
        Exec("Insert Into mstCost (CostCode,CostName) Values ('9999','GENERAL'),('C0001','STORE')")
        Exec("Insert Into mstHSNDetail (hsnCode,hsnGSTRate) Values ('7118',18)")
        Exec("Insert Into mstCoinCountry (CoinCountryCode,CoinCountryName) Values ('IN','INDIA'),('NP','NEPAL')")
        Exec("Insert Into mstCoinCurrency (CurrencyCode,CurrencyName) Values ('USD','DOLLAR')")
        Open()
    End Sub

    ''' <summary>Starts the program and fills a MATERIAL header of party AB001 with a bill of 1000.</summary>
    Private Sub Open()
        f = Window.Start()
        Keys(f.ddlijType, "F4 Down Return")
        Keys(f.ddlijPartyCode, "F4 Down Return")
        Type(f.txtijBillAmount, "1000")
        Keys("Return")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Quit()
    End Sub

    Private Function Cell(ByVal caption As String) As String
        ' Reads the caption's cell on the body grid's current row through Window.Get, as every
        ' read of form state in these tests does.
        Return Window.Get(Function() f.TrueDBGridBody.Columns(caption).Text)
    End Function

    <Fact>
    Public Sub ALedgerLineIsWrittenWhenTheUserLeavesIt()
        ' Seeds a body row whose id uses the date 20190101. Later the test expects that row to get
        ' DeleteCode 00000 and the one live row to carry today's date in its id.
        Exec("Insert Into trnInvoiceJournalBody (ijbTrnIDNo,ijbCurrencyCode) Values ('00000MA0007201901010001','INR')")
        ' The first ledger in the list is 1100. The assertions expect cost 9999, quantity 1 and an
        ' amount of 1000.00 taken from the bill amount typed in Open.
        Keys(f.TrueDBGridBody, "F4 Down Return")
        Assert.Equal("9999", Cell("Cost"))
        Assert.Equal("GENERAL", Cell("CostName"))
        Assert.Equal("1", Cell("Quantity"))
        Assert.Equal("1000.00", Cell("Amount"))
        Assert.Equal("1100", Cell("LCode"))
        Assert.Equal("COIN PURCHASE", Cell("Ledger"))
        Assert.Equal("YES", Cell("LedgerBillDetailFlag"))
        ' Both columns are expected to stay locked, which fits the seed for 1100: sub-type NONE
        ' and detail flag NO.
        Keys("Tab")
        Assert.True(Window.Get(Function() f.TrueDBGridBody.Splits(0).DisplayColumns("SLCode").Locked))
        Assert.True(Window.Get(Function() f.TrueDBGridBody.Splits(0).DisplayColumns("DCode").Locked))
        ' Moving down leaves the line, which is what writes it; an empty Shown() means no message
        ' appeared on the way.
        Keys("Down")
        Assert.Equal("", Shown())
        Assert.Equal("00000", CStr(Rows("Select DeleteCode From trnInvoiceJournalBody Where ijbTrnIDNo='00000MA0007201901010001'").Rows(0)(0)))
        Dim row As DataRow = Rows("Select * From trnInvoiceJournalBody Where DeleteCode Is Null").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("00000MA0007" & Today.ToString("yyyyMMdd") & "0001", CStr(row("ijbTrnIDNo")))
        Assert.Equal("1100", CStr(row("ijbDebitAccount")))
        Assert.Equal("9999", CStr(row("ijbDebitCostCode")))
        Assert.Equal(1000D, CDec(row("ijbItemAmount")))
        ' With one live line the Amount footer equals that line's 1000.
        Assert.Equal("1000.00", Window.Get(Function() f.TrueDBGridBody.Columns("Amount").FooterText))
    End Sub
    ''' <summary>
    ''' Builds one key string such as "Tab Tab Tab" for Keys; a count of 0 gives an empty string.
    ''' </summary>
    Private Sub Tabs(ByVal count As Integer)
        Keys(String.Join(" ", Enumerable.Repeat("Tab", count)))
    End Sub

    Private Function Locked(ByVal caption As String) As Boolean
        Return Window.Get(Function() f.TrueDBGridBody.Splits(0).DisplayColumns(caption).Locked)
    End Function

    <Fact>
    Public Sub ALedgerPickedByNameSetsTheSiteCostAnd2511BecomesSiteRemittance()
        ' Tab moves to the ledger-name column before F4. The assertions expect the picked ledger,
        ' 2511, to be shown as 2911 SITE REMITTANCE with cost A0007 and a locked SubLedger column.
        Keys(f.TrueDBGridBody, "Tab F4 Down Return Tab")
        Assert.Equal("2911", Cell("LCode"))
        Assert.Equal("SITE REMITTANCE", Cell("Ledger"))
        Assert.Equal("A0007", Cell("Cost"))
        Assert.Equal("Sample Traders", Cell("CostName"))
        Assert.True(Locked("SubLedger"))
    End Sub

    <Fact>
    Public Sub ALedgerWithASubLedgerTypeAndDetailsOpensAndFillsThoseLists()
        ' Down Down picks 1200. Its PARTY sub-type and detail flag YES are expected to unlock
        ' SLCode and DCode and to fill their lists with party AB001 and detail D1.
        Keys(f.TrueDBGridBody, "F4 Down Down Return Tab")
        Assert.False(Locked("SLCode"))
        Assert.False(Locked("DCode"))
        Assert.Equal("AB001", Window.Get(Function() CStr(DirectCast(f.BodySlCode.DataSource, DataTable).Rows(0)(0))))
        Assert.Equal("D1", Window.Get(Function() CStr(DirectCast(f.BodyDCode.DataSource, DataTable).Rows(0)(0))))
        ' Leaving the line with no sub-ledger is expected to raise "Select Sub Ledger Code" and
        ' write nothing.
        Keys("Down")
        Keys(f.TrueDBGridBody, "Tab F4 Down Return Tab Tab F4 Down Return Tab")
        Assert.Equal("Select Sub Ledger Code", Shown())
        Assert.Equal("AB001", Cell("SLCode"))
        Assert.Equal("ABC TRADERS", Cell("SubLedger"))
        Assert.Equal("A0007", Cell("Cost"))
        Assert.Equal("D1", Cell("DCode"))
        Assert.Equal("ROAD", Cell("Detail"))
        Keys("Down")
        Assert.Equal("Select Sub Ledger Code", Shown())
        Assert.Equal("AB001|D1", CStr(Rows("Select Concat(ijbDebitSubAccount,'|',ijbDebitDetailCode) From trnInvoiceJournalBody").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub DiscountAndHsnGiveNetAmountAndRoundedGst()
        Keys(f.TrueDBGridBody, "F4 Down Return")
        ' Eight tabs reach the discount cell. The keys then type 4.5 and pick HSN 7118.
        Tabs(8)
        Keys("4 period 5 Tab Tab F4 Down Return Tab")
        ' Worked numbers: 1000 less 4.5 percent is 955.00 net; 18 percent of 955 is 171.90, which
        ' the test expects rounded to 172.00.
        Assert.Equal("955.00", Cell("Net Amount"))
        Assert.Equal("18.00", Cell("GSTRate"))
        Assert.Equal("172.00", Cell("GSTAmt"))
        Keys("Down")
        Assert.Equal("172.00", Window.Get(Function() f.TrueDBGridBody.Columns("GSTAmt").FooterText))
        Assert.Equal("172.00", Window.Get(Function() f.txtijOtherTaxTotal.Text))
        ' The HSN code is expected in the ijbDespatchTo column.
        Assert.Equal("7118", CStr(Rows("Select ijbDespatchTo From trnInvoiceJournalBody").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub ColumnAndRowChecksRefuseTheLine()
        ' The keys blank the ledger code, set quantity 0 and then try GST rates 100 and 12 with no
        ' HSN. Each check is expected to add its own message, in this order, while LCode keeps
        ' 1100.
        Keys(f.TrueDBGridBody, "F4 Down Return Tab")
        Keys("shift+Tab BackSpace Tab")
        Assert.Equal("1100", Cell("LCode"))
        Tabs(5)
        Keys("BackSpace 0 Tab Down")
        Keys("shift+Tab BackSpace 1")
        Tabs(6)
        Keys("1 0 0 Tab")
        Keys("BackSpace 1 2 Tab")
        Assert.Equal("Select Ledger Code|Quantity Must be value|GSTRate Not Equal Or Grater Than 100|HSCODE Can Not Be Blank", Shown())
        ' No refused line reaches the table.
        Assert.Equal(0, Rows("Select * From trnInvoiceJournalBody").Rows.Count)
    End Sub
    <Fact>
    Public Sub SavedLinesAreRefusedWhenRepeatedAndUpdatedMovedAndDeletedInPlace()
        ' The line is written by Down. The same entry typed again on the next row is expected to
        ' be refused, leaving one grid row.
        Keys(f.TrueDBGridBody, "F4 Down Return Down")
        Keys("F4 Down Return Down")
        Assert.Equal("Entry With These Specification Already Exists In This Voucher", Shown())
        Assert.Equal(1, Window.Get(Function() f.TrueDBGridBody.RowCount))
        ' Escape drops the refused row, and Up returns to the saved line for editing in place.
        Keys("Escape Up")
        Tabs(7)
        Keys("BackSpace 8 0 0 Tab")
        Assert.Equal("800", Window.Get(Function() f.TrueDBGridBody.Columns("Amount").FooterText))
        ' Moving off and back onto the line writes the new amount of 800 to the table.
        Keys("Down Up")
        Assert.Equal(800D, CDec(Rows("Select ijbItemAmount From trnInvoiceJournalBody").Rows(0)(0)))
        ' Five shift+Tabs go back to the cost cell, and Down Down picks the second cost, C0001.
        Keys("shift+Tab shift+Tab shift+Tab shift+Tab shift+Tab F4 Down Down Return Tab Down Up")
        Assert.Equal("C0001", CStr(Rows("Select ijbDebitCostCode From trnInvoiceJournalBody").Rows(0)(0)))
        ' A new line with cost 9999, then the same line moved to C0001, is expected to be refused
        ' twice as a repeat of an existing line.
        Keys("Down shift+Tab shift+Tab shift+Tab shift+Tab F4 Down Return Down Up Tab Tab F4 Down Down Return Down")
        Assert.Equal("Entry With These Specification Already Exists In This Voucher|Entry With These Specification Already Exists In This Voucher", Shown())
        Keys("Escape")
        Assert.Equal("9999", Cell("Cost"))
        ' Delete on the saved C0001 line is expected to set DeleteCode to 00000 and keep the row,
        ' so the table still holds two rows.
        Keys("Up Delete")
        Assert.Equal("00000", CStr(Rows("Select DeleteCode From trnInvoiceJournalBody Where ijbDebitCostCode='C0001'").Rows(0)(0)))
        Assert.Equal(2, Rows("Select * From trnInvoiceJournalBody").Rows.Count)
    End Sub

    ''' <summary>Saves a ledger line 1100 and moves back onto it, so item lines go under it.</summary>
    Private Sub LedgerLine()
        Keys(f.TrueDBGridBody, "F4 Down Return Down Up")
    End Sub

    Private Function ItemCell(ByVal caption As String) As String
        Return Window.Get(Function() f.TrueDBGridItemDetail.Columns(caption).Text)
    End Function

    <Fact>
    Public Sub ANewCoinLineCreatesTheItemAndIsWritten()
        LedgerLine()
        ' Tab goes from the first cell to Item Name, where a name not in the list is typed letter
        ' by letter.
        Keys(f.TrueDBGridItemDetail, "Tab")
        Keys("G O L D space M O H U R")
        Keys("Tab F4 Down Return Tab 2 0 1 9 Tab 2 Tab F4 Down Return Tab 5 0 0 Tab")
        Assert.Equal("1", ItemCell("SLNo"))
        Assert.Equal("IN", ItemCell("CountryCode"))
        Assert.Equal("USD", ItemCell("CurrCode"))
        ' OtherAmt is quantity times rate: 2 × 500 = 1000.000.
        Assert.Equal("1000.000", ItemCell("OtherAmt"))
        Keys("Tab")
        Assert.Equal("", Shown())
        Dim row As DataRow = Rows("Select * From trnInvoiceJournalItemDetail").Rows.Cast(Of DataRow)().Single()
        ' Writing the line is expected to create the item in mstItem and mstItemCoin under a code
        ' starting NUM, with the typed title and the country picked.
        Assert.Equal("NUM2019000001000001", CStr(row("ijiItemCode")))
        ' Each item row records the ledger code of the body line above it.
        Assert.Equal("1100", CStr(row("ijiBodyLCode")))
        Assert.Equal(2D, CDec(row("ijiItemQuantity")))
        Assert.Equal(1000D, CDec(row("ijiItemOtherAmount")))
        Assert.Equal("GOLD MOHUR", CStr(Rows("Select ItemTitle From mstItemCoin Where ItemCode='NUM2019000001000001'").Rows(0)(0)))
        Assert.Equal("IN", CStr(Rows("Select ItemCountry From mstItem Where ItemCode='NUM2019000001000001'").Rows(0)(0)))
    End Sub
    ''' <summary>Types a coin line from the Item Name cell: name, country INDIA, year, quantity, dollars and rate.</summary>
    Private Sub CoinLine(ByVal name As String, ByVal year As String, ByVal qty As String, ByVal rate As String)
        Keys(f.TrueDBGridItemDetail, "Tab")
        Type(f.TrueDBGridItemDetail, name)
        Keys("Tab F4 Down Return Tab")
        Type(f.TrueDBGridItemDetail, year)
        Keys("Tab")
        Type(f.TrueDBGridItemDetail, qty)
        Keys("Tab F4 Down Return Tab")
        Type(f.TrueDBGridItemDetail, rate)
        Keys("Tab Tab")
    End Sub

    <Fact>
    Public Sub AnItemPickedByNameBringsItsCatalogueAndTheLineShowsTheNewRate()
        ' Seeds a coin with purchase price 100, stock 10 and sale 4.
        Exec("Insert Into mstItem (ItemCode,ItemName,ItemIssueYear,ItemCountry) Values ('NUM2019000001000007','SILVER RUPEE','2019','NP')")
        Exec("Insert Into mstItemCoin (ItemCode,ItemTitle,ItemPurchasePriceINR,ItemStockQuantity,ItemSaleQuantity) Values ('NUM2019000001000007','SILVER RUPEE',100,10,4)")
        ' Open runs again so the new window starts after these item rows exist.
        Open()
        LedgerLine()
        Keys(f.TrueDBGridItemDetail, "Tab F4 Down Return Tab")
        Assert.Equal("NUM2019000001000007", ItemCell("Item Code"))
        Assert.Equal("NEPAL", ItemCell("Country"))
        Assert.Equal("2019", ItemCell("IssueYear"))
        Assert.Equal("100.00", ItemCell("CoinStampPurINR"))
        ' The expected 6.00 equals the seeded stock 10 less sale 4.
        Assert.Equal("6.00", ItemCell("CoinStampQty"))
        ' Types quantity 2, picks the currency and a rate of 50, then leaves the line.
        Keys("Tab Tab 2 Tab F4 Down Return Tab 5 0 Tab Tab")
        Assert.Equal("", Shown())
        Assert.Equal("NUM2019000001000007", CStr(Rows("Select ijiItemCode From trnInvoiceJournalItemDetail").Rows(0)(0)))
        Keys("Up")
        Assert.Equal("6.000", Window.Get(Function() f.txtStampCoinQty.Text))
        ' After Up the boxes are expected to show quantity 6.000 and new rate 88.89 for the saved
        ' line.
        Assert.Equal("88.89", Window.Get(Function() f.txtStampCoinNewRate.Text))
    End Sub

    <Fact>
    Public Sub AnItemLineNeedsALedgerLineAbove()
        ' Typing a quantity with no ledger line above is expected to raise a message and add no
        ' item row.
        Keys(f.TrueDBGridItemDetail, "Tab Tab Tab 2")
        Assert.StartsWith("Select Any Ledger Above", Shown())
        Assert.Equal(0, Window.Get(Function() f.TrueDBGridItemDetail.RowCount))
    End Sub

    <Fact>
    Public Sub ItemLineChecksRefuseTheLine()
        LedgerLine()
        ' Each Down below tries to leave the line after one more cell is changed. The expected
        ' messages, in order, cover the missing item, year 19, the quantity, the rate and the
        ' missing country.
        Keys(f.TrueDBGridItemDetail, "Tab Tab Tab 2 0 1 9 Down")
        Keys("shift+Tab shift+Tab C O P P E R Tab Tab BackSpace 1 9 Down")
        Keys("BackSpace 2 0 1 9 Down")
        Keys("Tab 3 Down")
        Keys("Tab Tab 5 Down")
        Assert.Equal("Select Any Item|Issue Year Accept Only 4 Digit Numeric Value|Qty Must Be Digit |OtherRate Must Be Digit |Select Any Country", Shown())
        Assert.Equal(0, Rows("Select * From trnInvoiceJournalItemDetail").Rows.Count)
    End Sub

    <Fact>
    Public Sub AStampCodeOnACoinLineIsRefused()
        Exec("Insert Into mstItem (ItemCode,ItemName,ItemIssueYear,ItemCountry) Values ('STA2019000001000003','PENNY BLACK','2019','IN')")
        Open()
        LedgerLine()
        ' F4 Down Return picks the only item, a stamp whose code starts STA. The rest of the keys
        ' fill quantity 1 and rate 9 and leave the line.
        Keys(f.TrueDBGridItemDetail, "F4 Down Return Tab Tab Tab Tab 1 Tab Tab 9 Tab Tab")
        Assert.Equal("Coin Code Start With (NUM)", Shown())
        Assert.Equal(0, Rows("Select * From trnInvoiceJournalItemDetail").Rows.Count)
    End Sub

    <Fact>
    Public Sub ItemFootersFollowTheDatabaseAndDeleteSoftDeletesTheLine()
        LedgerLine()
        CoinLine("GOLD MOHUR", "2019", "2", "500")
        ' The QTY footer shows the one line's quantity, 2.
        Assert.Equal("2.000", Window.Get(Function() f.TrueDBGridItemDetail.Columns("QTY").FooterText))
        ' Delete keeps the item row and is expected to set its DeleteCode to 00000.
        Keys("Up Delete")
        Assert.Equal("00000", CStr(Rows("Select DeleteCode From trnInvoiceJournalItemDetail").Rows(0)(0)))
    End Sub
    <Fact>
    Public Sub SavingAVoucherChecksItsGstAndNumbersItsLines()
        Keys(f.TrueDBGridBody, "F4 Down Return")
        ' Ten tabs reach the HSN cell, and picking 7118 sets 18 percent on an amount of 1000 with
        ' no discount, so GST is 180.
        Tabs(10)
        Keys("F4 Down Return Tab Tab Up")
        CoinLine("GOLD MOHUR", "2019", "2", "500")
        Type(f.txtijPartyBillNo, "B-9")
        Type(f.txtijPartyBillDate, "10/06/2019")
        Type(f.txtijBilllDescription, "COINS")
        Keys(f.txtijDate, "ctrl+a")
        Type(f.txtijDate, "15/06/2019")
        ' The other-tax total is expected to pick up the 180 from the grid before saving.
        Assert.Equal("180.00", Window.Get(Function() f.txtijOtherTaxTotal.Text))
        ' The first save is refused with "GST No Can Not Be Blank"; after a GST number is typed,
        ' the second save succeeds.
        Click(f.cmdSave)
        Type(f.txtijOtherTaxRegnNo, "GST-1")
        Click(f.cmdSave)
        Assert.Equal("GST No Can Not Be Blank| Invoice No : -  MA000719060001 Insert Successfully ", Shown())
        Dim body As DataRow = Rows("Select * From trnInvoiceJournalBody").Rows.Cast(Of DataRow)().Single()
        ' Both numbers are expected to contain year 19 and month 06 from the voucher date
        ' 15/06/2019.
        Assert.Equal("MA000719060001", CStr(body("ijbDocNo")))
        Assert.Equal("MA0007A00072019060001", CStr(body("ijbNo")))
        Assert.Equal(#6/15/2019#, CDate(body("ijbDate")))
        Assert.Equal(1000D, CDec(body("ijbGrossAmount")))
        Assert.Equal(180D, CDec(body("ijbServiceTaxMAmt")))
        Assert.Equal("MA000719060001", CStr(Rows("Select ijiDocNo From trnInvoiceJournalItemDetail").Rows(0)(0)))
        ' The header row is expected to share its transaction id with the body line and to hold
        ' the 180 tax total.
        Assert.Equal(CStr(body("ijbTrnIDNo")), CStr(Rows("Select ijTrnIDNo From trnInvoiceJournal").Rows(0)(0)))
        Assert.Equal(180D, CDec(Rows("Select ijOtherTaxTotal From trnInvoiceJournal").Rows(0)(0)))
    End Sub
End Class
