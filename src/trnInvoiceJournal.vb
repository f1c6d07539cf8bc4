' Holds the working state of an invoice-journal partial class as private fields: strings,
' decimals, booleans, colours and a DataTable. The constructor only calls InitializeComponent.
' Fields with an initializer start at that value. All others start at the language defaults:
' Nothing for strings and the DataTable, zero for numbers, False for booleans.
Partial Public Class trnInvoiceJournal
    ''' <summary>
    ''' Inside a class, a Dim field is Private, so it has the same access as the fields declared
    ''' with Private.
    ''' </summary>
    Dim i As Integer
    ''' <summary>
    ''' In a VB declaration list, every name before an As clause takes that clause's type, so all
    ''' three of these fields are String.
    ''' </summary>
    Private mStatus, xIJNOmodify, xRecordSelected As String
    Dim MAUTO As Boolean
    Private mBasicRadioCheck As String
    Private mDuringDisplay As Boolean
    ''' <summary>
    ''' mCoCode has no As clause of its own, so it takes String from the As clause after mUserCode.
    ''' </summary>
    Private mCoCode, mUserCode As String, mUserName As String, mijPreparedBy As String, mijCheckedBy As String, mijPassedBy As String
    Private xAddModifyState As String
    Private xBoxRecordSelected As String
    Private xNoLocate As Boolean, xNoRecords As Boolean
    Private xijNo As String = ""

    Private xTrigger As Integer
    Private xPOQty As Decimal
    Private xPurchaseOrderDate As String
    Private mPartyCode As String = ""

    Private mTableBody As DataTable

    Private mBodyTotal As Decimal
    Private mProject As String
    Private mSubLedgerType As String
    Private mDetailFlag As String
    Private minItemCode As String
    Private minIndentCode As String
    Private minItemName As String
    Private minRate As Decimal
    Private minAmount As Decimal
    Private minDescription As String
    Private minUnitNo As String
    Private minQuantity As Decimal
    Private minCSTType As String
    Private minCSTRate As Decimal
    Private minCSTAmt As Decimal
    Private minVATType As String
    Private mPassDate As String
    Private minVATRate As Decimal
    Private minVATAmt As Decimal
    Private minPrintExtra As String
    Private mInDisplay As Boolean
    Private mTotalTax As Decimal
    Private mNetBodyAmount As Decimal

    Private mCSTTotal As Decimal
    Private mVATTotal As Decimal
    Private mItemGrTotal As Decimal
    Private mItemGstTotal As Decimal

    Private mBodyTotalPO As String

    ''' <summary>
    ''' mCSTVATTotalPO shares the As String clause that follows mVATTotalPO.
    ''' </summary>
    Private mCSTVATTotalPO, mVATTotalPO As String

    Private mCSTVATTotal As Decimal
    Private mExciseTotal As Decimal
    Private mServiceTaxTotal As Decimal

    Private mCSTVATTotalDedn As Decimal
    Private mExciseTotalDedn As Decimal
    Private mServiceTaxTotalDedn As Decimal

    Dim mbackDays As Decimal
    Private mCheckAmount As Decimal
    Private mDebitLCode As String
    Private mDebitSLCode As String
    Private mDebitDCode As String
    Private mDebitItemCode As String
    Private mDebitXtraDesc As String

    Private mBodyAdd As Boolean


    Private mvoucherCondition As String


    Dim InColor As Drawing.Color = Drawing.Color.LightCyan

    Dim OutColor As Drawing.Color = Drawing.Color.White
    Dim Counter As Integer = 0
    Dim CounterVat As Integer = 0

    Private trnAccNo As Integer
    Private mTotalOldAmount As Decimal = 0
    Private mNextSlno As Integer = 0
    Private mServiceRate As Decimal = 0
    Private mServiceDednRate As Decimal = 0
    Private mTotServiceDAmt As Decimal
    Private mTotServiceDDednAmt As Decimal
    Private mTotSTaxDParty As Decimal
    ''' <summary>
    ''' mIItemC shares the As String clause that follows mIItemName.
    ''' </summary>
    Private mIItemC, mIItemName As String

    Private mItemOtherAmt As Decimal
    Private mItemOtherNetAmt As Decimal
    Private mItemInrAmt As Decimal
    Private mItemInrNetAmt As Decimal

    Private mSLNo As Integer = 0
    Private mMaxSLNo As Integer = 0
    Private mItemQty As Integer = 0
    Private mBodyAddItem As Boolean

    Private mDebitCostCode As String
    Private mLedgerBillDetailF As String

    ''' <summary>
    ''' VB runs the field initializers above before the constructor body, so those fields already
    ''' hold their values when InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
