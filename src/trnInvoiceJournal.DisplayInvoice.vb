' Loads one invoice journal record into the form and sets which controls and buttons the user can
' reach, depending on the current voucher mode. DisplayInvoice builds a query whose filter depends
' on pVoucherMode, binds the site, document number and currency as parameters, and reads the first
' returned row into text boxes, date controls and form fields. Dates are blanked when empty or
' dated in year 1900 or earlier, amounts are reformatted to two decimals for INR and three
' otherwise, and a tax total is summed. It then calls form helpers such as EnableControl,
' DisableControl, AttachGridBody and ClearControl, and works on shared state such as sqlDataSet,
' sqlCommand, the button controls and the p-prefixed settings, leaving the form in edit state when
' a row is found.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports SellaTec.SPL_Module
Imports C1.Win.C1TrueDBGrid
Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' xTrnIDNo is matched against ijDocNo, not ijTrnIDNo. When no row matches, the form is cleared
    ''' and locked instead of filled, and mTotalOldAmount stays at the zero set below.
    ''' </summary>
    Private Sub DisplayInvoice(ByVal xTrnIDNo As String)
        Dim xOrderByField, xLCondition As String
        ' mTotalOldAmount is reset first, so a failed lookup never leaves the previous record's
        ' amount behind for later code to compare against.
        xOrderByField = "ijDocNo" : xLCondition = "" : mTotalOldAmount = 0

        ' Each condition ends with " And " because the key comparison is appended straight after
        ' it in the query. The key column is ijDocNo in every mode, so @TrnIDNo is matched
        ' against the document number; a mode not listed adds no condition.
        Select Case pVoucherMode
            Case "ENTRY"
                xOrderByField = "ijDocNo" : xLCondition = "ijProject=@SiteCode And (Len(LTrim(RTrim(ijPassedBy))) > 0 And ijPassedBy Is Not Null)" & " And "
            Case "RECEIVE"
                xOrderByField = "ijDocNo" : xLCondition = "ijProject=@SiteCode And (Len(LTrim(RTrim(ijPassedBy))) > 0 And ijPassedBy Is Not Null)" & " And (ijReceiptNo Is Null Or Len(ijReceiptNo)=0) And "
            ' CHECK SITE and CHECK build the same filter: records of the site that nobody has
            ' checked yet, where a blank or all-space ijCheckedBy counts as unchecked.
            Case "CHECK SITE"
                xOrderByField = "ijDocNo" : xLCondition = "ijProject=@SiteCode And (ijCheckedBy Is Null or Len(Ltrim(Rtrim(ijCheckedBy)))=0)" & " And "
            Case "CHECK"
                xOrderByField = "ijDocNo" : xLCondition = "ijProject=@SiteCode And (ijCheckedBy Is Null or Len(Ltrim(Rtrim(ijCheckedBy)))=0)" & " And "
            Case "PASS"
                xOrderByField = "ijDocNo" : xLCondition = "ijProject=@SiteCode And (Len(LTrim(RTrim(ijCheckedBy))) > 0 And ijCheckedBy Is Not Null) And (ijPassedBy Is Null Or Len(ijPassedBy) = 0)" & " And "
            ' APPROVE needs a passer and a tax provision that is 'NO', empty or NULL. Unlike the
            ' other modes, ijPassedBy is tested with Len and no trimming.
            Case "APPROVE"
                xOrderByField = "ijDocNo" : xLCondition = " ijProject=@SiteCode " & " And (ijPassedBy Is Not Null And Len(ijPassedBy) > 0)" & " And (ijTaxProvision='NO' OR Len(ijTaxProvision)=0 Or ijTaxProvision Is Null )" & " And "
            Case "VIEW"
                xOrderByField = "ijDocNo" : xLCondition = "ijProject=@SiteCode" & " And (Len(LTrim(RTrim(ijPassedBy))) > 0 And ijPassedBy Is Not Null)" & " And "
            Case "VIEWCS"
                xOrderByField = "ijDocNo" : xLCondition = "ijProject=@SiteCode" & " And (Len(LTrim(RTrim(ijCheckedBy))) = 0 Or ijCheckedBy Is Null)" & " And "
            ' AUDIT also needs AuditDate to be NULL, so a record drops out of this mode once an
            ' audit date is stored.
            Case "AUDIT"
                xOrderByField = "ijDocNo" : xLCondition = "ijProject=@SiteCode" & " And (Len(LTrim(RTrim(ijCheckedBy))) > 0 And ijCheckedBy Is Not Null)" & " And AuditDate Is Null And "
            ' APPVIEW has only spaces as its condition. The Where clause then holds only the
            ' document number and currency, so any site's record can be loaded.
            Case "APPVIEW"
                xOrderByField = "ijDocNo" : xLCondition = "  "
            ' PRINT adds no condition and behaves like APPVIEW for the lookup.
            Case "PRINT"


        End Select

        ' The query nests five left joins on the invoice row. Project and party names come only
        ' from master rows whose DeleteCode is empty or NULL. mstEmployee is joined three times,
        ' giving pCode/pName for the preparer, cCode/cName for the checker and dCode/dName for the
        ' passer. A receipt date whose year is 1900 or earlier is turned into NULL. If a join
        ' matches several master rows, the result has several rows, and only the first is read
        ' below.
        sqlString = "Select * From (Select * From (Select * From (Select * From (Select * From (" _
                  & "Select ijTrnIDNo,ijTrnIDDate,ijDocNo,ijNo,ijDate,ijType,ijProjectCode,ijOrderNo,ijOrderDate," _
                  & "ijPartyCode,ijPartyBillNo,ijPartyBillDate,ijBillDescription,ijArabicDescription,ijTaxProvision," _
                  & " ijBillAmount, ijExciseTotal, ijExciseNo, ijCSTTotal, ijCSTNo, ijServiceTotal, ijServiceNo, ijVATTotal, ijVATNo, " _
                  & "ijMaterialRecDate,ijDeductionAmount,ijPassedAmount,ijPayableAmount,ijReceiptNo," _
                  & "case when datepart(year,Convert(Datetime,ijReceiptDate,103))>1900 Then ijReceiptDate else NULL End As ijReceiptDate," _
                  & "ijPreparedBy,ijCheckedBy,ijCheckedDate,ijPassedBy,ijPassedDate,ijWithMaterial,ijCustomTotal,ijCustomNo,ijOtherTaxTotal,ijOtherTaxRegnNo From trnInvoiceJournal Where  " _
                  & xLCondition & "  " _
                  & xOrderByField & "=@TrnIDNo And ijCurrencyCode=@CurrencyCode" _
                  & "          ) As A1 Left Join " _
                  & "(Select   ProjectCode,ProjectName From mstProject  Where (Len(DeleteCode)=0 Or DeleteCode Is Null)) As A2 On A1.ijProjectCode=A2.ProjectCode) As B1 Left Join " _
                  & "(Select   PartyName,PartyCode,PartyVatRegnNumber,PartyServiceTaxRegnNumber,PartyExciseRegnNumber,PartyCSTRegnNumber From mstParty Where (Len(DeleteCode)=0 Or DeleteCode Is Null)) As B2 On B1.ijPartyCode=B2.PartyCode) As AA1 Left Join " _
                  & "(Select distinct EmpCode As pCode,EmpFullName As pName From mstEmployee Where (Len(DeleteCode)=0 OR DeleteCode Is Null)) As AA2 On AA1.ijPreparedBy=AA2.pCode) As BB1 Left Join " _
                  & "(Select distinct EmpCode As cCode,EmpFullName As cName From mstEmployee Where (Len(DeleteCode)=0 OR DeleteCode Is Null)) As BB2 On BB1.ijCheckedBy=BB2.cCode) As CC1 Left Join " _
                  & "(Select distinct EmpCode As dCode,EmpFullName As dName From mstEmployee Where (Len(DeleteCode)=0 OR DeleteCode Is Null)) As CC2 On CC1.IJPassedBy = CC2.dCode"

        ' Clearing every table first makes sure Fill creates mTrn1 fresh, instead of merging these
        ' rows into rows left from an earlier call.
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        ' If(x, "") turns a Nothing setting into an empty string, so each parameter always has a
        ' value. An empty site code then matches only rows whose ijProject is empty.
        sqlCommand.Parameters.AddWithValue("@SiteCode", If(pSiteCode, ""))
        sqlCommand.Parameters.AddWithValue("@TrnIDNo", If(xTrnIDNo, ""))
        sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTrn1")
        ' Only row 0 is used, so all of the fields shown come from a single record.
        If sqlDataSet.Tables("mTrn1").Rows.Count > 0 Then
            ' IsDBNull on the result of ToString is always False, so each line of this pattern
            ' stores the trimmed text. A NULL column arrives as an empty string, because
            ' DBNull.ToString returns "".
            txtijTrnIDNo.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijTrnIDNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijTrnIDNo").ToString.Trim)
            ' Every date field follows the same three-way rule: an empty value gives DBNull, a
            ' parsed year of 1900 or earlier gives DBNull, and anything else is rebuilt as
            ' day/month/year.
            If sqlDataSet.Tables("mTrn1").Rows(0).Item("ijTrnIDDate").ToString() = "" Then
                txtijTrnIDDate.Value = DBNull.Value
            Else
                ' CDate parses the text using the current culture, so the stored format must be
                ' readable there. A value it cannot parse raises an error rather than becoming
                ' blank.
                If DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijTrnIDDate").ToString())) <= 1900 Then
                    txtijTrnIDDate.Value = DBNull.Value
                Else
                    ' The date is rebuilt with no zero padding. For example, 5 March 2021 becomes
                    ' "5/3/2021".
                    txtijTrnIDDate.Value = DatePart(DateInterval.Day, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijTrnIDDate").ToString())) & "/" & DatePart(DateInterval.Month, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijTrnIDDate").ToString())) & "/" & DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijTrnIDDate").ToString()))
                End If
            End If
            ' xijNo holds the record's ijNo as text for other code on the form. It has no visible
            ' control of its own.
            xijNo = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijNo").ToString.Trim)
            txtijDocNo.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDocNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDocNo").ToString.Trim)
            If sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDate").ToString() = "" Then
                txtijDate.Value = DBNull.Value
                txtijDateOld.Value = DBNull.Value
            Else
                If DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDate").ToString())) <= 1900 Then
                    txtijDate.Value = DBNull.Value
                    txtijDateOld.Value = DBNull.Value
                Else
                    txtijDate.Value = DatePart(DateInterval.Day, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDate").ToString())) & "/" & DatePart(DateInterval.Month, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDate").ToString())) & "/" & DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDate").ToString()))
                    ' txtijDateOld takes the same value as txtijDate, so the date as loaded stays
                    ' available after the user edits txtijDate.
                    txtijDateOld.Value = DatePart(DateInterval.Day, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDate").ToString())) & "/" & DatePart(DateInterval.Month, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDate").ToString())) & "/" & DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDate").ToString()))
                End If
            End If
            ddlijType.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijType").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijType").ToString.Trim)
            ddlijOrderNo.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOrderNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOrderNo").ToString.Trim)
            If sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOrderDate").ToString() = "" Then
                txtijOrderDate.Value = DBNull.Value
            Else
                If DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOrderDate").ToString())) <= 1900 Then
                    txtijOrderDate.Value = DBNull.Value
                Else
                    txtijOrderDate.Value = DatePart(DateInterval.Day, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOrderDate").ToString())) & "/" & DatePart(DateInterval.Month, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOrderDate").ToString())) & "/" & DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOrderDate").ToString()))
                End If
            End If
            ddlijPartyCode.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPartyCode").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPartyCode").ToString.Trim)
            ' PartyName comes from the party join. If the party code has no undeleted master row,
            ' the name box is empty while the code box still shows ijPartyCode.
            ddlijPartyName.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyName").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("PartyName").ToString.Trim)
            txtijPartyBillNo.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPartyBillNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPartyBillNo").ToString.Trim)
            If sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPartyBillDate").ToString() = "" Then
                txtijPartyBillDate.Value = DBNull.Value
            Else
                If DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPartyBillDate").ToString())) <= 1900 Then
                    txtijPartyBillDate.Value = DBNull.Value
                Else
                    txtijPartyBillDate.Value = DatePart(DateInterval.Day, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPartyBillDate").ToString())) & "/" & DatePart(DateInterval.Month, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPartyBillDate").ToString())) & "/" & DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPartyBillDate").ToString()))
                End If
            End If
            txtijBilllDescription.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijBillDescription").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijBillDescription").ToString.Trim)
            txtijBillAmount.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijBillAmount").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijBillAmount").ToString.Trim)

            txtijExciseTotal.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijExciseTotal").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijExciseTotal").ToString.Trim)


            txtijServiceTotal.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijServiceTotal").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijServiceTotal").ToString.Trim)
            txtijServiceNo.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijServiceNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijServiceNo").ToString.Trim)

            txtijVATTotal.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijVATTotal").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijVATTotal").ToString.Trim)
            txtijVATNo.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijVATNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijVATNo").ToString.Trim)


            txtijDeductionAmount.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDeductionAmount").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijDeductionAmount").ToString.Trim)
            ' The debit box is filled from ijPassedAmount, not from a column with a debit name.
            txtijDebitAmount.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPassedAmount").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPassedAmount").ToString.Trim)
            txtijPayableAmount.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPayableAmount").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPayableAmount").ToString.Trim)
            ' txtTotalAmount copies the passed amount before any reformatting. mTotalOldAmount is
            ' then taken from this copy.
            txtTotalAmount.Text = txtijDebitAmount.Text
            txtijCustomRegnNo.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCustomNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCustomNo").ToString.Trim)
            txtijCustomTotal.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCustomTotal").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCustomTotal").ToString.Trim)
            txtijOtherTaxTotal.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOtherTaxTotal").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOtherTaxTotal").ToString.Trim)
            txtijOtherTaxRegnNo.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOtherTaxRegnNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijOtherTaxRegnNo").ToString.Trim)
            ' The three names come from the employee joins. A code with no undeleted employee row
            ' shows as blank here, even though the raw code is still in ijPreparedBy, ijCheckedBy
            ' or ijPassedBy.
            txtijPreparedBy.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("pName").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("pName").ToString.Trim)
            txtijCheckedBy.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("cName").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("cName").ToString.Trim)
            txtijPassedBy.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("dName").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("dName").ToString.Trim)
            ' The tax total adds the custom, VAT, service and other-tax boxes, with Val treating
            ' empty text as 0. For example, 10 + 18 + 5 + 0 gives "33.00". Excise is not part of
            ' this sum. The sum uses the values as loaded, before the per-field rounding further
            ' down.
            TxtTotalTaxes.Text = String.Format("{0:F2}", Val(txtijCustomTotal.Text) + Val(txtijVATTotal.Text) + Val(txtijServiceTotal.Text) + Val(txtijOtherTaxTotal.Text))
            ' Val reads the leading number of the text. For example, "1250.5" gives 1250.5, and an
            ' empty box gives 0.
            mTotalOldAmount = Val(txtTotalAmount.Text)


            ' mStatus is set to "Entry" for every mode once a record has loaded.
            mStatus = "Entry"


            txtijReceiptNo.Text = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijReceiptNo").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijReceiptNo").ToString.Trim)
            ' The query already nulls receipt dates dated in year 1900 or earlier, so only the
            ' empty-string branch normally applies here. The year check still catches anything
            ' else the query returns.
            If sqlDataSet.Tables("mTrn1").Rows(0).Item("ijReceiptDate").ToString() = "" Then
                txtijReceiptDate.Value = DBNull.Value
            Else
                If DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijReceiptDate").ToString())) <= 1900 Then
                    txtijReceiptDate.Value = DBNull.Value
                Else
                    txtijReceiptDate.Value = DatePart(DateInterval.Day, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijReceiptDate").ToString())) & "/" & DatePart(DateInterval.Month, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijReceiptDate").ToString())) & "/" & DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijReceiptDate").ToString()))
                End If
            End If

            ' The preparer code comes from the joined pCode, so it is blank when the employee is
            ' missing or deleted. The checker and passer codes on the next lines come straight
            ' from the invoice columns instead.
            mijPreparedBy = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("pCode").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("pCode").ToString.Trim)
            mijCheckedBy = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCheckedBy").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCheckedBy").ToString.Trim)
            mijPassedBy = VB.IIf(IsDBNull(sqlDataSet.Tables("mTrn1").Rows(0).Item("IJPassedBy").ToString()) = True, DBNull.Value, sqlDataSet.Tables("mTrn1").Rows(0).Item("IJPassedBy").ToString.Trim)

            If sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCheckedDate").ToString() = "" Then
                txtCheckedDate.Value = DBNull.Value
            Else
                If DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCheckedDate").ToString())) <= 1900 Then
                    txtCheckedDate.Value = DBNull.Value
                Else
                    txtCheckedDate.Value = DatePart(DateInterval.Day, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCheckedDate").ToString())) & "/" & DatePart(DateInterval.Month, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCheckedDate").ToString())) & "/" & DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijCheckedDate").ToString()))
                End If
            End If
            If sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPassedDate").ToString() = "" Then
                txtPassedDate.Value = DBNull.Value
            Else
                If DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPassedDate").ToString())) <= 1900 Then
                    txtPassedDate.Value = DBNull.Value
                Else
                    txtPassedDate.Value = DatePart(DateInterval.Day, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPassedDate").ToString())) & "/" & DatePart(DateInterval.Month, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPassedDate").ToString())) & "/" & DatePart(DateInterval.Year, CDate(sqlDataSet.Tables("mTrn1").Rows(0).Item("ijPassedDate").ToString()))
                End If
            End If
            ' INR amounts show two decimals and every other currency shows three. For example,
            ' "12.5" becomes "12.50" for INR and "12.500" otherwise. Each value goes through Val
            ' first, so non-numeric text becomes zero.
            If pCurrencyCode = "INR" Then
                txtijCustomTotal.Text = String.Format("{0:F2}", Val(txtijCustomTotal.Text))
                txtijExciseTotal.Text = String.Format("{0:F2}", Val(txtijExciseTotal.Text))
                txtijServiceTotal.Text = String.Format("{0:F2}", Val(txtijServiceTotal.Text))
                txtijVATTotal.Text = String.Format("{0:F2}", Val(txtijVATTotal.Text))
                txtijOtherTaxTotal.Text = String.Format("{0:F2}", Val(txtijOtherTaxTotal.Text))
                TxtTotalTaxes.Text = String.Format("{0:F2}", Val(TxtTotalTaxes.Text))
                txtijDeductionAmount.Text = String.Format("{0:F2}", Val(txtijDeductionAmount.Text))
                txtijDebitAmount.Text = String.Format("{0:F2}", Val(txtijDebitAmount.Text))
                txtijPayableAmount.Text = String.Format("{0:F2}", Val(txtijPayableAmount.Text))
                txtijBillAmount.Text = String.Format("{0:F2}", Val(txtijBillAmount.Text))
            Else
                txtijCustomTotal.Text = String.Format("{0:F3}", Val(txtijCustomTotal.Text))
                txtijExciseTotal.Text = String.Format("{0:F3}", Val(txtijExciseTotal.Text))
                txtijServiceTotal.Text = String.Format("{0:F3}", Val(txtijServiceTotal.Text))
                txtijVATTotal.Text = String.Format("{0:F3}", Val(txtijVATTotal.Text))
                txtijOtherTaxTotal.Text = String.Format("{0:F3}", Val(txtijOtherTaxTotal.Text))
                TxtTotalTaxes.Text = String.Format("{0:F3}", Val(TxtTotalTaxes.Text))
                txtijDeductionAmount.Text = String.Format("{0:F3}", Val(txtijDeductionAmount.Text))
                txtijDebitAmount.Text = String.Format("{0:F3}", Val(txtijDebitAmount.Text))
                txtijPayableAmount.Text = String.Format("{0:F3}", Val(txtijPayableAmount.Text))
                txtijBillAmount.Text = String.Format("{0:F3}", Val(txtijBillAmount.Text))
            End If

            ' This is called only after every field is filled and formatted, before the
            ' mode-specific enabling below.
            Call ChangeLableFromVatToGst()
            ' The first mode switch decides whether the fields can be edited and whether Save and
            ' Delete are shown. Modes not listed, such as ENTRY, RECEIVE, APPROVE and PRINT, keep
            ' the current control state.
            Select Case pVoucherMode
                Case "CHECK SITE"
                    Call EnableControl()
                    cmdSave.Visible = True
                    cmdSave.Enabled = True
                Case "CHECK"
                    Call EnableControl()
                    cmdSave.Visible = True
                    cmdSave.Enabled = True
                Case "VIEWCS"
                    ' In VIEWCS and VIEW only ADMIN users get editable fields with visible Save
                    ' and Delete buttons. Everyone else gets a locked form with both buttons
                    ' hidden.
                    If pUserType = "ADMIN" Then
                        cmdDelete.Visible = True
                        If pUserType = "ADMIN" Then
                            cmdDelete.Enabled = True
                        End If
                        cmdSave.Visible = True
                        cmdSave.Enabled = True
                        Call EnableControl()
                    Else
                        Call DisableControl()
                        cmdDelete.Visible = False
                        cmdSave.Visible = False
                    End If

                Case "PASS"
                    cmdSave.Visible = True
                    cmdSave.Enabled = True
                    Call EnableControl()
                    cmdSave.Visible = True
                Case "VIEW"
                    If pUserType = "ADMIN" Then
                        cmdDelete.Visible = True
                        If pUserType = "ADMIN" Then
                            cmdDelete.Enabled = True
                        End If
                        cmdSave.Visible = True
                        cmdSave.Enabled = True
                        Call EnableControl()
                        ' VIEW alone also enables the order date and order number for admins, on
                        ' top of what EnableControl sets.
                        txtijOrderDate.Enabled = True
                        ddlijOrderNo.Enabled = True
                    Else
                        Call DisableControl()
                        cmdDelete.Visible = False
                        cmdSave.Visible = False
                    End If

                ' AUDIT and APPVIEW are read-only: the fields are disabled and Save and Delete are
                ' hidden.
                Case "AUDIT"
                    Call DisableControl()
                    cmdDelete.Visible = False
                    cmdSave.Visible = False
                Case "APPVIEW"
                    Call DisableControl()
                    cmdDelete.Visible = False
                    cmdSave.Visible = False


            End Select
            ' AttachGridBody runs in every mode. ENTRY only adds enabling Save before it.
            If pVoucherMode = "ENTRY" Then
                cmdSave.Enabled = True
                Call AttachGridBody()
            Else
                Call AttachGridBody()
            End If
            ' xAddModifyState and xBoxRecordSelected tell the rest of the form that a record is
            ' loaded and that saving is a modification.
            xAddModifyState = "Edit"

            ddlInvoiceJurnal.Visible = False
            ' These lines enable Delete, Save, Cancel and Return in every mode, overriding the
            ' enabling done above. Visibility set earlier is what still keeps hidden buttons out
            ' of reach, for example in AUDIT. Save is relabelled Modify because the record already
            ' exists.
            cmdDelete.Enabled = True
            cmdSave.Text = "Modify"
            cmdSave.Enabled = True
            cmdCancel.Enabled = True
            cmdReturn.Enabled = True

            xBoxRecordSelected = "TRUE"

            ' The second mode switch runs last, so its settings win over the first switch. APPVIEW
            ' changes nothing further, and RECEIVE puts the cursor on the receipt number.
            Select Case pVoucherMode
                Case "APPVIEW"


                Case "RECEIVE"
                    txtijReceiptNo.Focus()
                Case Else
                    ' For the two login years named here, all other modes are handled by user type
                    ' alone. ADMIN users get editable fields with Save and Delete shown, and
                    ' anyone else gets locked fields with both buttons hidden, replacing what the
                    ' mode-based switch set.
                    If pLoginYear = "2009-2010" Or pLoginYear = "2008-2009" Then
                        If pUserType = "ADMIN" Then
                            Call EnableControl()
                            cmdSave.Visible = True
                            cmdDelete.Visible = True
                        Else
                            Call DisableControl()
                            cmdSave.Visible = False
                            cmdDelete.Visible = False
                        End If
                    End If
            End Select
        Else
            ' No row matched the mode's filter, the document number and the currency. The form is
            ' locked and cleared, and the invoice selector is hidden, so no stale values from a
            ' previous record remain.
            MsgBox("No More Voucher Available For " & pVoucherMode & " In This Series... Use Locate Button To Select Other Series")
            ddlInvoiceJurnal.Visible = False
            Call DisableControl()
            Call ClearControl()
        End If
    End Sub


End Class
