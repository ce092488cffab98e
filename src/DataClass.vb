' Defines the data shapes for the BuzzeBee service: operation codes and status strings, a payment
' request, a result record with nested error data, a settlement-totals record, and the terminal's
' configuration. NewConfigData builds the configuration from three database lookups. That object
' is later passed to the result's SetNullDataToEmptyString, so a missing terminal, branch or brand
' ID falls back to the configured one. The settlement record cleans its own fields and forces
' every total to a numeric string. Most values, including amounts and totals, are kept as strings
' rather than numbers.
Imports System.Xml.Serialization
Imports POSMySQL
Imports FrontUtil

''' <summary>
''' Shared constants only; the class holds no state and is never instantiated here.
''' </summary>
Class BuzzeBeeTypeClass

    ''' <summary>
    ''' Operation kinds numbered 1 through 9, one value per API call type.
    ''' </summary>
    Public Const APITYPE_TOPUP As Integer = 1
    Public Const APITYPE_PAYMENT As Integer = 2
    Public Const APITYPE_REFUND As Integer = 3
    Public Const APITYPE_EARNPOINT As Integer = 4
    Public Const APITYPE_BURNPOINT As Integer = 5
    Public Const APITYPE_QUERY As Integer = 6
    Public Const APITYPE_REVERSE As Integer = 7
    Public Const APITYPE_SETTLEMENT As Integer = 8
    Public Const APITYPE_REDEEMPOINT As Integer = 9

    ''' <summary>
    ''' "Fail" and "Failed" are distinct values, so matching one spelling does not match the other.
    ''' </summary>
    Public Const STATUSTEXT_SUCCESS As String = "Success"
    Public Const STATUSTEXT_FAIL As String = "Fail"
    Public Const STATUSTEXT_FAILED As String = "Failed"
    Public Const STATUSTEXT_CANCEL As String = "Cancel"
    Public Const STATUSTEXT_UNKNOWN As String = "Unknown"

    ''' <summary>
    ''' Footer names that a result's footer_name field can be compared against.
    ''' </summary>
    Public Const FOOTERNAME_AIRPAY As String = "AirPay"
    Public Const FOOTERNAME_ALIPAY As String = "TMN AliPay"

End Class

