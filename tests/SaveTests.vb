' Save, Cancel, Refresh and Return, driven through the window.
Public Class SaveTests
    Implements IDisposable

    ''' <summary>
    ''' The window under test, opened afresh for each test; the helper functions reach its controls
    ''' through the program's UI thread.
    ''' </summary>
    Private ReadOnly f As SellaTec.trnInvoiceJournal

    Public Sub New()
        ' Empty ends any running program and clears the tables, so each test starts with only
        ' these two parties: AB001 has a VAT number and MA004 has none.
        Empty()
        Exec("Insert Into mstParty (PartyCode,PartyName,PartyVatRegnNumber) Values ('AB001','ABC TRADERS','VAT-1'),('MA004','MAX AGENCY',NULL)")
        ' Start returns only once the window holds the focus, so the first key presses of a test
        ' reach it.
        f = Window.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Quit closes the window and waits for its thread, so the next test's Start finds no
        ' program running.
        Quit()
    End Sub

    ''' <summary>Fills a MATERIAL invoice of party AB001 dated 15/06/2019, as a user types it.</summary>
    Private Sub FillHeader()
        ' On a blank type box, Down is needed to pick the first entry; when the box already shows
        ' a value, F4 Return keeps it.
        Keys(f.ddlijType, If(Window.Get(Function() f.ddlijType.Text) = "", "F4 Down Return", "F4 Return"))
        Keys(f.ddlijPartyCode, "F4 Down Return")
        Type(f.txtijPartyBillNo, "B-77")
        ' Ctrl+A selects the existing date so the typed date replaces it instead of being added to
        ' it.
        Keys(f.txtijPartyBillDate, "ctrl+a")
        Type(f.txtijPartyBillDate, "10/06/2019")
        Type(f.txtijBilllDescription, "GOLD COINS")
        Type(f.txtijBillAmount, "1000")
        Keys("Return")
        Keys(f.txtijDate, "ctrl+a")
        Type(f.txtijDate, "15/06/2019")
    End Sub

    <Fact>
    Public Sub SavingInsertsTheInvoiceAndClearsTheForm()
        FillHeader()
        Click(f.cmdSave)
        ' Shown joins every message box since the start with "|", so one text here means the save
        ' raised no other box.
        Assert.Equal(" Invoice No : -  MA000719060001 Insert Successfully ", Shown())
        ' Single fails unless exactly one journal row exists after the save.
        Dim row As DataRow = Rows("Select * From trnInvoiceJournal").Rows.Cast(Of DataRow)().Single()
        Assert.Equal("MA0007A00072019060001", CStr(row("ijNo")))
        ' The test expects the fields the user never typed to be filled by the save: NIL order,
        ' 00000 checker, a 1/1/1900 receipt date, the passed amount equal to the bill amount, the
        ' passed date equal to the invoice date, and the VAT number taken from party AB001.
        Assert.Equal("NIL", CStr(row("ijOrderNo")))
        Assert.Equal("AB001", CStr(row("ijPartyCode")))
        Assert.Equal("B-77", CStr(row("ijPartyBillNo")))
        Assert.Equal(#6/10/2019#, CDate(row("ijPartyBillDate")))
        Assert.Equal(1000D, CDec(row("ijBillAmount")))
        Assert.Equal(1000D, CDec(row("ijPassedAmount")))
        Assert.Equal("00000", CStr(row("ijCheckedBy")))
        Assert.Equal(#6/15/2019#, CDate(row("ijPassedDate")))
        Assert.Equal(#1/1/1900#, CDate(row("ijReceiptDate")))
        Assert.Equal("VAT-1", CStr(row("ijVATNo")))
        Assert.Equal("", Window.Get(Function() f.ddlijPartyCode.Text))
        Assert.Equal("", Window.Get(Function() f.txtijBillAmount.Text))
    End Sub

    <Fact>
    Public Sub BlankRequiredFieldsTurnPinkAndStopTheSave()
        ' Only the amount is filled, so the type, bill number and party stay blank; those three
        ' are expected pink and the filled amount white.
        Type(f.txtijBillAmount, "5")
        Click(f.cmdSave)
        Assert.Equal("Mistakes In Pink Color Fields", Shown())
        Assert.Equal(Drawing.Color.LightPink, Window.Get(Function() f.ddlijType.EditorBackColor))
        Assert.Equal(Drawing.Color.LightPink, Window.Get(Function() f.txtijPartyBillNo.BackColor))
        Assert.Equal(Drawing.Color.LightPink, Window.Get(Function() f.ddlijPartyCode.EditorBackColor))
        Assert.Equal(Drawing.Color.White, Window.Get(Function() f.txtijBillAmount.BackColor))
        Assert.Equal(0, Rows("Select * From trnInvoiceJournal").Rows.Count)
    End Sub

    <Fact>
    Public Sub AmountAndDateChecksRefuseTheSave()
        FillHeader()
        ' Leaving only "." in the amount gives the first refusal; typing 9 next makes the amount
        ' valid, so the two later refusals come from the date alone.
        Keys(f.txtijBillAmount, "ctrl+a BackSpace period Tab")
        Click(f.cmdSave)
        Keys(f.txtijBillAmount, "ctrl+a 9 Tab")
        Keys(f.txtijDate, "ctrl+a")
        Type(f.txtijDate, "01/04/2020")
        Click(f.cmdSave)
        Keys(f.txtijDate, "ctrl+a")
        Type(f.txtijDate, "31/03/2019")
        Click(f.cmdSave)
        Assert.Equal("Bill Amount Must Be Digit|Invoice Date Not In Accounting Year|Invoice Date Not In Accounting Year", Shown())
        Assert.Equal(0, Rows("Select * From trnInvoiceJournal").Rows.Count)
    End Sub

    <Fact>
    Public Sub APartyTypedByNameIsCreatedWithTheNextCode()
        FillHeader()
        ' Clearing the code and typing a name not in mstParty makes the save create a new party.
        Keys(f.ddlijPartyCode, "ctrl+a BackSpace")
        Type(f.ddlijPartyName, "Mahesh Rao")
        ' An empty key list only moves the focus to the description, so the name field is left
        ' before the save.
        Keys(f.txtijBilllDescription, "")
        Click(f.cmdSave)
        Assert.Equal(" Invoice No : -  MA000719060001 Insert Successfully ", Shown())
        ' The test expects code MA005, one past the seeded MA004, and the name stored in capitals.
        Assert.Equal("MAHESH RAO", CStr(Rows("Select PartyName From mstParty Where PartyCode='MA005'").Rows(0)(0)))
        Assert.Equal("MA005", CStr(Rows("Select ijPartyCode From trnInvoiceJournal").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub APartyCodeOrNameNotInTheListIsRefused()
        FillHeader()
        Keys(f.ddlijPartyCode, "ctrl+a")
        Type(f.ddlijPartyCode, "XX999")
        Keys("Escape")
        Click(f.cmdSave)
        Keys(f.ddlijPartyCode, "ctrl+a")
        Type(f.ddlijPartyCode, "AB001")
        Keys("Escape")
        Keys(f.ddlijPartyName, "ctrl+a")
        Type(f.ddlijPartyName, "NOBODY")
        Keys("Escape")
        Click(f.cmdSave)
        ' Both saves fail, and each failure raises its own box, in the order of the two attempts.
        Assert.Equal("Select Party Code From List|Select Party Name From List", Shown())
    End Sub

    <Fact>
    Public Sub TheDocumentNumberCountsOnAndADuplicateIsRefused()
        ' The first seeded row makes the next number 0005. The second save is expected to reach
        ' 0006, which the row with ijNo X already holds.
        Exec("Insert Into trnInvoiceJournal (ijNo,ijDocNo,ijCurrencyCode) Values ('MA0007A00072019060004','MA000719060004','INR'),('X','MA000719060006','INR')")
        FillHeader()
        Click(f.cmdSave)
        FillHeader()
        Click(f.cmdSave)
        Assert.Equal(" Invoice No : -  MA000719060005 Insert Successfully |This Invoice Number Already Exist", Shown())
    End Sub

    <Fact>
    Public Sub CancelClearsAndResetsTheForm()
        FillHeader()
        Type(f.txtijVATTotal, "0")
        Keys("Return")
        Click(f.cmdSave)
        Click(f.cmdCancel)
        Assert.Equal("", Window.Get(Function() f.ddlijPartyCode.Text))
        Assert.Equal("", Window.Get(Function() f.txtijBillAmount.Text))
        Assert.Equal(Drawing.Color.White, Window.Get(Function() f.txtijPartyBillNo.BackColor))
        Assert.True(Window.Get(Function() f.txtijVATNo.Enabled))
        Assert.True(Window.Get(Function() f.cmdSave.Enabled))
        Assert.False(Window.Get(Function() f.cmdDelete.Enabled))
    End Sub

    <Fact>
    Public Sub RefreshRebindsTheListsAndClearsTheForm()
        ' The type and party are picked first, so the form is filled when Refresh runs.
        Keys(f.ddlijType, "F4 Down Return")
        Keys(f.ddlijPartyCode, "F4 Down Return")
        Exec("Insert Into mstParty (PartyCode,PartyName) Values ('CD003','CEDAR HOUSE')")
        Click(f.cmdRefresh)
        Assert.Equal("", Window.Get(Function() f.ddlijPartyName.Text))
        Keys(f.ddlijPartyCode, "F4 Down Down Return")
        ' Down Down picks the second code; the test expects the party inserted after the start,
        ' CD003, between AB001 and MA004.
        Assert.Equal("CEDAR HOUSE", Window.Get(Function() f.ddlijPartyName.Text))
    End Sub

    <Fact>
    Public Sub ReturnClosesTheWindowAndEndsTheProgram()
        Click(f.cmdReturn)
        ' Ended waits up to ten seconds for the UI thread to finish.
        Assert.True(Ended())
        Assert.True(f.IsDisposed)
    End Sub
End Class
