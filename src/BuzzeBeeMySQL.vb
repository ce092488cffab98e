' Runs the SQL for the BuzzeBee feature against MySQL, each method building a statement and
' running it through the CDBUtil helper on the caller's open connection. Reads of config tables,
' pay details, test JSON and promotion codes go through dbUtil.List, and inserts go through
' dbUtil.sqlExecute. Every method is Shared and keeps no state, so calls can come in any order.
' Text values are quoted and passed through ReplaceSuitableStringForSQL. Integer, date and
' computer arguments are concatenated as they are.
Imports POSMySQL.POSControl
Imports MySql.Data.MySqlClient
Imports pRoMiSeUtil.pRoMiSeUtil

Class BuzzeBeeMySQL
    Public Shared Function GetBuzzeBeeConfig(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection) As DataTable
        Dim sql As String

        sql = "Select * From BuzzeBee_ConfigSetting "
        ' A failed query gives an empty DataTable, so callers see zero rows instead of an
        ' exception.
        Try
            GetBuzzeBeeConfig = dbUtil.List(sql, objCnn)
        Catch ex As Exception
            GetBuzzeBeeConfig = New DataTable
        End Try
    End Function
    Public Shared Function GetBuzzeBeeShopConfig(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal shopID As Integer) As DataTable
        Dim sql As String

        ' The shop ID is matched against the ProductLevelID column.
        sql = "Select * From BuzzeBee_ShopSetting Where ProductLevelID = " & shopID
        ' Errors are caught and turned into an empty table, the same as in GetBuzzeBeeConfig.
        Try
            GetBuzzeBeeShopConfig = dbUtil.List(sql, objCnn)
        Catch ex As Exception
            GetBuzzeBeeShopConfig = New DataTable
        End Try
    End Function
    Public Shared Function GetBuzzeBeeComputerConfig(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal computerID As Integer) As DataTable
        Dim sql As String

        sql = "Select * From BuzzeBee_ComputerSetting Where ComputerID = " & computerID
        ' A missing row and a failed query both leave the caller with zero rows.
        Try
            GetBuzzeBeeComputerConfig = dbUtil.List(sql, objCnn)
        Catch ex As Exception
            GetBuzzeBeeComputerConfig = New DataTable
        End Try
    End Function
    Public Shared Function GetAPIType(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal apiType As Integer) As DataTable
        Dim sql As String

        sql = "Select * From BuzzBee_APIType Where APIType = " & apiType
        ' This method has no Try block, so database errors reach the caller.
        GetAPIType = dbUtil.List(sql, objCnn)
    End Function
    Friend Shared Function InsertBuzzeBeeLogInfo(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal shopID As Integer, ByVal saleDate As String, ByVal fromComputerID As String, ByVal transID As Integer, ByVal transComID As Integer, ByVal apiType As Integer, ByVal code As String, ByVal redeemCampaignID As String, ByVal refPOSTransID As String, ByVal bResultData As BuzzeBeeResult_Data, ByVal insertDateTime As String) As Integer
        Dim sql As String

        ' saleDate, fromComputerID and insertDateTime are placed without quotes, so callers must
        ' pass strings that are already valid SQL literals, such as a quoted date or a function
        ' call. Every field from bResultData, including amount, balance and pointperunit, is
        ' written as quoted text after ReplaceSuitableStringForSQL.
        sql = "Insert INTO BuzzBee_LogInfo" & _
                    "(ShopID, SaleDate, APIType, TransactionID, ComputerID, BranchID, BranchName, BrandID, TerminalID, Code, CampaignID, " & _
                    "Transaction_ID, POSTransaction_ID, Amount, Status, Balance, Issuer, IssuerName, UserID, CardID, " & _
                    "Merchant, MerchantName, PointPerUnit, ErrorCode, ErrorMessage, " & _
                    "SendFromComputerID, InsertDateTime)" & _
                    " VALUES (" & _
                    shopID & ", " & _
                    saleDate & ", " & _
                    apiType & ", " & _
                    transID & ", " & _
                    transComID & ", '" & _
                    ReplaceSuitableStringForSQL(bResultData.branchId) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.branchName) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.brandId) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.terminalId) & "', '" & _
                    ReplaceSuitableStringForSQL(code) & "', '" & _
                    ReplaceSuitableStringForSQL(redeemCampaignID) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.transactionId) & "', '" & _
                    ReplaceSuitableStringForSQL(refPOSTransID) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.amount) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.status) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.balance) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.issuer) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.issuerName) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.userId) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.cardId) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.merchant) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.merchantName) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.pointperunit) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.error_code) & "', '" & _
                    ReplaceSuitableStringForSQL(bResultData.error_description) & "', " & _
                    fromComputerID & ", " & _
                    insertDateTime & ") "

        ' Returns the Integer from dbUtil.sqlExecute unchanged.
        InsertBuzzeBeeLogInfo = dbUtil.sqlExecute(sql, objCnn)
    End Function
    Friend Shared Function InsertBuzzeBeeSettlementInfo(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal shopID As Integer, ByVal saleDate As String, ByVal fromComputerID As String, ByVal bSettlementData As BuzzeBeeSettlementResult_Data, ByVal insertDateTime As String) As Integer
        Dim sql As String

        ' The settlement date and time and the identity fields are quoted text. The seven total_*
        ' counts and amounts are placed unquoted, so they must render as plain SQL numbers.
        ' saleDate, fromComputerID and insertDateTime follow the same pre-formatted-literal rule
        ' as in InsertBuzzeBeeLogInfo.
        sql = "Insert INTO BuzzBee_SettlementInfo" & _
                    "(ShopID, SaleDate, SettlementDateTime, Merchant, MerchantName, " & _
                    "BranchID, BrandID, TerminalID, " & _
                    "TotalRedeemCount, TotalPayCount, TotalPayAmount, TotalRefundCount, TotalRefundAmount, " & _
                    "TotalEarnPoint, TotalBurnPoint, SendFromComputerID, InsertDateTime)" & _
                    " VALUES (" & _
                    shopID & ", " & _
                    saleDate & ", '" & _
                    ReplaceSuitableStringForSQL(bSettlementData.datetime) & "', '" & _
                    ReplaceSuitableStringForSQL(bSettlementData.merchant) & "', '" & _
                    ReplaceSuitableStringForSQL(bSettlementData.merchantName) & "', '" & _
                    ReplaceSuitableStringForSQL(bSettlementData.branchId) & "', '" & _
                    ReplaceSuitableStringForSQL(bSettlementData.brandId) & "', '" & _
                    ReplaceSuitableStringForSQL(bSettlementData.terminalId) & "', " & _
                    bSettlementData.total_redeem_count & ", " & _
                    bSettlementData.total_pay_count & ", " & _
                    bSettlementData.total_pay_amount & ", " & _
                    bSettlementData.total_refund_count & ", " & _
                    bSettlementData.total_refund_amount & ", " & _
                    bSettlementData.total_earn_points & ", " & _
                    bSettlementData.total_burn_points & ", " & _
                    fromComputerID & ", " & _
                    insertDateTime & ") "

        InsertBuzzeBeeSettlementInfo = dbUtil.sqlExecute(sql, objCnn)
    End Function
    Friend Shared Function GetBuzzeBeePayDetail(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal transID As Integer, ByVal transComID As Integer, isFrontTable As Boolean) As DataTable
        Dim sql As String
        Dim payDetailTableName As String

        ' Picks which of the two pay-detail tables is read. Both are queried with the same columns
        ' and filter.
        If isFrontTable = True Then
            payDetailTableName = "PayDetailFront"
        Else
            payDetailTableName = "PayDetail"
        End If

        ' Keeps only the payments whose ISFromEDC is 15 for this transaction and computer. They
        ' are sorted by PayDetailID so the caller gets them in the order they were recorded.
        sql = "Select * From " & payDetailTableName & " pd Where " & _
                    "ISFromEDC IN (" & 15 & ") AND " & _
                    " TransactionID = " & transID & " AND ComputerID = " & transComID & _
                    " Order By PayDetailID "
        GetBuzzeBeePayDetail = dbUtil.List(sql, objCnn)
    End Function
    Friend Shared Function GetBuzzeBeeTestJSon(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal apiType As Integer) As String
        Dim sql As String
        Dim dt As DataTable

        sql = "Select * From BuzzeBee_TestJSon Where APIType = " & apiType
        dt = dbUtil.List(sql, objCnn)
        ' Only the first matching row is used. Having no row and having a NULL JSonText both give
        ' an empty string, so callers test for "" instead of Nothing.
        If dt.Rows.Count = 0 Then
            GetBuzzeBeeTestJSon = ""
        Else
            If IsDBNull(dt.Rows(0).Item("JSonText")) = True Then
                GetBuzzeBeeTestJSon = ""
            Else
                ' The non-null item is converted to the String return type when it is assigned.
                GetBuzzeBeeTestJSon = dt.Rows(0).Item("JSonText")
            End If
        End If
    End Function
    Public Shared Function GetPromotionCode(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal priceGroupID As Integer) As String
        Dim sql As String
        Dim dt As DataTable

        sql = "Select PromotionCode From PromotionPriceGroup Where PriceGroupID = " & priceGroupID
        dt = dbUtil.List(sql, objCnn)
        ' As in GetBuzzeBeeTestJSon, a missing price group and a NULL code both return "". When
        ' several rows match, the first row is the one returned.
        If dt.Rows.Count = 0 Then
            GetPromotionCode = ""
        Else
            If IsDBNull(dt.Rows(0).Item("PromotionCode")) = True Then
                GetPromotionCode = ""
            Else
                GetPromotionCode = dt.Rows(0).Item("PromotionCode")
            End If
        End If
    End Function
    Public Shared Function GetPayTypeCheckCodeCondition(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal payTypeID As Integer) As DataTable
        Dim sql As String

        sql = "Select * From BuzzeBee_PayTypeCheckCodeCondition Where PayTypeID = " & payTypeID
        ' No error handling here, so a failed query throws to the caller.
        GetPayTypeCheckCodeCondition = dbUtil.List(sql, objCnn)
    End Function
    Public Shared Function InsertBuzzeBeeManualVoidPayment(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal transID As Integer, ByVal transComID As Integer, ByVal payDetailID As Integer, ByVal voidStaffID As Integer, ByVal voidDateTime As String) As Integer
        Dim sql As String

        ' The existing void record for this transaction, computer and pay detail is deleted first,
        ' so repeated calls leave only the latest void for that key. The result of this delete is
        ' ignored.
        sql = "Delete From BuzzBee_ManualVoidPayDetail " & _
              "Where TransactionID = " & transID & " AND " & _
              "ComputerID = " & transComID & " AND " & _
              "PayDetailID = " & payDetailID
        dbUtil.sqlExecute(sql, objCnn)

        sql = "INSERT INTO BuzzBee_ManualVoidPayDetail" & _
                   "(TransactionID, ComputerID, PayDetailID, VoidStaffID, VoidDateTime) " & _
                   "VALUES(" & _
                   transID & ", " & _
                   transComID & ", " & _
                   payDetailID & ", " & _
                   voidStaffID & ", " & _
                   voidDateTime & ")"
        ' Only the insert's result is returned.
        InsertBuzzeBeeManualVoidPayment = dbUtil.sqlExecute(sql, objCnn)
    End Function
End Class
