' J2 to J5: the invoice header, driven through the window as a user does.
Public Class HeaderTests
    Implements IDisposable

    Private ReadOnly f As SellaTec.trnInvoiceJournal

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

    Private Function Focused() As String
        Return Window.Get(Function() f.ActiveControl.Name)
    End Function

    <Fact>
    Public Sub PickingTheTypeLocksItAndMovesToTheParty()
        Keys(f.ddlijType, "F4 Down Return")
        Assert.Equal("MATERIAL", Window.Get(Function() f.ddlijType.Text))
        Assert.False(Window.Get(Function() f.ddlijType.Enabled))
        Assert.Equal("ddlijPartyCode", Focused())
        Assert.Equal("Invoice Journal Detail", Window.Get(Function() f.TrueDBGridBody.Splits(0).Caption))
        Assert.Equal("Totals", Window.Get(Function() f.TrueDBGridBody.Columns("Quantity").FooterText))
    End Sub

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
        Type(f.txtijVATTotal, "0")
        Keys("Return")
        Type(f.txtijServiceTotal, "0")
        Keys("Return")
        Assert.False(Window.Get(Function() f.txtijVATNo.Enabled))
        Assert.False(Window.Get(Function() f.txtijServiceNo.Enabled))
        Keys(f.ddlijOrderNo, "F4 Down Down Down Return")
        Assert.Equal("NN001", Window.Get(Function() f.ddlijPartyCode.Text))
        Assert.Equal("20.000", Window.Get(Function() f.txtijServiceTotal.Text))
        Assert.True(Window.Get(Function() f.txtijVATNo.Enabled))
        Assert.True(Window.Get(Function() f.txtijServiceNo.Enabled))
    End Sub

    <Fact>
    Public Sub AnOrderThatNeedsPermissionFillsNothing()
        PickType("Down")
        Keys(f.ddlijOrderNo, "F4 Down Down Return")
        Assert.Equal("PO2", Window.Get(Function() f.ddlijOrderNo.Text))
        Assert.Equal("", Window.Get(Function() f.ddlijPartyCode.Text))
        Assert.Equal("MATERIAL", Window.Get(Function() f.ddlijType.Text))
    End Sub
End Class
