' The program's start opens the Invoice Journal window with its lists bound.
Public Class StartTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Each test starts its own program, so Quit ends it and waits for its thread before the
        ' next test.
        Quit()
    End Sub

    Private Shared Function Column0(ByVal source As Object) As String
        ' Joins the first column of a bound DataTable with commas. For example, rows MATERIAL and
        ' OTHER give "MATERIAL,OTHER". The cast fails if the source is not a DataTable.
        Return String.Join(",", DirectCast(source, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()))
    End Function

    <Fact>
    Public Sub StartOpensTheWindowWithItsListsBound()
        Empty()
        Exec("Insert Into mstParty (PartyCode,PartyName) Values ('AB001','ABC TRADERS')")
        ' Only PO1 is expected in the order lists: PO2's order is for project B0001, and its
        ' journal row has a blank ijPassedBy.
        Exec("Insert Into trnPurchaseOrderHead (pohNo,pohDate,pohProject,pohSite) Values ('PO1','2019-05-01','A0007','A0007'),('PO2','2019-05-01','B0001','B0001')")
        Exec("Insert Into mstLedger (LedgerACode,LedgerName) Values ('2511','PURCHASES')")
        Exec("Insert Into mstHSNDetail (hsnCode,hsnGSTRate) Values ('9704',12)")
        Exec("Insert Into mstCoinCountry (CoinCountryCode,CoinCountryName) Values ('IN','INDIA')")
        Exec("Insert Into trnInvoiceJournal (ijOrderNo,ijProject,ijCurrencyCode,ijPassedBy) Values ('PO1','A0007','INR','00000'),('PO2','A0007','INR','')")
        Dim f As SellaTec.trnInvoiceJournal = Window.Start()
        Assert.Equal(" INVOICE JOURNAL MATERIAL MANAGEMENT      (A0007-Sample Traders)", Window.Get(Function() f.Text))
        Assert.Equal(" INVOICE JOURNAL MATERIAL MANAGEMENT ENTRY", Window.Get(Function() f.lblVoucherType.Text))
        Assert.Equal("MATERIAL,OTHER", Window.Get(Function() Column0(f.ddlijType.DataSource)))
        Assert.Equal("AB001", Window.Get(Function() Column0(f.ddlijPartyCode.DataSource)))
        Assert.Equal("ABC TRADERS", Window.Get(Function() Column0(f.ddlijPartyName.DataSource)))
        Assert.Equal("PO1", Window.Get(Function() Column0(f.ddlijOrderNo.DataSource)))
        Assert.Equal("2511", Window.Get(Function() Column0(f.BodyLCode.DataSource)))
        Assert.Equal("9704", Window.Get(Function() Column0(f.BodySTaxStatus.DataSource)))
        Assert.Equal("INDIA", Window.Get(Function() Column0(f.TDDCountryDet.DataSource)))
        Assert.Equal("COIN,STAMP", Window.Get(Function() Column0(f.TDDCoinStamp.DataSource)))
        Assert.Equal("PO1", Window.Get(Function() Column0(f.ddlInvoiceJurnal.DataSource)))
        ' The invoice date starts at today.
        Assert.Equal(Today, Window.Get(Function() CDate(f.txtijDate.Value)))
        ' An empty string shows the start raised no message box.
        Assert.Equal("", Shown())
    End Sub

    <Fact>
    Public Sub AModeAndUserTypeSetBeforeTheStartAreKept()
        Try
            ' These shared module fields keep their values across the program's start; Start does
            ' not reset them.
            SellaTec.SPL_Module.pUserType = "USER"
            SellaTec.SPL_Module.pLoginYear = "2009-2010"
            Dim f As SellaTec.trnInvoiceJournal = Window.Start()
            Assert.False(Window.Get(Function() f.cmdSave.Visible))
            SellaTec.SPL_Module.pVoucherMode = "VIEW"
            ' Start ends the running program first, so this second window starts in view mode.
            f = Window.Start()
            Assert.Equal(" INVOICE JOURNAL MATERIAL MANAGEMENT VIEW", Window.Get(Function() f.lblVoucherType.Text))
            Assert.False(Window.Get(Function() f.ddlijType.Enabled))
        Finally
            ' The shared fields outlive the test, so they are put back for the tests that follow.
            SellaTec.SPL_Module.pUserType = ""
            SellaTec.SPL_Module.pLoginYear = Nothing
            SellaTec.SPL_Module.pVoucherMode = ""
        End Try
    End Sub
End Class
