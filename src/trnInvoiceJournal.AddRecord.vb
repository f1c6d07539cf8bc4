' Saves a new invoice journal entry and brings its body and item-detail rows into line with it,
' all over the form's primary connection. AddRecord runs five statements in a fixed order: insert
' the header, mark it checked and passed, stamp the body lines, spread the total over the body
' lines, and stamp the item-detail rows. Every statement reuses the class-level sqlString,
' sqlCommand and sqlReader fields. Parameters go through AddTextParameter only after each new
' command is built, and each reader is closed before the next command. GetIjNoModify reads an
' existing journal number and rebuilds it with the current site code into xIJNOmodify.
Imports System.Data.SqlClient

Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rows in the four updates are found by transaction ID, currency and a DeleteCode that is
    ''' empty or null. An update that matches no rows changes nothing and raises no error.
    ''' </summary>
    Protected Sub AddRecord()
        ' Holds the gross amount that later serves as the divisor when the total is spread over
        ' the body lines.
        Dim mGrossAmount As Double
        ' Text fields are bound as parameters, but amounts are written into the SQL as Val of the
        ' text box. Val reads only leading numeric characters, so "12abc" gives 12 and "abc" gives
        ' 0. Date parameters are dd/mm/yyyy text converted with style 103. Both ijProject and
        ' ijProjectCode receive the site code, and a parameter such as @SiteCode may appear
        ' several times while being added once. EntryCode repeats the preparer, and EntryDate and
        ' TransDate take the server clock.
        sqlString = "Insert Into trnInvoiceJournal" & _
               "(ijTrnIDNo,ijTrnIDDate,ijNo,ijDocNo,ijDate,ijType,ijProject,ijProjectCode,ijOrderNo,ijOrderDate,ijPartyCode," & _
               "ijPartyBillNo,ijPartyBillDate,ijBillDescription,ijArabicDescription,ijBillAmount,ijGrossAmount,ijDeductionAmount,ijPayableAmount,ijExciseTotal,ijExciseNo,ijCSTTotal,ijCSTNo,ijServiceTotal,ijServiceNo,ijVATTotal,ijVATNo," & _
               " ijCustomTotal,ijCustomNo,ijOtherTaxTotal,ijOtherTaxRegnNo,ijReceiptNo,ijReceiptDate, ijCurrencyCode,ijPreparedBy,EntryCode,EntryDate,TransDate)" & _
               " Values(" & _
               "@TrnIDNo," & _
               "Convert(DateTime,@TrnIDDate,103)," & _
               "@IjNo," & _
               "@DocNo," & _
               "Convert(DateTime,@IjDate,103)," & _
               "@IjType," & _
               "@SiteCode," & _
               "@SiteCode," & _
               "@OrderNo," & _
               "Convert(DateTime,@OrderDate,103)," & _
               "@PartyCode," & _
               "@PartyBillNo," & _
               "Convert(DateTime,@PartyBillDate,103)," & _
               "@BillDescription," & _
               "''," & _
               "Convert(Decimal(18,3)," & _
               "'" & Val(txtijBillAmount.Text) & "')," & _
               "Convert(Decimal(18,3)," & _
               "'" & Val(CalGrossAmount()) & "')," & _
               "Convert(Decimal(18,3)," & _
               "'" & Val(txtijDeductionAmount.Text) & "')," & _
               "Convert(Decimal(18,3)," & _
               "'" & Val(txtijPayableAmount.Text) & "')," & _
               "Convert(Decimal(18,3)," & _
               "'" & Val(txtijExciseTotal.Text) & "')," & _
               "@CustomRegnNo," & _
               "Convert(Decimal(18,3),0)," & _
               "''," & _
               "Convert(Decimal(18,3)," & _
               "'" & Val(txtijServiceTotal.Text) & "')," & _
               "@ServiceNo," & _
               "Convert(Decimal(18,3)," & _
               "'" & Val(txtijVATTotal.Text) & "')," & _
               "@VATNo," & _
               "Convert(Decimal(18,3)," & _
               "'" & Val(txtijCustomTotal.Text) & "')," & _
               "@CustomRegnNo," & _
               "Convert(Decimal(18,3)," & _
               "'" & Val(txtijOtherTaxTotal.Text) & "')," & _
               "@OtherTaxRegnNo," & _
               "@ReceiptNo," & _
               "Convert(Datetime," & _
               "@ReceiptDate,103)," & _
               "@CurrencyCode," & _
               "@PreparedBy," & _
               "@PreparedBy,GetDate(),GetDate())"
        ' The command runs on sqlPrimaryCon, which must already be open for ExecuteReader to
        ' succeed.
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        AddTextParameter("@TrnIDNo", txtijTrnIDNo.Text)
        AddTextParameter("@TrnIDDate", txtijTrnIDDate.Text)
        ' If xijNo is Nothing, AddTextParameter stores an empty string rather than a null.
        AddTextParameter("@IjNo", xijNo)
        AddTextParameter("@DocNo", txtijDocNo.Text)
        AddTextParameter("@IjDate", txtijDate.Text)
        AddTextParameter("@IjType", ddlijType.Text)
        AddTextParameter("@SiteCode", pSiteCode)
        AddTextParameter("@OrderNo", ddlijOrderNo.Text)
        AddTextParameter("@OrderDate", txtijOrderDate.Text)
        AddTextParameter("@PartyCode", ddlijPartyCode.Text)
        AddTextParameter("@PartyBillNo", txtijPartyBillNo.Text)
        AddTextParameter("@PartyBillDate", txtijPartyBillDate.Text)
        AddTextParameter("@BillDescription", txtijBilllDescription.Text)
        AddTextParameter("@CustomRegnNo", txtijCustomRegnNo.Text)
        AddTextParameter("@ServiceNo", txtijServiceNo.Text)
        AddTextParameter("@VATNo", txtijVATNo.Text)
        AddTextParameter("@OtherTaxRegnNo", txtijOtherTaxRegnNo.Text)
        AddTextParameter("@ReceiptNo", txtijReceiptNo.Text)
        AddTextParameter("@ReceiptDate", txtijReceiptDate.Text)
        AddTextParameter("@CurrencyCode", pCurrencyCode)
        ' The preparer comes from mUserCode, while the checker and passer in the later updates
        ' come from pUserCode.
        AddTextParameter("@PreparedBy", mUserCode.Trim)
        ' The reader is used only to execute the insert. Closing it at once frees the connection,
        ' which without multiple active result sets can serve one open reader at a time.
        sqlReader = sqlCommand.ExecuteReader
        sqlReader.Close()

        ' Marks the new header as checked and passed by the current user on the journal date, with
        ' the passed amount taken from the debit amount box.
        sqlString = "Update trnInvoiceJournal Set " & _
                              "ijPassedAmount=Convert(Decimal(18,3)," & _
                              "'" & Val(txtijDebitAmount.Text) & "')," & _
                              "ijCheckedBy=@UserCode," & _
                              "ijCheckedDate=Convert(Datetime,@IjDate,103)," & _
                              "ijPassedBy=@UserCode," & _
                              "ijPassedDate=Convert(Datetime,@IjDate,103) Where " & _
                              "ijTrnIDNo=@TrnIDNo And " & _
                              "Convert(DateTime,ijTrnIDDate,103)=Convert(DateTime,@TrnIDDate,103) And " & _
                              "(Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                              "ijCurrencyCode=@CurrencyCode"
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        AddTextParameter("@UserCode", pUserCode.Trim)
        AddTextParameter("@IjDate", txtijDate.Text)
        AddTextParameter("@TrnIDNo", txtijTrnIDNo.Text)
        AddTextParameter("@TrnIDDate", txtijTrnIDDate.Text)
        AddTextParameter("@CurrencyCode", pCurrencyCode)
        sqlReader = sqlCommand.ExecuteReader
        sqlReader.Close()

        ' Copies the header's document number, journal number and date onto each non-deleted body
        ' line of the same transaction and currency.
        sqlString = "Update trnInvoiceJournalBody Set " & _
                              "ijbDocNo=@DocNo," & _
                              "ijbNo=@IjNo," & _
                              "ijbDate=Convert(DateTime,@IjDate,103)," & _
                              "ijbCheckedBy=@UserCode," & _
                              "ijbCheckedDate=Convert(Datetime,@IjDate,103)," & _
                              "ijbPassedBy=@UserCode," & _
                              "ijbPassedDate=Convert(Datetime,@IjDate,103) Where " & _
                              "ijbTrnIDNo=@TrnIDNo And " & _
                              "Convert(DateTime,ijbTrnIDDate,103)=Convert(DateTime,@TrnIDDate,103) And " & _
                              "(Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                              "ijbCurrencyCode=@CurrencyCode"
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        AddTextParameter("@DocNo", txtijDocNo.Text)
        AddTextParameter("@IjNo", xijNo)
        AddTextParameter("@IjDate", txtijDate.Text)
        AddTextParameter("@UserCode", pUserCode.Trim)
        AddTextParameter("@TrnIDNo", txtijTrnIDNo.Text)
        AddTextParameter("@TrnIDDate", txtijTrnIDDate.Text)
        AddTextParameter("@CurrencyCode", pCurrencyCode)
        sqlReader = sqlCommand.ExecuteReader
        sqlReader.Close()

        mGrossAmount = Val(CalGrossAmount)
        ' The substituted 1 is also written as ijbItemTotalAmount on every matching body line.
        mGrossAmount = IIf(mGrossAmount = 0, 1, mGrossAmount)

        ' Spreads the invoice total over the body lines in proportion to each line's net amount.
        ' For example, with mGrossAmount = 1000, a line net of 250 and a total of 1200, the line
        ' gets a gross of 300. A gross of 0 is replaced by 1, as in the line's own update, so
        ' nothing divides by zero.
        sqlString = "Update trnInvoiceJournalBody Set " & _
                               "ijbProjectCode=@SiteCode," & _
                               "ijbPartyCode=@PartyCode," & _
                               "ijbItemTotalAmount=Convert(Decimal(18,3)," & _
                               "'" & mGrossAmount & "')," & _
                               "ijbGrossAmount=Convert(Decimal(18,3)," & _
                               "((ijbItemNetAmount/" & mGrossAmount & ")*" & Val(txtTotalAmount.Text) & "))," & _
                               "ijbpoTotalAmount='" & Val(txtTotalAmount.Text) & "' Where " & _
                               " ijbTrnIDNo=@TrnIDNo And " & _
                               "       Convert(DateTime,ijbTrnIDDate,103)=Convert(DateTime,@TrnIDDate,103) And " & _
                               "       (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                               "       ijbCurrencyCode=@CurrencyCode"
        ' ijbpoTotalAmount receives the total as quoted text, the same value that multiplies each
        ' line's share.
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        AddTextParameter("@SiteCode", pSiteCode)
        AddTextParameter("@PartyCode", ddlijPartyCode.Text)
        AddTextParameter("@TrnIDNo", txtijTrnIDNo.Text)
        AddTextParameter("@TrnIDDate", txtijTrnIDDate.Text)
        AddTextParameter("@CurrencyCode", pCurrencyCode)
        sqlReader = sqlCommand.ExecuteReader
        sqlReader.Close()

        ' Unlike the header and body updates, this one does not match on the transaction date.
        ' Every non-deleted item-detail row with this transaction ID and currency is stamped.
        sqlString = "Update trnInvoiceJournalItemDetail Set " & _
                               "       ijiDocNo=@DocNo," & _
                               "       ijiNo=@IjNo," & _
                               "       ijiDate=Convert(DateTime,@IjDate,103)," & _
                               "       ijiCheckedBy=@UserCode," & _
                               "       ijiCheckedDate=Convert(Datetime,@IjDate,103)," & _
                               "       ijiPassedBy=@UserCode," & _
                               "       ijiPassedDate=Convert(Datetime,@IjDate,103) " & _
                               "       Where ijiTrnIDNo=@TrnIDNo And " & _
                               "       (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                               "       ijiCurrencyCode=@CurrencyCode"
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        AddTextParameter("@DocNo", txtijDocNo.Text)
        AddTextParameter("@IjNo", xijNo)
        AddTextParameter("@IjDate", txtijDate.Text)
        AddTextParameter("@UserCode", pUserCode.Trim)
        AddTextParameter("@TrnIDNo", txtijTrnIDNo.Text)
        AddTextParameter("@CurrencyCode", pCurrencyCode)
        sqlReader = sqlCommand.ExecuteReader
        sqlReader.Close()
    End Sub

    ''' <summary>
    ''' The body is empty, so calling it changes no data.
    ''' </summary>
    Protected Sub ModifyRecord()
    End Sub

    ''' <summary>
    ''' If no row matches, xIJNOmodify keeps whatever value it had before. If several rows match,
    ''' only the first is used.
    ''' </summary>
    Private Sub GetIjNoModify()
        ' Clears every table in the shared data set, not just trnIjNoModify, so tables filled by
        ' earlier queries are lost.
        sqlDataSet.Tables.Clear()
        sqlString = "Select ijNo from trnInvoiceJournal " & _
                    "Where ijTrnIDNo=@TrnIDNo " & _
                    " And (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                    " And ijCurrencyCode=@CurrencyCode "
        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
        AddTextParameter("@TrnIDNo", txtijTrnIDNo.Text)
        AddTextParameter("@CurrencyCode", pCurrencyCode)
        sqlAdapter = New SqlClient.SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "trnIjNoModify")
        If sqlDataSet.Tables("trnIjNoModify").Rows.Count > 0 Then
            ' Keeps characters 0–5 of the trimmed number, puts pSiteCode in place of characters
            ' 6–10, and keeps the ten characters from index 11. A 21-character number comes back
            ' as its first six characters, then the site code, then its last ten. A number shorter
            ' than 21 characters makes Substring throw ArgumentOutOfRangeException.
            xIJNOmodify = sqlDataSet.Tables("trnIjNoModify").Rows(0)("ijNo").ToString.Trim.Substring(0, 6) & pSiteCode & sqlDataSet.Tables("trnIjNoModify").Rows(0)("ijNo").ToString.Trim.Substring(11, 10)
        End If
    End Sub

    Private Sub AddTextParameter(ByVal name As String, ByVal value As String)
        ' Adds to whichever command sqlCommand currently holds, so it must be called after that
        ' command is created. A null value becomes an empty string, so no parameter is ever sent
        ' as DBNull. AddWithValue infers a string type from the value.
        sqlCommand.Parameters.AddWithValue(name, If(value, ""))
    End Sub
End Class
