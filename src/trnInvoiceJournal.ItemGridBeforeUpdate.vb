' Validates and saves one line of the invoice journal's item-detail grid when the user commits it.
' The save also keeps a coin/stamp item master in step with that line.
' TrueDBGridItemDetail_BeforeUpdate checks the row against the selected debit ledger, the body
' grid's SubLedger and its own columns, cancelling the commit on the first failure. It then looks
' up a live row with the same transaction, ledger codes and serial to choose between insert,
' update or rejection. Before writing the line it calls helpers that create or update the item
' master and account. The two DropDownClose handlers fill the currency and country columns that
' the validation later relies on.
Imports System.Data.DataRow
Imports System.Data.SqlClient

Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

#Region "VariblesDeclaration"

#End Region

    ''' <summary>
    ''' Runs before the grid commits the current row; setting e.Cancel keeps the row in edit mode so
    ''' nothing is written. The flow is: validation, then a duplicate lookup keyed by transaction
    ''' number, the four debit codes and SLNo, then one of four branches chosen from the lookup
    ''' result, mBodyAddItem and whether SLNo still equals mSLNo, the serial the row had before
    ''' editing.
    ''' </summary>
    Private Sub TrueDBGridItemDetail_BeforeUpdate(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.CancelEventArgs) Handles TrueDBGridItemDetail.BeforeUpdate
        Dim mvarSerialNo As String = ""
        ' Both values are written only by the insert branch, into ijiCoinStampQty,
        ' ijiCoinStampINRRate and ijiItemQuantityOld; they stay 0 unless a new item code is
        ' generated.
        Dim mvarItemTotal As Decimal = 0
        Dim mvarOrdNum As Decimal = 0
        Dim mvartxtArr() As String
        ' Every query below is keyed by mDebitLCode, so no line can be saved until a ledger is
        ' chosen in the body above.
        If mDebitLCode = "" Then
            MsgBox("Select Any Ledger Above")
            e.Cancel = True
            TrueDBGridItemDetail.Focus()
        ElseIf TrueDBGridItemDetail.Columns("Item Name").Text = "" Then
            MsgBox("Select Any Item")
            e.Cancel = True
            TrueDBGridItemDetail.Focus()
        Else
            ' A blank Item Code means GetCoinSerial will build a new code from IssueYear and
            ' CoinStamp, so the issue year is only checked in that case.
            If TrueDBGridItemDetail.Columns("Item Code").Text = "" Then
                If TrueDBGridItemDetail.Columns("IssueYear").Text = "" Or IsDBNull(TrueDBGridItemDetail.Columns("IssueYear").Text) Then
                    MsgBox("Issue Year Can Not Be Blank")
                    e.Cancel = True
                    TrueDBGridItemDetail.Focus()
                    Return
                End If
                ' Both length and numeric tests must pass, so "123" fails on length and "abcd"
                ' fails on IsNumeric.
                If Not TrueDBGridItemDetail.Columns("IssueYear").Text.Length = 4 Or Not IsNumeric(TrueDBGridItemDetail.Columns("IssueYear").Text) Then
                    MsgBox("Issue Year Accept Only 4 Digit Numeric Value")
                    e.Cancel = True
                    TrueDBGridItemDetail.Focus()
                    Return
                End If
            End If
            ' Val reads only leading numeric characters, so blank or non-numeric text gives 0 and
            ' is rejected, and so does an entered 0.
            If Val(TrueDBGridItemDetail.Columns("Qty").Text) = 0 Then
                MsgBox("Qty Must Be Digit ")
                e.Cancel = True
                TrueDBGridItemDetail.Focus()
            ElseIf Val(TrueDBGridItemDetail.Columns("OtherRate").Text) = 0 Then
                MsgBox("OtherRate Must Be Digit ")
                e.Cancel = True
                TrueDBGridItemDetail.Focus()
            ElseIf TrueDBGridItemDetail.Columns("Country").Text = "" Then
                MsgBox("Select Any Country")
                e.Cancel = True
                TrueDBGridItemDetail.Focus()
            ElseIf mDebitLCode = "" Then
                MsgBox("Select any ledger")
                e.Cancel = True
                TrueDBGridItemDetail.Focus()
            Else
                ' Every lookup and write below uses txtijTrnIDNo.Text as the transaction key, so
                ' GetInvoiceTrnIDNo is called first when the box is still blank.
                If txtijTrnIDNo.Text = "" Then
                    Call GetInvoiceTrnIDNo()
                End If
                ' if blank then assign value
                If TrueDBGridItemDetail.Columns("CoinStamp").Text = "" Or IsDBNull(TrueDBGridItemDetail.Columns("CoinStamp").Text) Then
                    TrueDBGridItemDetail.Columns("CoinStamp").Text = "COIN"
                End If
                ' If Its Coin then Item Code Must start with NUM 
                If TrueDBGridItemDetail.Columns("CoinStamp").Text.ToUpper = "COIN" And TrueDBGridItemDetail.Columns("Item Code").Text <> "" Then
                    If Not TrueDBGridItemDetail.Columns("Item Code").Text.ToUpper.StartsWith("NUM", StringComparison.Ordinal) Then
                        MsgBox("Coin Code Start With (NUM)")
                        e.Cancel = True
                        TrueDBGridItemDetail.Focus()
                        Return
                    End If
                End If
                ' If Its Stamp then Item Code Must start with STA

                If TrueDBGridItemDetail.Columns("CoinStamp").Text.ToUpper = "STAMP" And TrueDBGridItemDetail.Columns("Item Code").Text <> "" Then
                    If Not TrueDBGridItemDetail.Columns("Item Code").Text.ToUpper.StartsWith("STA", StringComparison.Ordinal) Then
                        MsgBox("Stamp Code Start With (STA)")
                        e.Cancel = True
                        TrueDBGridItemDetail.Focus()
                        Return
                    End If
                End If
                ' If sub ledger is coin or stamp then 
                ' item detail grids CoinStamp value must be same
                If TrueDBGridBody.Columns("SubLedger").Text.ToUpper = "COIN" Or TrueDBGridBody.Columns("SubLedger").Text.ToUpper = "STAMP" Then
                    If TrueDBGridBody.Columns("SubLedger").Text.ToUpper <> TrueDBGridItemDetail.Columns("CoinStamp").Text Then
                        MsgBox("CoinStamp Not Match With SubLedger (Coin,Stamp)")
                        e.Cancel = True
                        TrueDBGridItemDetail.Focus()
                        Return
                    End If
                End If
                ' Closing first lets Open succeed whatever state an earlier step left the shared
                ' connection in, since opening an already open SqlConnection throws.
                If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
                sqlPrimaryCon.ConnectionString = pSQLConnection
                sqlPrimaryCon.Open()
                ' Rows whose DeleteCode is null or empty count as live; soft-deleted rows never
                ' block a serial.
                sqlString = "Select ijiItemCode from trnInvoiceJournalItemDetail " & _
               "       Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
               "       ijiTrnIDNo=@TrnIDNo And " & _
               "       ijiBodyLCode=@BodyLCode  And " & _
               "       ijiBodySLCode=@BodySLCode  And " & _
               "       ijiBodyDCode=@BodyDCode  And " & _
               "       ijiBodyCostCode=@BodyCostCode  And " & _
               "       ijiSerial=@Serial  "
                ' Clearing the tables makes Fill build a fresh trnCheck table instead of adding
                ' rows to one left by an earlier commit.
                sqlDataSet.Tables.Clear()
                sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
                sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                sqlCommand.Parameters.AddWithValue("@BodyLCode", If(mDebitLCode, ""))
                sqlCommand.Parameters.AddWithValue("@BodySLCode", If(mDebitSLCode, ""))
                sqlCommand.Parameters.AddWithValue("@BodyDCode", If(mDebitDCode, ""))
                sqlCommand.Parameters.AddWithValue("@BodyCostCode", If(mDebitCostCode, ""))
                ' The lookup uses the serial as now typed in the grid, not mSLNo, so it finds
                ' whichever live row already holds the target serial.
                sqlCommand.Parameters.AddWithValue("@Serial", TrueDBGridItemDetail.Columns("SLNo").Text)
                sqlAdapter = New SqlClient.SqlDataAdapter
                sqlAdapter.SelectCommand = sqlCommand
                sqlAdapter.Fill(sqlDataSet, "trnCheck")
                ' A hit is rejected when adding, and also when editing if the serial was changed;
                ' it is accepted only when the hit is the edited row's own serial.
                If sqlDataSet.Tables("trnCheck").Rows.Count > 0 Then
                    If mBodyAddItem = True Then
                        MsgBox("Entry With These Specification Already Exists ")
                        e.Cancel = True
                        Return
                    Else
                        ' SLNo equal to mSLNo means the row found is the line being edited, so it
                        ' is updated in place.
                        If TrueDBGridItemDetail.Columns("SLNo").Text = mSLNo Then
                            ' A new code is assigned to the grid cell before AddItemCoinMaster and
                            ' AddItemAccount are called and before the update binds @ItemCode.
                            If TrueDBGridItemDetail.Columns("Item Code").Text = "" Then
                                TrueDBGridItemDetail.Columns("Item Code").Text = GetCoinSerial(TrueDBGridItemDetail.Columns("IssueYear").Text, TrueDBGridItemDetail.Columns("CoinStamp").Text)
                                Call AddItemCoinMaster()
                                Call AddItemAccount()
                            Else
                                ' With an existing code, the master record is modified rather than
                                ' created.
                                Call AddItemAccount()
                                Call ModifyCoinMaster()
                            End If
                            ' The connection is reset again because the helper calls ran between
                            ' the lookup and this update.
                            If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
                            sqlPrimaryCon.ConnectionString = pSQLConnection
                            sqlPrimaryCon.Open()
                            ' The row is matched on its old serial and ijiSerial is set to the
                            ' grid's SLNo, so one statement can also renumber the line; amounts go
                            ' through Val, so "12abc" is stored as 12.
                            sqlString = "Update trnInvoiceJournalItemDetail Set " &
                            "ijiPartyCode=@PartyCode, " &
                            "ijiSerial=@Serial, " &
                            "ijiItemCode=@ItemCode, " &
                            "ijiItemName=@ItemName, " &
                            "ijiItemUnit=@ItemUnit, " &
                            "ijiItemQuantity='" & Val(TrueDBGridItemDetail.Columns("Qty").Text) & "', " &
                            "ijiItemINRRate='" & Val(TrueDBGridItemDetail.Columns("INR Rate").Text) & "', " &
                            "ijiItemINRAmount='" & Val(TrueDBGridItemDetail.Columns("INR Amt").Text) & "', " &
                            "ijiItemINRDiscountAmount='" & Val(TrueDBGridItemDetail.Columns("INR Disc").Text) & "', " &
                            "ijiItemINRNetAmount='" & Val(TrueDBGridItemDetail.Columns("INRNetAmt").Text) & "', " &
                            "ijiItemOtherCurrencyCode=@CurrCode, " &
                            "ijiItemOtherRate='" & Val(TrueDBGridItemDetail.Columns("OtherRate").Text) & "', " &
                            "ijiItemOtherConv='" & Val(TrueDBGridItemDetail.Columns("OtherConv").Text) & "', " &
                            "ijiItemOtherAmount='" & Val(TrueDBGridItemDetail.Columns("OtherAmt").Text) & "', " &
                            "ijiItemOtherDiscountAmount='" & Val(TrueDBGridItemDetail.Columns("OtherDisc").Text) & "', " &
                            "ijiItemOtherNetAmount='" & Val(TrueDBGridItemDetail.Columns("OtherNetAmt").Text) & "', " &
                            "EditCode=@UserCode,EditDate=GetDate(),TransDate=GetDate() " &
                            "        Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " &
                            "       ijiTrnIDNo=@TrnIDNo And " &
                            "       ijiBodyLCode=@BodyLCode  And " &
                            "       ijiBodySLCode=@BodySLCode  And " &
                            "       ijiBodyDCode=@BodyDCode  And " &
                            "       ijiBodyCostCode=@BodyCostCode  And " &
                            "       ijiSerial=@OldSerial  "
                            sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
                            ' mSLNo is the serial before editing; matching on it is what lets the
                            ' update find the row after SLNo changes.
                            sqlCommand.Parameters.AddWithValue("@OldSerial", CStr(mSLNo))
                            sqlCommand.Parameters.AddWithValue("@PartyCode", ddlijPartyCode.Text)
                            sqlCommand.Parameters.AddWithValue("@Serial", TrueDBGridItemDetail.Columns("SLNo").Text.ToUpper)
                            sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail.Columns("Item Code").Text.ToUpper)
                            sqlCommand.Parameters.AddWithValue("@ItemName", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
                            sqlCommand.Parameters.AddWithValue("@ItemUnit", TrueDBGridItemDetail.Columns("Unit").Text.ToUpper)
                            sqlCommand.Parameters.AddWithValue("@CurrCode", TrueDBGridItemDetail.Columns("CurrCode").Text)
                            sqlCommand.Parameters.AddWithValue("@UserCode", If(mUserCode, ""))
                            sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                            sqlCommand.Parameters.AddWithValue("@BodyLCode", If(mDebitLCode, ""))
                            sqlCommand.Parameters.AddWithValue("@BodySLCode", If(mDebitSLCode, ""))
                            sqlCommand.Parameters.AddWithValue("@BodyDCode", If(mDebitDCode, ""))
                            sqlCommand.Parameters.AddWithValue("@BodyCostCode", If(mDebitCostCode, ""))
                            ' ExecuteReader runs the statement; closing the reader at once frees
                            ' the connection for the next command.
                            sqlReader = sqlCommand.ExecuteReader
                            sqlReader.Close()
                        Else
                            ' Editing a line to a serial already used by another live line of the
                            ' same transaction and ledger is rejected.
                            MsgBox("Entry With These Specification Already Exists ")
                            e.Cancel = True
                        End If
                    End If
                Else
                    ' No live row holds this serial, so an added line is inserted and an edited
                    ' line is updated.
                    If mBodyAddItem = True Then
                        If TrueDBGridItemDetail.Columns("Item Code").Text = "" Then
                            TrueDBGridItemDetail.Columns("Item Code").Text = GetCoinSerial(TrueDBGridItemDetail.Columns("IssueYear").Text, TrueDBGridItemDetail.Columns("CoinStamp").Text)
                            Call AddItemCoinMaster()
                            Call AddItemAccount()
                            ' For a new code with Qty "5", mvarItemTotal is 5, so ijiCoinStampQty
                            ' and ijiItemQuantityOld get 5 and ijiCoinStampINRRate gets 0.
                            mvarItemTotal = Val(Val(TrueDBGridItemDetail.Columns("Qty").Text))
                            mvarOrdNum = 0
                        Else
                            ' For an existing code both totals stay 0 in the inserted row.
                            Call ModifyCoinMaster()
                            Call AddItemAccount()
                            Call GetCoinStampQtyPurPrice(TrueDBGridItemDetail.Columns("Item Code").Text, TrueDBGridItemDetail.Columns("CoinStamp").Text)
                            mvarItemTotal = 0
                            mvarOrdNum = 0
                        End If
                        ' The connection is reset again after the helper calls.
                        If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
                        sqlPrimaryCon.ConnectionString = pSQLConnection
                        sqlPrimaryCon.Open()
                        ' Dates are parsed with style 103 (dd/mm/yyyy); @SiteCode fills both
                        ' ijiProject and ijiProjectCode; @UserCode fills ijiPreparedBy and
                        ' EntryCode; ijiItemINRRateOld is always 0.
                        sqlString = "Insert InTo trnInvoiceJournalItemDetail(ijiTrnIDNo,ijiTrnIDDate,ijiDocNo,ijiDate,ijiBodyLCode,ijiBodySLCode,ijiBodyDCode,ijiBodyCostCode, " &
                          "      ijiProject,ijiProjectCode,ijiPartyCode,ijiSerial,ijiItemCode,ijiItemName,ijiItemUnit,ijiItemQuantity, " & _
                          "      ijiItemINRRate,ijiItemINRAmount,ijiItemINRDiscountAmount,ijiItemINRNetAmount,ijiItemOtherCurrencyCode, " &
                          "      ijiItemOtherRate,ijiItemOtherConv,ijiItemOtherAmount,ijiItemOtherDiscountAmount,ijiItemOtherNetAmount, " &
                          "      ijiCoinStampQty,ijiCoinStampINRRate,ijiItemQuantityOld,ijiItemINRRateOld, " &
                          "      ijiCurrencyCode,ijiPreparedBy,EntryCode,EntryDate,TransDate) " &
                          "Values (@TrnIDNo,Convert(DateTime,@TrnIDDate,103),@DocNo," & _
                         "Convert(DateTime,@ijDate,103),@BodyLCode,@BodySLCode,@BodyDCode,@BodyCostCode," &
                         "@SiteCode,@SiteCode,@PartyCode,@Serial," & _
                         "@ItemCode,@ItemName,@ItemUnit,'" & Val(TrueDBGridItemDetail.Columns("Qty").Text) & "'," & _
                         "'" & Val(TrueDBGridItemDetail.Columns("INR Rate").Text) & "','" & Val(TrueDBGridItemDetail.Columns("INR Amt").Text) & "','" & Val(TrueDBGridItemDetail.Columns("INR Disc").Text) & "','" & Val(TrueDBGridItemDetail.Columns("INRNetAmt").Text) & "',@CurrCode," & _
                         "'" & Val(TrueDBGridItemDetail.Columns("OtherRate").Text) & "','" & Val(TrueDBGridItemDetail.Columns("OtherConv").Text) & "','" & Val(TrueDBGridItemDetail.Columns("OtherAmt").Text) & "','" & Val(TrueDBGridItemDetail.Columns("OtherDisc").Text) & "','" & Val(TrueDBGridItemDetail.Columns("OtherNetAmt").Text) & "'," & _
                         "" & Val(mvarItemTotal) & "," & Val(mvarOrdNum) & "," & Val(mvarItemTotal) & ",0," & _
                        "@CurrencyCode,@UserCode,@UserCode,GetDate(),GetDate())"
                        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
                        sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                        sqlCommand.Parameters.AddWithValue("@TrnIDDate", txtijTrnIDDate.Text)
                        sqlCommand.Parameters.AddWithValue("@DocNo", txtijDocNo.Text)
                        sqlCommand.Parameters.AddWithValue("@ijDate", txtijDate.Text)
                        sqlCommand.Parameters.AddWithValue("@BodyLCode", If(mDebitLCode, ""))
                        sqlCommand.Parameters.AddWithValue("@BodySLCode", If(mDebitSLCode, ""))
                        sqlCommand.Parameters.AddWithValue("@BodyDCode", If(mDebitDCode, ""))
                        sqlCommand.Parameters.AddWithValue("@BodyCostCode", If(mDebitCostCode, ""))
                        sqlCommand.Parameters.AddWithValue("@SiteCode", If(pSiteCode, ""))
                        sqlCommand.Parameters.AddWithValue("@PartyCode", ddlijPartyCode.Text)
                        sqlCommand.Parameters.AddWithValue("@Serial", TrueDBGridItemDetail.Columns("SLNo").Text.ToUpper)
                        sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail.Columns("Item Code").Text.ToUpper)
                        sqlCommand.Parameters.AddWithValue("@ItemName", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
                        sqlCommand.Parameters.AddWithValue("@ItemUnit", TrueDBGridItemDetail.Columns("Unit").Text.ToUpper)
                        sqlCommand.Parameters.AddWithValue("@CurrCode", TrueDBGridItemDetail.Columns("CurrCode").Text)
                        sqlCommand.Parameters.AddWithValue("@CurrencyCode", If(pCurrencyCode, ""))
                        sqlCommand.Parameters.AddWithValue("@UserCode", If(mUserCode, ""))
                        ' As above, the reader is closed at once so the shared connection can be
                        ' reused.
                        sqlReader = sqlCommand.ExecuteReader
                        sqlReader.Close()
                    Else
                        ' Editing with a serial not used by any other live line: the line is
                        ' renumbered to the free serial by updating the row matched on mSLNo.
                        If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
                        sqlPrimaryCon.ConnectionString = pSQLConnection
                        sqlPrimaryCon.Open()
                        If TrueDBGridItemDetail.Columns("Item Code").Text = "" Then
                            ' For an edited line the code is generated from the line's own
                            ' CoinStamp column.
                            TrueDBGridItemDetail.Columns("Item Code").Text = GetCoinSerial(TrueDBGridItemDetail.Columns("IssueYear").Text, TrueDBGridItemDetail.Columns("CoinStamp").Text)
                            Call AddItemAccount()
                            Call AddItemCoinMaster()
                        Else
                            Call AddItemAccount()
                            Call ModifyCoinMaster()
                        End If
                        ' The helper calls above ran on their own, so the connection is reset once
                        ' more before the update.
                        If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
                        sqlPrimaryCon.ConnectionString = pSQLConnection
                        sqlPrimaryCon.Open()
                        ' Same statement as the in-place edit: it sets the new serial and values
                        ' on the row that still carries the old serial.
                        sqlString = "Update trnInvoiceJournalItemDetail Set " &
                        "ijiPartyCode=@PartyCode, " &
                        "ijiSerial=@Serial, " &
                        "ijiItemCode=@ItemCode, " &
                        "ijiItemName=@ItemName, " &
                        "ijiItemUnit=@ItemUnit, " &
                        "ijiItemQuantity='" & Val(TrueDBGridItemDetail.Columns("Qty").Text) & "', " &
                        "ijiItemINRRate='" & Val(TrueDBGridItemDetail.Columns("INR Rate").Text) & "', " &
                        "ijiItemINRAmount='" & Val(TrueDBGridItemDetail.Columns("INR Amt").Text) & "', " &
                        "ijiItemINRDiscountAmount='" & Val(TrueDBGridItemDetail.Columns("INR Disc").Text) & "', " &
                        "ijiItemINRNetAmount='" & Val(TrueDBGridItemDetail.Columns("INRNetAmt").Text) & "', " &
                        "ijiItemOtherCurrencyCode=@CurrCode, " &
                        "ijiItemOtherRate='" & Val(TrueDBGridItemDetail.Columns("OtherRate").Text) & "', " &
                        "ijiItemOtherConv='" & Val(TrueDBGridItemDetail.Columns("OtherConv").Text) & "', " &
                        "ijiItemOtherAmount='" & Val(TrueDBGridItemDetail.Columns("OtherAmt").Text) & "', " &
                        "ijiItemOtherDiscountAmount='" & Val(TrueDBGridItemDetail.Columns("OtherDisc").Text) & "', " &
                        "ijiItemOtherNetAmount='" & Val(TrueDBGridItemDetail.Columns("OtherNetAmt").Text) & "', " &
                        "EditCode=@UserCode,EditDate=GetDate(),TransDate=GetDate() " &
                        "        Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " &
                        "       ijiTrnIDNo=@TrnIDNo And " &
                        "       ijiBodyLCode=@BodyLCode  And " &
                        "       ijiBodySLCode=@BodySLCode  And " &
                        "       ijiBodyDCode=@BodyDCode  And " &
                        "       ijiBodyCostCode=@BodyCostCode  And " &
                        "       ijiSerial=@OldSerial    "
                        sqlCommand = New SqlClient.SqlCommand(sqlString, sqlPrimaryCon)
                        ' Here SLNo differs from mSLNo, so @OldSerial and @Serial differ and the
                        ' row's serial changes.
                        sqlCommand.Parameters.AddWithValue("@OldSerial", CStr(mSLNo))
                        sqlCommand.Parameters.AddWithValue("@PartyCode", ddlijPartyCode.Text)
                        sqlCommand.Parameters.AddWithValue("@Serial", TrueDBGridItemDetail.Columns("SLNo").Text.ToUpper)
                        sqlCommand.Parameters.AddWithValue("@ItemCode", TrueDBGridItemDetail.Columns("Item Code").Text.ToUpper)
                        sqlCommand.Parameters.AddWithValue("@ItemName", TrueDBGridItemDetail.Columns("Item Name").Text.ToUpper)
                        sqlCommand.Parameters.AddWithValue("@ItemUnit", TrueDBGridItemDetail.Columns("Unit").Text.ToUpper)
                        sqlCommand.Parameters.AddWithValue("@CurrCode", TrueDBGridItemDetail.Columns("CurrCode").Text)
                        sqlCommand.Parameters.AddWithValue("@UserCode", If(mUserCode, ""))
                        sqlCommand.Parameters.AddWithValue("@TrnIDNo", txtijTrnIDNo.Text)
                        sqlCommand.Parameters.AddWithValue("@BodyLCode", If(mDebitLCode, ""))
                        sqlCommand.Parameters.AddWithValue("@BodySLCode", If(mDebitSLCode, ""))
                        sqlCommand.Parameters.AddWithValue("@BodyDCode", If(mDebitDCode, ""))
                        sqlCommand.Parameters.AddWithValue("@BodyCostCode", If(mDebitCostCode, ""))
                        sqlReader = sqlCommand.ExecuteReader
                        sqlReader.Close()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen currency into the current item row, column 1 as CurrCode and column 0 as
    ''' CurrName; with no rows the cells are left unchanged. CurrCode is later written to
    ''' ijiItemOtherCurrencyCode.
    ''' </summary>
    Private Sub TDDCurrencyDet_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles TDDCurrencyDet.DropDownClose
        With TDDCurrencyDet
            If .RowCount > 0 Then
                Me.TrueDBGridItemDetail.Columns("CurrCode").Text = TDDCurrencyDet.Columns(1).Text
                Me.TrueDBGridItemDetail.Columns("CurrName").Text = TDDCurrencyDet.Columns(0).Text
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills CountryCode from column 1 and Country from column 0 of the chosen row; Country must be
    ''' non-blank before BeforeUpdate accepts the line, and with no rows nothing is copied.
    ''' </summary>
    Private Sub TDDCountryDet_DropDownClose(ByVal sender As Object, ByVal e As EventArgs) Handles TDDCountryDet.DropDownClose
        With TDDCountryDet
            If .RowCount > 0 Then
                Me.TrueDBGridItemDetail.Columns("CountryCode").Text = TDDCountryDet.Columns(1).Text
                Me.TrueDBGridItemDetail.Columns("Country").Text = TDDCountryDet.Columns(0).Text
            Else
            End If
        End With
    End Sub

End Class
