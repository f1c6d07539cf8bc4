' Prepares the invoice journal form when it loads. It rejects a blank user, sets the shared
' connection strings and site defaults, and reopens the primary SQL connection with them. It then
' resets the form's own fields, fills the type list and picks default dates. Last, the current
' voucher mode decides which controls are enabled or shown, and which buttons are shown. Mode and
' user type come from the caller's shared values, and they fall back to ENTRY and ADMIN when
' blank.
Imports System.Data.SqlClient

Imports C1.Win.C1TrueDBGrid

Partial Public Class trnInvoiceJournal
    Inherits System.Windows.Forms.Form

    Private Sub trnInvoiceJournal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A blank user code disables Panel1 and ends loading here, so no connection is opened and
        ' no controls are prepared.
        If pUserCode = "" Then
            MsgBox("Your Are Not Valid User")
            Panel1.Enabled = False
            Exit Sub
        End If

        ' The main, coin and stamp connections all get the same "Welbedex" connection string.
        pSQLConnection = ConfigurationManager.ConnectionStrings("Welbedex").ConnectionString
        pSQLConnectionCoin = pSQLConnection
        pSQLConnectionStamp = pSQLConnection
        pCurrencyCode = "INR"
        pCurrencyName = "Indian Rupees"
        pSiteCode = "A0007"
        pSiteName = "Sample Traders"
        pSiteBranch = "A0007"
        pVoucherType = "IJ"
        ' Mode and user type are kept when the caller has set them before opening the form.
        If pVoucherMode = "" Then pVoucherMode = "ENTRY"
        If pUserType = "" Then pUserType = "ADMIN"

        ' The connection is closed first because a connection string cannot be changed while the
        ' connection is open, and every load reopens it.
        If sqlPrimaryCon.State = ConnectionState.Open Then
            sqlPrimaryCon.Close()
        End If
        sqlPrimaryCon.ConnectionString = pSQLConnection
        sqlPrimaryCon.Open()

        MaxLengthControl()

        '//Text Set for Form Header
        mCoCode = pCoCode.Trim
        mUserCode = pUserCode.Trim
        mProject = pHeadOffice
        mBodyAdd = False

        mDuringDisplay = False
        ClearControl()

        ddlijType.AddItem("MATERIAL")
        ddlijType.AddItem("OTHER")

        Me.Text = " INVOICE JOURNAL MATERIAL MANAGEMENT      (" + pSiteCode + "-" + pSiteName + ")"
        lblVoucherType.Text = " INVOICE JOURNAL MATERIAL MANAGEMENT " + pVoucherMode
        mvoucherCondition = "  "
        ' APPVIEW skips this rebind and instead fills the form through DisplayInvoice(pAppID)
        ' further down.
        If pVoucherMode <> "APPVIEW" Then Call ddListReBind()
        Call InitialiseVars()
        ddlijType.Enabled = False
        '//
        If Date.Today.Date > CDate(tEndDate) And Date.Today.Date < CDate(tExtendedDate) Then
            txtijTrnIDDate.Value = tEndDate
            txtijDate.Value = tEndDate
            txtijOrderDate.Value = tEndDate
        Else
            txtijTrnIDDate.Value = Now
            txtijDate.Value = Now
            txtijOrderDate.Value = Now
        End If

        txtStampCoinNewRate.Enabled = False
        txtStampCoinQty.Enabled = False
        mDuringDisplay = False
        Call ChangeLableFromVatToGst()

        ' Only ENTRY re-enables the type list and invoice date after they were disabled above.
        ' Every other listed mode calls DisableControl, and an unlisted mode leaves the controls
        ' as set so far.
        Select Case pVoucherMode

            Case "ENTRY"
                cmdLocate.Enabled = False
                ddlijType.Enabled = True
                txtijDate.Enabled = True
                Call WhiteControl()
                If pUserType = "ADMIN" Then
                    cmdSave.Visible = True
                Else
                    ' In ENTRY, non-admin users logged into these two years get no Save button.
                    If pLoginYear = "2009-2010" Or pLoginYear = "2008-2009" Then
                        cmdSave.Visible = False
                    Else
                        cmdSave.Visible = True
                    End If
                End If
                Call AttachGridBody()
                txtijReceiptDate.Enabled = True

            ' RECEIVE and VIEW show the receipt number and receipt date and let the receipt date
            ' be edited.
            Case "RECEIVE"
                Call DisableControl()
                Call WhiteControl()
                lblReceivedDate.Visible = True
                lblReceiveNo.Visible = True
                txtijReceiptNo.Visible = True
                txtijReceiptDate.Visible = True
                txtijReceiptDate.Enabled = True

            Case "CHECK SITE"
                Call DisableControl()
                Call WhiteControl()

            Case "CHECK"
                Call DisableControl()
                Call WhiteControl()

            Case "PASS"
                Call DisableControl()
                Call WhiteControl()

            Case "VIEW"
                Call DisableControl()
                Call WhiteControl()
                lblReceivedDate.Visible = True
                lblReceiveNo.Visible = True
                txtijReceiptNo.Visible = True
                txtijReceiptDate.Visible = True
                txtijReceiptDate.Enabled = True

            Case "VIEWCS"
                Call DisableControl()
                Call WhiteControl()

            Case "PRINT"
                cmdLocate.Visible = False
                cmdSave.Visible = False
                cmdDelete.Visible = False
                cmdRefresh.Visible = False
                Call DisableControl()
                Call WhiteControl()

            ' APPVIEW hides Cancel as well as the buttons PRINT hides.
            Case "APPVIEW"
                cmdLocate.Visible = False
                cmdSave.Visible = False
                cmdDelete.Visible = False
                cmdRefresh.Visible = False
                cmdCancel.Visible = False
                Call DisableControl()
                Call WhiteControl()
                Call DisplayInvoice(pAppID)

            Case "AUDIT"
                Call DisableControl()
                Call WhiteControl()

        End Select

    End Sub

    ''' <summary>
    ''' This handler runs on closing but takes no action, so closing is never cancelled here.
    ''' </summary>
    Private Sub trnInvoiceJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

End Class
