' Validates a row of the invoice journal body grid before the grid commits it, then writes that
' row to trnInvoiceJournalBody. Quantity, amount, GST rate and HS code are checked first, then the
' sub-ledger and detail rules taken from BodyLCode; any failure shows a message and cancels. A
' lookup then finds undeleted body rows in the same transaction with the same currency and account
' key. mBodyAdd and the mDebit* fields (the edited row's old key) decide whether to reject, update
' in place, insert, or rewrite the row under a new key. When the key changes, matching item detail
' rows are moved to the new key as well, using the form-level SQL objects on sqlPrimaryCon.
Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each rejection sets e.Cancel and exits, so only the first failing check is reported. Nothing
    ''' is written to the database until every validation and the duplicate lookup have passed.
    ''' </summary>
    Private Sub TrueDBGridBody_BeforeUpdate(sender As Object, e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles TrueDBGridBody.BeforeUpdate
        Dim mijbNo As String
        Dim mNarrStr As String
        Dim mCheckStr As String

        mijbNo = ""
        mNarrStr = ""
        mCheckStr = ""
        ' xIJNOmodify is a class-level field that is cleared on every row validation; this handler
        ' does not read it.
        xIJNOmodify = ""

        ' mCheckStr is joined into the SQL text as a column name, not passed as a parameter, so it
        ' must stay a fixed column name. Every lookup and update below filters body rows by
        ' transaction through it.
        mCheckStr = "ijbTrnIDNo"

        ' Val reads the leading number of the text and returns 0 for blank or non-numeric text. So
        ' "" or "abc" fails here, while "5 kg" passes as 5. Zero and negative quantities are both
        ' rejected.
        If Val(TrueDBGridBody.Columns("Quantity").Text) <= 0 Then
            MsgBox("Quantity Must be value", MsgBoxStyle.OkOnly)
            e.Cancel = True          'Set e.Cancel to True to restore previous contents
            TrueDBGridBody.Focus()
            Exit Sub
        End If
        ' Amount follows the same above-zero rule. Unlike the GST checks below, the quantity and
        ' amount rejections return focus to the grid.
        If Val(TrueDBGridBody.Columns("Amount").Text) <= 0 Then
            MsgBox("Amount Must be value", MsgBoxStyle.OkOnly)
            e.Cancel = True          'Set e.Cancel to True to restore previous contents
            TrueDBGridBody.Focus()
            Exit Sub
        End If

        ' The GST fields are checked only when a rate is given, so a blank or zero rate needs no
        ' HS code. A rate of 18 passes this block if an HS code is present, while 100 or 150 is
        ' rejected.
        If Val(TrueDBGridBody.Columns("GSTRate").Text) > 0 Then
            If Val(TrueDBGridBody.Columns("GSTRate").Text) >= 100 Then
                MsgBox("GSTRate Not Equal Or Grater Than 100", MsgBoxStyle.OkOnly)
                e.Cancel = True          'Set e.Cancel to True to restore previous contents
                Exit Sub
            End If

            ' The HS code is required only for taxed lines. It is what the insert and both updates
            ' store in ijbDespatchTo.
            If TrueDBGridBody.Columns("HSCODE").Text = "" Then
                MsgBox("HSCODE Can Not Be Blank", MsgBoxStyle.OkOnly)
                e.Cancel = True          'Set e.Cancel to True to restore previous contents
                Exit Sub
            End If
        End If

        ' The requirements come from the current row of BodyLCode. Any value other than "NONE" in
        ' its third column (index 2) makes both the sub-ledger code and the sub-ledger name
        ' mandatory.
        If BodyLCode.Columns(2).Text <> "NONE" Then
            If TrueDBGridBody.Columns("SLCode").Text = "" Or IsDBNull(TrueDBGridBody.Columns("SLCode").Text) Then
                MsgBox("Select Sub Ledger Code", MsgBoxStyle.OkOnly)
                e.Cancel = True          'Set e.Cancel to True to restore previous contents
                TrueDBGridBody.Focus()
                Exit Sub
            End If

            If TrueDBGridBody.Columns("SubLedger").Text = "" Or IsDBNull(TrueDBGridBody.Columns("SubLedger").Text) Then
                MsgBox("Select Sub Ledger Name", MsgBoxStyle.OkOnly)
                e.Cancel = True          'Set e.Cancel to True to restore previous contents
                TrueDBGridBody.Focus()
                Exit Sub
            End If
        End If
        ' A "YES" in the fourth column (index 3) of BodyLCode makes the detail ledger code
        ' mandatory. Any other value lets DCode stay blank, and blank is then matched and stored
        ' as is.
        If BodyLCode.Columns(3).Text = "YES" Then
            If TrueDBGridBody.Columns("DCode").Text = "" Then
                MsgBox("Select Detail Ledger Code", MsgBoxStyle.OkOnly)
                e.Cancel = True          'Set e.Cancel to True to restore previous contents
                TrueDBGridBody.Focus()
                Exit Sub
            End If
        End If

        Dim mGrossAmount As Decimal = 0
        ' CalGrossAmount's result passes through Val, so a non-numeric result becomes 0 and is
        ' then replaced by 1 on the next line.
        mGrossAmount = Val(CalGrossAmount())
        ' A zero gross total is replaced by 1 so that the share calculation below never divides by
        ' zero. mGrossAmount is stored as ijbItemTotalAmount and is the divisor for each line's
        ' share of txtTotalAmount.
        mGrossAmount = IIf(mGrossAmount = 0, 1, mGrossAmount)

        ' When the header has no transaction id yet, GetInvoiceTrnIDNo is called before
        ' txtijTrnIDNo is read. That text box supplies @TrnIDNo for the lookup, the insert and
        ' every update.
        If txtijTrnIDNo.Text = "" Then
            GetInvoiceTrnIDNo()

        End If
        ' The lookup matches undeleted rows (DeleteCode empty or null) in the same transaction and
        ' currency whose ledger, sub-ledger, detail and cost codes all equal the grid row's. That
        ' combination acts as the row's key in every statement below. Only the number of rows
        ' returned is used.
        sqlString1 = "SELECT ijbType,ijbpohNo,ijbpohDate "
        sqlString1 += "From trnInvoiceJournalBody "
        sqlString1 += "Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And "
        sqlString1 += "" & mCheckStr & "=@TrnIDNo And  "
        sqlString1 += "ijbCurrencyCode=@CurrencyCode And "
        sqlString1 += "ijbDebitAccount=@LCode And  "
        sqlString1 += "ijbDebitSubAccount=@SLCode And "
        sqlString1 += "ijbDebitDetailCode=@DCode And "
        sqlString1 += "ijbDebitCostCode=@Cost "
        ' Clearing the tables first makes Fill build a fresh "mBodyExist" table. Otherwise rows
        ' from an earlier lookup would stay in it and be counted as matches.
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlClient.SqlCommand(sqlString1, sqlPrimaryCon)
        sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
        ' If() turns a Nothing currency code into "", so the parameter always has a value.
        sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
        sqlCommand.Parameters.AddWithValue("@LCode", TrueDBGridBody.Columns("LCode").Text)
        sqlCommand.Parameters.AddWithValue("@SLCode", TrueDBGridBody.Columns("SLCode").Text)
        sqlCommand.Parameters.AddWithValue("@DCode", TrueDBGridBody.Columns("DCode").Text)
        sqlCommand.Parameters.AddWithValue("@Cost", TrueDBGridBody.Columns("Cost").Text)
        sqlAdapter = New SqlClient.SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mBodyExist")
        ' Four outcomes follow. A match while adding is rejected. A match while editing is
        ' accepted only if it is the row being edited. No match while adding inserts a row. No
        ' match while editing rewrites the row, including its key columns.
        If sqlDataSet.Tables("mBodyExist").Rows.Count > 0 Then
            ' mBodyAdd is True for a new grid row, and a new row may not reuse a key already
            ' present in this transaction.
            If mBodyAdd = True Then
                MsgBox("Entry With These Specification Already Exists In This Voucher")
                e.Cancel = True
                Exit Sub
            Else
                ' mDebitLCode, mDebitSLCode, mDebitDCode and mDebitCostCode hold the key the
                ' edited row had before the change, and both update paths use them as WHERE
                ' values. If the grid still shows that key, the match is the row itself. Only
                ' quantities, amounts, unit, description and GST fields are then rewritten, and
                ' the key columns and item detail rows are left alone.
                If (TrueDBGridBody.Columns("LCode").Text = mDebitLCode) And (TrueDBGridBody.Columns("SLCode").Text = mDebitSLCode) And _
                (TrueDBGridBody.Columns("DCode").Text = mDebitDCode) And (TrueDBGridBody.Columns("Cost").Text = mDebitCostCode) Then

                    'Update trnInvoiceJournalBody 
                    sqlString = "Update trnInvoiceJournalBody Set " _
                    & "ijbItemUnit=@Unit, " _
                    & "ijbItemQuantity='" & IIf(IsDBNull(TrueDBGridBody.Columns("Quantity").Text) = True, 0, Val(TrueDBGridBody.Columns("Quantity").Text)) & "'," _
                    & "ijbItemRate='" & IIf(IsDBNull(TrueDBGridBody.Columns("Rate").Text) = True, 0, Val(TrueDBGridBody.Columns("Rate").Text)) & "'," _
                    & "ijbItemAmount='" & IIf(IsDBNull(TrueDBGridBody.Columns("Amount").Text) = True, 0, Val(TrueDBGridBody.Columns("Amount").Text)) & "'," _
                    & "ijbDiscount='" & IIf(IsDBNull(TrueDBGridBody.Columns("Discount%").Text) = True, 0, Val(TrueDBGridBody.Columns("Discount%").Text)) & "'," _
                    & "ijbItemNetAmount='" & IIf(IsDBNull(TrueDBGridBody.Columns("Net Amount").Text) = True, 0, Val(TrueDBGridBody.Columns("Net Amount").Text)) & "'," _
                    & "ijbItemTotalAmount=Convert(Decimal(18,3),'" & mGrossAmount & "')," _
                    & "ijbGrossAmount=Convert(Decimal(18,3)," & (IIf(IsDBNull(TrueDBGridBody.Columns("Net Amount").Text) = True, 0, Val(TrueDBGridBody.Columns("Net Amount").Text)) / mGrossAmount) * Val(txtTotalAmount.Text) & ")," _
                    & "ijbItemExtraDescription=@ExtraDescription, " _
                    & "ijbDespatchTo=@HSCode," _
                    & "ijbServiceTaxMRate='" & Val(TrueDBGridBody.Columns("GSTRate").Text) & "'," _
                    & "ijbServiceTaxMAmt='" & Val(TrueDBGridBody.Columns("GSTAmt").Text) & "'," _
                     & "EditCode=@EditCode," _
                    & "EditDate=GetDate()," _
                    & "TransDate=GetDate() " _
                    & "Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " _
                    & "" & mCheckStr & "=@TrnIDNo And  " _
                    & "ijbDebitAccount=@DebitLCode And  " _
                    & "ijbDebitSubAccount=@DebitSLCode And " _
                    & "ijbDebitDetailCode=@DebitDCode And " _
                    & "ijbDebitCostCode=@DebitCostCode And " _
                    & "ijbCurrencyCode=@CurrencyCode   "

                    ' ijbGrossAmount here is Net Amount / mGrossAmount * txtTotalAmount, converted
                    ' to Decimal(18,3) without Round. For example, net 1, gross total 3 and total
                    ' 100 give 33.333. ijbItemTotalAmount stores mGrossAmount itself, so after a
                    ' zero gross total it holds 1.
                    sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
                    sqlCommand.Parameters.AddWithValue("@Unit", TrueDBGridBody.Columns("Unit").Text.ToUpper)
                    sqlCommand.Parameters.AddWithValue("@ExtraDescription", TrueDBGridBody.Columns("Extra Description").Text)
                    sqlCommand.Parameters.AddWithValue("@HSCode", TrueDBGridBody.Columns("HSCODE").Text)
                    sqlCommand.Parameters.AddWithValue("@EditCode", If(mUserCode, ""))
                    sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                    sqlCommand.Parameters.AddWithValue("@DebitLCode", If(mDebitLCode, ""))
                    sqlCommand.Parameters.AddWithValue("@DebitSLCode", If(mDebitSLCode, ""))
                    sqlCommand.Parameters.AddWithValue("@DebitDCode", If(mDebitDCode, ""))
                    sqlCommand.Parameters.AddWithValue("@DebitCostCode", If(mDebitCostCode, ""))
                    sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
                    ' ExecuteReader runs the UPDATE. The reader is closed at once because an open
                    ' SqlDataReader would block the next command on sqlPrimaryCon.
                    sqlReader = sqlCommand.ExecuteReader
                    sqlReader.Close()
                Else
                    ' The grid now shows a key that another undeleted row of this transaction
                    ' already uses, so the edit is refused. This path reaches End Sub without an
                    ' explicit exit.
                    MsgBox("Entry With These Specification Already Exists In This Voucher")
                    e.Cancel = True
                End If

            End If
        Else

            ' No row has this key. A new grid row is inserted, and an edited row is rewritten
            ' under the new key.
            If mBodyAdd = True Then

                ' ijbTrnIDDate, ijbDate, ijbpohDate, ijbCheckedDate and ijbPassedDate go through
                ' Convert with style 103. The form's text boxes must therefore hold dates as
                ' dd/mm/yyyy; a different order either fails the conversion or stores another
                ' date.
                sqlString = "Insert InTo trnInvoiceJournalBody(" _
                  & "ijbTrnIDNo,ijbTrnIDDate,ijbNo,ijbDate,ijbDocNo,ijbDebitAccount,ijbDebitSubAccount,ijbDebitDetailCode,ijbDebitCostCode,ijbType," _
                  & "ijbpohNo,ijbpohDate,ijbProject,ijbProjectCode,ijbPartyCode,ijbIndentNo, " _
                  & "ijbItemUnit, ijbItemQuantity,ijbItemRate, ijbItemAmount,ijbDiscount,ijbItemNetAmount,ijbItemTotalAmount,ijbGrossAmount," _
                  & "ijbItemExtraDescription,ijbDespatchTo,ijbServiceTaxMRate,ijbServiceTaxMAmt, " _
                  & "ijbpoTotalAmount,ijbCurrencyCode, " _
                  & "ijbCheckedBy,ijbCheckedDate,ijbPassedBy,ijbPassedDate,ijbPreparedBy," _
                  & "EntryCode,EntryDate,TransDate) " _
                  & "Values (@TrnIDNo,Convert(DateTime,@TrnIDDate,103)," _
                  & "@No,Convert(DateTime,@Date,103),@DocNo,"

                sqlString += "@LCode,"
                sqlString += "@SLCode,"
                sqlString += "@DCode,"
                sqlString += "@Cost,"

                ' ijbProject and ijbProjectCode both receive @SiteCode, and further on
                ' ijbPreparedBy and EntryCode both receive @UserCode. A named parameter can appear
                ' more than once in the SQL text and is bound to one value.
                sqlString += "@Type,@OrderNo," _
                 & "Convert(DateTime,@OrderDate,103),@SiteCode," _
                & "@SiteCode,@PartyCode,"

                ' ijbIndentNo is always stored empty. The gross share is Net Amount / mGrossAmount
                ' * txtTotalAmount, rounded to 2 places. With net 250, mGrossAmount 1000 and total
                ' 1180, it gives 295. ijbpoTotalAmount gets the whole txtTotalAmount.
                sqlString += "'',@Unit, " _
                & "" & Val(TrueDBGridBody.Columns("Quantity").Text) & ",'" & Val(TrueDBGridBody.Columns("Rate").Text) & "'," _
                 & "'" & Val(TrueDBGridBody.Columns("Amount").Text) & "','" & Val(TrueDBGridBody.Columns("Discount%").Text) & "'," _
                  & "'" & Val(TrueDBGridBody.Columns("Net Amount").Text) & "'," & mGrossAmount & "," _
                & "Round(" & Convert.ToDecimal((IIf(IsDBNull(TrueDBGridBody.Columns("Net Amount").Text) = True, 0, Val(TrueDBGridBody.Columns("Net Amount").Text)) / mGrossAmount) * Val(txtTotalAmount.Text)) & ",2),@ExtraDescription," _
                           & "@HSCode,'" & Val(TrueDBGridBody.Columns("GSTRate").Text) & "','" & Val(TrueDBGridBody.Columns("GSTAmt").Text) & "'," _
                           & "'" & Val(txtTotalAmount.Text) & "',@CurrencyCode," _
                 & "@CheckedBy,Convert(DateTime,@CheckedDate,103)," _
                 & "@PassedBy,Convert(DateTime,@PassedDate,103)," _
                 & "@UserCode,@UserCode," _
                 & "GetDate(),GetDate())"

                ' Parameter names must match the placeholders in sqlString exactly. Quantity,
                ' rate, amount, discount, net, GST and the totals are not parameters; they are
                ' written into the text above through Val, so a blank cell is stored as 0.
                sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
                sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                sqlCommand.Parameters.AddWithValue("@TrnIDDate", txtijTrnIDDate.Text)
                ' mijbNo is only ever set to "", so ijbNo is always stored empty.
                sqlCommand.Parameters.AddWithValue("@No", mijbNo)
                sqlCommand.Parameters.AddWithValue("@Date", txtijDate.Text)
                sqlCommand.Parameters.AddWithValue("@DocNo", txtijDocNo.Text)
                sqlCommand.Parameters.AddWithValue("@LCode", TrueDBGridBody.Columns("LCode").Text)
                sqlCommand.Parameters.AddWithValue("@SLCode", TrueDBGridBody.Columns("SLCode").Text)
                sqlCommand.Parameters.AddWithValue("@DCode", TrueDBGridBody.Columns("DCode").Text)
                sqlCommand.Parameters.AddWithValue("@Cost", TrueDBGridBody.Columns("Cost").Text)
                sqlCommand.Parameters.AddWithValue("@Type", ddlijType.Text)
                sqlCommand.Parameters.AddWithValue("@OrderNo", ddlijOrderNo.Text)
                sqlCommand.Parameters.AddWithValue("@OrderDate", txtijOrderDate.Text)
                sqlCommand.Parameters.AddWithValue("@SiteCode", If(pSiteCode, ""))
                sqlCommand.Parameters.AddWithValue("@PartyCode", ddlijPartyCode.Text)
                sqlCommand.Parameters.AddWithValue("@Unit", TrueDBGridBody.Columns("Unit").Text.ToUpper)
                sqlCommand.Parameters.AddWithValue("@ExtraDescription", TrueDBGridBody.Columns("Extra Description").Text)
                sqlCommand.Parameters.AddWithValue("@HSCode", TrueDBGridBody.Columns("HSCODE").Text)
                ' Unlike the other currency parameters, this one calls Trim directly, so
                ' pCurrencyCode must not be Nothing when a row is inserted.
                sqlCommand.Parameters.AddWithValue("@CurrencyCode", pCurrencyCode.Trim)
                sqlCommand.Parameters.AddWithValue("@CheckedBy", If(mijCheckedBy, ""))
                sqlCommand.Parameters.AddWithValue("@CheckedDate", txtCheckedDate.Text)
                sqlCommand.Parameters.AddWithValue("@PassedBy", If(mijPassedBy, ""))
                sqlCommand.Parameters.AddWithValue("@PassedDate", txtPassedDate.Text)
                sqlCommand.Parameters.AddWithValue("@UserCode", If(mUserCode, ""))
                ' The INSERT takes effect through this call. The reader is closed right away and
                ' no value is read back from it.
                sqlReader = sqlCommand.ExecuteReader
                sqlReader.Close()
            Else
                ' The WHERE clause uses the old key from the mDebit* fields, while SET writes the
                ' grid's new key. This moves the edited row onto the combination the lookup found
                ' free. The gross share is worked out as in the in-place update, without rounding.
                sqlString = "Update trnInvoiceJournalBody Set " _
                & "ijbDebitAccount=@LCode," _
                & "ijbDebitSubAccount=@SLCode," _
                & "ijbDebitDetailCode=@DCode, " _
                & "ijbDebitCostCode=@Cost, " _
                & "ijbItemUnit=@Unit, " _
                 & "ijbItemQuantity='" & IIf(IsDBNull(TrueDBGridBody.Columns("Quantity").Text) = True, 0, Val(TrueDBGridBody.Columns("Quantity").Text)) & "'," _
                 & "ijbItemRate='" & IIf(IsDBNull(TrueDBGridBody.Columns("Rate").Text) = True, 0, Val(TrueDBGridBody.Columns("Rate").Text)) & "'," _
                 & "ijbItemAmount='" & IIf(IsDBNull(TrueDBGridBody.Columns("Amount").Text) = True, 0, Val(TrueDBGridBody.Columns("Amount").Text)) & "'," _
                 & "ijbDiscount='" & IIf(IsDBNull(TrueDBGridBody.Columns("Discount%").Text) = True, 0, Val(TrueDBGridBody.Columns("Discount%").Text)) & "'," _
                 & "ijbItemNetAmount='" & IIf(IsDBNull(TrueDBGridBody.Columns("Net Amount").Text) = True, 0, Val(TrueDBGridBody.Columns("Net Amount").Text)) & "'," _
                    & "ijbItemTotalAmount=Convert(Decimal(18,3),'" & mGrossAmount & "')," _
                   & "ijbGrossAmount=Convert(Decimal(18,3)," & (IIf(IsDBNull(TrueDBGridBody.Columns("Net Amount").Text) = True, 0, Val(TrueDBGridBody.Columns("Net Amount").Text)) / mGrossAmount) * Val(txtTotalAmount.Text) & ")," _
                  & "ijbItemExtraDescription=@ExtraDescription," _
                   & "ijbDespatchTo=@HSCode," _
                   & "ijbServiceTaxMRate='" & Val(TrueDBGridBody.Columns("GSTRate").Text) & "'," _
                   & "ijbServiceTaxMAmt='" & Val(TrueDBGridBody.Columns("GSTAmt").Text) & "'," _
                     & "EditCode=@EditCode," _
                    & "EditDate=GetDate()," _
                    & "TransDate=GetDate() " _
                    & "Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " _
                    & "" & mCheckStr & "=@TrnIDNo And  " _
                    & "ijbCurrencyCode=@CurrencyCode And " _
                    & "ijbDebitAccount=@DebitLCode And  " _
                    & "ijbDebitSubAccount=@DebitSLCode And " _
                    & "ijbDebitCostCode=@DebitCostCode And " _
                    & "ijbDebitDetailCode=@DebitDCode  "

                ' SqlClient binds parameters by name, so the order in which they are added does
                ' not need to follow their order in the SQL text.
                sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
                sqlCommand.Parameters.AddWithValue("@LCode", TrueDBGridBody.Columns("LCode").Text)
                sqlCommand.Parameters.AddWithValue("@SLCode", TrueDBGridBody.Columns("SLCode").Text)
                sqlCommand.Parameters.AddWithValue("@DCode", TrueDBGridBody.Columns("DCode").Text)
                sqlCommand.Parameters.AddWithValue("@Cost", TrueDBGridBody.Columns("Cost").Text)
                sqlCommand.Parameters.AddWithValue("@Unit", TrueDBGridBody.Columns("Unit").Text.ToUpper)
                sqlCommand.Parameters.AddWithValue("@ExtraDescription", TrueDBGridBody.Columns("Extra Description").Text)
                sqlCommand.Parameters.AddWithValue("@HSCode", TrueDBGridBody.Columns("HSCODE").Text)
                sqlCommand.Parameters.AddWithValue("@EditCode", If(mUserCode, ""))
                sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
                sqlCommand.Parameters.AddWithValue("@DebitLCode", If(mDebitLCode, ""))
                sqlCommand.Parameters.AddWithValue("@DebitSLCode", If(mDebitSLCode, ""))
                sqlCommand.Parameters.AddWithValue("@DebitCostCode", If(mDebitCostCode, ""))
                sqlCommand.Parameters.AddWithValue("@DebitDCode", If(mDebitDCode, ""))
                sqlReader = sqlCommand.ExecuteReader
                sqlReader.Close()
                'updating cost ledger entry in ItemDetail
                sqlString = "Update trnInvoiceJournalItemDetail Set " _
                  & "ijiBodyLCode=@LCode," _
                  & "ijiBodySLCode=@SLCode," _
                  & "ijiBodyDCode=@DCode, " _
                  & "ijiBodyCostCode=@Cost, " _
                  & "EditCode=@EditCode," _
                  & "EditDate=GetDate()," _
                  & "TransDate=GetDate() " _
                  & "        Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " _
                  & "        ijiTrnIDNo=@TrnIDNo And " _
                  & "        ijiBodyLCode=@DebitLCode  And " _
                  & "        ijiBodySLCode=@DebitSLCode  And " _
                  & "        ijiBodyDCode=@DebitDCode  And " _
                  & "        ijiBodyCostCode=@DebitCostCode "

                ' Item detail rows of this transaction that still carry the old body key are given
                ' the new one, so they stay linked to the body row that was just rekeyed. The
                ' update must use the same old key values as the body update, which is why both
                ' read the mDebit* fields.
                sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
                sqlCommand.Parameters.AddWithValue("@LCode", TrueDBGridBody.Columns("LCode").Text)
                sqlCommand.Parameters.AddWithValue("@SLCode", TrueDBGridBody.Columns("SLCode").Text)
                sqlCommand.Parameters.AddWithValue("@DCode", TrueDBGridBody.Columns("DCode").Text)
                sqlCommand.Parameters.AddWithValue("@Cost", TrueDBGridBody.Columns("Cost").Text)
                sqlCommand.Parameters.AddWithValue("@EditCode", If(mUserCode, ""))
                sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                sqlCommand.Parameters.AddWithValue("@DebitLCode", If(mDebitLCode, ""))
                sqlCommand.Parameters.AddWithValue("@DebitSLCode", If(mDebitSLCode, ""))
                sqlCommand.Parameters.AddWithValue("@DebitDCode", If(mDebitDCode, ""))
                sqlCommand.Parameters.AddWithValue("@DebitCostCode", If(mDebitCostCode, ""))
                ' No e.Cancel is set on any success path, so the grid commits the row once these
                ' statements have run.
                sqlReader = sqlCommand.ExecuteReader
                sqlReader.Close()

            End If
        End If
    End Sub

End Class
