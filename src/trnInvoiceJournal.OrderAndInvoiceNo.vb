' Invoice journal form code that loads a purchase order's header and party details into the entry
' fields and handles Enter-key and focus behaviour for the date and type fields. It also builds
' the next transaction ID and invoice number from a prefix plus a four-digit counter. All queries
' share the form's sqlString, sqlCommand, sqlAdapter and sqlDataSet, so each routine clears the
' dataset's tables before filling its own named table. For type "OTHER", the bill and receipt
' fields are filled from the order number and dates whenever either date field is left.
Imports System
Imports System.Drawing
Imports System.Drawing.Printing

Imports System.Windows.Forms
Imports C1.Win.C1TrueDBGrid

Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the order chosen in ddlijOrderNo (first column) and copies its header, project and
    ''' party tax numbers into the form. Orders with a DeleteCode or with pohPermissionRequired =
    ''' 'YES' are not returned, and neither are deleted parties, so such an order leaves the fields
    ''' untouched.
    ''' </summary>
    Private Sub displayOrderDetails()
        sqlString = "Select * From " & _
                        "(Select * From " & _
                        "(Select * From " & _
                        "(SELECT * From trnPurchaseOrderHead " & _
                        "       Where pohNo=@pohNo And " & _
                        "       (Len(DeleteCode)=0 Or DeleteCode Is Null) And " & _
                        "        (pohPermissionRequired Is Null Or pohPermissionRequired<>'YES')) As A1 Left Join " & _
                        "(Select ProjectCode,ProjectName From mstProject) As A2 On A1.pohSite=A2.ProjectCode) As B1 Left Join " & _
                        "(Select PartyName,PartyCode,PartyVatRegnNumber,PartyServiceTaxRegnNumber,PartyExciseRegnNumber," & _
                        "PartyCSTRegnNumber " & _
                        "       From mstParty Where (Len(DeleteCode)=0 Or DeleteCode Is Null)) As B2 On " & _
                        "       B1.pohPartyCode=B2.PartyCode) As AA "
        ' Clearing first matters because Fill adds rows to an existing "mTrn1" table, and Rows(0)
        ' must be this order's row.
        sqlDataSet.Tables.Clear()
        sqlCommand = New System.Data.SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@pohNo", ddlijOrderNo.Columns(0).Text)
        sqlAdapter = New System.Data.SqlClient.SqlDataAdapter

        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTrn1")

        ' An unknown or filtered-out order number exits here and leaves the fields and buttons in
        ' their current state.
        If sqlDataSet.Tables("mTrn1").Rows.Count <= 0 Then
            Exit Sub
        Else
            ' Each value is the trimmed text of the first row; a NULL column converts to an empty
            ' string through ToString.
            txtijOrderDate.Value = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("pohDate").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("pohDate").ToString.Trim)
            ddlijType.Text = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("pohType").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("pohType").ToString.Trim)
            ddlijPartyCode.Text = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("pohPartyCode").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("pohPartyCode").ToString.Trim)
            ddlijPartyName.Text = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyName").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyName").ToString.Trim)
            txtijCustomRegnNo.Text = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyExciseRegnNumber").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyExciseRegnNumber").ToString.Trim)
            txtijVATNo.Text = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyVatRegnNumber").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyVatRegnNumber").ToString.Trim)
            txtijServiceNo.Text = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyServiceTaxRegnNumber").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyServiceTaxRegnNumber").ToString.Trim)
            txtijExciseTotal.Text = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("pohExciseAmt").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("pohExciseAmt").ToString.Trim)
            txtijServiceTotal.Text = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("pohServiceTaxAmt").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("pohServiceTaxAmt").ToString.Trim)
            txtijVATTotal.Text = IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("pohVATAmt").ToString), DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("pohVATAmt").ToString.Trim)
            If pVoucherMode = "ENTRY" Then
            End If
            txtijDebitAmount.Enabled = True
            txtijPartyBillNo.Enabled = True
            txtijPartyBillDate.Enabled = True
            txtijBillAmount.Enabled = True
            txtijBilllDescription.Enabled = True
            txtijExciseTotal.Enabled = True
            txtijServiceTotal.Enabled = True
            ' A tax registration field is unlocked only when that tax has an amount and the party
            ' has no number on file. For example, pohVATAmt "1200.00" with a NULL
            ' PartyVatRegnNumber gives Val = 1200 and an empty VAT number, so txtijVATNo is
            ' enabled.
            If Val(txtijExciseTotal.Text) > 0 And txtijCustomRegnNo.Text.Trim.Length = 0 Then
                txtijCustomRegnNo.Enabled = True
            End If
            If Val(txtijVATTotal.Text) > 0 And txtijVATNo.Text.Trim.Length = 0 Then
                txtijVATNo.Enabled = True
            End If
            If Val(txtijServiceTotal.Text) > 0 And txtijServiceNo.Text.Trim.Length = 0 Then
                txtijServiceNo.Enabled = True
            End If

            cmdCancel.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Each field's GotFocus/LostFocus pair switches its background between InColor and OutColor to
    ''' mark the field being edited.
    ''' </summary>
    Private Sub txtijOrderDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtijOrderDate.GotFocus
        txtijOrderDate.BackColor = InColor
    End Sub
    Private Sub txtijOrderDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijOrderDate.KeyPress
        ' Enter applies the "OTHER" defaults and then tabs on. The TAB also raises LostFocus,
        ' which applies the same defaults again with the same values.
        If e.KeyChar = Chr(13) Then
            If ddlijType.Text = "OTHER" Then
                txtijPartyBillNo.Text = ddlijOrderNo.Text
                txtijPartyBillDate.Value = txtijOrderDate.Value
                txtijReceiptDate.Value = txtijDate.Value
                txtijReceiptNo.Text = "NIL"
            End If

            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtijOrderDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtijOrderDate.LostFocus
        txtijOrderDate.BackColor = OutColor
        ' For "OTHER" orders, the bill takes the order number and order date, the receipt takes
        ' the journal date, and the receipt number is set to "NIL".
        If ddlijType.Text = "OTHER" Then
            txtijPartyBillNo.Text = ddlijOrderNo.Text
            txtijPartyBillDate.Value = txtijOrderDate.Value
            txtijReceiptDate.Value = txtijDate.Value
            txtijReceiptNo.Text = "NIL"
        End If
    End Sub
    Private Sub ddlijType_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlijType.Close
        ' A SelectedIndex of -1 means the list closed with no choice, so the type stays editable
        ' and the grid is not attached.
        If ddlijType.SelectedIndex = -1 Then Exit Sub

        ' Locking the type after the first choice keeps the grid attached by AttachGridBody
        ' consistent with the type letter later used for numbering.
        ddlijType.Enabled = False
        AttachGridBody()

        ddlijPartyCode.Focus()
    End Sub
    Private Sub ddlijType_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlijType.GotFocus
        ddlijType.EditorBackColor = InColor
    End Sub
    Private Sub ddlType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ddlijType.KeyPress
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub ddlType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlijType.LostFocus
        ddlijType.EditorBackColor = OutColor
    End Sub
    Private Sub txtijDate_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtijDate.GotFocus
        txtijDate.BackColor = InColor
    End Sub
    Private Sub txtijDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtijDate.KeyPress
        If e.KeyChar = Chr(13) Then
            If ddlijType.Text = "OTHER" Then
                txtijPartyBillNo.Text = ddlijOrderNo.Text
                txtijPartyBillDate.Value = txtijOrderDate.Value
                txtijReceiptDate.Value = txtijDate.Value
                txtijReceiptNo.Text = "NIL"
            End If

            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txtijDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtijDate.LostFocus
        txtijDate.BackColor = OutColor
        If ddlijType.Text = "OTHER" Then
            txtijPartyBillNo.Text = ddlijOrderNo.Text
            txtijPartyBillDate.Value = txtijOrderDate.Value
            txtijReceiptDate.Value = txtijDate.Value
            txtijReceiptNo.Text = "NIL"
        End If
    End Sub

    ''' <summary>
    ''' Builds txtijTrnIDNo as prefix + counter, where the prefix is the zero-padded five-character
    ''' user code, the type's first letter (M, L or O), pSiteCode and the yyyyMMdd of
    ''' txtijTrnIDDate. txtijTrnIDDate must hold text that CType can convert to a Date.
    ''' </summary>
    Private Sub GetInvoiceTrnIDNo()
        Dim xRecNo As Integer
        Dim xRecNo1, xTrnNo, xTrnNo1 As String

        xRecNo1 = ""
        xTrnNo1 = ""
        xTrnNo = ""

        If ddlijType.Text.ToUpper.Substring(0, 1) = "M" Then
            xTrnNo1 = "M"
        ElseIf ddlijType.Text.ToUpper.Substring(0, 1) = "L" Then
            xTrnNo1 = "L"
        ElseIf ddlijType.Text.ToUpper.Substring(0, 1) = "O" Then
            xTrnNo1 = "O"
        End If

        ' The query compares Left(ijTrnIDNo,19), so a match needs a 19-character prefix: 5 for the
        ' user code, 1 letter, 5 for the site and 8 for the date.
        xTrnNo = pUserCode.PadLeft(5, "0") & xTrnNo1 & pSiteCode & CType(txtijTrnIDDate.Text, Date).Year.ToString & CType(txtijTrnIDDate.Text, Date).Month.ToString.PadLeft(2, "0") & CType(txtijTrnIDDate.Text, Date).Day.ToString.PadLeft(2, "0")

        'Getting MaxTrnRefNo
        sqlString = "Select Max(Right(ijTrnIDNo,4)) AS IDNo From trnInvoiceJournal " & _
                    "Where Left(ijTrnIDNo,19)=@TrnNo And " & _
                    "ijCurrencyCode=@CurrencyCode"

        sqlDataSet.Tables.Clear()
        sqlCommand = New System.Data.SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@TrnNo", xTrnNo)
        sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
        sqlAdapter = New System.Data.SqlClient.SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTrnNoD")

        ' Max over no rows still returns one row with NULL, which becomes an empty string and Val
        ' 0. The first number for a prefix therefore gets "0001", while a stored maximum of "0041"
        ' gives "0042".
        xRecNo = Val(sqlDataSet.Tables("mTrnNoD").Rows(0).Item("IDNo").ToString.Trim)
        If xRecNo = 0 Then
            xRecNo = 1
        Else
            xRecNo = xRecNo + 1
        End If
        xRecNo1 = xRecNo.ToString.PadLeft(4, "0")
        txtijTrnIDNo.Text = xTrnNo + xRecNo1

        ' After the ID is assigned, the padded user code is passed with the body and item-detail
        ' table names and their ID columns to DeleteNoHeadInvoiceJournal.
        DeleteNoHeadInvoiceJournal(pUserCode.PadLeft(5, "0"), "trnInvoiceJournalBody", "ijbTrnIDNo")
        DeleteNoHeadInvoiceJournal(pUserCode.PadLeft(5, "0"), "trnInvoiceJournalItemDetail", "ijiTrnIDNo")
    End Sub
    ''' <summary>
    ''' Builds the invoice number in xijNo and its shorter display form in txtijDocNo, using a
    ''' monthly counter per type letter, site and currency that is taken from txtijDate.
    ''' </summary>
    Private Sub GetInvoiceNo()
        Dim xRecNo As Integer
        Dim xRecNo1, xTrnNo, xTrnNo1 As String

        xRecNo1 = ""
        xTrnNo1 = ""
        xTrnNo = ""

        If ddlijType.Text.ToUpper.Substring(0, 1) = "M" Then
            xTrnNo1 = "M"
        ElseIf ddlijType.Text.ToUpper.Substring(0, 1) = "L" Then
            xTrnNo1 = "L"
        ElseIf ddlijType.Text.ToUpper.Substring(0, 1) = "O" Then
            xTrnNo1 = "O"
        End If

        ' The search key is letter + site + yyyyMM. The SQL rebuilds the same key from a stored
        ' ijNo as characters 1–6 plus 12–17, which lines up with the xijNo layout below when
        ' pSiteCode has five characters.
        xTrnNo = xTrnNo1 & pSiteCode & CType(txtijDate.Text, Date).Year.ToString & CType(txtijDate.Text, Date).Month.ToString.PadLeft(2, "0")

        'Getting MaxTrnRefNo
        sqlString = "Select Max(Right(ijNo,4)) AS IDNo From trnInvoiceJournal " & _
                    "Where Left(ijno,6)+Substring(ijNo,12,6)=@TrnNo And " & _
                    "ijCurrencyCode=@CurrencyCode"

        sqlDataSet.Tables.Clear()
        sqlCommand = New System.Data.SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@TrnNo", xTrnNo)
        sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
        sqlAdapter = New System.Data.SqlClient.SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTrnNoD")

        xRecNo = Val(sqlDataSet.Tables("mTrnNoD").Rows(0).Item("IDNo").ToString.Trim)
        If xRecNo = 0 Then
            xRecNo = 1
        Else
            xRecNo = xRecNo + 1
        End If
        xRecNo1 = xRecNo.ToString.PadLeft(4, "0")

        ' The layout is letter, site, site again, yyyyMM and the four-digit counter, which makes
        ' 21 characters for a five-character site.
        xijNo = xTrnNo1 & pSiteCode & pSiteCode & CType(txtijDate.Text, Date).Year.ToString & CType(txtijDate.Text, Date).Month.ToString.PadLeft(2, "0") & xRecNo1
        ' Substring(13, 8) takes the last two year digits, the month and the counter. With a
        ' five-character site, type "OTHER" and counter 7, the result is "O" + site + "yyMM0007".
        txtijDocNo.Text = xijNo.Trim.Substring(0, 1) + pSiteCode + xijNo.Trim.Substring(13, 8)
    End Sub
End Class
