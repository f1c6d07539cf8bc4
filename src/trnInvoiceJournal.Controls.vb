' Drives the invoice journal form's controls according to pVoucherMode and pUserType, both of
' which most methods here branch on. ddListReBind queries trnInvoiceJournal by site and currency
' parameters and binds the result to the ddlInvoiceJurnal lookup, setting xNoRecords, then rebinds
' the party, order, ledger, cost, item and rate dropdowns through the Bind helpers. ClearControl
' blanks the entry fields and grids, and InitialiseVars puts the form in the "Add" state and
' finishes by calling EnableControl, whose settings DisableControl reverses for the editable
' fields. GetNextRecord steps the serial part of txtijDocNo and reloads the invoice through
' DisplayInvoice. Closing the order-number dropdown copies the chosen order's number and date into
' the form, and for type OTHER also fills the party bill and receipt fields.
Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
    End Sub

    ''' <summary>
    ''' Moves to a neighbouring document by adding xTrigger to the four-digit serial at positions
    ''' 10-13 of txtijDocNo, keeping the first ten characters, and then loads that document with
    ''' DisplayInvoice. ENTRY, CHECK SITE and any mode not listed leave the number alone. The
    ''' trimmed text needs at least 14 characters, or Substring throws. Example: a serial of 0041
    ''' with xTrigger 1 gives Val("0041") = 41, then 42, padded back to "0042". The result is not
    ''' clamped, so 9999 + 1 writes a five-digit serial.
    ''' </summary>
    Private Sub GetNextRecord(ByVal xTrigger As Integer)
        Select Case pVoucherMode
            Case "ENTRY"
            Case "CHECK SITE"
                Exit Sub
            Case "CHECK"
                If txtijDocNo.Text.Length > 0 Then
                    ' Val reads only the leading digits of the four-character slice and returns 0
                    ' when none are found.
                    Dim m As Integer = Val(txtijDocNo.Text.Trim.Substring(10, 4)) + xTrigger
                    txtijDocNo.Text = txtijDocNo.Text.Substring(0, 10) + m.ToString.PadLeft(4, "0")
                    DisplayInvoice(txtijDocNo.Text)
                End If
            Case "PASS"
                If txtijDocNo.Text.Trim.Length > 0 Then
                    Dim m As Integer = Val(txtijDocNo.Text.Trim.Substring(10, 4)) + xTrigger
                    txtijDocNo.Text = txtijDocNo.Text.Substring(0, 10) + m.ToString.PadLeft(4, "0")
                    DisplayInvoice(txtijDocNo.Text)
                End If
            Case "VIEW"
                If txtijDocNo.Text.Trim.Length > 0 Then
                    Dim m As Integer = Val(txtijDocNo.Text.Trim.Substring(10, 4)) + xTrigger
                    txtijDocNo.Text = txtijDocNo.Text.Substring(0, 10) + m.ToString.PadLeft(4, "0")
                    DisplayInvoice(txtijDocNo.Text)
                End If
            Case "VIEWCS"
                If txtijDocNo.Text.Trim.Length > 0 Then
                    Dim m As Integer = Val(txtijDocNo.Text.Trim.Substring(10, 4)) + xTrigger
                    txtijDocNo.Text = txtijDocNo.Text.Substring(0, 10) + m.ToString.PadLeft(4, "0")
                    DisplayInvoice(txtijDocNo.Text)
                End If
            Case "AUDIT"
                If txtijDocNo.Text.Trim.Length > 0 Then
                    Dim m As Integer = Val(txtijDocNo.Text.Trim.Substring(10, 4)) + xTrigger
                    txtijDocNo.Text = txtijDocNo.Text.Substring(0, 10) + m.ToString.PadLeft(4, "0")
                    DisplayInvoice(txtijDocNo.Text)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Steps forward one serial through GetNextRecord.
    ''' </summary>
    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetNextRecord(1)
    End Sub

    ''' <summary>
    ''' Steps back one serial through GetNextRecord.
    ''' </summary>
    Private Sub cmdPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GetNextRecord(-1)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Reloads the ddlInvoiceJurnal lookup from trnInvoiceJournal for the current mode, then
    ''' rebinds every dependent dropdown. The mode picks both the sort column, which also becomes
    ''' the first selected column, and the base filter.
    ''' </summary>
    Private Sub ddListReBind()
        Dim tempOrder As String = ""
        Dim tempCondition As String = ""

        Select Case pVoucherMode

            Case "ENTRY"
                tempOrder = "ijOrderNo"
                ' ENTRY lists only passed invoices (ijPassedBy not null and not empty) whose tax
                ' provision is 'NO', empty or null. mvoucherCondition is appended here and again
                ' when the statement is assembled, so in ENTRY and VIEW it occurs twice in the
                ' WHERE clause.
                tempCondition = " ijProject=@SiteCode  And ijCurrencyCode=@CurrencyCode And (ijPassedBy Is Not Null And Len(ijPassedBy) > 0) And (ijTaxProvision='NO' OR Len(ijTaxProvision)=0 Or ijTaxProvision Is Null ) " + mvoucherCondition

            Case "RECEIVE"
                tempOrder = "ijOrderNo"
                ' RECEIVE lists passed invoices for the site that have no receipt number yet. It
                ' does not filter on currency.
                tempCondition = "ijProject=@SiteCode And (Len(LTrim(RTrim(ijPassedBy))) > 0 And ijPassedBy Is Not Null) And (ijReceiptNo Is Null Or Len(ijReceiptNo)=0) "

            Case "VIEW"
                tempOrder = "ijDocNo"
                ' VIEW lists every passed invoice for the site and currency, sorted by document
                ' number.
                tempCondition = "ijProject=@SiteCode And ijCurrencyCode=@CurrencyCode And (Len(LTrim(RTrim(ijPassedBy))) > 0 And ijPassedBy Is Not Null)  " + mvoucherCondition

        End Select

        If pVoucherMode = "ENTRY" Then
            ' Style 103 in Convert gives dd/mm/yyyy text. OrderDate is NULL when the order number
            ' is 'NIL' or empty. BillAmount shows ijPassedAmount once ijCheckedBy is filled, and
            ' ijBillAmount otherwise.
            sqlString = "SELECT  " &
                              tempOrder & "              As OrderNo, " &
                      "      Case When (ijOrderNo='NIL' Or Len(ijOrderNo)=0) Then NULL Else Convert(VarChar(10),ijOrderDate,103) End As OrderDate, " &
                               "       ijDocNo                                  As BillNo, " &
                               "      Convert(VarChar(10),ijDate,103)          As Date, " &
                               "      ijProjectCode                            As 'ProjectCode', " &
                               "      ijPartyCode                              As PartyCode, " &
                               "      ijPartyBillNo                            As PartyBillNo, " &
                               "      Case When (Len(LTrim(RTrim(ijCheckedBy))) > 0 And ijCheckedBy Is Not Null) Then ijPassedAmount Else ijBillAmount End" &
                               "            As BillAmount, " &
                               "      ijType                                   As Type " &
                               "       From trnInvoiceJournal " &
                               "       Where " &
                                 tempCondition + mvoucherCondition &
                               "  Order By " &
                               tempOrder + ""
        ElseIf pVoucherMode = "RECEIVE" Then
            ' Same column layout as ENTRY: the order number comes first and the bill number third.
            sqlString = "SELECT  " &
                          tempOrder & "              As OrderNo, " &
                  "      Case When (ijOrderNo='NIL' Or Len(ijOrderNo)=0) Then NULL Else Convert(VarChar(10),ijOrderDate,103) End As OrderDate, " &
                           "       ijDocNo                                  As BillNo, " &
                           "      Convert(VarChar(10),ijDate,103)          As Date, " &
                           "      ijProjectCode                            As 'ProjectCode', " &
                           "      ijPartyCode                              As PartyCode, " &
                           "      ijPartyBillNo                            As PartyBillNo, " &
                           "      Case When (Len(LTrim(RTrim(ijCheckedBy))) > 0 And ijCheckedBy Is Not Null) Then ijPassedAmount Else ijBillAmount End" &
                               "            As BillAmount, " &
                           "      ijType                                   As Type " &
                           "       From trnInvoiceJournal " &
                           "       Where " &
                             tempCondition + mvoucherCondition &
                           "  Order By " &
                           tempOrder + ""
        Else
            ' Here the sort column is selected first under the alias BillNo; in VIEW that column
            ' is ijDocNo, and the order number moves to third place.
            sqlString = "SELECT  " &
                          tempOrder & "                 As BillNo, " &
                          "      Convert(VarChar(10),ijDate,103)          As Date, " &
                          "      ijOrderNo                                As OrderNo, " &
                  "      Case When (ijOrderNo='NIL' Or Len(ijOrderNo)=0) Then NULL Else Convert(VarChar(10),ijOrderDate,103) End As OrderDate, " &
                           "       ijProjectCode                            As 'ProjectCode', " &
                           "      ijPartyCode                              As PartyCode, " &
                           "      ijPartyBillNo                            As PartyBillNo, " &
                           "      Case When (Len(LTrim(RTrim(ijCheckedBy))) > 0 And ijCheckedBy Is Not Null) Then ijPassedAmount Else ijBillAmount End" &
                               "            As BillAmount, " &
                           "      ijType                                   As Type " &
                           "       From trnInvoiceJournal " &
                           "       Where " &
                             tempCondition + mvoucherCondition &
                           "  Order By " &
                           tempOrder + ""
        End If

        'creating DataBase Command ( sql)
        sqlDataSet.Tables.Clear()
        ' The site and currency values go in as parameters rather than being joined into the SQL
        ' text. If() turns a Nothing value into an empty string.
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@SiteCode", If(pSiteCode, ""))
        sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))

        sqlAdapter = New SqlClient.SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        ' The Tables.Clear above empties the set before this Fill, so "mTrn" is the only table and
        ' Tables(0) below refers to it. Fill opens and closes sqlPrimaryCon if it is closed.
        sqlAdapter.Fill(sqlDataSet, "mTrn")

        Dim mTRNDataTable As DataTable

        ' xNoRecords is set to True when the query returns no rows; in that case the lookup keeps
        ' its previous source.
        If sqlDataSet.Tables("mTrn").Rows.Count > 0 Then
            mTRNDataTable = sqlDataSet.Tables(0)

            With ddlInvoiceJurnal
                .ClearItems()
                .EditorBackColor = InColor
                .AutoCompletion = True
                .AutoDropDown = True

                .Height = 5000
                .DataSource = mTRNDataTable

                ' The widths apply by position to the nine selected columns, so reordering the
                ' SELECT lists changes which column gets which width.
                .Splits(0).DisplayColumns(0).Width = 200
                .Splits(0).DisplayColumns(1).Width = 100
                .Splits(0).DisplayColumns(2).Width = 130
                .Splits(0).DisplayColumns(3).Width = 100
                .Splits(0).DisplayColumns(4).Width = 100
                .Splits(0).DisplayColumns(5).Width = 100
                .Splits(0).DisplayColumns(6).Width = 100
                .Splits(0).DisplayColumns(7).Width = 100
                .Splits(0).DisplayColumns(8).Width = 70
                .Refresh()
            End With
            xNoRecords = False
        Else
            xNoRecords = True
        End If

        'rebinding the party code
        BindPartyCode("SUB", ddlijPartyCode, ddlijPartyName)
        ' The party code and party name lists are bound against each other, and both editors are
        ' then blanked. The order list is rebound for the type currently shown in ddlijType.
        BindPartyName("SUB", ddlijPartyName, ddlijPartyCode)
        BindOrderNo(ddlijType.Text, ddlijOrderNo)
        ddlijPartyCode.Text = ""
        ddlijPartyName.Text = ""

        BindCSTVATType(TDDCSTVAT)

        BindRateDD(TDDExcise)
        BindRateDD(TDDSaleType)
        BindYesNoDD(TDDPrint)
        BindBodyLCode("", "", BodyLCode)
        BindBodyLedger("", "", BodyLedger)

        BindDDCostCode(BodyDDCostCode)

        BindDDCostName(BodyDDCostName)
        BindCSTVATType(TDDCSTVAT)
        BindRateDD(TDDExcise)

        BindTDDCoinCurrency(TDDCurrencyDet)
        BindDDItemCodeFull(TDDItemCodeDet)
        BindTDDCoinCountry(TDDCountryDet)
        BindDDItemNameFull(TDDItemNameDet)
        BindDDCoinStamp(TDDCoinStamp)

        BindDDHSNCode(BodySTaxStatus)

    End Sub
    ''' <summary>
    ''' Resets the form for a new entry. When today falls strictly between tEndDate and
    ''' tExtendedDate, the transaction date defaults to tEndDate; on either boundary day or outside
    ''' the window it defaults to Now.
    ''' </summary>
    Protected Sub ClearControl()
        txtijDate.Enabled = True
        If Date.Today.Date > tEndDate And Date.Today.Date < tExtendedDate Then
            txtijTrnIDDate.Value = tEndDate
        Else
            txtijTrnIDDate.Value = Now
        End If
        txtijDocNo.Text = ""
        txtijTrnIDNo.Text = ""
        ddlijOrderNo.Text = ""
        ddlijPartyCode.Text = ""
        ddlijPartyName.Text = ""
        txtijPartyBillNo.Text = ""
        txtijBilllDescription.Text = ""
        txtijBillAmount.Text = ""
        txtijExciseTotal.Text = ""
        txtijCustomRegnNo.Text = ""
        txtijServiceTotal.Text = ""
        txtijServiceNo.Text = ""
        txtijVATTotal.Text = ""
        txtijVATNo.Text = ""
        txtijCustomTotal.Text = ""
        txtijCustomRegnNo.Text = ""
        txtijOtherTaxTotal.Text = ""
        txtijOtherTaxRegnNo.Text = ""
        txtijDeductionAmount.Text = ""
        txtijDebitAmount.Text = ""
        txtijPayableAmount.Text = ""
        txtijPreparedBy.Text = ""
        txtijCheckedBy.Text = ""
        txtijPassedBy.Text = ""
        ' The total, discount, round-off, net and other-charge fields are reset to 0 rather than
        ' blank.
        txtTotalAmount.Text = 0

        TxtDiscount.Text = 0
        TxtRoundOff.Text = 0
        TxtNetAmount.Text = 0
        TxtOtherCharges.Text = 0
        TrueDBGridBody.DataSource = Nothing
        TrueDBGridItemDetail.DataSource = Nothing
        ' The remembered checked-by and passed-by names are cleared along with their text boxes.
        mijPassedBy = ""
        mijCheckedBy = ""
        txtCheckedDate.Enabled = True
        txtPassedDate.Enabled = True
        ' The checked and passed dates are cleared to DBNull and end up disabled whatever their
        ' state was before.
        txtCheckedDate.Value = DBNull.Value
        txtPassedDate.Value = DBNull.Value
        txtCheckedDate.Enabled = False
        txtPassedDate.Enabled = False

        txtijReceiptDate.Value = DBNull.Value
        txtijReceiptNo.Text = ""

        chkUpdateItem.Checked = False
    End Sub
    ''' <summary>
    ''' Opens the entry fields for editing. The order number and date stay locked in VIEW, AUDIT and
    ''' VIEWCS, and the total-taxes field is always locked. In VIEW, an ADMIN user also gets the
    ''' debit amount.
    ''' </summary>
    Protected Sub EnableControl()
        If pVoucherMode = "VIEW" Or pVoucherMode = "AUDIT" Or pVoucherMode = "VIEWCS" Then

            ddlijOrderNo.Enabled = False
            txtijOrderDate.Enabled = False
        Else
            ddlijOrderNo.Enabled = True
            txtijOrderDate.Enabled = True
        End If

        ddlijPartyCode.Enabled = True
        ddlijPartyName.Enabled = True
        txtijPartyBillNo.Enabled = True
        txtijPartyBillDate.Enabled = True
        txtijBilllDescription.Enabled = True
        txtijBillAmount.Enabled = True
        txtijExciseTotal.Enabled = True
        txtijCustomRegnNo.Enabled = True
        txtijServiceTotal.Enabled = True
        txtijServiceNo.Enabled = True
        txtijVATNo.Enabled = True
        txtijVATTotal.Enabled = True
        TxtTotalTaxes.Enabled = False
        If pVoucherMode = "VIEW" Then
            If pUserType = "ADMIN" Then
                txtijDebitAmount.Enabled = True

                txtijBillAmount.Enabled = True
            End If

        End If
    End Sub
    ''' <summary>
    ''' Locks the header and tax fields. Deduction and debit amounts are locked too, except for an
    ''' ADMIN in VIEW, who gets the debit amount enabled and keeps the deduction amount's current
    ''' state.
    ''' </summary>
    Protected Sub DisableControl()
        txtijDocNo.Enabled = False
        ddlijOrderNo.Enabled = False
        txtijOrderDate.Enabled = False
        ddlijPartyCode.Enabled = False
        ddlijPartyName.Enabled = False
        txtijPartyBillNo.Enabled = False
        txtijPartyBillDate.Enabled = False
        txtijBilllDescription.Enabled = False
        txtijBillAmount.Enabled = False
        txtijExciseTotal.Enabled = False
        txtijCustomRegnNo.Enabled = False
        txtijServiceTotal.Enabled = False
        txtijServiceNo.Enabled = False
        txtijVATTotal.Enabled = False
        txtijVATNo.Enabled = False
        If pVoucherMode = "VIEW" Then
            If pUserType = "ADMIN" Then
                txtijDebitAmount.Enabled = True

            Else
                txtijDeductionAmount.Enabled = False
                txtijDebitAmount.Enabled = False
            End If
        Else
            txtijDeductionAmount.Enabled = False
            txtijDebitAmount.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Sets the editors back to a white background; the dropdowns take the colour through
    ''' EditorBackColor instead of BackColor.
    ''' </summary>
    Protected Sub WhiteControl()
        txtijDocNo.BackColor = Color.White
        txtijDate.BackColor = Color.White
        ddlijType.EditorBackColor = Color.White
        ddlijOrderNo.EditorBackColor = Color.White
        txtijOrderDate.BackColor = Color.White
        ddlijPartyCode.EditorBackColor = Color.White
        ddlijPartyName.EditorBackColor = Color.White
        txtijPartyBillNo.BackColor = Color.White
        txtijPartyBillDate.BackColor = Color.White
        txtijBilllDescription.BackColor = Color.White
        txtijBillAmount.BackColor = Color.White
        txtijDeductionAmount.BackColor = Color.White
        txtijDebitAmount.BackColor = Color.White
        txtijExciseTotal.BackColor = Color.White
        txtijCustomRegnNo.BackColor = Color.White
        txtijServiceTotal.BackColor = Color.White
        txtijServiceNo.BackColor = Color.White
        txtijVATNo.BackColor = Color.White
        txtijOtherTaxRegnNo.BackColor = Color.White
        txtijReceiptNo.BackColor = Color.White
        txtijReceiptDate.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Caps how many characters the user can type into each field.
    ''' </summary>
    Protected Sub MaxLengthControl()
        txtijDocNo.MaxLength = 25
        ddlijOrderNo.MaxLength = 200
        txtijPartyBillNo.MaxLength = 30
        txtijBillAmount.MaxLength = 18
        txtijExciseTotal.MaxLength = 20
        txtijCustomRegnNo.MaxLength = 20
        txtijServiceTotal.MaxLength = 20
        txtijServiceNo.MaxLength = 20
        txtijVATTotal.MaxLength = 20
        txtijVATNo.MaxLength = 20
        txtijDeductionAmount.MaxLength = 18
        txtijDebitAmount.MaxLength = 18
        txtijOtherTaxRegnNo.MaxLength = 20
        txtijReceiptNo.MaxLength = 140
    End Sub
    ''' <summary>
    ''' Puts the form in "Add" state with Save and Cancel enabled and Delete disabled. Locate is
    ''' unavailable in ENTRY, and the invoice lookup is hidden. EnableControl runs last so that its
    ''' mode-based locks are what the form ends with.
    ''' </summary>
    Protected Sub InitialiseVars()
        xAddModifyState = "Add"
        cmdSave.Enabled = True
        cmdCancel.Enabled = True
        cmdDelete.Enabled = False
        cmdSave.Text = "Save"

        If pVoucherMode = "ENTRY" Then
            cmdLocate.Enabled = False
        Else
            cmdLocate.Enabled = True
        End If

        ddlInvoiceJurnal.Visible = False
        ddlijType.Enabled = True
        EnableControl()
    End Sub
    Private Sub ddlijOrderNo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlijOrderNo.GotFocus
        ' InColor marks the focused dropdown; LostFocus restores OutColor.
        ddlijOrderNo.EditorBackColor = InColor
    End Sub

    Private Sub ddlijOrderNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ddlijOrderNo.KeyPress
        ' Enter (Chr(13)) is turned into a Tab keystroke, so the user moves to the next control
        ' without submitting anything.
        If e.KeyChar = Chr(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' When a row is picked, column 1 of that row is read as the order date and rebuilt as
    ''' day/month/year with no zero padding (day 5 of month 3 gives "5/3/..."). Column 0 becomes the
    ''' order number, then displayOrderDetails runs before AttachGridBody.
    ''' </summary>
    Private Sub ddlijOrderNo_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlijOrderNo.Close
        If Not ddlijOrderNo.SelectedIndex = -1 Then
            txtijOrderDate.Value = DatePart(DateInterval.Day, ddlijOrderNo.Columns(1).Value) & _
                             "/" & DatePart(DateInterval.Month, ddlijOrderNo.Columns(1).Value) & "/" & _
                             DatePart(DateInterval.Year, ddlijOrderNo.Columns(1).Value)
            ddlijOrderNo.Text = ddlijOrderNo.Columns(0).Text
            displayOrderDetails()
            AttachGridBody()
        End If
        ' For type OTHER, and even when no row was picked, the order number and order date also
        ' become the party bill number and date, the receipt date is copied from the document
        ' date, and the receipt number is set to "NIL".
        If ddlijType.Text = "OTHER" Then
            txtijPartyBillNo.Text = ddlijOrderNo.Text
            txtijPartyBillDate.Value = txtijOrderDate.Value
            txtijReceiptDate.Value = txtijDate.Value
            txtijReceiptNo.Text = "NIL"
        End If
    End Sub

    Private Sub ddlijOrderNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlijOrderNo.LostFocus
        ddlijOrderNo.EditorBackColor = OutColor
    End Sub
End Class
