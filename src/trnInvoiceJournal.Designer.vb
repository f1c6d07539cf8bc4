<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblOrderDate As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblVoucherType As System.Windows.Forms.Label

    Friend WithEvents TrueDBGridBody As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents ddlInvoiceJurnal As C1.Win.C1List.C1Combo
    Friend WithEvents lblijOrderNo As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtijBilllDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblijBillGeneralDescription As System.Windows.Forms.Label
    Friend WithEvents lbijlBillDate As System.Windows.Forms.Label
    Friend WithEvents txtijPartyBillNo As System.Windows.Forms.TextBox
    Friend WithEvents lblijBillNo As System.Windows.Forms.Label
    Friend WithEvents lblTypeDate As System.Windows.Forms.Label
    Friend WithEvents lblPartyCodeName As System.Windows.Forms.Label
    Friend WithEvents ddlijType As C1.Win.C1List.C1Combo
    Friend WithEvents txtijDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents cmdReturn As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdLocate As System.Windows.Forms.Button
    Friend WithEvents txtijBillAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblijBillAmount As System.Windows.Forms.Label
    Friend WithEvents ddlijPartyCode As C1.Win.C1List.C1Combo
    Friend WithEvents ddlijPartyName As C1.Win.C1List.C1Combo
    Friend WithEvents txtijPartyBillDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents txtijOrderDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents txtijDocNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ddlijOrderNo As C1.Win.C1List.C1Combo
    Friend WithEvents txtijServiceNo As System.Windows.Forms.TextBox
    Friend WithEvents lblijServiceNo As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtijCustomRegnNo As System.Windows.Forms.TextBox
    Friend WithEvents lblijCustomRegnNo As System.Windows.Forms.Label
    Friend WithEvents txtijExciseTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtijVATNo As System.Windows.Forms.TextBox
    Friend WithEvents lblijVATNo As System.Windows.Forms.Label
    Friend WithEvents txtijPassedBy As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtijPreparedBy As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtijCheckedBy As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtijIDDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtTotalAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TDDPrint As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents TDDExcise As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents TDDCSTVAT As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents TDDItemName As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodyDCode As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodySlCode As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodyLCode As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodyDetail As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodySubLedger As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodyLedger As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodyItemName As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodyItemCode As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodyUnit As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents TxtRoundOff As System.Windows.Forms.TextBox
    Friend WithEvents TxtDiscount As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TxtNetAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtOtherCharges As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtPassedDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtijDeductionAmount As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtijPayableAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtCheckedDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TDDSaleType As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents TDDSaleTypeDedn As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents txtijTrnIDDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents txtijTrnIDNo As System.Windows.Forms.TextBox
    Friend WithEvents txtijDebitAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtijOtherTaxTotal As System.Windows.Forms.TextBox
    Friend WithEvents lblhAccOtherTaxes As System.Windows.Forms.Label
    Friend WithEvents lblijServiceTotal As System.Windows.Forms.Label
    Friend WithEvents txtijVATTotal As System.Windows.Forms.TextBox
    Friend WithEvents lblijVATTotal As System.Windows.Forms.Label
    Friend WithEvents txtijCustomTotal As System.Windows.Forms.TextBox
    Friend WithEvents lblijCustomTotal As System.Windows.Forms.Label
    Friend WithEvents TxtTotalTaxes As System.Windows.Forms.TextBox
    Friend WithEvents lblhAccTotalTax As System.Windows.Forms.Label
    Friend WithEvents lblOthRegn As System.Windows.Forms.Label
    Friend WithEvents txtijOtherTaxRegnNo As System.Windows.Forms.TextBox
    Friend WithEvents txtijServiceTotal As System.Windows.Forms.TextBox
    Friend WithEvents TrueDBGridItemDetail As C1.Win.C1TrueDBGrid.C1TrueDBGrid
    Friend WithEvents TDDCurrencyDet As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents TDDItemNameDet As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents TDDItemCodeDet As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodyDDCostCode As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents BodyDDCostName As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents TDDCoinStamp As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents txtijReceiptDate As C1.Win.C1Input.C1DateEdit
    Friend WithEvents lblReceivedDate As System.Windows.Forms.Label
    Friend WithEvents txtijReceiptNo As System.Windows.Forms.TextBox
    Friend WithEvents lblReceiveNo As System.Windows.Forms.Label
    Friend WithEvents TDDCountryDet As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
    Friend WithEvents txtStampCoinNewRate As System.Windows.Forms.TextBox
    Friend WithEvents lblStampCoinNewRate As System.Windows.Forms.Label
    Friend WithEvents txtStampCoinQty As System.Windows.Forms.TextBox
    Friend WithEvents lblStampCoinQty As System.Windows.Forms.Label
    Friend WithEvents chkUpdateItem As System.Windows.Forms.CheckBox
    Friend WithEvents txtijDateOld As C1.Win.C1Input.C1DateEdit
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents BodySTaxStatus As C1.Win.C1TrueDBGrid.C1TrueDBDropdown
End Class