Public Class BuzzeBeeRequestPayment_Data
    Public token As String
    Public brandId As String
    Public branchId As String
    Public terminalId As String
    Public transaction_id As String
    Public amount As String
    Public code As String

    ''' <summary>
    ''' Copies each argument into the field of the same role; buzzeBeeTransID goes into
    ''' transaction_id. Nothing is validated, and amount is stored as passed, with no number
    ''' formatting.
    ''' </summary>
    Public Shared Function NewRequestPayment(ByVal token As String, ByVal brandID As String, ByVal branchID As String, ByVal terminalID As String, ByVal buzzeBeeTransID As String, _
                                             ByVal amount As String, ByVal code As String) As BuzzeBeeRequestPayment_Data
        Dim Data As New BuzzeBeeRequestPayment_Data
        Data.token = token
        Data.brandId = brandID
        Data.branchId = branchID
        Data.terminalId = terminalID
        Data.transaction_id = buzzeBeeTransID
        Data.amount = amount
        Data.code = code

        Return Data
    End Function
End Class

''' <summary>
''' Result of one API call. The string status and the Boolean success are separate fields, and
''' ResultStatus is a third, typed status that this class never sets.
''' </summary>
Public Class BuzzeBeeResult_Data
    Public Enum BuzzeBeeAPIResultStatus
        Success
        Failed
        Unknown
    End Enum

    Public status As String
    Public result As String
    Public transactionId As String
    Public terminalId As String
    Public branchId As String
    Public branchName As String
    Public brandId As String
    Public userId As String
    Public cardId As String
    Public issuer As String
    Public issuerName As String
    Public merchant As String
    Public merchantName As String
    Public amount As String
    Public pointperunit As String
    Public priceperunit As String
    Public originalprice As String
    Public balance As String
    Public footer_name As String
    Public query_time_limit_seconds As String
    Public success As Boolean
    Public payment_status As String
    ''' <summary>
    ''' Nested error object; unlike BuzzeBeeError_Data's own constructor, nothing here creates it,
    ''' so it stays Nothing unless assigned.
    ''' </summary>
    Public [error] As BuzzeBeeError_Data
    Public error_code As String
    Public error_description As String
    Public ResultStatus As BuzzeBeeAPIResultStatus

    ''' <summary>
    ''' Replaces missing string fields with "" and then fills the terminal, branch and brand IDs
    ''' from defaultConfigData when they are empty. The defaults must be applied after the clearing
    ''' step, because only then is a missing value guaranteed to compare equal to "".
    ''' defaultConfigData must not be Nothing, or the final three checks throw.
    ''' </summary>
    Friend Sub SetNullDataToEmptyString(ByVal defaultConfigData As BuzzeBeeConfig_Data)
        ' In VB, a String that is Nothing compares equal to "", so this branch fires for both
        ' Nothing and "" and leaves "" in either case.
        If IsDBNull(transactionId) Then
            transactionId = ""
        ElseIf transactionId = Nothing Then
            transactionId = ""
        End If

        If IsDBNull(terminalId) Then
            terminalId = ""
        ElseIf terminalId = Nothing Then
            terminalId = ""
        End If

        If IsDBNull(branchId) Then
            branchId = ""
        ElseIf branchId = Nothing Then
            branchId = ""
        End If

        If IsDBNull(branchName) Then
            branchName = ""
        ElseIf branchName = Nothing Then
            branchName = ""
        End If

        If IsDBNull(brandId) Then
            branchId = ""
        ElseIf branchId = Nothing Then
            branchId = ""
        End If

        If IsDBNull(userId) Then
            userId = ""
        ElseIf userId = Nothing Then
            userId = ""
        End If

        If IsDBNull(cardId) Then
            cardId = ""
        ElseIf cardId = Nothing Then
            cardId = ""
        End If

        If IsDBNull(issuer) Then
            issuer = ""
        ElseIf issuer = Nothing Then
            issuer = ""
        End If

        If IsDBNull(issuerName) Then
            issuerName = ""
        ElseIf issuerName = Nothing Then
            issuerName = ""
        End If

        If IsDBNull(merchant) Then
            merchant = ""
        ElseIf merchant = Nothing Then
            merchant = ""
        End If

        If IsDBNull(merchantName) Then
            merchantName = ""
        ElseIf merchantName = Nothing Then
            merchantName = ""
        End If

        If IsDBNull(amount) Then
            amount = ""
        ElseIf amount = Nothing Then
            amount = ""
        End If

        If IsDBNull(pointperunit) Then
            pointperunit = ""
        ElseIf pointperunit = Nothing Then
            pointperunit = ""
        End If

        If IsDBNull(balance) Then
            balance = ""
        ElseIf balance = Nothing Then
            balance = ""
        End If

        If IsDBNull(footer_name) Then
            footer_name = ""
        ElseIf footer_name = Nothing Then
            footer_name = ""
        End If

        If IsDBNull(query_time_limit_seconds) Then
            query_time_limit_seconds = ""
        ElseIf query_time_limit_seconds = Nothing Then
            query_time_limit_seconds = ""
        End If

        If IsDBNull(payment_status) Then
            payment_status = ""
        ElseIf payment_status = Nothing Then
            payment_status = ""
        End If

        ' For the Boolean success, both branches leave the value False when it is already False; a
        ' True value passes through unchanged.
        If IsDBNull(success) Then
            success = False
        ElseIf Not success Then
            success = False
        End If

        If IsDBNull(status) Then
            status = ""
        ElseIf status = Nothing Then
            status = ""
        End If

        If IsDBNull(result) Then
            result = ""
        ElseIf result = Nothing Then
            result = ""
        End If

        ' Example: a response with no terminalId ends with the configured TerminalID, such as the
        ' value read from BuzzeBee_TerminalID.
        If terminalId = "" Then
            terminalId = defaultConfigData.TerminalID
        End If

        If branchId = "" Then
            branchId = defaultConfigData.BranchID
        End If

        If brandId = "" Then
            brandId = defaultConfigData.BrandID
        End If
    End Sub

End Class

''' <summary>
''' Error details; the constructor gives every field a value, so readers never see Nothing.
''' </summary>
Public Class BuzzeBeeError_Data
    Public id As String
    Public code As String
    Public message As String

    ''' <summary>
    ''' id starts as "0", not "", so a fresh error object carries a numeric-looking id.
    ''' </summary>
    Public Sub New()
        id = "0"
        code = ""
        message = ""
    End Sub
End Class

''' <summary>
''' Daily totals returned by a settlement call, with all counts and amounts held as strings.
''' </summary>
Public Class BuzzeBeeSettlementResult_Data
    Public datetime As String
    Public merchant As String
    Public merchantName As String
    Public terminalId As String
    Public branchId As String
    Public brandId As String
    Public total_redeem_count As String
    Public total_pay_count As String
    Public total_pay_amount As String
    Public total_refund_count As String
    Public total_refund_amount As String
    Public total_earn_points As String
    Public total_burn_points As String

    ''' <summary>
    ''' Two passes: first DBNull identity fields become "" and DBNull totals become "0", then any
    ''' total that is not numeric becomes "0". datetime is left untouched.
    ''' </summary>
    Friend Sub SetNullDataToEmptyString()
        If IsDBNull(merchant) Then
            merchant = ""
        End If

        If IsDBNull(merchantName) Then
            merchantName = ""
        End If

        If IsDBNull(terminalId) Then
            terminalId = ""
        End If

        If IsDBNull(branchId) Then
            branchId = ""
        End If

        If IsDBNull(brandId) Then
            brandId = ""
        End If

        ' Totals default to "0" rather than "" so they can later be parsed as numbers.
        If IsDBNull(total_redeem_count) Then
            total_redeem_count = "0"
        End If

        If IsDBNull(total_pay_count) Then
            total_pay_count = "0"
        End If

        If IsDBNull(total_pay_amount) Then
            total_pay_amount = "0"
        End If

        If IsDBNull(total_refund_count) Then
            total_refund_count = "0"
        End If

        If IsDBNull(total_refund_amount) Then
            total_refund_amount = "0"
        End If

        If IsDBNull(total_earn_points) Then
            total_earn_points = "0"
        End If

        If IsDBNull(total_burn_points) Then
            total_burn_points = "0"
        End If

        ' IsNumeric is False for "" and for Nothing, so those become "0" too. Example: "12.50"
        ' stays "12.50", while "abc" becomes "0".
        If Not IsNumeric(total_redeem_count) Then
            total_redeem_count = "0"
        End If

        If Not IsNumeric(total_pay_count) Then
            total_pay_count = "0"
        End If

        If Not IsNumeric(total_pay_amount) Then
            total_pay_amount = "0"
        End If

        If Not IsNumeric(total_refund_count) Then
            total_refund_count = "0"
        End If

        If Not IsNumeric(total_refund_amount) Then
            total_refund_amount = "0"
        End If

        If Not IsNumeric(total_earn_points) Then
            total_earn_points = "0"
        End If

        If Not IsNumeric(total_burn_points) Then
            total_burn_points = "0"
        End If

    End Sub
