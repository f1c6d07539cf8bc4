' Keeps the invoice journal's body grid consistent as the user moves between rows and edits cells.
' When the current row changes, the row's ledger, sub-ledger, detail, cost and description values
' are copied into form-level fields, and the item detail for that row is reattached unless a
' record is being displayed. After a cell edit, the edited column decides what follows. A ledger
' choice locks or unlocks and rebinds the sub-ledger and detail dropdowns, and code and name
' columns are uppercased. Editing an amount-related column recalculates the row's net amount and
' GST, then the form totals through CalculateTotal.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports C1.Win.C1TrueDBGrid
Imports C1.Win.C1Input
Imports System.ComponentModel
Imports System.Deployment.Application

Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Detects a real row move by comparing the bookmark of the row just left (e.LastRow) with the
    ''' grid's current Bookmark, so moving between columns of the same row does nothing here.
    ''' </summary>
    Private Sub TrueDBGridBody_RowColChange(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.RowColChangeEventArgs) Handles TrueDBGridBody.RowColChange
        Dim InvRow As String
        Dim grdRow As String
        If IsDBNull(e.LastRow) Then
            InvRow = ""
        Else
            InvRow = e.LastRow
        End If
        grdRow = TrueDBGridBody.Bookmark
        If InvRow <> grdRow Then
            ' A new line that was refused and undone leaves no add pending on the row moved to.
            mBodyAdd = False
            ' An empty grid has no current row to read values from.
            If TrueDBGridBody.RowCount = 0 Then Exit Sub
            ' Values are read only when the third column is captioned LCode, that is, when the
            ' grid carries the ledger columns; otherwise the form-level fields keep whatever the
            ' previous row left in them.
            If TrueDBGridBody.Columns(2).Caption = "LCode" Then
                ' The Extra Description text is copied into two fields, minDescription here and
                ' mDebitXtraDesc below.
                minDescription = IIf(IsDBNull(TrueDBGridBody.Columns("Extra Description").Text) = True, "", TrueDBGridBody.Columns("Extra Description").Text)
                minIndentCode = IIf(IsDBNull(TrueDBGridBody.Columns("Indent No").Text) = True, "", TrueDBGridBody.Columns("Indent No").Text)
                mDebitLCode = IIf(IsDBNull(TrueDBGridBody.Columns("LCode").Text) = True, "", TrueDBGridBody.Columns("LCode").Text)
                mDebitSLCode = IIf(IsDBNull(TrueDBGridBody.Columns("SLCode").Text) = True, "", TrueDBGridBody.Columns("SLCode").Text)
                mDebitDCode = IIf(IsDBNull(TrueDBGridBody.Columns("DCode").Text) = True, "", TrueDBGridBody.Columns("DCode").Text)
                mDebitCostCode = IIf(IsDBNull(TrueDBGridBody.Columns("Cost").Text) = True, "", TrueDBGridBody.Columns("Cost").Text)

                mDebitXtraDesc = IIf(IsDBNull(TrueDBGridBody.Columns("Extra Description").Text) = True, "", TrueDBGridBody.Columns("Extra Description").Text)
                mLedgerBillDetailF = IIf(IsDBNull(TrueDBGridBody.Columns("LedgerBillDetailFlag").Text) = True, "", TrueDBGridBody.Columns("LedgerBillDetailFlag").Text)
                ' While a record is being loaded for display, mDuringDisplay is set and the item
                ' detail is not reattached on each row change.
                If mDuringDisplay = False Then
                    AttachGridBodyItemDetail()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' No checks run before a cell edit starts; all follow-up work happens in AfterColEdit.
    ''' </summary>
    Private Sub TrueDBGridBody_BeforeColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.BeforeColEditEventArgs) Handles TrueDBGridBody.BeforeColEdit

    End Sub

    ''' <summary>
    ''' Runs once per committed cell edit, and e.Column.Name selects the follow-up. Only that
    ''' column's case runs, so each case repeats any recalculation it needs.
    ''' </summary>
    Private Sub TrueDBGridBody_AfterColEdit(ByVal sender As Object, ByVal e As C1.Win.C1TrueDBGrid.ColEventArgs) Handles TrueDBGridBody.AfterColEdit
        Dim pTaxExempted As String
        pTaxExempted = GetServiceTaxExempted(pSiteCode)
        Select Case e.Column.Name.ToString
            Case "LCode"
                ' When ledger 2511 is picked at a site other than the head office, the row is
                ' switched to ledger 2911, SITE REMITTANCE. The sub-ledger and detail decisions
                ' below still read the dropdown's selected row.
                If BodyLCode.Columns(0).Text = "2511" And pSiteCode <> pHeadOffice Then
                    TrueDBGridBody.Columns("LCode").Text = "2911"
                    TrueDBGridBody.Columns("Ledger").Text = "SITE REMITTANCE"
                End If
                ' The dropdown's third column holds the ledger's sub-ledger type; a blank or NONE
                ' type means the ledger takes no sub-ledger, so any earlier sub-ledger on the row
                ' is cleared.
                If BodyLCode.Columns(2).Text = "" Or BodyLCode.Columns(2).Text = "NONE" Then
                    TrueDBGridBody.Columns("SLCode").Text = ""
                    TrueDBGridBody.Columns("SubLedger").Text = ""
                    ' Both Locked and AllowFocus are set so the column can neither be edited nor
                    ' reached by tabbing.
                    TrueDBGridBody.Splits(0).DisplayColumns("SLCode").Locked = True
                    TrueDBGridBody.Splits(0).DisplayColumns("SLCode").AllowFocus = False
                    TrueDBGridBody.Splits(0).DisplayColumns("SubLedger").Locked = True
                    TrueDBGridBody.Splits(0).DisplayColumns("SubLedger").AllowFocus = False
                Else
                    TrueDBGridBody.Splits(0).DisplayColumns("SLCode").Locked = False
                    TrueDBGridBody.Splits(0).DisplayColumns("SLCode").AllowFocus = True
                    TrueDBGridBody.Splits(0).DisplayColumns("SubLedger").Locked = False
                    TrueDBGridBody.Splits(0).DisplayColumns("SubLedger").AllowFocus = True
                    ' The sub-ledger code and name dropdowns are rebound for the row's ledger code
                    ' and sub-ledger type, so they list only entries belonging to that ledger.
                    BindBodySLCode(TrueDBGridBody.Columns("LCode").Text, BodyLCode.Columns(2).Text, BodySlCode)
                    BindBodySubLedger(TrueDBGridBody.Columns("LCode").Text, BodyLCode.Columns(2).Text, BodySubLedger)
                End If
                ' A YES in the dropdown's fourth column marks a ledger that needs a detail code;
                ' otherwise the detail columns are cleared and locked.
                If BodyLCode.Columns(3).Text = "YES" Then
                    TrueDBGridBody.Splits(0).DisplayColumns("DCode").Locked = False
                    TrueDBGridBody.Splits(0).DisplayColumns("DCode").AllowFocus = True
                    TrueDBGridBody.Splits(0).DisplayColumns("Detail").Locked = False
                    TrueDBGridBody.Splits(0).DisplayColumns("Detail").AllowFocus = True
                    BindBodyDCodeIJ(TrueDBGridBody.Columns("LCode").Text, BodyDCode)
                    BindBodyDetailIJ(TrueDBGridBody.Columns("LCode").Text, BodyDetail)
                Else
                    TrueDBGridBody.Columns("DCode").Text = ""
                    TrueDBGridBody.Columns("Detail").Text = ""
                    TrueDBGridBody.Splits(0).DisplayColumns("DCode").Locked = True
                    TrueDBGridBody.Splits(0).DisplayColumns("DCode").AllowFocus = False
                    TrueDBGridBody.Splits(0).DisplayColumns("Detail").Locked = True
                    TrueDBGridBody.Splits(0).DisplayColumns("Detail").AllowFocus = False
                End If
                ' Codes and names are stored uppercased, whether the user picked or typed them.
                TrueDBGridBody.Columns("LCode").Text = TrueDBGridBody.Columns("LCode").Text.ToUpper
                TrueDBGridBody.Columns("Ledger").Text = TrueDBGridBody.Columns("Ledger").Text.ToUpper
            Case "Ledger"
                ' The ledger-name dropdown has a different column order: the ledger code is in its
                ' second column, the sub-ledger type in the third and the detail flag in the
                ' fourth.
                If BodyLedger.Columns(1).Text = "2511" And pSiteCode <> pHeadOffice Then
                    TrueDBGridBody.Columns("LCode").Text = "2911"
                    TrueDBGridBody.Columns("Ledger").Text = "SITE REMITTANCE"
                End If
                ' This branch matches the LCode case, but picking by ledger name also resets the
                ' cost centre to the current site in both branches.
                If BodyLedger.Columns(2).Text = "" Or BodyLedger.Columns(2).Text = "NONE" Or IsDBNull(BodyLedger.Columns(2).Text) Then
                    TrueDBGridBody.Columns("SLCode").Text = ""
                    TrueDBGridBody.Columns("SubLedger").Text = ""
                    TrueDBGridBody.Splits(0).DisplayColumns("SLCode").Locked = True
                    TrueDBGridBody.Splits(0).DisplayColumns("SLCode").AllowFocus = False
                    TrueDBGridBody.Splits(0).DisplayColumns("SubLedger").Locked = True
                    TrueDBGridBody.Splits(0).DisplayColumns("SubLedger").AllowFocus = False
                    ' The cost centre defaults to the current site; choosing a sub-ledger later
                    ' unlocks it for change.
                    TrueDBGridBody.Columns("Cost").Text = pSiteCode
                    TrueDBGridBody.Columns("CostName").Text = pSiteName
                Else
                    TrueDBGridBody.Columns("Cost").Text = pSiteCode
                    TrueDBGridBody.Columns("CostName").Text = pSiteName
                    TrueDBGridBody.Splits(0).DisplayColumns("SLCode").Locked = False
                    TrueDBGridBody.Splits(0).DisplayColumns("SLCode").AllowFocus = True
                    TrueDBGridBody.Splits(0).DisplayColumns("SubLedger").Locked = False
                    TrueDBGridBody.Splits(0).DisplayColumns("SubLedger").AllowFocus = True
                    BindBodySLCode(TrueDBGridBody.Columns("LCode").Text, BodyLedger.Columns(2).Text, BodySlCode)
                    BindBodySubLedger(TrueDBGridBody.Columns("LCode").Text, BodyLedger.Columns(2).Text, BodySubLedger)
                End If

                If BodyLedger.Columns(3).Text = "YES" Then
                    TrueDBGridBody.Splits(0).DisplayColumns("DCode").Locked = False
                    TrueDBGridBody.Splits(0).DisplayColumns("DCode").AllowFocus = True
                    TrueDBGridBody.Splits(0).DisplayColumns("Detail").Locked = False
                    TrueDBGridBody.Splits(0).DisplayColumns("Detail").AllowFocus = True
                    BindBodyDCodeIJ(TrueDBGridBody.Columns("LCode").Text, BodyDCode)
                    BindBodyDetailIJ(TrueDBGridBody.Columns("LCode").Text, BodyDetail)
                Else
                    TrueDBGridBody.Columns("DCode").Text = ""
                    TrueDBGridBody.Columns("Detail").Text = ""
                    TrueDBGridBody.Splits(0).DisplayColumns("DCode").Locked = True
                    TrueDBGridBody.Splits(0).DisplayColumns("DCode").AllowFocus = False
                    TrueDBGridBody.Splits(0).DisplayColumns("Detail").Locked = True
                    TrueDBGridBody.Splits(0).DisplayColumns("Detail").AllowFocus = False
                End If
                ' This case uppercases the sub-ledger columns, not the ledger columns the LCode
                ' case uppercases.
                TrueDBGridBody.Columns("SLCode").Text = TrueDBGridBody.Columns("SLCode").Text.ToUpper
                TrueDBGridBody.Columns("SubLedger").Text = TrueDBGridBody.Columns("SubLedger").Text.ToUpper
            Case "SLCode"
                TrueDBGridBody.Columns("SLCode").Text = TrueDBGridBody.Columns("SLCode").Text.ToUpper
                TrueDBGridBody.Columns("SubLedger").Text = TrueDBGridBody.Columns("SubLedger").Text.ToUpper
                ' For an ITEM sub-ledger, the unit column is filled from GetItem1stUnit for the
                ' chosen item code.
                If TrueDBGridBody.Columns("SubLedgerType").Text = "ITEM" Then
                    TrueDBGridBody.Columns("UNIT").Text = GetItem1stUnit(TrueDBGridBody.Columns("SLCode").Text)
                End If
                ' Picking a sub-ledger resets the cost centre to the current site, then unlocks
                ' the cost columns so the user may choose another.
                TrueDBGridBody.Columns("Cost").Text = pSiteCode
                TrueDBGridBody.Columns("CostName").Text = pSiteName
                TrueDBGridBody.Splits(0).DisplayColumns("Cost").Locked = False
                TrueDBGridBody.Splits(0).DisplayColumns("Cost").AllowFocus = True
                TrueDBGridBody.Splits(0).DisplayColumns("CostName").Locked = False
                TrueDBGridBody.Splits(0).DisplayColumns("CostName").AllowFocus = True
            ' Same handling as SLCode, so picking by code or by name leaves the row in the same
            ' state.
            Case "SubLedger"
                TrueDBGridBody.Columns("SLCode").Text = TrueDBGridBody.Columns("SLCode").Text.ToUpper
                TrueDBGridBody.Columns("SubLedger").Text = TrueDBGridBody.Columns("SubLedger").Text.ToUpper
                If TrueDBGridBody.Columns("SubLedgerType").Text = "ITEM" Then
                    TrueDBGridBody.Columns("UNIT").Text = GetItem1stUnit(TrueDBGridBody.Columns("SLCode").Text)
                End If
                TrueDBGridBody.Columns("Cost").Text = pSiteCode
                TrueDBGridBody.Columns("CostName").Text = pSiteName
                TrueDBGridBody.Splits(0).DisplayColumns("Cost").Locked = False
                TrueDBGridBody.Splits(0).DisplayColumns("Cost").AllowFocus = True
                TrueDBGridBody.Splits(0).DisplayColumns("CostName").Locked = False
                TrueDBGridBody.Splits(0).DisplayColumns("CostName").AllowFocus = True
            ' DCode and Detail are uppercased as a pair, whichever of the two was edited.
            Case "DCode"
                TrueDBGridBody.Columns("DCode").Text = TrueDBGridBody.Columns("DCode").Text.ToUpper
                TrueDBGridBody.Columns("Detail").Text = TrueDBGridBody.Columns("Detail").Text.ToUpper
            Case "Detail"
                TrueDBGridBody.Columns("DCode").Text = TrueDBGridBody.Columns("DCode").Text.ToUpper
                TrueDBGridBody.Columns("Detail").Text = TrueDBGridBody.Columns("Detail").Text.ToUpper
            ' Only the extra description text itself is uppercased here.
            Case "ExtraDescription"
                TrueDBGridBody.Columns("ExtraDescription").Text = TrueDBGridBody.Columns("ExtraDescription").Text.ToUpper
            Case "Rate"
                ' Net Amount is Amount less Discount% of Amount; for example, Amount 1000 with
                ' Discount% 10 gives 1000 - 1000 * 10 / 100 = 900. Val turns blank or non-numeric
                ' text into 0, so a blank discount leaves Net Amount equal to Amount.
                TrueDBGridBody.Columns("Net Amount").Text = Val(TrueDBGridBody.Columns("Amount").Text) - Val(TrueDBGridBody.Columns("Amount").Text) * Val(TrueDBGridBody.Columns("Discount%").Text) / 100
                ' GST is Net Amount times GSTRate / 100, rounded to a whole number by Math.Round
                ' and then shown with two decimals for INR or three for other currencies. Net 900
                ' at rate 18 gives 162, shown as 162.00 in INR. Math.Round rounds halves to the
                ' even number, so 162.5 becomes 162.
                If Val(TrueDBGridBody.Columns("GSTRate").Text) > 0 Then
                    If pCurrencyCode = "INR" Then
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F2}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    Else
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F3}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    End If
                Else
                    ' A zero, blank or negative GST rate sets GSTAmt to 0.
                    TrueDBGridBody.Columns("GSTAmt").Text = 0
                End If
                ' Totals are recalculated after every amount change so the form's totals follow
                ' the row just edited.
                CalculateTotal()
            Case "Amount"
                ' For the OTHER invoice type, a blank Quantity is set to 1 before the net amount
                ' is calculated.
                If ddlijType.Text = "OTHER" Then
                    If TrueDBGridBody.Columns("Quantity").Text = "" Then
                        TrueDBGridBody.Columns("Quantity").Text = 1
                    End If
                    TrueDBGridBody.Columns("Net Amount").Text = Val(TrueDBGridBody.Columns("Amount").Text) - Val(TrueDBGridBody.Columns("Amount").Text) * Val(TrueDBGridBody.Columns("Discount%").Text) / 100
                End If
                TrueDBGridBody.Columns("Net Amount").Text = Val(TrueDBGridBody.Columns("Amount").Text) - Val(TrueDBGridBody.Columns("Amount").Text) * Val(TrueDBGridBody.Columns("Discount%").Text) / 100
                If Val(TrueDBGridBody.Columns("GSTRate").Text) > 0 Then
                    If pCurrencyCode = "INR" Then
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F2}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    Else
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F3}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    End If
                Else
                    TrueDBGridBody.Columns("GSTAmt").Text = 0
                End If
                CalculateTotal()
            Case "Quantity"
                TrueDBGridBody.Columns("Net Amount").Text = Val(TrueDBGridBody.Columns("Amount").Text) - Val(TrueDBGridBody.Columns("Amount").Text) * Val(TrueDBGridBody.Columns("Discount%").Text) / 100
                If Val(TrueDBGridBody.Columns("GSTRate").Text) > 0 Then
                    If pCurrencyCode = "INR" Then
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F2}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    Else
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F3}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    End If
                Else
                    TrueDBGridBody.Columns("GSTAmt").Text = 0
                End If
                CalculateTotal()
            Case "Discount%"
                TrueDBGridBody.Columns("Net Amount").Text = Val(TrueDBGridBody.Columns("Amount").Text) - Val(TrueDBGridBody.Columns("Amount").Text) * Val(TrueDBGridBody.Columns("Discount%").Text) / 100
                If Val(TrueDBGridBody.Columns("GSTRate").Text) > 0 Then
                    If pCurrencyCode = "INR" Then
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F2}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    Else
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F3}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    End If
                Else
                    TrueDBGridBody.Columns("GSTAmt").Text = 0
                End If
                CalculateTotal()
            ' Editing the HS code or the GST rate recalculates only the GST, from the Net Amount
            ' already in the row; the net amount itself is not recalculated.
            Case "HSCODE"
                If Val(TrueDBGridBody.Columns("GSTRate").Text) > 0 Then
                    If pCurrencyCode = "INR" Then
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F2}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    Else
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F3}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    End If
                Else
                    TrueDBGridBody.Columns("GSTAmt").Text = 0
                End If
                CalculateTotal()
            Case "GSTRate"
                If Val(TrueDBGridBody.Columns("GSTRate").Text) > 0 Then
                    If pCurrencyCode = "INR" Then
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F2}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    Else
                        TrueDBGridBody.Columns("GSTAmt").Text = String.Format("{0:F3}", Math.Round(Val(TrueDBGridBody.Columns("Net Amount").Text) * Val(TrueDBGridBody.Columns("GSTRate").Text) / 100), 0)
                    End If
                Else
                    TrueDBGridBody.Columns("GSTAmt").Text = 0
                End If
                CalculateTotal()
        End Select
    End Sub

End Class
