' Implements the command buttons of an invoice journal form: locating an existing invoice through
' a drop-down, cancelling, refreshing, closing, and saving. cmdLocate_Click shows the drop-down
' list, and closing that list loads the chosen invoice through DisplayInvoice. cmdSave_Click
' validates the header fields, the tax registration numbers, the grid's GST footer, party codes,
' the accounting-year range and, when editing, every grid row, and then calls either ModifyRecord
' or AddRecord depending on xAddModifyState. Form-level state such as mDuringDisplay,
' pVoucherMode, sqlDataSet and sqlCommand is shared with the other members of this class.
Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

#Region "Handling Text Box"
#End Region

    Private Sub cmdLocate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLocate.Click
        'When there are no records in Database then No Locate

        If xNoRecords = True Then
            ' When xNoRecords is set, the list stays hidden and focus goes to cmdReturn, so there
            ' is nothing to pick from.
            MsgBox("Nothing To Locate")
            Me.ddlInvoiceJurnal.Visible = False
            Me.cmdReturn.Focus()
        Else
            ' The form is cleared before the list is shown, and mDuringDisplay stays True until an
            ' invoice is actually chosen in ddlInvoiceJournal_Close.
            ClearControl()
            Me.cmdCancel.Enabled = True
            mDuringDisplay = True
            Me.ddlInvoiceJurnal.Visible = True
            Me.ddlInvoiceJurnal.Enabled = True
            ddlInvoiceJurnal.Focus()
        End If

    End Sub
    Private Sub ddlInvoiceJournal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlInvoiceJurnal.GotFocus
        ' Comment: When Focus Received this Procedure is Called
        Me.ddlInvoiceJurnal.EditorBackColor = InColor
    End Sub
    Private Sub ddlInvoiceJournal_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlInvoiceJurnal.Close

        ' A SelectedIndex of -1 means the list closed with no row chosen, so nothing is loaded and
        ' mDuringDisplay stays True.
        If Not ddlInvoiceJurnal.SelectedIndex = -1 Then

            ' The key passed to DisplayInvoice comes from column 0 in VIEW mode and from column 2
            ' in every other mode.
            Select Case pVoucherMode
                Case "VIEW"
                    DisplayInvoice(ddlInvoiceJurnal.Columns(0).Text)
                Case Else
                    DisplayInvoice(ddlInvoiceJurnal.Columns(2).Text)
            End Select

            mDuringDisplay = False

        End If

    End Sub
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' The cancel steps run in this order: clear the values, reset the pink highlights, leave
        ' display mode, reset the variables, then re-enable input.
        ClearControl()
        WhiteControl()
        mDuringDisplay = False
        InitialiseVars()
        EnableControl()

    End Sub
    Private Sub cmdReturn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReturn.Click
        ' Comment : When Return Button Pressed Form Is Closed
        Me.Close()
    End Sub
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click

        ' Comment : Rebing Records in All Combo 
        ddListReBind()

        ' Comment : Clear All Controls In Form 
        ClearControl()

    End Sub
    ''' <summary>
    ''' Most field problems only raise mError and turn the field pink, so the user sees every such
    ''' field at once. The GST, amount, party, date and grid-row checks instead stop at the first
    ''' failure with their own message.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        Dim mError As Integer
        mError = 0

        ' Called before any validation, so it runs even when the save is later rejected.
        AttachGridBody()

        ' A blank or whitespace-only value counts as missing.
        If ddlijType.Text = "" Or IsDBNull(ddlijType.Text) Or Len(ddlijType.Text.Trim) = 0 Then
            Me.ddlijType.EditorBackColor = Color.LightPink
            mError = mError + 1
        End If

        If IsDBNull(Me.txtijDate.Value) Then
            Me.txtijDate.BackColor = Color.LightPink
            mError = mError + 1

        End If
        If IsDBNull(txtijOrderDate.Value) Then
            txtijOrderDate.BackColor = Color.LightPink
            mError = mError + 1

        End If
        If IsDBNull(txtijPartyBillDate.Value) Then
            txtijPartyBillDate.BackColor = Color.LightPink
            mError = mError + 1

        End If

        If txtijBilllDescription.Text = "" Or IsDBNull(txtijBilllDescription.Text) Or Len(txtijBilllDescription.Text.Trim) = 0 Then
            txtijBilllDescription.BackColor = Color.LightPink
            mError = mError + 1

        End If
        If txtijPartyBillNo.Text = "" Or IsDBNull(txtijPartyBillNo.Text) Or Len(txtijPartyBillNo.Text.Trim) = 0 Then
            txtijPartyBillNo.BackColor = Color.LightPink
            mError = mError + 1

        End If


        ' The party bill date is tested here a second time, this time on its text as well as its
        ' value, so an empty date can add two to mError.
        If txtijPartyBillDate.Text = "" Or IsDBNull(txtijPartyBillDate.Value) Or Len(txtijPartyBillDate.Text.Trim) = 0 Then
            txtijPartyBillDate.BackColor = Color.LightPink
            mError = mError + 1


        End If
        ' A missing party name turns the party code editor pink, not the name field.
        If ddlijPartyName.Text = "" Or IsDBNull(ddlijPartyName.Text) Or Len(ddlijPartyName.Text.Trim) = 0 Then
            Me.ddlijPartyCode.EditorBackColor = Color.LightPink
            mError = mError + 1
        ElseIf ddlijPartyCode.Text = "" Then
            ' When a name is given but the code is empty, GetNewRecordParty runs. The code is then
            ' tested against the list by chkPartyCode further down.
            GetNewRecordParty()
        End If


        If Me.txtijBillAmount.Text = "" Or IsDBNull(Me.txtijBillAmount.Text) Or Len(Me.txtijBillAmount.Text.Trim) = 0 Then
            Me.txtijBillAmount.BackColor = Color.LightPink
            mError = mError + 1

        End If
        If txtijDebitAmount.Text = "" Or IsDBNull(txtijDebitAmount.Text) Or Len(txtijDebitAmount.Text.Trim) = 0 Then
            txtijDebitAmount.BackColor = Color.LightPink
            mError = mError + 1

        End If

        ' Val reads the leading number of the text and gives 0 for text that is not a number. For
        ' example "250abc" becomes 250 and needs a VAT number, while "abc" becomes 0 and needs
        ' none.
        If Val(txtijVATTotal.Text) > 0 And txtijVATNo.Text = "" Then
            txtijVATNo.BackColor = Color.LightPink
            mError = mError + 1
        End If

        If Val(txtijServiceTotal.Text) > 0 And txtijServiceNo.Text = "" Then
            txtijServiceNo.BackColor = Color.LightPink
            mError = mError + 1
        End If
        If Val(txtijCustomTotal.Text) > 0 And txtijCustomRegnNo.Text = "" Then
            txtijCustomRegnNo.BackColor = Color.LightPink
            mError = mError + 1
        End If
        If Val(txtijOtherTaxTotal.Text) > 0 And txtijOtherTaxRegnNo.Text = "" Then
            txtijOtherTaxRegnNo.BackColor = Color.LightPink
            mError = mError + 1
        End If

        ' An empty order number is not an error here; it is saved as the text "NIL".
        If ddlijOrderNo.Text = "" Or IsDBNull(ddlijOrderNo.Text) Or Len(ddlijOrderNo.Text.Trim) = 0 Then
            ddlijOrderNo.Text = "NIL"

        End If

        If Me.TrueDBGridBody.RowCount > 0 Then
            ' If the grid's GSTAmt footer total is above zero, it must equal the other-tax total.
            ' For example, a footer of 180 with an other-tax total of 180 passes, but a total of
            ' 175 stops the save. Pink fields set above stay pink without the summary message.
            If Val(TrueDBGridBody.Columns("GSTAmt").FooterText) > 0 Then
                If Val(Me.txtijOtherTaxTotal.Text) <> Val(TrueDBGridBody.Columns("GSTAmt").FooterText) Then
                    MsgBox("GSTAmt Not Match")
                    Exit Sub
                End If
                If txtijOtherTaxRegnNo.Text = "" Then
                    MsgBox("GST No Can Not Be Blank")
                    Exit Sub
                End If
            End If
        End If


        ' Total, debit and payable amounts are all overwritten with the bill amount before being
        ' checked, so whatever the user typed in those fields is replaced.
        txtTotalAmount.Text = Me.txtijBillAmount.Text
        txtijDebitAmount.Text = Me.txtijBillAmount.Text
        txtijPayableAmount.Text = Me.txtijBillAmount.Text

        If Val(Me.txtijBillAmount.Text) > 0 Then
        Else
            MsgBox("Bill Amount Must Be Digit")
            Exit Sub
        End If
        If Val(Me.txtijPayableAmount.Text) <= 0 Then
            MsgBox("Payable Amount Must Be Digit")
            Exit Sub
        End If

        ' Only RECEIVE mode also requires a receipt number and date.
        Select Case pVoucherMode
            Case "RECEIVE"
                If txtijReceiptNo.Text = "" Then
                    txtijReceiptNo.BackColor = Color.LightPink
                    mError = mError + 1
                End If
                If IsDBNull(txtijReceiptDate.Value) Then
                    txtijReceiptDate.BackColor = Color.LightPink
                    mError = mError + 1
                End If
        End Select

        ' All pink-field problems from above are reported here with one message.
        If mError > 0 Then
            MsgBox("Mistakes In Pink Color Fields")
            Exit Sub
        End If

        ' chkPartyCode must return True for the code to be accepted, while chkPartyNameNotIn must
        ' return False for the name to be accepted.
        If Not chkPartyCode(ddlijPartyCode.Text) Then
            MsgBox("Select Party Code From List")
            Me.ddlijPartyCode.Focus()
            Exit Sub
        End If
        If chkPartyNameNotIn(ddlijPartyName.Text) Then
            MsgBox("Select Party Name From List")
            Me.ddlijPartyName.Focus()
            Exit Sub
        End If

        txtTotalAmount.Text = Me.txtijBillAmount.Text
        txtijDebitAmount.Text = Me.txtijBillAmount.Text
        txtijPayableAmount.Text = Me.txtijBillAmount.Text

        ' The invoice date must fall between tStartDate and tEndDate inclusive, so a date equal to
        ' tEndDate is accepted.
        If CDate(Me.txtijDate.Value) > CDate(tEndDate) Then
            MsgBox("Invoice Date Not In Accounting Year")

            Exit Sub
        End If

        If CDate(Me.txtijDate.Value) < CDate(tStartDate) Then
            MsgBox("Invoice Date Not In Accounting Year")

            Exit Sub
        End If

        If xAddModifyState = "Edit" Then
            If txtijDocNo.Text = "" Then
                MsgBox("This Invoice Number Can't be blank")
                Exit Sub
            End If
            If TrueDBGridBody.RowCount > 0 Then

                ' Each grid row needs a ledger code that chkLedgerCodeOnly does not reject. A
                ' sub-ledger code is also needed unless the ledger's subtype is "NONE", and a
                ' detail code unless GetBodyLedgerDetailCode returns "NO". The first failing row
                ' stops the save.
                For counter As Integer = 0 To TrueDBGridBody.RowCount - 1
                    If TrueDBGridBody.Item(counter, "LCode").ToString = "" Then
                        MsgBox("Ledger Code Can Not Be Blank")
                        Exit Sub
                    End If
                    If chkLedgerCodeOnly(TrueDBGridBody.Item(counter, "LCode").ToString) Then
                        MsgBox("Select Ledger Code From List")
                        Exit Sub
                    End If
                    If GetLedgerSubType(TrueDBGridBody.Item(counter, "LCode").ToString) <> "NONE" Then
                        If TrueDBGridBody.Item(counter, "SLCode").ToString <> "" Then
                            If Not chkBodySLCode(TrueDBGridBody.Item(counter, "LCode").ToString, "", TrueDBGridBody.Item(counter, "SLCode").ToString) Then
                                MsgBox("Select Sub Ledger Code From List Of LedgerCode (" & TrueDBGridBody.Item(counter, "LCode").ToString & ")")
                                Exit Sub
                            End If
                        Else
                            MsgBox("Sub Ledger Code Can Not Be Blank")
                            Exit Sub
                        End If
                    End If
                    If GetBodyLedgerDetailCode(TrueDBGridBody.Item(counter, "LCode").ToString) <> "NO" Then
                        If TrueDBGridBody.Item(counter, "DCode").ToString <> "" Then
                            If Not chkBodyDCode(TrueDBGridBody.Item(counter, "LCode").ToString, TrueDBGridBody.Item(counter, "DCode").ToString) Then
                                MsgBox("Select Ledger Detail From List Of LedgerCode (" & Me.TrueDBGridBody.Item(counter, "LCode").ToString & ")")
                                Exit Sub
                            End If
                        Else
                            MsgBox("Ledger Detail Can Not Be Blank")
                            Exit Sub
                        End If
                    End If
                Next
            End If
            ' ModifyRecord is called before the RECEIVE receipt-number check below, so that check
            ' only decides whether the control reset after it runs.
            ModifyRecord()
            Select Case pVoucherMode
                Case "VIEW"
                Case "RECEIVE"
                    If txtijReceiptNo.Text = "" Then
                        MsgBox("Tracking Number Can't Be Blank")
                        Exit Sub
                    End If
            End Select
            ' In the CHECK, CHECK SITE and PASS modes, controls are only disabled. In other modes
            ' the pink highlights are reset first.
            If pVoucherMode = "CHECK" Or pVoucherMode = "CHECK SITE" Or pVoucherMode = "PASS" Then
                DisableControl()

            Else
                WhiteControl()
                DisableControl()
            End If
        ElseIf xAddModifyState = "Add" Then
            ' The current user is recorded as the preparer before a new invoice is numbered and
            ' inserted.
            mijPreparedBy = mUserCode

            ' A document number is generated only when the user left it empty, so a typed number
            ' is kept and checked for duplicates below.
            If txtijDocNo.Text = "" Then
                GetInvoiceNo()

            End If

            ' The duplicate check compares the document number and currency, ignoring rows whose
            ' DeleteCode is non-empty. It reuses the shared sqlDataSet, so any tables it held
            ' before are dropped.
            sqlString = "Select ijNo from trnInvoiceJournal" & " Where ijDocNo=@ijDocNo" _
                          & "  And ijCurrencyCode=@ijCurrencyCode And (Len(DeleteCode)=0 OR DeleteCode Is Null)"
            sqlDataSet.Tables.Clear()
            sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
            sqlCommand.Parameters.AddWithValue("@ijDocNo", txtijDocNo.Text)
            sqlCommand.Parameters.AddWithValue("@ijCurrencyCode", pCurrencyCode)
            sqlAdapter = New SqlClient.SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "trnCheck")
            If sqlDataSet.Tables("trnCheck").Rows.Count > 0 Then
                MsgBox("This Invoice Number Already Exist")
                Exit Sub
            End If

            ' After a successful insert the form is fully reset and the lists are rebound, so a
            ' further new invoice can be entered straight away.
            AddRecord()
            MsgBox(" Invoice No : -  " & txtijDocNo.Text & " Insert Successfully ")
            ClearControl()
            WhiteControl()
            InitialiseVars()
            ddListReBind()
            AttachGridBody()
        End If
    End Sub
    ''' <summary>
    ''' Sums the item quantities of the body rows that match the current transaction id, order
    ''' number and currency, ignoring rows whose DeleteCode is non-empty. It returns True only when
    ''' that sum is above zero. The aggregate query always yields one row, and its value is NULL
    ''' when no rows match, which gives False.
    ''' </summary>
    Private Function checkQuantity()
        Dim mindex As String = ""

        mindex = "ijTrnIDNo"

        sqlString = "Select Sum(ijbItemQuantity) As ijbItemQuantity " & _
                    "From trnInvoiceJournalBody  " & _
                    "      Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And        " & mindex & "=@ijTrnIDNo And       " & _
                    "  ijbpohNo=@ijbpohNo And ijbCurrencyCode=@ijbCurrencyCode "

        ' Clearing the shared dataset drops any tables left by earlier queries before "mPOQty" is
        ' filled.
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@ijTrnIDNo", txtijTrnIDNo.Text)
        sqlCommand.Parameters.AddWithValue("@ijbpohNo", ddlijOrderNo.Text)
        sqlCommand.Parameters.AddWithValue("@ijbCurrencyCode", pCurrencyCode)
        sqlAdapter = New SqlClient.SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mPOQty")

        If Not IsDBNull(sqlDataSet.Tables("mPOQty").Rows(0).Item("ijbItemQuantity")) Then

            If sqlDataSet.Tables("mPOQty").Rows(0).Item("ijbItemQuantity") <= 0 Then

                Return False
            Else
                Return True
            End If
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Copies the bill amount into the payable, debit and total fields, then returns its numeric
    ''' value through Val. For example "1500.75" returns 1500.75, while an empty or non-numeric text
    ''' returns 0.
    ''' </summary>
    Public Function CalGrossAmount() As Double

        txtijPayableAmount.Text = Me.txtijBillAmount.Text
        txtijDebitAmount.Text = Me.txtijBillAmount.Text
        txtTotalAmount.Text = Me.txtijBillAmount.Text
        Return Val(txtijDebitAmount.Text)
    End Function

End Class