End Class

''' <summary>
''' Configuration for one shop and computer: service URL and token, IDs sent with each request, the
''' void message, and display formats.
''' </summary>
Public Class BuzzeBeeConfig_Data
    Public WS_Token As String
    Public WS_URL As String
    Public BrandID As String
    Public BranchID As String
    Public TerminalID As String
    Public ManualVoidMessage As String
    ''' <summary>
    ''' Format strings are not set in the constructor, so they start as Nothing until NewConfigData
    ''' gives them defaults.
    ''' </summary>
    Public Format_Price As String
    Public Format_Qty As String

    ''' <summary>
    ''' Start every text setting as "", so a lookup that returns no rows leaves "" rather than
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        WS_Token = ""
        WS_URL = ""
        BrandID = ""
        BranchID = ""
        TerminalID = ""
        ManualVoidMessage = ""
    End Sub

    ''' <summary>
    ''' Reads three lookups in order: the global settings, the shop's branch ID keyed by shopID, and
    ''' the computer's terminal ID keyed by comID. Only the first row of each result is used. With
    ''' no rows, the matching fields keep their constructor value "".
    ''' </summary>
    Public Shared Function NewConfigData(ByVal dbUtil As POSControl.CDBUtil, ByVal conn As MySql.Data.MySqlClient.MySqlConnection, ByVal shopID As Integer, ByVal comID As Integer) As BuzzeBeeConfig_Data
        Dim dt As DataTable
        Dim Config As New BuzzeBeeConfig_Data

        ' A DBNull cell is overwritten with "" in the DataTable itself before it is read, so the
        ' implicit conversion to String never sees DBNull.
        dt = BuzzeBeeMySQL.GetBuzzeBeeConfig(dbUtil, conn)
        ' The empty branch is deliberate: with no rows, the constructor defaults stand.
        If dt.Rows.Count = 0 Then

        Else
            If IsDBNull(dt.Rows(0)("WebService_URL")) Then
                dt.Rows(0)("WebService_URL") = ""
            End If
            Config.WS_URL = dt.Rows(0)("WebService_URL")

            If IsDBNull(dt.Rows(0)("WebService_Token")) Then
                dt.Rows(0)("WebService_Token") = ""
            End If
            Config.WS_Token = dt.Rows(0)("WebService_Token")

            If IsDBNull(dt.Rows(0)("BrandID")) Then
                dt.Rows(0)("BrandID") = ""
            End If
            Config.BrandID = dt.Rows(0)("BrandID")

            If IsDBNull(dt.Rows(0)("MessageForVoidManualPayment")) Then
                dt.Rows(0)("MessageForVoidManualPayment") = ""
            End If
            Config.ManualVoidMessage = dt.Rows(0)("MessageForVoidManualPayment")
        End If

        ' The branch ID comes from the per-shop settings, not from the global row.
        dt = BuzzeBeeMySQL.GetBuzzeBeeShopConfig(dbUtil, conn, shopID)
        If dt.Rows.Count = 0 Then

        Else
            If IsDBNull(dt.Rows(0)("BuzzeBee_BranchID")) Then
                dt.Rows(0)("BuzzeBee_BranchID") = ""
            End If
            Config.BranchID = dt.Rows(0)("BuzzeBee_BranchID")
        End If

        ' The terminal ID comes from the per-computer settings selected by comID.
        dt = BuzzeBeeMySQL.GetBuzzeBeeComputerConfig(dbUtil, conn, comID)
        If dt.Rows.Count = 0 Then

        Else
            If IsDBNull(dt.Rows(0)("BuzzeBee_TerminalID")) Then
                dt.Rows(0)("BuzzeBee_TerminalID") = ""
            End If
            Config.TerminalID = dt.Rows(0)("BuzzeBee_TerminalID")
        End If

        ' Nothing equals "" in VB, so this default always applies to a new object. With "0.##",
        ' 2.5 shows as "2.5" and 3 shows as "3".
        If Config.Format_Qty = "" Then
            Config.Format_Qty = "0.##"
        End If

        ' With "0.00", prices always show two decimals, so 2.5 shows as "2.50".
        If Config.Format_Price = "" Then
            Config.Format_Price = "0.00"
        End If

        Return Config
    End Function
End Class
