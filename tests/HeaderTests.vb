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

    <Fact>
    Public Sub PickingAPartyByCodeFillsItsNameAndNumbers()
        Keys(f.ddlijType, "F4 Down Return")
        Keys(f.ddlijPartyCode, "F4 Down Return")
        Assert.Equal("ABC TRADERS", Window.Get(Function() f.ddlijPartyName.Text))
        Assert.Equal("VAT-1", Window.Get(Function() f.txtijVATNo.Text))
        Assert.Equal("EXC-1", Window.Get(Function() f.txtijCustomRegnNo.Text))
        Assert.Equal("SRV-1", Window.Get(Function() f.txtijServiceNo.Text))
    End Sub
End Class
