' The invoice header, driven through the window as a user does.
Public Class HeaderTests
    Implements IDisposable

    ''' <summary>
    ''' ReadOnly works because only the constructor assigns it; xUnit builds a new instance, and so
    ''' a new window, for each test.
    ''' </summary>
    Private ReadOnly f As SellaTec.trnInvoiceJournal

    ''' <summary>
    ''' Seeds three parties and three orders. PO1 is OTHER for ZZ002 with zero totals. PO2 is
    ''' MATERIAL for AB001 with pohPermissionRequired YES. PO3 is MATERIAL for NN001, a party with
    ''' no registration numbers, with totals 10, 20 and 30.
    ''' </summary>
    Public Sub New()
        Empty()
        Exec("Insert Into mstParty (PartyCode,PartyName,PartyVatRegnNumber,PartyExciseRegnNumber,PartyServiceTaxRegnNumber) Values " &
             "('AB001','ABC TRADERS','VAT-1','EXC-1','SRV-1'),('ZZ002','ZED COINS','VAT-2','EXC-2','SRV-2')")
        Exec("Insert Into trnPurchaseOrderHead (pohNo,pohDate,pohProject,pohSite,pohType,pohPartyCode,pohExciseAmt,pohServiceTaxAmt,pohVATAmt) Values " &
             "('PO1','2019-05-07','A0007','A0007','OTHER','ZZ002',0,0,0)")
        Exec("Insert Into trnPurchaseOrderHead (pohNo,pohDate,pohProject,pohSite,pohType,pohPartyCode,pohExciseAmt,pohServiceTaxAmt,pohVATAmt,pohPermissionRequired) Values " &
             "('PO2','2019-05-08','A0007','A0007','MATERIAL','AB001',0,0,0,'YES')")
        Exec("Insert Into mstParty (PartyCode,PartyName) Values ('NN001','NO NUMBERS')")
        Exec("Insert Into trnPurchaseOrderHead (pohNo,pohDate,pohProject,pohSite,pohType,pohPartyCode,pohExciseAmt,pohServiceTaxAmt,pohVATAmt) Values " &
             "('PO3','2019-05-09','A0007','A0007','MATERIAL','NN001',10,20,30)")
        f = Window.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Quit()
    End Sub

    ''' <summary>
    ''' Returns the Name of the form's active control, so a test can assert where focus went.
    ''' </summary>
    Private Function Focused() As String
        Return Window.Get(Function() f.ActiveControl.Name)
    End Function

    <Fact>
    Public Sub PickingTheTypeLocksItAndMovesToTheParty()
        Keys(f.ddlijType, "F4 Down Return")
        Assert.Equal("MATERIAL", Window.Get(Function() f.ddlijType.Text))
        ' After a type is picked, the type box is expected to be disabled and focus to move to the
        ' party code.
        Assert.False(Window.Get(Function() f.ddlijType.Enabled))
        Assert.Equal("ddlijPartyCode", Focused())
        Assert.Equal("Invoice Journal Detail", Window.Get(Function() f.TrueDBGridBody.Splits(0).Caption))
        Assert.Equal("Totals", Window.Get(Function() f.TrueDBGridBody.Columns("Quantity").FooterText))
    End Sub

    ''' <summary>
    ''' downs is a space-separated run such as "Down Down", picking the entry at that position in
    ''' the type list.
    ''' </summary>
    Private Sub PickType(ByVal downs As String)
        Keys(f.ddlijType, "F4 " & downs & " Return")
    End Sub

    <Fact>
    Public Sub PickingAPartyByCodeFillsItsNameAndNumbers()
        Keys(f.ddlijType, "F4 Down Return")
        Keys(f.ddlijPartyCode, "F4 Down Return")
        Assert.Equal("ABC TRADERS", Window.Get(Function() f.ddlijPartyName.Text))
        Assert.Equal("VAT-1", Window.Get(Function() f.txtijVATNo.Text))
        Assert.Equal("EXC-1", Window.Get(Function() f.txtijCustomRegnNo.Text))
        Assert.Equal("SRV-1", Window.Get(Function() f.txtijServiceNo.Text))
    End Sub

    <Fact>
    Public Sub PickingAPartyByNameFillsItsCodeAndNumbers()
        PickType("Down")
        ' The expected codes, NN001 after two Downs and ZZ002 after three, fit a name-ordered
        ' list: ABC TRADERS, NO NUMBERS, ZED COINS.
        Keys(f.ddlijPartyName, "F4 Down Down Return")
        Assert.Equal("NN001", Window.Get(Function() f.ddlijPartyCode.Text))
        Keys(f.ddlijPartyName, "F4 Down Down Down Return")
        Assert.Equal("ZZ002", Window.Get(Function() f.ddlijPartyCode.Text))
        Assert.Equal("ZED COINS", Window.Get(Function() f.ddlijPartyName.Text))
        Assert.Equal("VAT-2", Window.Get(Function() f.txtijVATNo.Text))
        Assert.Equal("EXC-2", Window.Get(Function() f.txtijCustomRegnNo.Text))
        Assert.Equal("SRV-2", Window.Get(Function() f.txtijServiceNo.Text))
    End Sub

    <Fact>
    Public Sub AnOtherInvoiceTakesItsBillFromTheOrder()
        ' Two Downs pick the OTHER type. For that type the bill number and date are expected to
        ' come from order PO1, with receipt number NIL and today as the receipt date.
        PickType("Down Down")
        Keys(f.ddlijOrderNo, "F4 Down Return")
        Keys(f.ddlijPartyCode, "F4 Down Return")
        Assert.Equal("PO1", Window.Get(Function() f.txtijPartyBillNo.Text))
        Assert.Equal(#5/7/2019#, Window.Get(Function() CDate(f.txtijPartyBillDate.Value)))
        Assert.Equal(Today, Window.Get(Function() CDate(f.txtijReceiptDate.Value)))
        Assert.Equal("NIL", Window.Get(Function() f.txtijReceiptNo.Text))
    End Sub

    <Fact>
    Public Sub PickingAnOrderFillsTheHeaderFromIt()
        PickType("Down")
        Keys(f.ddlijOrderNo, "F4 Down Return")
        Assert.Equal(#5/7/2019#, Window.Get(Function() CDate(f.txtijOrderDate.Value)))
        ' The order's own type OTHER is expected to replace the MATERIAL picked first.
        Assert.Equal("OTHER", Window.Get(Function() f.ddlijType.Text))
        Assert.Equal("ZZ002", Window.Get(Function() f.ddlijPartyCode.Text))
        Assert.Equal("ZED COINS", Window.Get(Function() f.ddlijPartyName.Text))
        Assert.Equal("VAT-2", Window.Get(Function() f.txtijVATNo.Text))
        Assert.Equal("0.000", Window.Get(Function() f.txtijVATTotal.Text))
        Assert.True(Window.Get(Function() f.txtijBillAmount.Enabled))
    End Sub

    <Fact>
    Public Sub AnOrderOpensANumberBoxWhereItsTotalIsAboveZeroAndTheNumberBlank()
        PickType("Down")
        ' Zero tax totals are expected to disable the matching number boxes.
        Type(f.txtijVATTotal, "0")
        Keys("Return")
        Type(f.txtijServiceTotal, "0")
        Keys("Return")
        Assert.False(Window.Get(Function() f.txtijVATNo.Enabled))
        Assert.False(Window.Get(Function() f.txtijServiceNo.Enabled))
        ' Three Downs pick PO3. Its service total of 20, together with the blank numbers of party
        ' NN001, is expected to enable both number boxes again.
        Keys(f.ddlijOrderNo, "F4 Down Down Down Return")
        Assert.Equal("NN001", Window.Get(Function() f.ddlijPartyCode.Text))
        Assert.Equal("20.000", Window.Get(Function() f.txtijServiceTotal.Text))
        Assert.True(Window.Get(Function() f.txtijVATNo.Enabled))
        Assert.True(Window.Get(Function() f.txtijServiceNo.Enabled))
    End Sub

    <Fact>
    Public Sub AnOrderThatNeedsPermissionFillsNothing()
        PickType("Down")
        ' PO2 needs permission, so only the order number is expected to change; party and type
        ' stay as they were.
        Keys(f.ddlijOrderNo, "F4 Down Down Return")
        Assert.Equal("PO2", Window.Get(Function() f.ddlijOrderNo.Text))
        Assert.Equal("", Window.Get(Function() f.ddlijPartyCode.Text))
        Assert.Equal("MATERIAL", Window.Get(Function() f.ddlijType.Text))
    End Sub
    <Fact>
    Public Sub TheBillAmountCopiesToPayableDebitAndTotal()
        PickType("Down")
        Type(f.txtijBillAmount, "1250.50")
        Keys("Return")
        Assert.Equal("1250.50", Window.Get(Function() f.txtijPayableAmount.Text))
        Assert.Equal("1250.50", Window.Get(Function() f.txtijDebitAmount.Text))
        Assert.Equal("1250.50", Window.Get(Function() f.txtTotalAmount.Text))
        Assert.NotEqual("txtijBillAmount", Focused())
        ' Typing 7 after the formatted 1250.50 is expected to reach the debit amount unformatted,
        ' as 1250.507, on Tab.
        Type(f.txtijBillAmount, "7")
        Keys("Tab")
        Assert.Equal("1250.507", Window.Get(Function() f.txtijDebitAmount.Text))
    End Sub

    <Fact>
    Public Sub AmountBoxesTakeOnlyDigitsPointAndBackspace()
        ' Letters are expected to be dropped as typed, leaving "12.5", and the BackSpace then
        ' removes the 5; "3y4" becomes "34".
        Type(f.txtijBillAmount, "12x.5a")
        Keys("BackSpace")
        Type(f.txtijCustomTotal, "3y4")
        Assert.Equal("12.", Window.Get(Function() f.txtijBillAmount.Text))
        Assert.Equal("34", Window.Get(Function() f.txtijCustomTotal.Text))
    End Sub

    <Fact>
    Public Sub TaxTotalsFormatOnEnterAndAddUpToTotalTaxes()
        Type(f.txtijCustomTotal, "100")
        Keys("Return")
        Type(f.txtijVATTotal, "18.5")
        Keys("Return")
        ' Worked sum: 100 + 18.5 gives 118.50.
        Assert.Equal("118.50", Window.Get(Function() f.TxtTotalTaxes.Text))
        Type(f.txtijServiceTotal, "0")
        Keys("Return")
        Type(f.txtijOtherTaxTotal, "1.25")
        Keys("Return")
        Assert.Equal("100.00", Window.Get(Function() f.txtijCustomTotal.Text))
        Assert.Equal("18.50", Window.Get(Function() f.txtijVATTotal.Text))
        Assert.Equal("1.25", Window.Get(Function() f.txtijOtherTaxTotal.Text))
        ' Adding 0 and 1.25 gives 119.75. Only the boxes whose totals are above zero are expected
        ' to have their number boxes enabled.
        Assert.Equal("119.75", Window.Get(Function() f.TxtTotalTaxes.Text))
        Assert.True(Window.Get(Function() f.txtijVATNo.Enabled))
        Assert.False(Window.Get(Function() f.txtijServiceNo.Enabled))
        Assert.True(Window.Get(Function() f.txtijOtherTaxRegnNo.Enabled))
    End Sub

    <Fact>
    Public Sub TheFocusedBoxIsLightCyanAndTurnsWhiteOnLeaving()
        Type(f.txtijPartyBillNo, "B1")
        ' The box that has focus while typing is expected to be LightCyan. Return is expected to
        ' turn it White and move focus to the bill date.
        Assert.Equal(Drawing.Color.LightCyan, Window.Get(Function() f.txtijPartyBillNo.BackColor))
        Keys("Return")
        Assert.Equal(Drawing.Color.White, Window.Get(Function() f.txtijPartyBillNo.BackColor))
        Assert.Equal("txtijPartyBillDate", Focused())
    End Sub
End Class
