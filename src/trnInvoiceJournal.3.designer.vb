Partial Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

End Class
