' Builds and runs the MySQL statements behind the ValueDesign card features. These cover reading
' config, logging each card call in ValueDesign_LogInfo, marking log rows void, handing out
' per-computer request IDs and keeping one detail row per card in ValueDesign_CardNoDetail. Every
' method is shared and takes the caller's CDBUtil and connection, so the caller owns the
' connection and any transaction. Log rows are written with the NO void flag and switched to YES
' one call at a time. At bill finalization, settled rows move to BEFORECLOSEBILL, which the
' receipt query skips. Card detail rows are stamped 99 on every write, and the finalize call
' resets them to 0 inside the caller's transaction.
Imports Microsoft.VisualBasic
Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl
Imports pRoMiSeUtil.pRoMiSeUtil

Friend Class ValueDesignSQL
    ''' <summary>
    ''' Returns every row of ValueDesign_ConfigSetting. Any exception from the query is swallowed
    ''' and turned into an empty table, so to callers a failed query looks the same as no
    ''' configuration.
    ''' </summary>
    Public Shared Function GetValueDesignConfig(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection) As DataTable
        Dim dt As DataTable

        Dim sql As String = "Select * From ValueDesign_ConfigSetting "

        Try
            dt = dbUtil.List(sql, objCnn)
        Catch ex As Exception
            dt = New DataTable
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Same fall-back as GetValueDesignConfig: the rows for one computer, or an empty table if the
    ''' query throws.
    ''' </summary>
    Public Shared Function GetValueDesignComputerConfig(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal computerID As Integer) As DataTable
        Dim dt As DataTable

        Dim sql As String = "Select * From ValueDesign_ComputerSetting Where ComputerID = " & computerID

        Try
            dt = dbUtil.List(sql, objCnn)
        Catch ex As Exception
            dt = New DataTable
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Writes one log row per ValueDesign call and returns what dbUtil.sqlExecute returns. Text
    ''' fields pass through ReplaceSuitableStringForSQL and are quoted. saleDate, fromComputerID and
    ''' insertDateTime are placed unquoted, so each must already be a valid SQL value or expression.
    ''' New rows always start with IsAlreadyVoid set to ValueDesignTypeClass.ISALREADYVOID_NO.
    ''' </summary>
    Public Shared Function InsertValueDesignLogInfo(ByVal dbUtil As CDBUtil, ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, _
                                    ByVal shopID As Integer, ByVal saleDate As String, ByVal fromComputerID As String, _
                                    ByVal transID As Integer, ByVal transComID As Integer, ByVal orderDetailID As Integer, _
                                    ByVal functionType As Integer, ByVal terminalID As String, ByVal requestID As String, _
                                    ByVal vdPOSNo As String, ByVal vdTransNo As String, ByVal refVDPOSNo As String, _
                                    ByVal refVDTransNo As String, ByVal cardID As String, _
                                    ByVal amount As Decimal, ByVal bonusAmount As Decimal, ByVal pointAmount As Decimal, _
                                    ByVal totalBalance As Decimal, _
                                    ByVal basicBalance As Decimal, ByVal bonusBalance As Decimal, _
                                    ByVal couponBalance As Decimal, ByVal pointBalance As Decimal, _
                                    ByVal basicExpDate As String, ByVal bonusExpDate As String, _
                                    ByVal couponExpDate As String, ByVal pointExpDate As String, _
                                    ByVal errorCode As String, ByVal errorMessage As String, _
                                    ByVal errorCodeCenter As String, ByVal errorMessageCenter As String, _
                                    ByVal insertStaffID As Integer, ByVal insertDateTime As String) As Integer
        ' SaleDate ไม่มี Quote ปิดหัวปิดท้าย ให้ระบบ Auto Convert ค่าให้เอง

        Dim sql As String = "Insert INTO ValueDesign_LogInfo(ShopID, SaleDate, FunctionType, TransactionID, " & _
                            "ComputerID, OrderDetailID, TerminalID, RequestID, POSProcessNo, TransactionNo, " & _
                            "RefPOSProcessNo, RefTransactionNo, CardID, Amount, BonusAmount, PointAmount, " & _
                            "TotalBalance, BasicBalance, BonusBalance, CouponBalance, PointBalance, " & _
                            "BasicExpireDate, BonusExpireDate, CouponExpireDate, PointExpireDate, ErrorCode, " & _
                            "ErrorMessage, ErrorCode_Center, ErrorMessage_Center, IsAlreadyVoid, " & _
                            "FromComputerID, UpdateStaffID, UpdateDate, InsertDateTime) VALUES (" & _
                            shopID & ", " & saleDate & ", " & functionType & ", " & transID & ", " & transComID & ", " & _
                            orderDetailID & ", '" & ReplaceSuitableStringForSQL(terminalID) & "', '" & ReplaceSuitableStringForSQL(requestID) & "', '" & _
                            ReplaceSuitableStringForSQL(vdPOSNo) & "', '" & ReplaceSuitableStringForSQL(vdTransNo) & "', '" & ReplaceSuitableStringForSQL(refVDPOSNo) & "', '" & _
                            ReplaceSuitableStringForSQL(refVDTransNo) & "', '" & ReplaceSuitableStringForSQL(cardID) & "', " & _
                            amount & ", " & bonusAmount & ", " & pointAmount & ", " & _
                            totalBalance & ", " & _
                            basicBalance & ", " & bonusBalance & ", " & couponBalance & ", " & pointBalance & ", '" & _
                            ReplaceSuitableStringForSQL(basicExpDate) & "', '" & ReplaceSuitableStringForSQL(bonusExpDate) & "', '" & _
                            ReplaceSuitableStringForSQL(couponExpDate) & "', '" & ReplaceSuitableStringForSQL(pointExpDate) & "', '" & _
                            ReplaceSuitableStringForSQL(errorCode) & "', '" & ReplaceSuitableStringForSQL(errorMessage) & "', '" & _
                            ReplaceSuitableStringForSQL(errorCodeCenter) & "', '" & ReplaceSuitableStringForSQL(errorMessageCenter) & "', " & _
                            ValueDesignTypeClass.ISALREADYVOID_NO & ", " & fromComputerID & ", " & insertStaffID & ", " & insertDateTime & ", " & insertDateTime & ") "

        ' The statement fills both UpdateDate and InsertDateTime from insertDateTime and fills
        ' UpdateStaffID from insertStaffID, so a new row reads as last updated at the moment it
        ' was inserted.
        Return dbUtil.sqlExecute(sql, objCnn)
    End Function

    ''' <summary>
    ''' Flags only the log entry matching transaction, computer, function type, POS process number
    ''' and transaction number as ISALREADYVOID_YES; other calls logged for the same bill keep their
    ''' flag. updateDate goes in unquoted, like the insert's date values.
    ''' </summary>
    Public Shared Function UpdateAlreadyVoidValueDesignLogInfo(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal transID As Integer, ByVal transComID As Integer, ByVal functionType As Integer, ByVal vdPOSNo As String, ByVal vdTransNo As String, ByVal updateStaffID As Integer, ByVal updateDate As String) As Integer
        Dim sql As String = "Update ValueDesign_LogInfo Set IsAlreadyVoid = " & ValueDesignTypeClass.ISALREADYVOID_YES & ", UpdateStaffID = " & updateStaffID & ", " & _
                            "UpdateDate = " & updateDate & " Where TransactionID = " & transID & " AND ComputerID = " & transComID & " AND FunctionType = " & functionType & " AND " & _
                            " POSProcessNo = '" & ReplaceSuitableStringForSQL(vdPOSNo) & "' AND TransactionNo = '" & ReplaceSuitableStringForSQL(vdTransNo) & "' "

        Return dbUtil.sqlExecute(sql, objCnn)
    End Function

    ' Already Void For CardNo Detail
    Public Shared Function SetAlreadyVoidValueDesignLogInfoWhenFinalizeBill(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, _
                                                           ByVal objTrans As MySqlTransaction, ByVal transID As Integer, ByVal transComID As Integer, _
                                                           ByVal updateStaffID As Integer, ByVal updateDate As String) As Integer

        ' 2; //VD is Void Success Complete
        ' 1; //VD is Void But Void Success (ใส่เพิ่มใน API VoidTransactionInfo ใน POSVDControl) 
        ' 0; //VD is Server Not Ready
        ' 99; //VD is Startup POS

        Dim sqlWhere As String = " ((FunctionType IN (" & ValueDesignTypeClass.FUNCTIONTYPE_TOPUP & ", " & ValueDesignTypeClass.FUNCTIONTYPE_USE & ") AND IsAlreadyVoid = " & ValueDesignTypeClass.ISALREADYVOID_YES & ") OR " & _
                                " (FunctionType IN (" & ValueDesignTypeClass.FUNCTIONTYPE_CANCELTOPUP & ", " & ValueDesignTypeClass.FUNCTIONTYPE_CANCELUSE & ") AND IsAlreadyVoid = " & ValueDesignTypeClass.ISALREADYVOID_NO & ")) "

        ' Runs inside objTrans together with the bill's other finalize steps. The filter picks
        ' top-up and use entries already flagged YES plus cancel entries still flagged NO, and
        ' moves them to ISALREADYVOID_BEFORECLOSEBILL. GetCashCardLogForPrintReceipt leaves that
        ' state out, so these rows drop off the receipt.
        Dim sql As String = "Update ValueDesign_LogInfo Set IsAlreadyVoid = " & ValueDesignTypeClass.ISALREADYVOID_BEFORECLOSEBILL & ", UpdateStaffID = " & updateStaffID & ", " & _
         "UpdateDate = " & updateDate & " Where TransactionID = " & transID & " AND ComputerID = " & transComID & " AND " & sqlWhere

        Return dbUtil.sqlExecute(sql, objCnn, objTrans)
    End Function

    ''' <summary>
    ''' Lists the bill's top-up and use entries whose IsAlreadyVoid is the literal 0, oldest first
    ''' by InsertDateTime. Unlike the config getters, query errors are not caught here.
    ''' </summary>
    Public Shared Function GetTopupOrPaymentLogForVoid(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal transID As Integer, ByVal transComID As Integer) As DataTable
        Dim groupTypeString As String = ValueDesignTypeClass.FUNCTIONTYPE_TOPUP & ", " & ValueDesignTypeClass.FUNCTIONTYPE_USE

        Dim sql As String = "Select * From ValueDesign_LogInfo Where TransactionID = " & transID & " AND ComputerID = " & transComID & " AND " & _
                            " IsAlreadyVoid = 0 AND FunctionType IN (" & groupTypeString & ") Order By InsertDateTime "

        Return dbUtil.List(sql, objCnn)
    End Function

    ' FunctionType : 2 = Activate แต่ต้องเป็นการ Activate จาก Normal Card ไป To Value Card (CardChangeType = 2 รายการใน ValueDesign_CardChangeLog พวก Print Student smart Card) 
    Public Shared Function GetTopupLogForDeleteOrder(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal transID As Integer, ByVal transComID As Integer, ByVal groupOfDelOrderID As String) As DataTable
        ' Only top-up entries are matched. groupOfDelOrderID is pasted into the IN list unchanged,
        ' so it must be a non-empty comma-separated list of order detail IDs such as "12, 15".
        Dim groupTypeString As String = ValueDesignTypeClass.FUNCTIONTYPE_TOPUP

        Dim sql As String = "Select * From ValueDesign_LogInfo Where TransactionID = " & transID & " AND ComputerID = " & transComID & " AND " & _
                            " OrderDetailID IN (" & groupOfDelOrderID & ") AND IsAlreadyVoid = 0 AND FunctionType IN (" & groupTypeString & ") Order By InsertDateTime "

        Return dbUtil.List(sql, objCnn)
    End Function

    ''' <summary>
    ''' groupOfFunctionType goes into the IN list unchanged and must be a comma-separated list of
    ''' function type codes. Rows moved to BEFORECLOSEBILL at finalize are excluded. The rest are
    ''' sorted by CardID then InsertDateTime, so each card's entries come together in time order.
    ''' Every row gets an extra AlreadyProcess column set to 0.
    ''' </summary>
    Public Shared Function GetCashCardLogForPrintReceipt(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal transID As Integer, ByVal transComID As Integer, ByVal groupOfFunctionType As String) As DataTable
        Dim sql As String = "Select CardID, Amount, BonusAmount, TotalBalance, BasicBalance, " & _
                            "BonusBalance, InsertDateTime, FunctionType, 0 as AlreadyProcess From ValueDesign_LogInfo Where TransactionID = " & _
                            transID & " AND ComputerID = " & transComID & " AND FunctionType IN (" & groupOfFunctionType & ") AND " & _
                            " IsAlreadyVoid <> " & ValueDesignTypeClass.ISALREADYVOID_BEFORECLOSEBILL & " " & _
                            " Order By CardID, InsertDateTime "

        Return dbUtil.List(sql, objCnn)
    End Function

    ''' <summary>
    ''' Hands out the next request number for a computer from its ValueDesign_MaxRequestID row,
    ''' always in the range 1 to 999999. With no row yet, the method inserts one and returns 1; a
    ''' stored 41 is updated to 42 and 42 is returned.
    ''' </summary>
    Public Shared Function GetAndUpdateMaxRequestID(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal computerID As Integer) As Integer
        Dim sql As String = "Select * From ValueDesign_MaxRequestID Where ComputerID = " & computerID

        Dim dt As DataTable = dbUtil.List(sql, objCnn)

        Dim currMaxRequestID As Integer

        If dt.Rows.Count = 0 Then
            currMaxRequestID = 1

            ' Insert
            sql = "Insert INTO ValueDesign_MaxRequestID(ComputerID, MaxRequestID) VALUES(" & computerID & ", " & currMaxRequestID & ")"
            dbUtil.sqlExecute(sql, objCnn)
        Else
            currMaxRequestID = CInt(dt.Rows(0)("MaxRequestID") + 1)

            ' Wrap-around: a stored 999999 gives 1000000, which is reset to 1, so request IDs
            ' never exceed six digits.
            If currMaxRequestID >= 1000000 Then
                currMaxRequestID = 1
            End If

            ' Update
            sql = "Update ValueDesign_MaxRequestID Set MaxRequestID = " & currMaxRequestID & " Where ComputerID = " & computerID
            dbUtil.sqlExecute(sql, objCnn)
        End If

        Return currMaxRequestID
    End Function

    ''' <summary>
    ''' Keeps one ValueDesign_CardNoDetail row per card number. The first time it inserts the row;
    ''' afterwards it overwrites the last amount, transaction, computer, shop and date. Either way
    ''' AlreadyExportToHQ is set to 99, which SetAlreadyExportToHQForCardNoDetailWhenFinalizeBill
    ''' later changes to 0.
    ''' </summary>
    Public Shared Function AddOrUpdateValueCardNoDetail(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal cardNo As String, ByVal memberID As Integer, ByVal lastAmount As Decimal, ByVal lastTransID As Integer, ByVal lastTransComID As Integer, ByVal lastShopID As Integer, ByVal updateDate As String) As Integer
        Dim sql As String = "Select * From ValueDesign_CardNoDetail Where CardNo = '" & ReplaceSuitableStringForSQL(cardNo) & "' "

        Dim dt As DataTable = dbUtil.List(sql, objCnn)

        ' A negative memberID is stored as 0, and 0 on update means keep the saved member. For
        ' example, a stored 15 with memberID -1 becomes 0 here, and the row keeps 15.
        If memberID < 0 Then
            memberID = 0
        End If

        If dt.Rows.Count = 0 Then ' --ไม่มีข้อมูลให้ Insert
            sql = "Insert INTO ValueDesign_CardNoDetail(CardNo, MemberID, LastAmount, LastTransactionID, LastComputerID, LastUseShopID, UpdateDate, AlreadyExportToHQ) " & _
                  "VALUES('" & ReplaceSuitableStringForSQL(cardNo) & "', " & memberID & ", " & lastAmount & ", " & lastTransID & ", " & lastTransComID & ", " & lastShopID & ", " & updateDate & ", " & 99 & ")"
        Else ' --มีข้อมูลแล้ว Update
            Dim savedMemberID As Integer

            If memberID > 0 Then ' ถ้าส่ง MemberID มา ไม่ต้องไปเอาตัว ที่บันทึกไว้แล้วใน Database
                savedMemberID = memberID
            Else
                savedMemberID = CInt(dt.Rows(0)("MemberID"))
            End If

            sql = "Update ValueDesign_CardNoDetail Set MemberID = " & savedMemberID & ", LastAmount = " & lastAmount & ", LastTransactionID = " & lastTransID & ", LastComputerID = " & lastTransComID & "," & _
                                " LastUseShopID = " & lastShopID & ", UpdateDate = " & updateDate & ", AlreadyExportToHQ = " & 99 & _
                                " Where CardNo = '" & ReplaceSuitableStringForSQL(cardNo) & "' "
        End If

        Return dbUtil.sqlExecute(sql, objCnn)
    End Function

    ''' <summary>
    ''' Runs in the bill's finalize transaction objTrans. Only card rows whose last transaction is
    ''' this bill and that are still at 99 are set to 0. A card written since by another bill points
    ''' at that bill and is left alone.
    ''' </summary>
    Public Shared Function SetAlreadyExportToHQForCardNoDetailWhenFinalizeBill(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal objTrans As MySqlTransaction, _
                                                            ByVal transID As Integer, ByVal transComID As Integer) As Integer
        ' 0; //VD is Export Already
        ' 1; //VD is Export Not Yet
        ' 99; //VD Startup POS

        Dim sql As String = "Update ValueDesign_CardNoDetail Set AlreadyExportToHQ = " & 0 & " Where LastTransactionID = " & transID & " AND LastComputerID = " & transComID & " AND " & _
                            " AlreadyExportToHQ = " & 99

        Return dbUtil.sqlExecute(sql, objCnn, objTrans)
    End Function

    ''' <summary>
    ''' Looks up the description rows for a ValueDesign API result code given as text; the code is
    ''' quoted after ReplaceSuitableStringForSQL. Query errors are not caught.
    ''' </summary>
    Public Shared Function GetAPIResultCodeDescription(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal resultCode As String) As DataTable
        Dim sql As String = "Select * From ValueDesign_APIResultCodeDescription Where ResultCode = '" & ReplaceSuitableStringForSQL(resultCode) & "' "

        Return dbUtil.List(sql, objCnn)
    End Function
End Class
