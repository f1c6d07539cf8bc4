' Holds the program's shared session state as public module fields, such as company, user, site,
' year, permission flags, connection strings and voucher or report selections, along with data
' helpers that read SQL Server and either fill ComponentOne combos and grid dropdowns or answer
' lookup questions. Each helper writes its SQL into sqlString, builds sqlCommand, clears
' sqlDataSet and fills it through a new sqlAdapter, so every call replaces what the previous
' helper left there. Most helpers need sqlPrimaryCon already open. DeleteNoHeadInvoiceJournal,
' BindTDDCoinCurrency and BindTDDCoinCountry reopen it themselves, and the coin and stamp helpers
' open their own connections.
Imports System.Data.SqlClient
Imports System.Data
Module SPL_Module
    ''' <summary>
    ''' Company, user and site values are plain public fields with no setters or checks. Whatever
    ''' assigns them last is what every query and screen reads, so they must be set before any
    ''' helper that uses them, such as pSiteCode for BindOrderNo and chkBodySLCode.
    ''' </summary>
    Public pCoCode As String = ""
    Public pCoName As String = "NORTHWIND TRADERS"
    Public pCoNameProper As String
    Public pCoAddress As String
    Public pCoPhoneFax As String
    Public pCoWebSite As String
    Public pCoPhoneNo As String
    Public pCoFaxNo As String
    Public pCoPOEmail As String
    ''' <summary>
    ''' The five-character default matters because DeleteNoHeadInvoiceJournal compares the first
    ''' five characters of a document number with this value. A user code of another length would
    ''' never match any document.
    ''' </summary>
    Public pUserCode As String = "00000"
    Public pUserType As String = ""
    Public pUserSiteRight As String
    Public pUserFullName As String = ""
    Public pUserLoginName As String = ""
    Public pUserPassword As String = ""
    ''' <summary>
    ''' Holds only the text of the most recent query built by any helper. When BindPartyCode or
    ''' BindPartyName gets a mode they do not handle, whatever is left here from the previous call
    ''' is what runs.
    ''' </summary>
    Public sqlString As String
    Public sqlString1 As String
    ''' <summary>
    ''' Three separate connections are kept. The primary one serves almost every helper, while the
    ''' coin and stamp ones are opened only by GetCoinSerial and GetCoinStampQtyPurPrice, using
    ''' pSQLConnectionCoin and pSQLConnectionStamp. Each is closed and reopened before use, so its
    ''' connection string can be changed between calls.
    ''' </summary>
    Public sqlPrimaryCon As New SqlConnection
    Public sqlPrimaryConCoin As New SqlConnection
    Public sqlPrimaryConStamp As New SqlConnection
    ''' <summary>
    ''' The one DataSet shared by all helpers. Each helper calls Tables.Clear first, so a table name
    ''' such as "mTable" or "Body" only has to be unique within a single call. A DataTable handed to
    ''' a control stays alive after it is removed from this collection.
    ''' </summary>
    Public sqlDataSet As New DataSet
    Public sqlAdapter As SqlDataAdapter
    Public sqlReader As SqlDataReader
    Public sqlCommand As SqlCommand
    ''' <summary>
    ''' These connection strings must be assigned before any helper that reopens a connection,
    ''' because the reopen copies the string at that moment.
    ''' </summary>
    Public pSQLConnection As String
    Public pSQLConnectionStamp As String
    Public pSQLConnectionCoin As String
    Public pSiteCode As String = ""
    Public pSiteName As String = ""
    Public pSiteBranch As String = ""
    Public pSiteHeadOffice As String = ""
    Public pRegdOfficeAddress As String
    Public pSiteOfficeZoneHead As String = ""
    Public pEmpCode As String = ""
    Public pEmpName As String = ""
    Public pEmpSex As String = ""
    Public tStartDate As String = "01/04/2019"
    Public tEndDate As String = "31/03/2020"
    Public pPassword As String = ""
    Public pYearStartDate As Date
    Public pYearEndDate As Date
    Public tExtendedDate As String = "30/06/2019"
    Public pVoucherType As String
    Public pVoucherMode As String
    Public pReportName As String
    Public pItemCode As String
    ''' <summary>
    ''' In Visual Basic the bound in an array declaration is the upper index, so this holds twelve
    ''' tables, indexes 0 through 11.
    ''' </summary>
    Public TableParty(11) As DataTable
    ''' <summary>
    ''' mTableLedger is replaced on every call to BindBodyLCode or BindBodyLedger. Code that reads
    ''' it gets the ledger list from whichever of the two ran last.
    ''' </summary>
    Public mTableLedger, mTablexLedger As DataTable
    Public mTypeNo As Integer = 11

    ''' <summary>
    ''' All permission flags start as False, so nothing is allowed until they are set explicitly.
    ''' </summary>
    Public pCanPrint As Boolean = False
    Public pCanView As Boolean = False
    Public pCanExport As Boolean = False
    Public pCanEdit As Boolean = False
    Public pCanDelete As Boolean = False
    Public pScrMat As String = "1401"
    Public pScrLab As String = "1402"
    Public pScrOth As String = "1403"
    Public pBranch As String = "3999"
    ''' <summary>
    ''' pHeadOffice is compared with pSiteCode in chkBodySLCode to choose between the two day-book
    ''' queries.
    ''' </summary>
    Public pHeadOffice As String = "C0000"
    Public tProgramVersion As String = "01/04/2016"
    Public pOpeningVoucherNo As String = "C0000J09040001"
    Public pHeadOfficeCode As String = "2500"

    Public pReportContent As String = ""


    Public rMVNo, rMProjCode, rMPartyCode As String
    Public rMRecType As Integer
    Public rMVDate As Date

    Public xLCode As String
    Public xPCode As String
    Public xCCode As String
    Public xJCode As String
    Public xCostCode As String
    Public xSeedNo As String
    Public xAdjType As String

    Public xLedgerCode As String
    Public xLedgerCodeG As String
    Public xLedgerCode8 As String
    Public xLedgerCode88 As String
    Public xSubLedgerCode As String
    Public xSubLedgerCodeG As String
    Public xDocIDNumber As String


    Public wMM As String
    Public wNUM1, wNUM2, wNum, wFNUM1, wFNUM2, wNWord As String
    ''' <summary>
    ''' Declared without a size, so the array is Nothing until something sizes it with ReDim or
    ''' assigns it.
    ''' </summary>
    Public wUnitChr() As String

    Public pCurrencyCode, pCurrencyName, pRsInWord As String
    Public pReportType As String = ""

    Public mBodyTrn, mBodyDay, mOthBTrn, mOthBDay, mDednTrn, mDednDay, mOthDTrn, mOthDDay As String

    Public mIJMat, mIJLab, mIJOth, mIJSCR, mIJMato, mIJLabo, mIJOtho, mIJSCRo As String

    Public mFromToDate, mUptoDate, mIJFromToDate, mIJUptoDate As String

    Public mDetDr, mDetCr, mPartyOs As Decimal


    Public ppSiteCode, ppSiteName As String
    Public pLimitCash, pLimitBank, pLimitIJ As Decimal
    Public pSiteStatus As String = ""
    Public pSiteGroup As String
    Public pSelectedSiteStatus As String = ""
    Public PChequePrint As String
    Public pProjectEntry As String
    Public VoucherIdBulk, paidTypeBulk, pIJDednOpVoucherNotIn, pIJDednOpVoucherIn, pLoginYear As String
    Public pLedgerType, pProjectCode, pContLogicSecurityDeposit As String
    Public pQuoteNo, pQuoteDate, pPONumber, pPOTrnNo, pPODate As String
    Public xApproveQuoteNo As String

    Public pBindType As String = ""
    Public pFormName As String
    Public pMenuReportName As String = ""
    Public pActivitySite As String = "FALSE"
    Public pAccYear As String = ""
    Public pSplSmtpClient, pSplSmtpUserID, pSplSmtpPassword, pSplSmtpIDFrom As String
    Public pFundLCode, pStartProjFund, pStartEnqValue As String
    Public pStartEnqGroupCode, pStartEnqToFundEnterBy, pStartEnqToFundCheckBy, pStartEnqToFundPassBy As String
    Public pTarget, pTargetSite, pStartLedgerNotRest As String
    Public pDBType As String = ""
    Public pDBIP As String = ""
    Public pDBName As String = ""
    Public pDBUser As String = ""
    Public pDBPW As String = ""
    Public pUserNoITaxDedn As String
    Public pProjectDate As String
    Public pCashLimit As Double = 0.0
    Public pBankLimit As Double = 0.0
    Public pLogicalFail As String = "TRUE"
    Public pLogin As Integer = 0
    Public pAppID As String = ""
    Public pAppPaidType As String = ""
    Public pPassedBy As String = ""
    Public pMailType As String = ""
    Public pTaxFlag As String = ""
    Public pUserAdvance As String = ""
    ''' <summary>
    ''' These three fields carry results from GetCoinStampQtyPurPrice to getCurrentStampCoinQtyRate.
    ''' The second method only gives a meaningful rate when the first has just been run for the same
    ''' item.
    ''' </summary>
    Public pStampCoinPurPrice As Decimal
    Public pStampCoinQty As Integer
    Public pStampCoinStockQty As Integer
    Public pRepDateView As String = ""
    Public pEmpCodePrefix, pMenuCallName As String
    Public pLCode2911 As String
    Public pFundPassUCode As String
    Public pSTaxDednLCode As String

    ''' <summary>
    ''' Adds a named parameter to whatever command is currently in sqlCommand, so it must be called
    ''' after sqlCommand is reassigned for the query. A Nothing argument becomes an empty string, so
    ''' it matches empty text rather than SQL NULL. AddWithValue infers an nvarchar parameter from
    ''' the String value.
    ''' </summary>
    Private Sub AddSqlParam(ByVal pName As String, ByVal pValue As String)
        sqlCommand.Parameters.AddWithValue(pName, If(pValue, ""))
    End Sub

    ''' <summary>
    ''' Fills ddList1 with active parties; ddList2 only supplies a width. "ALL" adds a pseudo-row "
    ''' ALL" in every column. Its leading space sorts it ahead of codes starting with a letter or
    ''' digit under the usual collations, so it appears at the top. "SUB" lists real parties only.
    ''' </summary>
    Sub BindPartyCode(ByVal dACode As String, ByVal ddList1 As C1.Win.C1List.C1Combo, ByVal ddList2 As C1.Win.C1List.C1Combo)
        Select Case dACode
            Case "ALL"
                sqlString = "Select PartyCode,PartyName,PartyType From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                            "    UNION ALL Select ' ALL',' ALL',' ALL'        Order By PartyCode"
            Case "SUB"
                sqlString = "Select Distinct PartyCode,PartyName,PartyType From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                             "        Order By PartyCode"
        End Select
        ' The cleared DataSet receives exactly one table, named "mTablePartyCode", which becomes
        ' the combo's data source.
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTablePartyCode")
        With ddList1
            .ClearItems()
            .AutoCompletion = True
            .AutoDropDown = True
            .Height = 5000
            .DataSource = sqlDataSet.Tables("mTablePartyCode")
            ' The drop-down is as wide as the two controls together. Column 0 (PartyCode) is sized
            ' to ddList1 and column 1 (PartyName) to ddList2, so the list lines up over both
            ' controls. PartyType keeps the default width.
            .DropDownWidth = ddList1.Width + ddList2.Width
            .DropdownPosition = C1.Win.C1List.DropdownPositionEnum.RightDown
            .Splits(0).DisplayColumns(0).Width = ddList1.Width
            .Splits(0).DisplayColumns(1).Width = ddList2.Width
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Same as BindPartyCode with the name column first and sorted by name, so a selection returns
    ''' PartyName as the first column. Its drop-down opens with LeftDown instead of RightDown. The "
    ''' ALL" row again sorts first because of its leading space.
    ''' </summary>
    Sub BindPartyName(ByVal dACode As String, ByVal ddList1 As C1.Win.C1List.C1Combo, ByVal ddList2 As C1.Win.C1List.C1Combo)
        Select Case dACode
            Case "ALL"
                sqlString = "Select PartyName,PartyCode,PartyType From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                            "        UNION ALL Select ' ALL',' ALL',' ALL'        Order By PartyName"
            Case "SUB"
                sqlString = "Select PartyName,PartyCode,PartyType From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                            "        Order By PartyName"
        End Select

        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTablePartyName")
        With ddList1
            .ClearItems()
            .AutoCompletion = True
            .AutoDropDown = True
            .Height = 5000
            .DataSource = sqlDataSet.Tables("mTablePartyName")
            .DropDownWidth = ddList1.Width + ddList2.Width
            .DropdownPosition = C1.Win.C1List.DropdownPositionEnum.LeftDown
            .Splits(0).DisplayColumns(0).Width = ddList1.Width
            .Splits(0).DisplayColumns(1).Width = ddList2.Width
            .Refresh()
        End With
    End Sub


    ''' <summary>
    ''' The ijflag and ijType arguments are not read. Any exception is caught here, its message
    ''' shown, and not passed to the caller.
    ''' </summary>
    Sub BindBodyLCode(ByVal ijflag As String, ByVal ijType As String, ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        Try
            ' The column order fixes which fields the two width settings below apply to:
            ' LedgerACode gets 50 and LedgerName gets 250. PartyTypeIndex is an empty-string
            ' column added so the table has that field, and LedgerVatFlag is exposed under the
            ' name VatFlag.
            sqlString = "Select Distinct LedgerACode,LedgerName,LedgerSubType,LedgerDetailFlag,LedgerBillDetailFlag,'' As PartyTypeIndex," & _
                        "       LedgerTDSFlag,LedgerExciseFlag,LedgerVatFlag As VatFlag,LedgerHO,LedgerBranch,LedgerSite " & _
                        "         From mstLedger Where (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                        "        Order By LedgerACode "
            sqlDataSet.Tables.Clear()
            sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
            sqlAdapter = New SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "mTableLedger")
            ' The table reference is kept in the module field so other code can read the ledger
            ' flags after this call. A later Tables.Clear removes it from sqlDataSet but does not
            ' discard it.
            mTableLedger = sqlDataSet.Tables("mTableLedger")
            With ddown
                .DataSource = mTableLedger
                .Width = 300
                .DisplayColumns(0).Width = 50
                .DisplayColumns(1).Width = 250
                .Height = 200
                .Refresh()
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Mirror of BindBodyLCode with LedgerName as the first column and the rows ordered by name, so
    ''' the widths are swapped. A query or binding failure is shown in a message box and not passed
    ''' to the caller.
    ''' </summary>
    Sub BindBodyLedger(ByVal ijflag As String, ByVal ijType As String, ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        Try
            sqlString = "Select Distinct LedgerName,LedgerACode,LedgerSubType,LedgerDetailFlag,LedgerBillDetailFlag,'' As PartyTypeIndex," & _
                        "       LedgerTDSFlag,LedgerExciseFlag,LedgerVatFlag As VatFlag,LedgerHO,LedgerBranch,LedgerSite " & _
                        "         From mstLedger Where (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                        "        Order By LedgerName "
            sqlDataSet.Tables.Clear()
            sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
            sqlAdapter = New SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "mTableLedger")
            mTableLedger = sqlDataSet.Tables("mTableLedger")
            With ddown
                .DataSource = mTableLedger
                .Width = 300
                .DisplayColumns(0).Width = 250
                .DisplayColumns(1).Width = 50
                .Height = 200
                .Refresh()
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' dType chooses the source list. "PARTY" gives all active parties, "LEDGER" gives the
    ''' sub-ledgers of account dACode, and "EMPLOYEES" gives active employees. Any other value is
    ''' matched against PartyType, so for example "ITEM", which chkBodySLCode handles separately,
    ''' would list parties whose type is "ITEM". Only the LEDGER branch reads dACode.
    ''' </summary>
    Sub BindBodySLCode(ByVal dACode As String, ByVal dType As String, ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        Select Case dType
            Case "PARTY"
                sqlString = "Select Distinct PartyCode,PartyName From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) Order By PartyCode"
                sqlDataSet.Tables.Clear()
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
                sqlAdapter = New SqlDataAdapter
                sqlAdapter.SelectCommand = sqlCommand
                sqlAdapter.Fill(sqlDataSet, "mTable")
                ' Each Case block is its own scope in Visual Basic, so declaring mTabler again in
                ' every branch is allowed.
                Dim mTabler As DataTable
                mTabler = sqlDataSet.Tables("mTable")
                With ddown
                    .DataSource = mTabler
                    .Width = 300
                    .DisplayColumns(0).Width = 50
                    .DisplayColumns(1).Width = 350
                    .Height = 200
                    .Refresh()
                End With
            Case "LEDGER"
                ' The account code is passed as a parameter, so only sub-ledgers filed under that
                ' one account appear.
                sqlString = "Select SubLedgerPCode,SubLedgerName From mstSubLedger Where SubLedgerACode=@ACode And (Len(DeleteCode)=0 OR DeleteCode Is Null) Order By SubLedgerPCode"
                sqlDataSet.Tables.Clear()
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
                AddSqlParam("@ACode", dACode)
                sqlAdapter = New SqlDataAdapter
                sqlAdapter.SelectCommand = sqlCommand
                sqlAdapter.Fill(sqlDataSet, "mTable")
                Dim mTabler As DataTable
                mTabler = sqlDataSet.Tables("mTable")
                With ddown
                    .DataSource = mTabler
                    .Width = 300
                    .DisplayColumns(0).Width = 50
                    .DisplayColumns(1).Width = 350
                    .Height = 200
                    .Refresh()
                End With
            Case "EMPLOYEES"
                sqlString = "Select EmpCode,EmpFullName From mstEmployee Where (Len(DeleteCode)=0 OR DeleteCode Is Null) Order By EmpCode"
                sqlDataSet.Tables.Clear()
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
                sqlAdapter = New SqlDataAdapter
                sqlAdapter.SelectCommand = sqlCommand
                sqlAdapter.Fill(sqlDataSet, "mTable")
                Dim mTabler As DataTable
                mTabler = sqlDataSet.Tables("mTable")
                With ddown
                    .DataSource = mTabler
                    .Width = 300
                    .DisplayColumns(0).Width = 50
                    .DisplayColumns(1).Width = 350
                    .Height = 200
                    .Refresh()
                End With
            Case Else
                sqlString = "Select PartyCode,PartyName From mstParty Where PartyType=@PType And (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                            "        Order By PartyCode"
                sqlDataSet.Tables.Clear()
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
                AddSqlParam("@PType", dType)
                sqlAdapter = New SqlDataAdapter
                sqlAdapter.SelectCommand = sqlCommand
                sqlAdapter.Fill(sqlDataSet, "mTable")
                Dim mTabler As DataTable
                mTabler = sqlDataSet.Tables("mTable")
                With ddown
                    .DataSource = mTabler
                    .Width = 300
                    .DisplayColumns(0).Width = 50
                    .DisplayColumns(1).Width = 350
                    .Height = 200
                    .Refresh()
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Name-first counterpart of BindBodySLCode with the same choice of source by dType and the
    ''' same fallback to a PartyType filter. Each branch orders by the name column and gives it the
    ''' wide first column.
    ''' </summary>
    Sub BindBodySubLedger(ByVal dACode As String, ByVal dType As String, ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        Select Case dType
            Case "PARTY"
                sqlString = "Select Distinct PartyName,PartyCode From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) Order By PartyName"
                sqlDataSet.Tables.Clear()
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
                sqlAdapter = New SqlDataAdapter
                sqlAdapter.SelectCommand = sqlCommand
                sqlAdapter.Fill(sqlDataSet, "mTable")
                Dim mTabler As DataTable
                mTabler = sqlDataSet.Tables("mTable")
                With ddown
                    .DataSource = mTabler
                    .Width = 300
                    .DisplayColumns(0).Width = 300
                    .DisplayColumns(1).Width = 50
                    .Height = 200
                    .Refresh()
                End With
            Case "LEDGER"
                sqlString = "Select SubLedgerName,SubLedgerPCode From mstSubLedger Where SubLedgerACode=@ACode And (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                            "        Order By SubLedgerName"
                sqlDataSet.Tables.Clear()
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
                AddSqlParam("@ACode", dACode)
                sqlAdapter = New SqlDataAdapter
                sqlAdapter.SelectCommand = sqlCommand
                sqlAdapter.Fill(sqlDataSet, "mTable")
                Dim mTabler As DataTable
                mTabler = sqlDataSet.Tables("mTable")
                With ddown
                    .DataSource = mTabler
                    .Width = 300
                    .DisplayColumns(0).Width = 300
                    .DisplayColumns(1).Width = 50
                    .Height = 200
                    .Refresh()
                End With
            Case "EMPLOYEES"
                sqlString = "Select EmpFullName,EmpCode From mstEmployee Where (Len(DeleteCode)=0 OR DeleteCode Is Null) Order By EmpFullName"
                sqlDataSet.Tables.Clear()
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
                sqlAdapter = New SqlDataAdapter
                sqlAdapter.SelectCommand = sqlCommand
                sqlAdapter.Fill(sqlDataSet, "mTable")
                Dim mTabler As DataTable
                mTabler = sqlDataSet.Tables("mTable")
                With ddown
                    .DataSource = mTabler
                    .Width = 300
                    .DisplayColumns(0).Width = 300
                    .DisplayColumns(1).Width = 50
                    .Height = 200
                    .Refresh()
                End With
            Case Else
                sqlString = "Select PartyName,PartyCode From mstParty Where PartyType=@PType And (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                            "        Order By PartyName"
                sqlDataSet.Tables.Clear()
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
                AddSqlParam("@PType", dType)
                sqlAdapter = New SqlDataAdapter
                sqlAdapter.SelectCommand = sqlCommand
                sqlAdapter.Fill(sqlDataSet, "mTable")
                Dim mTabler As DataTable
                mTabler = sqlDataSet.Tables("mTable")
                With ddown
                    .DataSource = mTabler
                    .Width = 300
                    .DisplayColumns(0).Width = 300
                    .DisplayColumns(1).Width = 50
                    .Height = 200
                    .Refresh()
                End With
        End Select
    End Sub
    ''' <summary>
    ''' Lists the active detail codes recorded under account dACode, with the code first and ordered
    ''' by code. An unknown or empty account code yields an empty dropdown.
    ''' </summary>
    Sub BindBodyDCodeIJ(ByVal dACode As String, ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "SELECT LedgerDetailPCode,LedgerDetailName,LedgerSite From mstLedgerDetail " & _
                    "       Where LedgerDetailACode=@ACode And " & _
                    "       (Len(DeleteCode)=0 OR DeleteCode Is Null) Order By LedgerDetailPCode"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@ACode", dACode)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "Detail")
        Dim mTable As DataTable
        ' Index 0 is the "Detail" table, because the DataSet was cleared just before the single
        ' Fill.
        mTable = sqlDataSet.Tables(0)
        With ddown
            .DataSource = mTable
            .Width = 300
            .DisplayColumns(0).Width = 50
            .DisplayColumns(1).Width = 250
            .Height = 200
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Name-first counterpart of BindBodyDCodeIJ. The same filter on dACode applies, and the rows
    ''' are ordered by LedgerDetailName.
    ''' </summary>
    Sub BindBodyDetailIJ(ByVal dACode As String, ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "SELECT LedgerDetailName,LedgerDetailPCode,LedgerSite From mstLedgerDetail " & _
                    "Where LedgerDetailACode=@ACode And " & _
                    "       (Len(DeleteCode)=0 OR DeleteCode Is Null) Order By LedgerDetailName"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@ACode", dACode)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "Detail")
        Dim mTable As DataTable
        mTable = sqlDataSet.Tables(0)
        With ddown
            .DataSource = mTable
            .Width = 300
            .DisplayColumns(0).Width = 250
            .DisplayColumns(1).Width = 50
            .Height = 200
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Soft-deletes rows of delTable whose delDocNo value has no matching ijTrnIdNo in
    ''' trnInvoiceJournal and starts with the current user's five-character code. DeleteCode is set
    ''' to the trimmed user code, and DeleteDate and TransDate to the server time. Table and column
    ''' names cannot be SQL parameters, so delTable and delDocNo are spliced into the text and must
    ''' be valid names in this database.
    ''' </summary>
    Sub DeleteNoHeadInvoiceJournal(ByVal delUser As String, ByVal delTable As String, ByVal delDocNo As String)
        ' Reopening from pSQLConnection also leaves sqlPrimaryCon open for the helpers that run
        ' after this one.
        If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
        sqlPrimaryCon.ConnectionString = pSQLConnection
        sqlPrimaryCon.Open()
        ' The inner left join with "ijTrnIdNo Is Null" keeps only document numbers with no
        ' invoice-journal row. Rows already carrying a DeleteCode are not excluded, so they are
        ' stamped again.
        sqlString = "Update " & delTable & " Set " & _
                    " DeleteCode=@DelCode," & _
                    "       DeleteDate=GetDate()," & _
                    "       TransDate=GetDate() " & _
                    "       Where " & delDocNo & " In (Select " & delDocNo & " From (Select " & delDocNo & " From " & delTable & ") As A1 Left Join " & _
                    "(Select ijTrnIdNo From trnInvoiceJournal) As A2 On      " & _
                    "  A1." & delDocNo & "=A2.ijTrnIdNo Where ijTrnIdNo Is Null And " & _
                    "       Left(" & delDocNo & ",5)=@UserCode)"
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@DelCode", pUserCode.Trim)
        AddSqlParam("@UserCode", pUserCode)
        ' The UPDATE runs when the reader is created. Closing it at once frees the connection for
        ' the next command, because a SqlConnection allows only one open reader unless multiple
        ' active result sets are enabled.
        sqlReader = sqlCommand.ExecuteReader
        sqlReader.Close()
    End Sub
    ''' <summary>
    ''' Lists the distinct purchase-order numbers and dates for the current site in pSiteCode,
    ''' ordered by number. Column 0 is sized to the whole control width.
    ''' </summary>
    Sub BindOrderNo(ByVal orderType As String, ByVal ddList As C1.Win.C1List.C1Combo)
        sqlString = "Select Distinct pohNo,pohDate From trnPurchaseOrderHead " & _
                    "       Where pohProject=@SiteCode And " & _
                    "        (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                    "       Order By pohNo"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@SiteCode", pSiteCode)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mOrderNo")
        With ddList
            .ClearItems()
            .AutoCompletion = True
            .AutoDropDown = True
            .Height = 1000
            .DataSource = sqlDataSet.Tables("mOrderNo")
            .Splits(0).DisplayColumns(0).Width = ddList.Width
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' The two fixed rows come from the server, so sqlPrimaryCon must be open even for this
    ''' constant list. No column widths are set, so the grid's defaults apply.
    ''' </summary>
    Sub BindYesNoDD(ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "Select 'YES' As YesNo Union All Select 'NO'"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mYesNo")
        With ddown
            .DataSource = sqlDataSet.Tables("mYesNo")
            .Height = 200
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Reuses the table name "mYesNo" from BindYesNoDD. The name is only a key inside the
    ''' just-cleared DataSet, so the two do not clash.
    ''' </summary>
    Sub BindRateDD(ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "Select 'R' As Rate Union All Select 'A' Union All Select 'N'"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mYesNo")
        With ddown
            .Height = 200
            .DataSource = sqlDataSet.Tables("mYesNo")
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Lists items whose trimmed code has at least 12 characters, left-joined to country names, so
    ''' an item with no matching country still appears with a null CoinCountryName. Distinct on the
    ''' country side collapses exact duplicates. If one country code has two different names, the
    ''' item appears twice.
    ''' </summary>
    Sub BindDDItemCodeFull(ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "Select ItemCode,ItemName,ItemIssueYear,ItemCountry,CoinCountryName From" & _
                    " (  Select ItemCode,ItemName,ItemIssueYear,ItemCountry From mstItem  " & _
                    "       Where Len(Ltrim(Rtrim(ItemCode)))>=12) As A1 Left Join" & _
                    " ( Select distinct CoinCountryName,CoinCountryCode From mstCoinCountry ) As A2 " & _
                    "       On A1.ItemCountry=A2.CoinCountryCode  " & _
                    "       Order By ItemCode"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "GroupF")
        Dim mTable As DataTable
        mTable = sqlDataSet.Tables(0)
        With ddown
            .DataSource = mTable
            .Width = 500
            .DisplayColumns(0).Width = 150
            .DisplayColumns(1).Width = 350
            .Height = 200
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Same item and country join as BindDDItemCodeFull with ItemName first and ordered by name, so
    ''' the column widths are swapped.
    ''' </summary>
    Sub BindDDItemNameFull(ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "Select ItemName,ItemCode,ItemIssueYear,ItemCountry,CoinCountryName From " & _
                    "( Select ItemName,ItemCode,ItemIssueYear,ItemCountry From mstItem  " & _
                    "       Where Len(Ltrim(Rtrim(ItemCode)))>=12 ) As A1 Left Join " & _
                    "( Select distinct CoinCountryName,CoinCountryCode From mstCoinCountry ) As A2 " & _
                    "       On A1.ItemCountry=A2.CoinCountryCode  " & _
                    "       Order By ItemName"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "GroupF")
        Dim mTable As DataTable
        mTable = sqlDataSet.Tables(0)
        With ddown
            .DataSource = mTable
            .Width = 500
            .DisplayColumns(0).Width = 350
            .DisplayColumns(1).Width = 150
            .Height = 200
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Returns two fixed rows, "VAT" and "CST", in a single column named Type, sized to the full
    ''' 150-pixel width.
    ''' </summary>
    Sub BindCSTVATType(ByVal ddList As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "Select 'VAT' As 'Type' Union All Select 'CST'"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mCstVat")
        With ddList
            .DataSource = sqlDataSet.Tables("mCstVat")
            .Width = 150
            .DisplayColumns(0).Width = 150
            .Height = 200
            .Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Returns True when dSubCode is an active entry of the kind the account uses. The kind is
    ''' first read from LedgerSubType of account dACode and replaces the caller's dType. For
    ''' example, an account whose sub type is "EMPLOYEES" checks dSubCode against mstEmployee. There
    ''' is no As clause, so the Boolean comes back as Object.
    ''' </summary>
    Function chkBodySLCode(ByVal dACode As String, ByVal dType As String, ByVal dSubCode As String)
        sqlString = "Select LedgerSubType From mstLedger Where LedgerACode=@ACode And (Len(DeleteCode)=0 OR DeleteCode Is Null) "
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@ACode", dACode)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTable")
        Dim mTable As DataTable
        mTable = sqlDataSet.Tables("mTable")
        ' dType is only replaced when the account exists and is active, so for an unknown account
        ' the caller's dType decides. A null LedgerSubType turns into an empty string through
        ' ToString, which falls to Case Else and checks party codes.
        If mTable.Rows.Count > 0 Then
            dType = mTable.Rows(0)("LedgerSubType").ToString
        End If
        Select Case dType
            Case "PARTY"
                sqlString = "Select Distinct PartyCode,PartyName From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And PartyCode=@SubCode"
            Case "LEDGER"
                sqlString = "Select SubLedgerPCode,SubLedgerName From mstSubLedger Where SubLedgerACode=@ACode And (Len(DeleteCode)=0 OR DeleteCode Is Null) And SubLedgerPCode=@SubCode"
            Case "EMPLOYEES"
                sqlString = "Select EmpCode,EmpFullName From mstEmployee Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And  EmpCode=@SubCode"
            ' ITEM, ITEMR and ITEME run the same test: the code must have at least 12 characters.
            ' ITEML also requires the code to start with "L", and ASSET requires an "F" prefix and
            ' an ItemLedgerCode equal to the account.
            Case "ITEM"
                sqlString = "Select ItemCode,ItemName From mstItem Where  " & _
                            " Len(ItemCode)>=12 And (Len(DeleteCode)=0 OR DeleteCode Is Null) And ItemCode=@SubCode"
            Case "ITEML"
                sqlString = "Select ItemCode,ItemName From mstItem Where Left(ItemCode,1)='L' And " & _
                            " Len(ItemCode)>=12 And (Len(DeleteCode)=0 OR DeleteCode Is Null) And ItemCode=@SubCode"
            Case "ITEMR"
                sqlString = "Select ItemCode,ItemName From mstItem Where " & _
                            " Len(ItemCode)>=12 And (Len(DeleteCode)=0 OR DeleteCode Is Null) And ItemCode=@SubCode"
            Case "ITEME"
                sqlString = "Select ItemCode,ItemName From mstItem Where " & _
                            " Len(ItemCode)>=12 And (Len(DeleteCode)=0 OR DeleteCode Is Null) And ItemCode=@SubCode"
            Case "PROJECT"
                sqlString = "Select ProjectCode,ProjectName From mstProject Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And ProjectCode=@SubCode"
            Case "DAYBOOK"
                ' At the head office, only cash or bank ledgers not already set up as a day book
                ' for this site are accepted. At other sites the same list is used plus one fixed
                ' code row added by UNION ALL. That row sits outside the NOT IN filter, so it
                ' passes even if it is already a day book.
                If pSiteCode = pHeadOffice Then
                    sqlString = "Select LedgerACode,LedgerName From mstLedger Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) And " & _
                        "       LedgerACode Not In (Select Distinct dbBookCode From mstDayBook Where dbProjectCode=@SiteCode) And " & _
                        "       LedgerCashBank  In  ('CASH','BANK') And " & _
                        "       LedgerACode=@SubCode"
                Else
                    sqlString = "Select * From (Select LedgerACode,LedgerName From mstLedger Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) And " & _
                        "       LedgerACode Not In (Select Distinct dbBookCode From mstDayBook Where dbProjectCode=@SiteCode) And " & _
                        "       LedgerCashBank  In   ('CASH','BANK') " & _
                        "         Union All Select '2512', 'CASH AT SITE') As AA Where LedgerACode=@SubCode"
                End If
            Case "ASSET"
                sqlString = "Select ItemCode,ItemName From mstITem Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) And Left(ItemCode,1)='F' And Len(Ltrim(Rtrim(ItemCode)))>=12 And ItemLedgerCode=@ACode " & _
                            " And ItemCode=@SubCode "

            ' The opposite of DAYBOOK: ledgers that are not cash or bank and are not already a day
            ' book for the current site.
            Case "BOOKS"
                sqlString = "Select LedgerACode,LedgerName From mstLedger Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) And " & _
                        "LedgerACode Not In (Select Distinct dbBookCode From mstDayBook Where dbProjectCode=@SiteCode) And " & _
                        "LedgerCashBank Not In ('CASH','BANK') And " & _
                        "LedgerACode=@SubCode"

            Case "GATEWAY"
                sqlString = "Select gCode,gName From mstGateway Where (DeleteCode Is Null Or Len(Ltrim(Rtrim(DeleteCode)))=0) And gCode=@SubCode Order By gCode"
            Case Else
                sqlString = "Select PartyCode,PartyName From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And PartyCode=@SubCode"
        End Select
        ' All three parameters are added whichever branch ran. A parameter the chosen query does
        ' not reference is declared but unused, which lets one parameter block serve every branch.
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@ACode", dACode)
        AddSqlParam("@SubCode", dSubCode)
        AddSqlParam("@SiteCode", pSiteCode)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTable")
        mTable = sqlDataSet.Tables("mTable")
        If sqlDataSet.Tables("mTable").Rows.Count > 0 Then
            chkBodySLCode = True
        Else
            chkBodySLCode = False
        End If
    End Function
    ''' <summary>
    ''' Returns the LedgerSubType text of an active account, "NONE" when the account is missing or
    ''' deleted, and an empty string when the column is null.
    ''' </summary>
    Function GetLedgerSubType(ByVal dACode As String) As String
        sqlString = "Select LedgerSubType From mstLedger Where LedgerACode=@ACode And " & _
                    "       (Len(DeleteCode)=0 OR DeleteCode Is Null) "
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@ACode", dACode)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTable")
        Dim mTable As DataTable
        mTable = sqlDataSet.Tables("mTable")
        If mTable.Rows.Count > 0 Then
            GetLedgerSubType = mTable.Rows(0)("LedgerSubType").ToString
        Else
            GetLedgerSubType = "NONE"
        End If
    End Function
    ''' <summary>
    ''' Returns True when every active body row of transaction xIDNo points to an active ledger. It
    ''' returns False when at least one bAccALCode has no match, which the left join finds as a null
    ''' LedgerACode. A transaction with no active body rows returns True.
    ''' </summary>
    Function checkLedgerCode(ByVal xIDNo As String)
        Dim xLC As String = ""
        Dim n As Integer = 0
        sqlString = "Select * From ( Select bAccALCode From trnAccBody Where  (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                    "       bAccTrnIDNo=@IDNo " & _
                    "       ) As A1 Left Join ( Select LedgerACode From mstLedger Where (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                    "       ) As A2 On A1.bAccALCode=A2.LedgerACode Where LedgerACode Is Null"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@IDNo", xIDNo)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "Body")
        If sqlDataSet.Tables("Body").Rows.Count > 0 Then
            checkLedgerCode = False
        Else
            checkLedgerCode = True
        End If
    End Function
    ''' <summary>
    ''' Returns True when dDCode is an active detail code under account dACode, and False when
    ''' either code is unknown.
    ''' </summary>
    Function chkBodyDCode(ByVal dACode As String, ByVal dDCode As String)
        sqlString = "Select LedgerDetailPCode From mstLedgerDetail Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                    "       LedgerDetailACode=@ACode And LedgerDetailPCode=@DCode "
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@ACode", dACode)
        AddSqlParam("@DCode", dDCode)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "Bodyd")
        If sqlDataSet.Tables("Bodyd").Rows.Count > 0 Then
            chkBodyDCode = True
        Else
            chkBodyDCode = False
        End If
    End Function
    ''' <summary>
    ''' Returns the account's LedgerDetailFlag as text, "NO" when the account is missing or deleted,
    ''' and an empty string when the flag is null.
    ''' </summary>
    Function GetBodyLedgerDetailCode(ByVal dACode As String)
        sqlString = "Select LedgerDetailFlag From mstLedger Where LedgerACode=@ACode And " & _
                    "       (Len(DeleteCode)=0 OR DeleteCode Is Null) "
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@ACode", dACode)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mTable")
        Dim mTable As DataTable
        mTable = sqlDataSet.Tables("mTable")
        If mTable.Rows.Count > 0 Then
            GetBodyLedgerDetailCode = mTable.Rows(0)("LedgerDetailFlag").ToString
        Else
            GetBodyLedgerDetailCode = "NO"
        End If
    End Function
    ''' <summary>
    ''' Returns True when an active party has exactly this code, with case and trailing-space rules
    ''' set by the database collation.
    ''' </summary>
    Function chkPartyCode(ByVal PCode As String)
        sqlString = "Select PartyCode From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                    "       PartyCode=@PCode"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@PCode", PCode)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "Bodyd")
        If sqlDataSet.Tables("Bodyd").Rows.Count > 0 Then
            chkPartyCode = True
        Else
            chkPartyCode = False
        End If
    End Function

    ''' <summary>
    ''' The result is inverted: True means no active party has this exact name, so the name is still
    ''' free. False means the name is already used.
    ''' </summary>
    Function chkPartyNameNotIn(ByVal PName As String)
        sqlString = "Select PartyName From mstParty Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                    "       PartyName=@PName"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@PName", PName)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "Bodyd")
        If sqlDataSet.Tables("Bodyd").Rows.Count > 0 Then
            chkPartyNameNotIn = False
        Else
            chkPartyNameNotIn = True
        End If
    End Function

    ''' <summary>
    ''' Also inverted: returns True when no active ledger has code xLC, meaning the code is unused,
    ''' and False when one exists.
    ''' </summary>
    Function chkLedgerCodeOnly(ByVal xLC As String)
        Dim n As Integer = 0
        sqlString = "Select LedgerACode From mstLedger Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                    "       LedgerACode=@LCode "
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@LCode", xLC)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "Body")
        If sqlDataSet.Tables("Body").Rows.Count > 0 Then
            chkLedgerCodeOnly = False
        Else
            chkLedgerCodeOnly = True
        End If
    End Function
    ''' <summary>
    ''' Returns the first unit of measure of an active item, or an empty string when the item is
    ''' missing or its unit is null or empty. If several active rows share the code, the
    ''' alphabetically first distinct unit wins.
    ''' </summary>
    Function GetItem1stUnit(ByVal ICode As String) As String
        sqlString = "Select distinct ItemUnit From (Select ItemUom1 As ItemUnit From mstItem " & _
                    "       Where (Len(DeleteCode)=0 OR DeleteCode Is Null) And " & _
                    "        ItemCode=@ICode) As Aa " & _
                    "       Where (ItemUnit Is Not Null And len(ItemUnit)>0) " & _
                    "        Order By ItemUnit"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        AddSqlParam("@ICode", ICode)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "IUnit")
        If sqlDataSet.Tables("IUnit").Rows.Count > 0 Then
            GetItem1stUnit = sqlDataSet.Tables("IUnit").Rows(0)("ItemUnit").ToString()
        Else
            GetItem1stUnit = ""
        End If
    End Function
    ''' <summary>
    ''' Lists active cost codes with the code first and ordered by code; BindDDCostName is the
    ''' name-first counterpart.
    ''' </summary>
    Sub BindDDCostCode(ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "SELECT CostCode,CostName From mstCost Where (Len(DeleteCode)=0 OR DeleteCode Is Null) Order By CostCode"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mCostC")
        With ddown
            .DataSource = sqlDataSet.Tables("mCostC")
            .Width = 300
            .DisplayColumns(0).Width = 50
            .DisplayColumns(1).Width = 250
            .Height = 200
            .Refresh()
        End With
    End Sub
    Sub BindDDCostName(ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "SELECT CostName,CostCode From mstCost Where (Len(DeleteCode)=0 OR DeleteCode Is Null) Order By CostName"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mCostN")
        With ddown
            .DataSource = sqlDataSet.Tables("mCostN")
            .Width = 300
            .DisplayColumns(0).Width = 250
            .DisplayColumns(1).Width = 50
            .Height = 200
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' IsNull turns a missing GST rate into 0, so every HSN code shows a number in the rate column
    ''' instead of a blank.
    ''' </summary>
    Sub BindDDHSNCode(ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "Select hsnCode,IsNull(hsnGSTRate,0) As hsnGSTRate From mstHSNDetail " & _
                    "       Where (Len(DeleteCode)=0 OR DeleteCode Is Null) " & _
                    "       Order By hsnCode"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mHsn")
        With ddown
            .DataSource = sqlDataSet.Tables("mHsn")
            .Width = 150
            .DisplayColumns(0).Width = 100
            .DisplayColumns(1).Width = 50
            .Height = 200
            .Refresh()
        End With
    End Sub
    Function GetServiceTaxExempted(ByVal xProj As String)

    End Function

    ''' <summary>
    ''' Builds the next coin or stamp item code as a prefix, xYear, the literal "000001", and then
    ''' the next serial padded to six digits. For example, if the largest ItemSerial is 41, the code
    ''' ends "000001000042", because the padded serial is appended rather than replacing the
    ''' "000001". Only "STAMP" uses the stamp database; any other value, including "COIN" or
    ''' "OTHER", uses the coin database.
    ''' </summary>
    Function GetCoinSerial(ByVal xYear As String, ByVal xCoinStamp As String) As String
        Dim xItemCode As String = ""
        ' This local wNum hides the module's public wNum, so the module field is left unchanged.
        Dim wNum As String = ""

        If xCoinStamp = "STAMP" Then
            If sqlPrimaryConStamp.State = ConnectionState.Open Then sqlPrimaryConStamp.Close()
            sqlPrimaryConStamp.ConnectionString = pSQLConnectionStamp
            sqlPrimaryConStamp.Open()

            xItemCode = "STA" + xYear + "000001"
            ' ISNULL over MAX means the query returns one row even on an empty table, giving 0 and
            ' so serial 000001. PadLeft never shortens, so a serial above 999999 adds a seventh
            ' digit.
            sqlString = "SELECT ISNULL( MAX( ItemSerial ),0) AS ItemSerial  FROM mstItemStamp"
            sqlDataSet.Tables.Clear()
            sqlCommand = New SqlCommand(sqlString, sqlPrimaryConStamp)
            sqlAdapter = New SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "mCCN")
            If sqlDataSet.Tables("mCCN").Rows.Count > 0 Then
                ' Val returns a Double and the + 1 keeps it numeric. It is then converted to a
                ' String on assignment to wNum before padding.
                wNum = Val(sqlDataSet.Tables("mCCN").Rows(0)("ItemSerial").ToString) + 1
                xItemCode = xItemCode + wNum.ToString.Trim.PadLeft(6, "0")
            Else
                xItemCode = xItemCode + "1".PadLeft(6, "0")
            End If
            Return xItemCode
        Else
            If sqlPrimaryConCoin.State = ConnectionState.Open Then sqlPrimaryConCoin.Close()
            sqlPrimaryConCoin.ConnectionString = pSQLConnectionCoin
            sqlPrimaryConCoin.Open()

            xItemCode = "NUM" + xYear + "000001"
            sqlString = "SELECT ISNULL( MAX( ItemSerial ),0) AS ItemSerial  FROM mstItemCoin"
            sqlDataSet.Tables.Clear()
            sqlCommand = New SqlCommand(sqlString, sqlPrimaryConCoin)
            sqlAdapter = New SqlDataAdapter
            sqlAdapter.SelectCommand = sqlCommand
            sqlAdapter.Fill(sqlDataSet, "mCCN")
            If sqlDataSet.Tables("mCCN").Rows.Count > 0 Then
                wNum = Val(sqlDataSet.Tables("mCCN").Rows(0)("ItemSerial").ToString) + 1
                xItemCode = xItemCode + wNum.ToString.Trim.PadLeft(6, "0")
            Else
                xItemCode = xItemCode + "1".PadLeft(6, "0")
            End If
            Return xItemCode
        End If


    End Function
    ''' <summary>
    ''' Reopens the primary connection from pSQLConnection, then lists distinct currency names and
    ''' codes with the name first, ordered by name.
    ''' </summary>
    Sub BindTDDCoinCurrency(ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
        sqlPrimaryCon.ConnectionString = pSQLConnection
        sqlPrimaryCon.Open()

        sqlString = "SELECT Distinct CurrencyName,CurrencyCode From mstCoinCurrency Order By CurrencyName"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "ItemName")
        Dim mTable As DataTable
        mTable = sqlDataSet.Tables("ItemName")
        With ddown
            .DataSource = mTable
            .Width = 300
            .DisplayColumns(0).Width = 250
            .DisplayColumns(1).Width = 50
            .Height = 200
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Same pattern as BindTDDCoinCurrency, applied to the coin country master and ordered by
    ''' country name.
    ''' </summary>
    Sub BindTDDCoinCountry(ByVal ddown As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        If sqlPrimaryCon.State = ConnectionState.Open Then sqlPrimaryCon.Close()
        sqlPrimaryCon.ConnectionString = pSQLConnection
        sqlPrimaryCon.Open()

        sqlString = "SELECT Distinct CoinCountryName,CoinCountryCode From mstCoinCountry Order By coinCountryName"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "ItemName")
        Dim mTable As DataTable
        mTable = sqlDataSet.Tables("ItemName")
        With ddown
            .DataSource = mTable
            .Width = 300
            .DisplayColumns(0).Width = 250
            .DisplayColumns(1).Width = 50
            .Height = 200
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' A sorted two-row list, COIN then STAMP. BindComboCoinStamp adds OTHER, and after sorting
    ''' that list reads COIN, OTHER, STAMP.
    ''' </summary>
    Sub BindDDCoinStamp(ByVal ddList As C1.Win.C1TrueDBGrid.C1TrueDBDropdown)
        sqlString = "Select 'COIN' As CoinStamp Union All Select 'STAMP' order by CoinStamp"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mCoinStamp")
        With ddList
            .DataSource = sqlDataSet.Tables("mCoinStamp")
            .Width = ddList.Width
            .DisplayColumns(0).Width = 150
            .Height = 200
            .Refresh()
        End With
    End Sub
    Sub BindComboCoinStamp(ByVal ddList As C1.Win.C1List.C1Combo)
        sqlString = "Select 'COIN' As CoinStamp Union All Select 'STAMP' Union All Select 'OTHER' order by CoinStamp"
        sqlDataSet.Tables.Clear()
        sqlCommand = New SqlCommand(sqlString, sqlPrimaryCon)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mCoinStamp")
        With ddList
            .DataSource = sqlDataSet.Tables("mCoinStamp")
            .Width = ddList.Width
            .Height = 200
            .Refresh()
        End With
    End Sub
    ''' <summary>
    ''' Loads the purchase price, stock quantity and balance quantity of a coin or stamp item into
    ''' the shared pStampCoin fields. The first three characters of the code pick the database. Any
    ''' other prefix exits with price, stock and balance left at 0.
    ''' </summary>
    Sub GetCoinStampQtyPurPrice(ByVal sIC As String, ByVal sType As String)
        ' The three shared fields are reset first, so an unknown prefix or an item with no row
        ' leaves all of them at 0 rather than keeping the previous item's values.
        pStampCoinPurPrice = 0
        pStampCoinQty = 0
        pStampCoinStockQty = 0
        ' Substring(0, 3) needs at least three characters. A shorter code raises
        ' ArgumentOutOfRangeException and Nothing raises NullReferenceException before any field
        ' is read. Codes made by GetCoinSerial start with "NUM" or "STA" and always pass.
        Select Case sIC.Substring(0, 3)
            Case "NUM"
                If sqlPrimaryConCoin.State = ConnectionState.Open Then sqlPrimaryConCoin.Close()
                sqlPrimaryConCoin.ConnectionString = pSQLConnectionCoin
                sqlPrimaryConCoin.Open()
                ' BalQty is stock minus sold, with either value read as 0 when null. For example,
                ' stock 10 with no sales gives a balance of 10.
                sqlString = "Select ItemPurchasePriceINR,Case When ItemStockQuantity is Null Then 0 else ItemStockQuantity End - " & _
                         "       Case When ItemSaleQuantity Is Null Then 0 Else ItemSaleQuantity End As BalQty," & _
                         "ItemStockQuantity " & _
                         "        From mstItemCoin Where ItemCode=@ICode "
            Case "STA"
                If sqlPrimaryConStamp.State = ConnectionState.Open Then sqlPrimaryConStamp.Close()
                sqlPrimaryConStamp.ConnectionString = pSQLConnectionStamp
                sqlPrimaryConStamp.Open()
                sqlString = "Select ItemPurchasePriceINR,Case When ItemStockQuantity is Null Then 0 else ItemStockQuantity End - " & _
                         "       Case When ItemSaleQuantity Is Null Then 0 Else ItemSaleQuantity End As BalQty," & _
                         "ItemStockQuantity " & _
                         "        From mstItemStamp Where ItemCode=@ICode "
            Case Else
                Exit Sub
        End Select
        sqlDataSet.Tables.Clear()
        ' The prefix is tested again to choose which of the two opened connections the command
        ' runs on.
        Select Case sIC.Substring(0, 3)
            Case "NUM"
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryConCoin)
            Case "STA"
                sqlCommand = New SqlCommand(sqlString, sqlPrimaryConStamp)
            Case Else
                Exit Sub
        End Select
        AddSqlParam("@ICode", sIC)
        sqlAdapter = New SqlDataAdapter
        sqlAdapter.SelectCommand = sqlCommand
        sqlAdapter.Fill(sqlDataSet, "mCoinStamp")
        If sqlDataSet.Tables("mCoinStamp").Rows.Count > 0 Then
            ' Val returns a Double. The price keeps its fraction; the quantity fields are Integer,
            ' so fractional quantities are rounded to a whole number on assignment.
            pStampCoinPurPrice = Val(sqlDataSet.Tables("mCoinStamp").Rows(0)("ItemPurchasePriceINR").ToString)
            pStampCoinStockQty = Val(sqlDataSet.Tables("mCoinStamp").Rows(0)("ItemStockQuantity").ToString)
            pStampCoinQty = Val(sqlDataSet.Tables("mCoinStamp").Rows(0)("BalQty").ToString)
        End If
    End Sub
    ''' <summary>
    ''' Sets a weighted-average unit price: current stock times purchase price, plus sCurQty times
    ''' sCurRate, plus sOldQty times sOldRate, divided by the total quantity. For example, stock 4
    ''' at 10 plus 2 at 12 gives 64 / 6 = 10.6667. Parameters without a type are Object, and Val
    ''' turns each into a number.
    ''' </summary>
    Sub getCurrentStampCoinQtyRate(ByVal sWebQty, ByVal sWebRate, ByVal sCurQty, ByVal sCurRate, ByVal sOldQty, ByVal sOldRate)
        Dim CurAmount, NewUnitPrice As Decimal
        CurAmount = 0.0
        Dim xUnit, xQty As Decimal
        xQty = 0.0 : xUnit = 0.0

        ' The total quantity uses the full stock quantity, not the balance after sales. The
        ' balance is only shown in the quantity box.
        xUnit = Val(pStampCoinStockQty) + Val(sCurQty) + Val(sOldQty)

        CurAmount = Val(pStampCoinPurPrice) * Val(pStampCoinStockQty) + Val(sCurRate) * Val(sCurQty) + Val(sOldRate) * Val(sOldQty)
        ' A total of zero is replaced by 1 so the division cannot fail. With every input at zero
        ' the new rate shows as 0.
        If xUnit = 0.0 Then xUnit = 1
        NewUnitPrice = CurAmount / xUnit
        ' Writes straight into the text boxes of the trnInvoiceJournal form's default instance.
        ' The quantity box receives the balance in pStampCoinQty, which is stock minus sold, not
        ' the total used for the average.
        trnInvoiceJournal.txtStampCoinNewRate.Text = NewUnitPrice
        trnInvoiceJournal.txtStampCoinQty.Text = pStampCoinQty
    End Sub
End Module
