' Validates and tracks edits in the invoice body grid. Before a cell is committed, it cancels
' edits that leave required ledger fields blank. After a cell is committed, it adjusts the Amount
' footer and uppercases Extra Description. The Amount footer is kept as a running sum, so each
' before-update subtraction must be matched by the after-update addition.
Imports WelbedexAdminSvc.Connection
Imports WelbedexAdminSvc.MySqlConnectionClass
Imports C1.Win.C1TrueDBGrid

Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting e.Cancel keeps the user in the cell until a value is chosen.
    ''' </summary>
    Private Sub TrueDBGridBody_BeforeColUpdate(sender As System.Object, e As C1.Win.C1TrueDBGrid.BeforeColUpdateEventArgs) Handles TrueDBGridBody.BeforeColUpdate
        Select Case e.Column.ToString
            Case "LCode"
                If TrueDBGridBody.Columns("LCode").Text = "" Or IsDBNull(TrueDBGridBody.Columns("LCode").Text) = True Then
                    MsgBox("Select Ledger Code")
                    e.Cancel = True
                End If
            Case "Ledger"
                If TrueDBGridBody.Columns("Ledger").Text = "" Or IsDBNull(TrueDBGridBody.Columns("Ledger").Text) = True Then
                    MsgBox("Select Ledger")
                    e.Cancel = True
                End If
            Case "SubLedger"
                ' Sub-Ledger is required only when either lookup's third column is not "NONE".
                If (BodyLCode.Columns(2).Text <> "NONE" Or BodyLedger.Columns(2).Text <> "NONE") And (TrueDBGridBody.Columns("SubLedger").Text = "" Or IsDBNull(TrueDBGridBody.Columns("SubLedger").Text) = True) Then
                    MsgBox("Select Sub-Ledger")
                    e.Cancel = True
                End If
            Case "Detail"
                ' Detail is required only when either lookup's fourth column is not "NO".
                If (BodyLCode.Columns(3).Text <> "NO" Or BodyLedger.Columns(3).Text <> "NO") And (TrueDBGridBody.Columns("Detail").Text = "" Or IsDBNull(TrueDBGridBody.Columns("Detail").Text) = True) Then
                    e.Cancel = True
                    MsgBox("Select Detail")
                End If
            Case "Amount"
                ' The old value is removed here and the new one is added after the update. For
                ' example, a footer of 500 with a cell changed from 100 to 150 becomes 400 here
                ' and 550 after.
                TrueDBGridBody.Columns("Amount").FooterText = Val(TrueDBGridBody.Columns("Amount").FooterText) - Val(e.OldValue)
                TrueDBGridBody.Columns("Net Amount").FooterText = Val(TrueDBGridBody.Columns("Net Amount").FooterText) - Val(e.OldValue)
        End Select
    End Sub

    Private Sub TrueDBGridBody_AfterColUpdate(sender As System.Object, e As ColEventArgs) Handles TrueDBGridBody.AfterColUpdate
        Select Case e.Column.ToString
            Case "Amount"
                CalculateTotal()
                ' Val treats a blank footer or cell as zero.
                TrueDBGridBody.Columns("Amount").FooterText = Val(TrueDBGridBody.Columns("Amount").FooterText) + Val(TrueDBGridBody.Columns("Amount").Text)
                CalculateTotal()
            Case "Extra Description"
                ' Entered text is stored uppercased.
                TrueDBGridBody.Columns("Extra Description").Text = TrueDBGridBody.Columns("Extra Description").Text.ToUpper
        End Select
    End Sub


End Class
