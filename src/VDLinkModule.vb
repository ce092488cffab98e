Imports MySql.Data.MySqlClient
Imports POSMySQL.MySQLFunc
Imports POSDBSQLFront.POSUtilSQL
Imports POSDBSQLFront.POSManageTransaction
Imports pRoMiSeUtil.pRoMiSeUtil
Imports FrontUtil
Imports FrontUtil.clsUtilData
Imports FrontUtil.POSLanguageFunction
Imports POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage
Imports System.ServiceModel
Imports System.Globalization

''' <summary>
''' Members take the shared ClassGlobalVariable as clsVariable and read shop, computer, staff and
''' business date from clsUtilData. The module declares no fields of its own, so all state between
''' calls lives in those objects and in the database.
''' </summary>
Module VDLinkModule
    'Connect ไปยัง ValueDesign
    Private Function ConnectToValueDesign(ByVal clsVariable As ClassGlobalVariable, ByRef resultText As String) As Boolean
        ' Opens the library session on clsVariable.ValueDesign_Config.VDPOS, which every DLL_
        ' caller has just replaced with a new ValuePOS. It returns True with resultText cleared
        ' when ValueConnect reports RESULT_SUCCESS. Any other code returns False, and the callers
        ' then return at once without calling DisconnectFromValueDesign.
        Dim DLLConnect As VALUE_CONNECTION
        Dim strLog As String
        Dim vdResultCode As Integer


        ' Host and port are logged before the attempt, so the log names the target even when the
        ' connect call fails.
        strLog = "ValueDesign - Connect - Host : " & clsVariable.ValueDesign_Config.Host_IPAddress & ", PortNo : " & clsVariable.ValueDesign_Config.Host_PortNo
        Call WriteValueDesignLogFile(clsVariable, strLog)
        'Connect

        DLLConnect.vConHost = clsVariable.ValueDesign_Config.Host_IPAddress
        ' The configured port goes through CInt. A value that cannot convert raises an exception
        ' that neither this function nor the public operations catch.
        DLLConnect.vConPort = CInt(clsVariable.ValueDesign_Config.Host_PortNo)
        ' Both error fields start empty; after ValueConnect their contents feed the failure log
        ' line and resultText.
        DLLConnect.vConErrCD = ""
        DLLConnect.vConErrMsg = ""

        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueConnect(DLLConnect)
        If vdResultCode = ValueDesignTypeClass.RESULT_SUCCESS Then
            'Connect ผ่าน
            strLog = "ValueDesign - Connect - Success."
            Call WriteValueDesignLogFile(clsVariable, strLog)
            resultText = ""
            Return True
        Else
            'Connect ไม่ผ่าน
            strLog = "ValueDesign - Connect - Failed : " & DLLConnect.vConErrCD & " : " & DLLConnect.vConErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)

            ' The localized failure text and the library's vConErrMsg are joined with ' : ', so an
            ' empty library message leaves the text ending in ' : '.
            resultText = GetLanguageText(73, 1, "ไม่สามารถติดต่อกับ Value Design ได้") & " : " & DLLConnect.vConErrMsg

            Return False
        End If

    End Function
    'Disconnect จาก ValueDesign
    Private Function DisconnectFromValueDesign(ByVal clsVariable As ClassGlobalVariable) As Boolean
        Dim strLog As String
        Dim vdResultCode As Integer


        ' Ends the library session. The code returned by ValueDisConnect is stored but never
        ' examined, and the function returns True in every case; the callers discard the return
        ' value anyway.
        strLog = "ValueDesign - DisConnect "
        Call WriteValueDesignLogFile(clsVariable, strLog)
        'Disconnect

        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueDisConnect()
        Return True

    End Function
    'Initial APIService Class
    Private Function API_InitialClass(ByVal clsVariable As ClassGlobalVariable, ByRef resultText As String) As VDServiceAPI.DealServiceWithPointPortTypeClient
        ' Builds a new SOAP client for each API_ operation; no client is kept between calls. The
        ' binding uses BasicHttpSecurityMode.Transport with no HTTP or proxy credentials, so WCF
        ' requires API_ServiceURL to be an https address. The service calls themselves carry
        ' API_AccessKey and API_PINCode as arguments.
        Dim strLog As String
        Dim APIBinding As BasicHttpBinding
        Dim APIEndPoint As EndpointAddress

        strLog = "ValueDesign - API - Initial - Host : " & clsVariable.ValueDesign_Config.Host_IPAddress
        Call WriteValueDesignLogFile(clsVariable, strLog)
        APIBinding = New BasicHttpBinding
        APIEndPoint = New EndpointAddress(clsVariable.ValueDesign_Config.API_ServiceURL)

        APIBinding.Security.Mode = BasicHttpSecurityMode.Transport
        APIBinding.Security.Transport.ClientCredentialType = HttpClientCredentialType.None
        APIBinding.Security.Transport.ProxyCredentialType = HttpProxyCredentialType.None
        APIBinding.Security.Transport.Realm = ""
        APIBinding.Security.Message.ClientCredentialType = BasicHttpMessageCredentialType.Certificate

        Dim APIClass As VDServiceAPI.DealServiceWithPointPortTypeClient
        APIClass = New VDServiceAPI.DealServiceWithPointPortTypeClient(APIBinding, APIEndPoint)

        ' Clearing resultText here matters. API_RetrieveErrorMessageFromValueDesign writes it only
        ' on some paths, and when no description row is found it tests whether resultText is still
        ' empty before falling back to the service's errorMessage.
        resultText = ""

        Return APIClass
    End Function
    'สร้าง POSNo สำหรับส่งไปยัง Value Design (สำหรับ DLL)
    Private Function CreatePOSProcessNoForValueDesign(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal isForCancel As Boolean) As String
        'แต่ละรายการจะใช้ POSProcessNo ร่วมกัน ตัวอย่างเช่น Topup cashcard กับรายการซื้อสินค้า จะใช้ POSProcessNo เดียวกัน

        Dim strPOSProcessNo, strTransComID As String

        ' Builds the sale reference: five digits of transComID followed by ten characters from
        ' transID. Example: transComID 7 and transID 123 give '000070000000123', and the cancel
        ' form gives '000071000000123'. PadLeft never truncates, so a transID wider than its slot,
        ' or a transComID over five digits, makes the result longer than 15 characters.
        strPOSProcessNo = CStr(transID)
        ' A normal request zero-pads transID to ten digits. The cancel form, requested only by the
        ' two cancel paths, puts '1' first and pads to nine, so a cancel under the same transID
        ' gets a number different from the top-up or spend it reverses.
        If isForCancel = False Then
            strPOSProcessNo = strPOSProcessNo.PadLeft(10, "0"c)
        Else
            'สำหรับ Transaction ที่เป็น Cancel ก็ให้ขึ้นต้นด้วย 1
            strPOSProcessNo = "1" & strPOSProcessNo.PadLeft(9, "0"c)
        End If

        strTransComID = CStr(transComID)
        strTransComID = strTransComID.PadLeft(5, "0"c)

        strPOSProcessNo = strTransComID & strPOSProcessNo
        Return strPOSProcessNo

    End Function
    'สร้าง RequestTimeStamp
    Private Function CreateRequestTimeStamp(ByVal clsVariable As ClassGlobalVariable) As String
        ' Reads the current time from the database server through GetServerCurrentDateTime, not
        ' from the local PC clock. The invariant culture fixes the Gregorian calendar; under a
        ' Thai culture the year would otherwise come out in the Buddhist era. The result is 17
        ' digits: four-digit year, month, day, 24-hour hour, minute, second and milliseconds.
        Dim myCultureInfo As CultureInfo = CultureInfo.InvariantCulture
        Dim strTimeStamp As String
        Dim dtm As Date

        dtm = GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn)
        strTimeStamp = dtm.ToString("yyyyMMddHHmmssfff", myCultureInfo)
        Return strTimeStamp

    End Function
    'สร้าง RequestID
    Private Function CreateValueDesignRequestID(ByVal clsVariable As ClassGlobalVariable) As String
        ' Takes the next number for this POS computer from ValueDesignSQL.GetAndUpdateMaxRequestID
        ' and zero-pads it to six characters, e.g. 42 becomes '000042'. A number of seven or more
        ' digits comes back unpadded and untruncated. In the DLL_ paths this runs after the
        ' connect step, so a failed connect asks for no number.
        Dim intRequestID As Integer
        Dim strRequestID As String
        Dim intComputerID As Integer

        intComputerID = clsUtilData.POSComputerID
        intRequestID = ValueDesignSQL.GetAndUpdateMaxRequestID(clsVariable.POSDBUtil, clsVariable.POSConn, intComputerID)
        strRequestID = CStr(intRequestID)
        strRequestID = strRequestID.PadLeft(6, "0"c)
        Return strRequestID

    End Function
    'สร้าง ValueDesign Amount String (สำหรับ DLL)
    Private Function CreateValueDesignAmountString(ByVal clsVariable As ClassGlobalVariable, ByVal dclAmount As Decimal) As String
        Dim strAmount As String

        ' Converts a currency amount to a whole number of hundredths as text, then left-pads it
        ' with zeros to seven characters. Example: 125.5 becomes 12550, then '0012550'; 0 becomes
        ' '0000000'. Amounts of 100000.00 or more give eight or more characters, since PadLeft
        ' does not cut the string. Any finer fraction is rounded by the '##0' pattern.
        strAmount = Format(dclAmount * 100, "##0")
        strAmount = strAmount.PadLeft(7, "0"c)
        Return strAmount

    End Function
    'สร้าง ValueDesign Amount Integer (สำหรับ API)
    Private Function CreateValueDesignAmountForAPI(ByVal clsVariable As ClassGlobalVariable, ByVal dclAmount As Decimal) As Integer
        Dim strAmount As String
        Dim intAmount As Integer

        ' Uses the same hundredths conversion as the string version, but returns an unpadded
        ' Integer for the SOAP calls, e.g. 49.99 becomes 4999.
        strAmount = Format(dclAmount * 100, "##0")
        Try
            ' If the formatted text cannot convert, for instance because it exceeds the Int32
            ' range (above 21,474,836.47), the Catch sets the amount to 0 and the caller proceeds
            ' with 0.
            intAmount = CInt(strAmount)
        Catch ex As Exception
            intAmount = 0
        End Try

        Return intAmount
    End Function
    'Retrieve ErrorCode / ErrorMessage ออกจาก Value Design
    Private Function RetrieveErrorMessageFromValueDesign(ByVal returnResult As Integer, ByVal functionType As Integer, ByVal fromCenterErrorCode As String, _
                                                         ByVal fromCenterErrorMessage As String, ByVal errorCode As String, ByVal errorMessage As String, _
                                                         ByRef returnErrorText As String) As Boolean
        ' Turns a library result code and its error fields into pass or fail, plus a display text
        ' in returnErrorText. For DLL send steps the center code and message arguments are empty
        ' strings; for receive steps they carry the reply's center fields.
        Select Case returnResult
            Case ValueDesignTypeClass.RESULT_SUCCESS
                ' RESULT_SUCCESS alone is not enough: if errorMessage or fromCenterErrorMessage is
                ' non-empty, the call is treated as failed. Example: a success code with center
                ' code '0100' and center message 'X' gives 'X (0100)' and False.
                If errorMessage <> "" Or fromCenterErrorMessage <> "" Then
                    Select Case fromCenterErrorCode
                        ' Center codes '0501' and '0001' both map to the same localized not-found
                        ' text, whatever message the host sent. This mapping applies only on a
                        ' success code with a non-empty message field.
                        Case "0501", "0001"
                            'ถ้าไม่พบบัตรใบนี้
                            returnErrorText = GetLanguageText(73, 27, "ไม่พบบัตรหมายเลขนี้")
                        Case Else
                            If fromCenterErrorMessage <> "" Then
                                returnErrorText = fromCenterErrorMessage & " (" & fromCenterErrorCode & ")"
                            Else
                                ' The library's own error fields are used only when the center
                                ' message is empty. This form ends with a space after the closing
                                ' parenthesis.
                                returnErrorText = errorMessage & " (" & errorCode & ") "
                            End If
                    End Select
                    Return False
                Else
                    returnErrorText = ""
                    Return True
                End If

            ' Parameter and general errors always fail and prefer the center message. For send
            ' steps the center message is empty, so the text is errorMessage followed by errorCode
            ' in parentheses.
            Case ValueDesignTypeClass.RESULT_PARAMETER_ERROR, ValueDesignTypeClass.RESULT_ERROR
                If fromCenterErrorMessage <> "" Then
                    returnErrorText = fromCenterErrorMessage & " (" & fromCenterErrorCode & ")"
                Else
                    returnErrorText = errorMessage & " (" & errorCode & ") "
                End If

                Return False

            Case ValueDesignTypeClass.RESULT_TIMEOUT
                ' A timeout fails with 'Time Out ' followed by the library code, a space and the
                ' library message.
                returnErrorText = "Time Out " & errorCode & " " & errorMessage
                Return False

            ' Any result code other than the four handled constants is treated as success with an
            ' empty text, so the caller continues.
            Case Else
                returnErrorText = ""
                Return True
        End Select


    End Function
    'Retrieve Error จาก API
    Private Function API_RetrieveErrorMessageFromValueDesign(ByVal clsVariable As ClassGlobalVariable, ByVal functionType As Integer, _
                                                             ByVal vResult As VDServiceAPI.DealResult, ByRef returnErrorText As String) As Boolean
        Dim dt As DataTable

        ' Classifies a SOAP DealResult by its resultCode. API_RESULTCODE_SUCCESS and
        ' API_RESULTCODE_NORMAL pass, and a card that does not exist fails with the localized
        ' not-found text. All other codes, and the special cases below when the function type does
        ' not match, leave the Select and end in the description lookup, which returns False.
        Select Case vResult.resultCode
            Case ValueDesignTypeClass.API_RESULTCODE_SUCCESS, ValueDesignTypeClass.API_RESULTCODE_NORMAL
                returnErrorText = ""
                Return True

            ' API_RESULTCODE_CARD_UNUSE passes only for a balance check. For top-up, spend or
            ' cancels it falls through to the lookup and fails.
            Case ValueDesignTypeClass.API_RESULTCODE_CARD_UNUSE
                If functionType = ValueDesignTypeClass.FUNCTIONTYPE_CHECKBALANCE Then
                    'ถ้าเป็น API checkBalance แล้วเจอ Error นี้ จะให้ผ่านเลย
                    returnErrorText = ""
                    Return True
                End If

            Case ValueDesignTypeClass.API_RESULTCODE_CARD_NOTEXIST
                returnErrorText = GetLanguageText(73, 27, "ไม่พบบัตรหมายเลขนี้")
                Return False

            ' For the two cancel function types, a deal that is already cancelled, or has nothing
            ' to cancel, counts as success. The caller then writes its cancel row and marks the
            ' earlier row void just as after a real reversal. For other function types these codes
            ' fall through and fail.
            Case ValueDesignTypeClass.API_RESULTCODE_ALREADYCANCEL, ValueDesignTypeClass.API_RESULTCODE_NODEALNOTOCANCEL
                Select Case functionType
                    Case ValueDesignTypeClass.FUNCTIONTYPE_CANCELTOPUP, ValueDesignTypeClass.FUNCTIONTYPE_CANCELUSE 'ถ้า CancelTopup หรือ CancelUse
                        'สำหรับ Case นี้ ให้ผ่านได้เลย
                        returnErrorText = ""
                        Return True
                End Select

        End Select

        ' The failure text is the DisplayText of the first row in a database table of result-code
        ' descriptions for this code. If no row exists, or its DisplayText is empty, the service's
        ' errorMessage is used. returnErrorText is not cleared beforehand, so the fallback relies
        ' on the empty value that API_InitialClass leaves in the API_ callers' resultText.
        dt = ValueDesignSQL.GetAPIResultCodeDescription(clsVariable.POSDBUtil, clsVariable.POSConn, CStr(vResult.resultCode))
        If dt.Rows.Count <> 0 Then returnErrorText = CStr(dt.Rows(0)("DisplayText"))
        If returnErrorText = "" Then returnErrorText = vResult.errorMessage
        Return False

    End Function
    'Check CashCard Balance
    Friend Function CheckCardBalance(ByVal clsVariable As ClassGlobalVariable, ByVal cardNo As String, ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        ' Chooses the transport per call from IsUseServiceAPI. Both branches return True with
        ' cashCardInfo filled from the host reply, or False with resultText holding a display
        ' message.
        If clsVariable.ValueDesign_Config.IsUseServiceAPI = True Then
            Return API_CheckCardBalance(clsVariable, cardNo, cashCardInfo, resultText)
        Else
            Return DLL_CheckCardBalance(clsVariable, cardNo, cashCardInfo, resultText)
        End If

    End Function
    'Check CashCard Balance ผ่าน DLL
    Private Function DLL_CheckCardBalance(ByVal clsVariable As ClassGlobalVariable, ByVal cardNo As String, ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim vdResultCode As Integer
        Dim strLog As String
        Dim strTemp, strUpdateDate As String
        Dim vdRequest As VALUE_REMAIN_REQ
        Dim vdResponse As VALUE_REMAIN_RES

        ' cashCardInfo is reset first, so a failed call hands back an empty object rather than the
        ' caller's earlier data. The new ValuePOS replaces the one in the shared config;
        ' ConnectToValueDesign and the send and receive calls below all go through that field, so
        ' they must run after this assignment.
        cashCardInfo = New ValueDesign_CashCard_Data
        clsVariable.ValueDesign_Config.VDPOS = New ValuePOSLIB.ValuePOS

        strLog = "------------------------ DLL - CheckBalance ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        ' On a failed connect, resultText already holds the message from ConnectToValueDesign, and
        ' no disconnect is issued.
        If ConnectToValueDesign(clsVariable, resultText) = False Then Return False

        ' The timestamp and the request ID each query the database while the library session is
        ' open.
        vdRequest.vRemReqTsmp = CreateRequestTimeStamp(clsVariable)
        vdRequest.vRemReqVer = ValueDesignTypeClass.VERSION
        strTemp = "0"
        ' vRemReqRtry receives '0' left-padded to '0000'; every DLL request in this module sends
        ' that same value.
        vdRequest.vRemReqRtry = strTemp.PadLeft(4, "0"c)
        vdRequest.vRemReqId = CreateValueDesignRequestID(clsVariable)
        ' The literals in the Clas and Prm fields are fixed per operation in this module:
        ' '4001'/'0048' here, '4002'/'0091' for top-up, '4003'/'0084' for spend, '4005'/'0095' for
        ' cancel top-up and '4006'/'0095' for cancel spend.
        vdRequest.vRemReqClas = "4001"
        strTemp = clsVariable.ValueDesign_Config.TerminalID
        ' Text fields are fixed-width and right-padded with spaces: terminal ID 13, operator ID
        ' 16, card ID 16 and the Yobi field 32. PadRight does not shorten a longer value, so an
        ' over-long terminal or card ID is sent at full length.
        vdRequest.vRemReqTid = strTemp.PadRight(13, " "c)
        strTemp = ValueDesignTypeClass.OPERATORID
        vdRequest.vRemReqOpid = strTemp.PadRight(16, " "c)
        vdRequest.vRemReqPrm = "0048"
        strTemp = cardNo
        ' The DLL path space-pads the card number on the right, whereas API_CheckCardBalance
        ' zero-pads it on the left, so the same card reaches the two transports in different
        ' forms.
        vdRequest.vRemReqCardid = strTemp.PadRight(16, " "c)
        strTemp = ""
        vdRequest.vRemReqYobi = strTemp.PadRight(32, " "c)
        ' vRemReqEncFlg is 1 in every DLL request built here. The request's error fields are
        ' cleared before the send and are read back afterwards as the send-step error details.
        vdRequest.vRemReqEncFlg = 1
        vdRequest.vRemReqErrCD = ""
        vdRequest.vRemReqErrMsg = ""

        strLog = "ValueDesign - CheckBalance - Request : TimeStamp = " & vdRequest.vRemReqTsmp & ", TerminalID = " & vdRequest.vRemReqTid & _
                 ", RequestID = " & vdRequest.vRemReqId & ", CardID = " & vdRequest.vRemReqCardid
        Call WriteValueDesignLogFile(clsVariable, strLog)

        'Send Request
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueRemainSend(vdRequest)
        ' The send step is judged with empty center fields, since no reply exists yet, and with
        ' the request structure's error fields. On failure the session is closed before returning.
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_CHECKBALANCE, "", "", vdRequest.vRemReqErrCD, vdRequest.vRemReqErrMsg, resultText) = False Then
            strLog = "ValueDesign - CheckBalance - Request Failed : Result = " & vdResultCode & ", ErrorCode = " & vdRequest.vRemReqErrCD & _
                     ", ErrorMessage = " & vdRequest.vRemReqErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        'Receive Response
        vdResponse = Init_CheckBalanceRespose()
        ' Init_CheckBalanceRespose pre-fills vdResponse, so its listed String fields start as
        ' empty strings rather than Nothing before ValueRemainRecv writes into it.
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueRemainRecv(vdResponse)
        ' The receive step passes the reply's center code and message as well as the library
        ' fields, so a host-side rejection in an otherwise successful receive still fails.
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_CHECKBALANCE, vdResponse.vRemResEcd, vdResponse.vRemResEmsg, vdResponse.vRemResErrCD, vdResponse.vRemResErrMsg, resultText) = False Then
            strLog = "ValueDesign - CheckBalance - Response Failed : Result = " & vdResultCode & ", ErrorCode (Center) = " & vdResponse.vRemResEcd & _
                     ", ErrorMessage(Center) = " & vdResponse.vRemResEmsg & ", ErrorCode = " & vdResponse.vRemResErrCD & _
                     ", ErrorMessage = " & vdResponse.vRemResErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        strLog = "ValueDesign - CheckBalance - Response : CardID : " & vdResponse.vRemResCardid & ", TotalBalance = " & vdResponse.vRemResZan & _
                 ", BasicBalance = " & vdResponse.vRemResBasicZan & ", BonusBalance = " & vdResponse.vRemResBonusZan & _
                 ", CouponBalance = " & vdResponse.vRemResCouponZan & ", PointBalance = " & vdResponse.vRemResPointZan & _
                 ", BasicExpDate = " & vdResponse.vRemResBasicPeriod & ", BonusExpDate = " & vdResponse.vRemResBonusPeriod & _
                 ", CouponExpDate = " & vdResponse.vRemResCouponPeriod & ", PointExpDate = " & vdResponse.vRemResPointPeriod
        Call WriteValueDesignLogFile(clsVariable, strLog)

        ' A balance reply carries no POS number or amounts, so those arguments are empty strings,
        ' and vRemResTrn fills the transaction-number slot. In this conversion the point balance
        ' precedes the coupon balance, and the expiry periods follow the same order.
        cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignResponse(vdResponse.vRemResCardid, "", vdResponse.vRemResTrn, "", "", "", _
                            vdResponse.vRemResZan, vdResponse.vRemResBasicZan, vdResponse.vRemResBonusZan, vdResponse.vRemResPointZan, vdResponse.vRemResCouponZan, _
                            vdResponse.vRemResBasicPeriod, vdResponse.vRemResBonusPeriod, vdResponse.vRemResPointPeriod, vdResponse.vRemResCouponPeriod)

        ' The update time is read from the database server and formatted for MySQL; the same
        ' string stamps every row this operation writes.
        strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
        ' The log row records a balance check with transID, transComID and orderDetailID all 0,
        ' since no sale is involved. Here the four periods are passed basic, bonus, coupon, point,
        ' an order that differs from the conversion call above.
        ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                            CStr(clsUtilData.POSComputerID), 0, 0, 0, ValueDesignTypeClass.FUNCTIONTYPE_CHECKBALANCE, clsVariable.ValueDesign_Config.TerminalID, _
                            vdResponse.vRemResId, "", vdResponse.vRemResTrn, "", "", vdResponse.vRemResCardid, _
                            cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                            cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                            vdResponse.vRemResBasicPeriod, vdResponse.vRemResBonusPeriod, vdResponse.vRemResCouponPeriod, vdResponse.vRemResPointPeriod, _
                            vdResponse.vRemResErrCD, vdResponse.vRemResErrMsg, vdResponse.vRemResEcd, vdResponse.vRemResEmsg, _
                            clsUtilData.POSStaffData.iStaffID, strUpdateDate)

        ' The session is closed only after the log row is written; a balance check updates no
        ' stored card balance.
        Call DisconnectFromValueDesign(clsVariable)
        resultText = ""
        Return True
    End Function
    'Check CashCard Balance ผ่าน API
    Private Function API_CheckCardBalance(ByVal clsVariable As ClassGlobalVariable, ByVal cardNo As String, ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim retValue As Boolean
        Dim strLog, strUpdateDate As String
        Dim APIClass As VDServiceAPI.DealServiceWithPointPortTypeClient
        Dim vResult As VDServiceAPI.DealResult

        ' No library session is involved here: API_InitialClass returns a new SOAP client and
        ' clears resultText, which the API error mapper relies on.
        cashCardInfo = New ValueDesign_CashCard_Data

        strLog = "------------------------ API - CheckBalance ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        APIClass = API_InitialClass(clsVariable, resultText)

        ' Card numbers shorter than 16 characters are left-padded with zeros, e.g. '12345' becomes
        ' '0000000000012345'; longer ones are sent unchanged. The padded value is what gets logged
        ' and stored.
        If Len(cardNo) < 16 Then
            cardNo = cardNo.PadLeft(16, "0"c)
        End If

        ' The access key is written as a fixed mask; every API request log line in this module
        ' masks it the same way.
        strLog = "ValueDesign - API - CheckBalance - Request : AccessKey = " & "********" & ", TerminalID = " & clsVariable.ValueDesign_Config.TerminalID & _
                 ", CardID = " & cardNo
        Call WriteValueDesignLogFile(clsVariable, strLog)

        ' getBalance takes the access key, terminal ID, card number, PIN and API version as
        ' separate arguments. The other API operations pass the last four inside a DealInfo object
        ' instead.
        vResult = APIClass.getBalance(clsVariable.ValueDesign_Config.API_AccessKey, clsVariable.ValueDesign_Config.TerminalID, cardNo, _
                                      clsVariable.ValueDesign_Config.API_PINCode, clsVariable.ValueDesign_Config.API_Version)
        ' A card in the CARD_UNUSE state still counts as success here, because the mapper receives
        ' FUNCTIONTYPE_CHECKBALANCE.
        If API_RetrieveErrorMessageFromValueDesign(clsVariable, ValueDesignTypeClass.FUNCTIONTYPE_CHECKBALANCE, vResult, resultText) = False Then
            strLog = "ValueDesign - API - CheckBalance - Failed : ResultCode = " & vResult.resultCode & ", ErrorMessage = " & vResult.errorMessage
            Call WriteValueDesignLogFile(clsVariable, strLog)
            retValue = False
        Else
            strLog = "ValueDesign - CheckBalance - Response : CardID : " & cardNo & ", TotalBalance = " & vResult.balanceTotal & _
                     ", BasicBalance = " & vResult.balanceBasic & ", BonusBalance = " & vResult.balanceBonus & _
                     ", CouponBalance = " & vResult.balanceCoupon & ", PointBalance = " & vResult.balancePoint & _
                     ", BasicExpDate = " & Format(vResult.expireDateBasic, "dd/MM/yyy") & ", BonusExpDate = " & Format(vResult.expireDateBonus, "dd/MM/yyy") & _
                     ", CouponExpDate = " & Format(vResult.expireDateCoupon, "dd/MM/yyy") & ", PointExpDate = " & Format(vResult.expireDatePoint, "dd/MM/yyyy")
            Call WriteValueDesignLogFile(clsVariable, strLog)

            ' Amount, bonus and point are passed as 0 because a balance check moves no value;
            ' balances and expiry dates come from vResult.
            cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignAPIResult(cardNo, 0, 0, 0, vResult)

            strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
            ' This row stores an empty request ID, since getBalance is sent without one, plus the
            ' service's receiptNo and dealNo and the zero-padded card number. The numeric
            ' resultCode and errorMessage take the place of the library error fields, and the
            ' center error columns stay empty.
            ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                                CStr(clsUtilData.POSComputerID), 0, 0, 0, ValueDesignTypeClass.FUNCTIONTYPE_CHECKBALANCE, clsVariable.ValueDesign_Config.TerminalID, _
                                "", vResult.receiptNo, vResult.dealNo, "", "", cardNo, _
                                cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                                cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBasic), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBonus), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateCoupon), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDatePoint), _
                                CStr(vResult.resultCode), vResult.errorMessage, "", "", _
                                clsUtilData.POSStaffData.iStaffID, strUpdateDate)

            resultText = ""
            retValue = True
        End If

        Return retValue
    End Function
    'Topup CashCard
    Friend Function TopupCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal orderDetailID As Integer, _
                                  ByVal cardNo As String, ByVal memberID As Integer, ByVal topupAmount As Decimal, _
                                  ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        ' Uses the same transport choice as CheckCardBalance. orderDetailID and memberID are not
        ' sent to the host; both transports use them only in the local database writes after a
        ' successful top-up.
        If clsVariable.ValueDesign_Config.IsUseServiceAPI = True Then
            Return API_TopupCashCard(clsVariable, transID, transComID, orderDetailID, cardNo, memberID, topupAmount, cashCardInfo, resultText)
        Else
            Return DLL_TopupCashCard(clsVariable, transID, transComID, orderDetailID, cardNo, memberID, topupAmount, cashCardInfo, resultText)
        End If
    End Function
    'Topup CashCard ผ่าน DLL
    Friend Function DLL_TopupCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal orderDetailID As Integer, _
                                      ByVal cardNo As String, ByVal memberID As Integer, ByVal topupAmount As Decimal, _
                                      ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim vdResultCode As Integer
        Dim strLog As String
        Dim strTemp, strUpdateDate As String
        Dim vdRequest As VALUE_DEPOSIT_REQ
        Dim vdResponse As VALUE_DEPOSIT_RES

        cashCardInfo = New ValueDesign_CashCard_Data
        clsVariable.ValueDesign_Config.VDPOS = New ValuePOSLIB.ValuePOS

        strLog = "------------------------ DLL - Topup CashCard ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        If ConnectToValueDesign(clsVariable, resultText) = False Then Return False

        vdRequest.vDepReqTsmp = CreateRequestTimeStamp(clsVariable)
        vdRequest.vDepReqVer = ValueDesignTypeClass.VERSION
        strTemp = "0"
        vdRequest.vDepReqRtry = strTemp.PadLeft(4, "0"c)
        vdRequest.vDepReqId = CreateValueDesignRequestID(clsVariable)
        vdRequest.vDepReqClas = "4002"
        strTemp = clsVariable.ValueDesign_Config.TerminalID
        vdRequest.vDepReqTid = strTemp.PadRight(13, " "c)
        strTemp = ValueDesignTypeClass.OPERATORID
        vdRequest.vDepReqOpid = strTemp.PadRight(16, " "c)
        vdRequest.vDepReqPrm = "0091"
        strTemp = cardNo
        vdRequest.vDepReqCardid = strTemp.PadRight(16, " "c)
        ' The POS process number is built with isForCancel False, so it has no leading '1' in its
        ' transID part.
        vdRequest.vDepReqPos = CreatePOSProcessNoForValueDesign(clsVariable, transID, transComID, False)
        ' Only the top-up amount is non-zero; vDepReqPur, vDepReqCoupon and vDepReqPoint are each
        ' sent as '0000000'. Example: a top-up of 500 goes out as '0050000'.
        vdRequest.vDepReqAmt = CreateValueDesignAmountString(clsVariable, topupAmount)
        vdRequest.vDepReqPur = CreateValueDesignAmountString(clsVariable, 0)
        vdRequest.vDepReqCoupon = CreateValueDesignAmountString(clsVariable, 0)
        vdRequest.vDepReqPoint = CreateValueDesignAmountString(clsVariable, 0)
        strTemp = ""
        vdRequest.vDepReqYobi = strTemp.PadRight(32, " "c)
        vdRequest.vDepReqEncFlg = 1
        vdRequest.vDepReqErrCD = ""
        vdRequest.vDepReqErrMsg = ""

        strLog = "ValueDesign - Topup - Request : TimeStamp = " & vdRequest.vDepReqTsmp & ", TerminalID = " & vdRequest.vDepReqTid & _
                 ", RequestID = " & vdRequest.vDepReqId & ", CardID = " & vdRequest.vDepReqCardid & ", TopupAmount = " & vdRequest.vDepReqAmt
        Call WriteValueDesignLogFile(clsVariable, strLog)

        'Send Request
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueDepositSend(vdRequest)
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_TOPUP, "", "", vdRequest.vDepReqErrCD, vdRequest.vDepReqErrMsg, resultText) = False Then
            strLog = "ValueDesign - Topup - Request Failed : Result = " & vdResultCode & ", ErrorCode = " & vdRequest.vDepReqErrCD & _
                     ", ErrorMessage = " & vdRequest.vDepReqErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        'Receive Response
        vdResponse = Init_DepositResponse()
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueDepositRecv(vdResponse)
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_TOPUP, vdResponse.vDepResEcd, vdResponse.vDepResEmsg, vdResponse.vDepResErrCD, vdResponse.vDepResErrMsg, resultText) = False Then
            strLog = "ValueDesign - Topup - Response Failed : Result = " & vdResultCode & ", ErrorCode (Center) = " & vdResponse.vDepResEcd & _
                     ", ErrorMessage(Center) = " & vdResponse.vDepResEmsg & ", ErrorCode = " & vdResponse.vDepResErrCD & _
                     ", ErrorMessage = " & vdResponse.vDepResErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        strLog = "ValueDesign - Topup - Response : CardID : " & vdResponse.vDepResCardid & ", TopupAmount = " & vdResponse.vDepResAmt & _
                 ", BonusValue = " & vdResponse.vDepResBval & ", PointIssue = " & vdResponse.vDepResBpoint & _
                 ", TotalBalance = " & vdResponse.vDepResGzan & ", BasicBalance = " & vdResponse.vDepResBasicZan & _
                 ", BonusBalance = " & vdResponse.vDepResBonusZan & ", CouponBalance = " & vdResponse.vDepResCouponZan & _
                 ", PointBalance = " & vdResponse.vDepResPointZan & ", BasicExpDate = " & vdResponse.vDepResBasicPeriod & _
                 ", BonusExpDate = " & vdResponse.vDepResBonusPeriod & ", CouponExpDate = " & vdResponse.vDepResCouponPeriod & _
                 ", PointExpDate = " & vdResponse.vDepResPointPeriod
        Call WriteValueDesignLogFile(clsVariable, strLog)

        ' Unlike the balance check, the reply's POS number, top-up amount, bonus value and point
        ' issue are passed to the conversion as well.
        cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignResponse(vdResponse.vDepResCardid, vdResponse.vDepResPos, vdResponse.vDepResTrn, _
                            vdResponse.vDepResAmt, vdResponse.vDepResBval, vdResponse.vDepResBpoint, _
                            vdResponse.vDepResGzan, vdResponse.vDepResBasicZan, vdResponse.vDepResBonusZan, vdResponse.vDepResPointZan, vdResponse.vDepResCouponZan, _
                            vdResponse.vDepResBasicPeriod, vdResponse.vDepResBonusPeriod, vdResponse.vDepResPointPeriod, vdResponse.vDepResCouponPeriod)

        strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
        ' The log row is keyed to the sale by transID, transComID and orderDetailID and stores the
        ' reply's POS and transaction numbers; the two cancel-reference columns stay empty.
        ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                            CStr(clsUtilData.POSComputerID), transID, transComID, orderDetailID, ValueDesignTypeClass.FUNCTIONTYPE_TOPUP, clsVariable.ValueDesign_Config.TerminalID, _
                            vdResponse.vDepResId, vdResponse.vDepResPos, vdResponse.vDepResTrn, "", "", vdResponse.vDepResCardid, _
                            cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                            cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                            vdResponse.vDepResBasicPeriod, vdResponse.vDepResBonusPeriod, vdResponse.vDepResCouponPeriod, vdResponse.vDepResPointPeriod, _
                            vdResponse.vDepResErrCD, vdResponse.vDepResErrMsg, vdResponse.vDepResEcd, vdResponse.vDepResEmsg, _
                            clsUtilData.POSStaffData.iStaffID, strUpdateDate)
        ' The stored card record is created or updated with the host's new total balance and the
        ' caller's member ID. The spend and cancel paths pass -1 in that position instead.
        ValueDesignSQL.AddOrUpdateValueCardNoDetail(clsVariable.POSDBUtil, clsVariable.POSConn, vdResponse.vDepResCardid, memberID, cashCardInfo.TotalBalance, _
                            transID, transComID, clsUtilData.POSShopID, strUpdateDate)

        Call DisconnectFromValueDesign(clsVariable)
        resultText = ""
        Return True
    End Function
    'Topup CashCard ผ่าน API
    Friend Function API_TopupCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal orderDetailID As Integer, _
                                      ByVal cardNo As String, ByVal memberID As Integer, ByVal topupAmount As Decimal, _
                                      ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim retValue As Boolean
        Dim strLog, strUpdateDate As String
        Dim vDealInfo As VDServiceAPI.DealInfo
        Dim APIClass As VDServiceAPI.DealServiceWithPointPortTypeClient
        Dim intAmount As Integer
        Dim vResult As VDServiceAPI.DealResult

        cashCardInfo = New ValueDesign_CashCard_Data

        strLog = "------------------------ API - Topup CashCard ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        APIClass = API_InitialClass(clsVariable, resultText)

        vDealInfo = New VDServiceAPI.DealInfo
        ' Unlike API_CheckCardBalance, the card number goes into DealInfo exactly as given,
        ' without zero padding.
        vDealInfo.cardNo = cardNo
        ' receiptNo carries the same form of POS process number that the DLL path sends in
        ' vDepReqPos, and reqId takes a fresh number from the per-computer counter.
        vDealInfo.receiptNo = CreatePOSProcessNoForValueDesign(clsVariable, transID, transComID, False)
        vDealInfo.reqId = CreateValueDesignRequestID(clsVariable)
        vDealInfo.pinCode = clsVariable.ValueDesign_Config.API_PINCode
        vDealInfo.termId = clsVariable.ValueDesign_Config.TerminalID
        vDealInfo.version = clsVariable.ValueDesign_Config.API_Version
        ' The amount is an Integer of hundredths, e.g. 500 becomes 50000; an amount outside the
        ' Int32 range becomes 0 in CreateValueDesignAmountForAPI.
        intAmount = CreateValueDesignAmountForAPI(clsVariable, topupAmount)

        strLog = "ValueDesign - Topup - Request : AccessKey = " & "********" & ", TerminalID = " & clsVariable.ValueDesign_Config.TerminalID & _
                 ", RequestID = " & vDealInfo.reqId & ", CardID = " & vDealInfo.cardNo & ", TopupAmount = " & intAmount
        Call WriteValueDesignLogFile(clsVariable, strLog)

        vResult = APIClass.deposit(clsVariable.ValueDesign_Config.API_AccessKey, vDealInfo, intAmount, "A")
        If API_RetrieveErrorMessageFromValueDesign(clsVariable, ValueDesignTypeClass.FUNCTIONTYPE_TOPUP, vResult, resultText) = False Then
            strLog = "ValueDesign - Topup - Failed : ResultCode = " & vResult.resultCode & ", ErrorMessage = " & vResult.errorMessage
            Call WriteValueDesignLogFile(clsVariable, strLog)
            retValue = False
        Else
            strLog = "ValueDesign - Topup - Response : CardID : " & vDealInfo.cardNo & ", TopupAmount = " & vResult.valueDeposit & _
                     ", BonusValue = " & vResult.bonusGiven & ", PointIssue = " & vResult.pointGiven & _
                     ", TotalBalance = " & vResult.balanceTotal & ", BasicBalance = " & vResult.balanceBasic & _
                     ", BonusBalance = " & vResult.balanceBonus & ", CouponBalance = " & vResult.balanceCoupon & _
                     ", PointBalance = " & vResult.balancePoint & _
                     ", BasicExpDate = " & Format(vResult.expireDateBasic, "dd/MM/yyy") & ", BonusExpDate = " & Format(vResult.expireDateBonus, "dd/MM/yyy") & _
                     ", CouponExpDate = " & Format(vResult.expireDateCoupon, "dd/MM/yyy") & ", PointExpDate = " & Format(vResult.expireDatePoint, "dd/MM/yyyy")
            Call WriteValueDesignLogFile(clsVariable, strLog)

            ' The service's valueDeposit, bonusGiven and pointGiven are turned into text with CStr
            ' and passed through ConvertStringToBalance before going into cashCardInfo.
            cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignAPIResult(vDealInfo.cardNo, _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.valueDeposit)), _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.bonusGiven)), _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.pointGiven)), vResult)

            strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
            ' Unlike the DLL row, the stored request ID is the one generated here
            ' (vDealInfo.reqId), and the card number is the caller's cardNo as given.
            ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                                CStr(clsUtilData.POSComputerID), transID, transComID, orderDetailID, ValueDesignTypeClass.FUNCTIONTYPE_TOPUP, clsVariable.ValueDesign_Config.TerminalID, _
                                vDealInfo.reqId, vResult.receiptNo, vResult.dealNo, "", "", cardNo, _
                                cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                                cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBasic), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBonus), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateCoupon), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDatePoint), _
                                CStr(vResult.resultCode), vResult.errorMessage, "", "", _
                                clsUtilData.POSStaffData.iStaffID, strUpdateDate)
            ' The card record is keyed by the caller's cardNo, whereas the DLL path uses the card
            ' number echoed in the host reply.
            ValueDesignSQL.AddOrUpdateValueCardNoDetail(clsVariable.POSDBUtil, clsVariable.POSConn, cardNo, memberID, cashCardInfo.TotalBalance, _
                                transID, transComID, clsUtilData.POSShopID, strUpdateDate)

            resultText = ""
            retValue = True
        End If

        Return retValue
    End Function
    'Use CashCard
    Friend Function UseCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal cardNo As String, _
                                ByVal useAmount As Decimal, ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        ' Spends from a card. Unlike a top-up, no order detail or member is supplied, so the local
        ' writes use 0 for orderDetailID and -1 for the member.
        If clsVariable.ValueDesign_Config.IsUseServiceAPI = True Then
            Return API_UseCashCard(clsVariable, transID, transComID, cardNo, useAmount, cashCardInfo, resultText)
        Else
            Return DLL_UseCashCard(clsVariable, transID, transComID, cardNo, useAmount, cashCardInfo, resultText)
        End If
    End Function
    'Use CashCard ผ่าน DLL
    Private Function DLL_UseCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal cardNo As String, _
                                     ByVal useAmount As Decimal, ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim vdResultCode As Integer
        Dim strLog As String
        Dim strTemp, strUpdateDate As String
        Dim vdRequest As VALUE_USE_REQ
        Dim vdResponse As VALUE_USE_RES

        cashCardInfo = New ValueDesign_CashCard_Data
        clsVariable.ValueDesign_Config.VDPOS = New ValuePOSLIB.ValuePOS

        strLog = "------------------------ DLL - Use CashCard ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        If ConnectToValueDesign(clsVariable, resultText) = False Then Return False

        vdRequest.vUseReqTsmp = CreateRequestTimeStamp(clsVariable)
        vdRequest.vUseReqVer = ValueDesignTypeClass.VERSION
        strTemp = "0"
        vdRequest.vUseReqRtry = strTemp.PadLeft(4, "0"c)
        vdRequest.vUseReqId = CreateValueDesignRequestID(clsVariable)
        vdRequest.vUseReqClas = "4003"
        strTemp = clsVariable.ValueDesign_Config.TerminalID
        vdRequest.vUseReqTid = strTemp.PadRight(13, " "c)
        strTemp = ValueDesignTypeClass.OPERATORID
        vdRequest.vUseReqOpid = strTemp.PadRight(16, " "c)
        vdRequest.vUseReqPrm = "0084"
        strTemp = cardNo
        vdRequest.vUseReqCardid = strTemp.PadRight(16, " "c)
        vdRequest.vUseReqPos = CreatePOSProcessNoForValueDesign(clsVariable, transID, transComID, False)
        ' Only the spend amount is set; the coupon and point fields are sent as '0000000', e.g. a
        ' spend of 80.25 goes out as '0008025'.
        vdRequest.vUseReqAmt = CreateValueDesignAmountString(clsVariable, useAmount)
        vdRequest.vUseReqCoupon = CreateValueDesignAmountString(clsVariable, 0)
        vdRequest.vUseReqPoint = CreateValueDesignAmountString(clsVariable, 0)
        strTemp = ""
        vdRequest.vUseReqYobi = strTemp.PadRight(32, " "c)
        vdRequest.vUseReqEncFlg = 1
        vdRequest.vUseReqErrCD = ""
        vdRequest.vUseReqErrMsg = ""

        strLog = "ValueDesign - Use - Request : TimeStamp = " & vdRequest.vUseReqTsmp & ", TerminalID = " & vdRequest.vUseReqTid & _
                 ", RequestID = " & vdRequest.vUseReqId & ", CardID = " & vdRequest.vUseReqCardid & ", UseAmount = " & vdRequest.vUseReqAmt
        Call WriteValueDesignLogFile(clsVariable, strLog)

        'Send Request
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueUseSend(vdRequest)
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_USE, "", "", vdRequest.vUseReqErrCD, vdRequest.vUseReqErrMsg, resultText) = False Then
            strLog = "ValueDesign - Use - Request Failed : Result = " & vdResultCode & ", ErrorCode = " & vdRequest.vUseReqErrCD & _
                     ", ErrorMessage = " & vdRequest.vUseReqErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        'Receive Response
        vdResponse = Init_UseRespose()
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueUseRecv(vdResponse)
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_USE, vdResponse.vUseResEcd, vdResponse.vUseResEmsg, vdResponse.vUseResErrCD, vdResponse.vUseResErrMsg, resultText) = False Then
            strLog = "ValueDesign - Use - Response Failed : Result = " & vdResultCode & ", ErrorCode (Center) = " & vdResponse.vUseResEcd & _
                     ", ErrorMessage(Center) = " & vdResponse.vUseResEmsg & ", ErrorCode = " & vdResponse.vUseResErrCD & _
                     ", ErrorMessage = " & vdResponse.vUseResErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        strLog = "ValueDesign - Use - Response : CardID : " & vdResponse.vUseResCardid & ", Usemount = " & vdResponse.vUseResAmt & _
                 ", BonusValue = " & vdResponse.vUseResBval & ", PointIssue = " & vdResponse.vUseResBpoint & _
                 ", TotalBalance = " & vdResponse.vUseResGzan & ", BasicBalance = " & vdResponse.vUseResBasicZan & _
                 ", BonusBalance = " & vdResponse.vUseResBonusZan & ", CouponBalance = " & vdResponse.vUseResCouponZan & _
                 ", PointBalance = " & vdResponse.vUseResPointZan & ", BasicExpDate = " & vdResponse.vUseResBasicPeriod & _
                 ", BonusExpDate = " & vdResponse.vUseResBonusPeriod & ", CouponExpDate = " & vdResponse.vUseResCouponPeriod & _
                 ", PointExpDate = " & vdResponse.vUseResPointPeriod
        Call WriteValueDesignLogFile(clsVariable, strLog)

        cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignResponse(vdResponse.vUseResCardid, vdResponse.vUseResPos, vdResponse.vUseResTrn, _
                            vdResponse.vUseResAmt, vdResponse.vUseResBval, vdResponse.vUseResBpoint, _
                            vdResponse.vUseResGzan, vdResponse.vUseResBasicZan, vdResponse.vUseResBonusZan, vdResponse.vUseResPointZan, vdResponse.vUseResCouponZan, _
                            vdResponse.vUseResBasicPeriod, vdResponse.vUseResBonusPeriod, vdResponse.vUseResPointPeriod, vdResponse.vUseResCouponPeriod)

        strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
        ' The log row stores 0 for orderDetailID, since this function receives none.
        ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                            CStr(clsUtilData.POSComputerID), transID, transComID, 0, ValueDesignTypeClass.FUNCTIONTYPE_USE, clsVariable.ValueDesign_Config.TerminalID, _
                            vdResponse.vUseResId, vdResponse.vUseResPos, vdResponse.vUseResTrn, "", "", vdResponse.vUseResCardid, _
                            cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                            cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                            vdResponse.vUseResBasicPeriod, vdResponse.vUseResBonusPeriod, vdResponse.vUseResCouponPeriod, vdResponse.vUseResPointPeriod, _
                            vdResponse.vUseResErrCD, vdResponse.vUseResErrMsg, vdResponse.vUseResEcd, vdResponse.vUseResEmsg, _
                            clsUtilData.POSStaffData.iStaffID, strUpdateDate)
        ' The card record update passes -1 where the top-up passes a member ID, together with the
        ' new total balance from the reply.
        ValueDesignSQL.AddOrUpdateValueCardNoDetail(clsVariable.POSDBUtil, clsVariable.POSConn, vdResponse.vUseResCardid, -1, cashCardInfo.TotalBalance, _
                            transID, transComID, clsUtilData.POSShopID, strUpdateDate)

        Call DisconnectFromValueDesign(clsVariable)
        resultText = ""
        Return True
    End Function
    'Use CashCard ผ่าน API
    Private Function API_UseCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal cardNo As String, _
                                     ByVal useAmount As Decimal, ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim retValue As Boolean
        Dim strLog, strUpdateDate As String
        Dim vDealInfo As VDServiceAPI.DealInfo
        Dim APIClass As VDServiceAPI.DealServiceWithPointPortTypeClient
        Dim intAmount As Integer
        Dim vResult As VDServiceAPI.DealResult

        cashCardInfo = New ValueDesign_CashCard_Data

        strLog = "------------------------ Use CashCard ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        APIClass = API_InitialClass(clsVariable, resultText)

        vDealInfo = New VDServiceAPI.DealInfo
        vDealInfo.cardNo = cardNo
        vDealInfo.receiptNo = CreatePOSProcessNoForValueDesign(clsVariable, transID, transComID, False)
        vDealInfo.reqId = CreateValueDesignRequestID(clsVariable)
        vDealInfo.pinCode = clsVariable.ValueDesign_Config.API_PINCode
        vDealInfo.termId = clsVariable.ValueDesign_Config.TerminalID
        vDealInfo.version = clsVariable.ValueDesign_Config.API_Version
        intAmount = CreateValueDesignAmountForAPI(clsVariable, useAmount)

        strLog = "ValueDesign - Use - Request : AccessKey = " & "********" & ", TerminalID = " & clsVariable.ValueDesign_Config.TerminalID & _
                 ", RequestID = " & vDealInfo.reqId & ", CardID = " & vDealInfo.cardNo & ", UseAmount = " & intAmount
        Call WriteValueDesignLogFile(clsVariable, strLog)

        ' withdraw takes the access key, the DealInfo and the amount, with no trailing literal
        ' argument, unlike deposit and depositCancel.
        vResult = APIClass.withdraw(clsVariable.ValueDesign_Config.API_AccessKey, vDealInfo, intAmount)
        If API_RetrieveErrorMessageFromValueDesign(clsVariable, ValueDesignTypeClass.FUNCTIONTYPE_USE, vResult, resultText) = False Then
            strLog = "ValueDesign - Use - Failed : ResultCode = " & vResult.resultCode & ", ErrorMessage = " & vResult.errorMessage
            Call WriteValueDesignLogFile(clsVariable, strLog)
            retValue = False
        Else
            strLog = "ValueDesign - Use - Response : CardID : " & vDealInfo.cardNo & ", Use = " & vResult.valueWithdraw & _
                     ", BonusWithdraw = " & vResult.bonusWithdraw & ", PointWithdraw = " & vResult.pointWithdraw & _
                     ", BonusValue = " & vResult.bonusGiven & ", PointIssue = " & vResult.pointGiven & _
                     ", TotalBalance = " & vResult.balanceTotal & ", BasicBalance = " & vResult.balanceBasic & _
                     ", BonusBalance = " & vResult.balanceBonus & ", CouponBalance = " & vResult.balanceCoupon & _
                     ", PointBalance = " & vResult.balancePoint & _
                     ", BasicExpDate = " & Format(vResult.expireDateBasic, "dd/MM/yyy") & ", BonusExpDate = " & Format(vResult.expireDateBonus, "dd/MM/yyy") & _
                     ", CouponExpDate = " & Format(vResult.expireDateCoupon, "dd/MM/yyy") & ", PointExpDate = " & Format(vResult.expireDatePoint, "dd/MM/yyyy")
            Call WriteValueDesignLogFile(clsVariable, strLog)

            ' valueWithdraw becomes the stored amount. bonusWithdraw and pointWithdraw only go to
            ' the text log, while bonusGiven and pointGiven fill the bonus and point amounts.
            cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignAPIResult(vDealInfo.cardNo, _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.valueWithdraw)), _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.bonusGiven)), _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.pointGiven)), vResult)

            strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
            ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                                CStr(clsUtilData.POSComputerID), transID, transComID, 0, ValueDesignTypeClass.FUNCTIONTYPE_USE, clsVariable.ValueDesign_Config.TerminalID, _
                                vDealInfo.reqId, vResult.receiptNo, vResult.dealNo, "", "", cardNo, _
                                cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                                cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBasic), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBonus), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateCoupon), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDatePoint), _
                                CStr(vResult.resultCode), vResult.errorMessage, "", "", _
                                clsUtilData.POSStaffData.iStaffID, strUpdateDate)
            ValueDesignSQL.AddOrUpdateValueCardNoDetail(clsVariable.POSDBUtil, clsVariable.POSConn, cardNo, -1, cashCardInfo.TotalBalance, _
                                transID, transComID, clsUtilData.POSShopID, strUpdateDate)

            resultText = ""
            retValue = True
        End If

        Return retValue
    End Function
    'Cancel Topup CashCard
    Friend Function CancelTopupCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal orderDetailID As Integer, _
                                        ByVal cardNo As String, ByVal cancelTopupAmount As Decimal, ByVal vdCancelPOSNo As String, ByVal vdCancelTransNo As String, _
                                        ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        ' Reverses an earlier top-up identified by vdCancelPOSNo and vdCancelTransNo.
        ' VoidValueDesignTopupAndUseCashCard supplies these from its table's POSProcessNo and
        ' TransactionNo columns.
        If clsVariable.ValueDesign_Config.IsUseServiceAPI = True Then
            Return API_CancelTopupCashCard(clsVariable, transID, transComID, orderDetailID, cardNo, cancelTopupAmount, vdCancelPOSNo, vdCancelTransNo, cashCardInfo, resultText)
        Else
            Return DLL_CancelTopupCashCard(clsVariable, transID, transComID, orderDetailID, cardNo, cancelTopupAmount, vdCancelPOSNo, vdCancelTransNo, cashCardInfo, resultText)
        End If
    End Function
    'Cancel Topup CashCard ผ่าน DLL
    Private Function DLL_CancelTopupCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal orderDetailID As Integer, _
                                             ByVal cardNo As String, ByVal cancelTopupAmount As Decimal, ByVal vdCancelPOSNo As String, ByVal vdCancelTransNo As String, _
                                             ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim vdResultCode As Integer
        Dim strLog As String
        Dim strTemp, strUpdateDate As String
        Dim vdRequest As VALUE_CANCELDEPOSIT_REQ
        Dim vdResponse As VALUE_CANCELDEPOSIT_RES

        cashCardInfo = New ValueDesign_CashCard_Data
        clsVariable.ValueDesign_Config.VDPOS = New ValuePOSLIB.ValuePOS

        strLog = "------------------------ DLL - Cancel Topup CashCard ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        If ConnectToValueDesign(clsVariable, resultText) = False Then Return False

        vdRequest.vCanDepReqTsmp = CreateRequestTimeStamp(clsVariable)
        vdRequest.vCanDepReqVer = ValueDesignTypeClass.VERSION
        strTemp = "0"
        vdRequest.vCanDepReqRtry = strTemp.PadLeft(4, "0"c)
        vdRequest.vCanDepReqId = CreateValueDesignRequestID(clsVariable)
        vdRequest.vCanDepReqClas = "4005"
        strTemp = clsVariable.ValueDesign_Config.TerminalID
        vdRequest.vCanDepReqTid = strTemp.PadRight(13, " "c)
        strTemp = ValueDesignTypeClass.OPERATORID
        vdRequest.vCanDepReqOpid = strTemp.PadRight(16, " "c)
        vdRequest.vCanDepReqPrm = "0095"
        strTemp = cardNo
        vdRequest.vCanDepReqCardid = strTemp.PadRight(16, " "c)
        ' The new POS process number uses the cancel form, with a leading '1' in the transID part.
        ' vCanDepReqCpos and vCanDepReqCtrn carry the earlier top-up's POS and transaction numbers
        ' unchanged.
        vdRequest.vCanDepReqPos = CreatePOSProcessNoForValueDesign(clsVariable, transID, transComID, True)
        vdRequest.vCanDepReqCpos = vdCancelPOSNo
        vdRequest.vCanDepReqCtrn = vdCancelTransNo
        ' The amount being reversed is converted to seven-character hundredths like the top-up
        ' itself; no coupon or point fields are set on this request.
        vdRequest.vCanDepReqAmt = CreateValueDesignAmountString(clsVariable, cancelTopupAmount)
        strTemp = ""
        vdRequest.vCanDepReqYobi = strTemp.PadRight(32, " "c)
        vdRequest.vCanDepReqEncFlg = 1
        vdRequest.vCanDepReqErrCD = ""
        vdRequest.vCanDepReqErrMsg = ""

        strLog = "ValueDesign - Cancel Topup - Request : TimeStamp = " & vdRequest.vCanDepReqTsmp & ", TerminalID = " & vdRequest.vCanDepReqTid & _
                 ", RequestID = " & vdRequest.vCanDepReqId & ", CardID = " & vdRequest.vCanDepReqCardid & _
                 ", CancelTopupAmount = " & vdRequest.vCanDepReqAmt & ", CancelTransID = " & vdRequest.vCanDepReqCtrn
        Call WriteValueDesignLogFile(clsVariable, strLog)

        'Send Request
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueCancelDepositSend(vdRequest)
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_CANCELTOPUP, "", "", vdRequest.vCanDepReqErrCD, vdRequest.vCanDepReqErrMsg, resultText) = False Then
            strLog = "ValueDesign - Cancel Topup - Request Failed : Result = " & vdResultCode & ", ErrorCode = " & vdRequest.vCanDepReqErrCD & _
                     ", ErrorMessage = " & vdRequest.vCanDepReqErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        'Receive Response
        vdResponse = Init_CancelDepositResponse()
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueCancelDepositRecv(vdResponse)
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_CANCELTOPUP, vdResponse.vCanDepResEcd, vdResponse.vCanDepResEmsg, vdResponse.vCanDepResErrCD, vdResponse.vCanDepResErrMsg, resultText) = False Then
            strLog = "ValueDesign - Cancel Topup - Response Failed : Result = " & vdResultCode & ", ErrorCode (Center) = " & vdResponse.vCanDepResEcd & _
                     ", ErrorMessage(Center) = " & vdResponse.vCanDepResEmsg & ", ErrorCode = " & vdResponse.vCanDepResErrCD & _
                     ", ErrorMessage = " & vdResponse.vCanDepResErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        strLog = "ValueDesign - Cancel Topup - Response : CardID : " & vdResponse.vCanDepResCardid & ", CancelTopupAmount = " & vdResponse.vCanDepResAmt & _
                 ", CancelBonusValue = " & vdResponse.vCanDepResCbval & ", CancelPointIssue = " & vdResponse.vCanDepResCpoint & _
                 ", TotalBalance = " & vdResponse.vCanDepResGzan & ", BasicBalance = " & vdResponse.vCanDepResBasicZan & _
                 ", BonusBalance = " & vdResponse.vCanDepResBonusZan & ", CouponBalance = " & vdResponse.vCanDepResCouponZan & _
                 ", PointBalance = " & vdResponse.vCanDepResPointZan & ", BasicExpDate = " & vdResponse.vCanDepResBasicPeriod & _
                 ", BonusExpDate = " & vdResponse.vCanDepResBonusPeriod & ", CouponExpDate = " & vdResponse.vCanDepResCouponPeriod & _
                 ", PointExpDate = " & vdResponse.vCanDepResPointPeriod
        Call WriteValueDesignLogFile(clsVariable, strLog)

        cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignResponse(vdResponse.vCanDepResCardid, vdResponse.vCanDepResPos, vdResponse.vCanDepResTrn, _
                            vdResponse.vCanDepResAmt, vdResponse.vCanDepResCbval, vdResponse.vCanDepResCpoint, _
                            vdResponse.vCanDepResGzan, vdResponse.vCanDepResBasicZan, vdResponse.vCanDepResBonusZan, vdResponse.vCanDepResPointZan, vdResponse.vCanDepResCouponZan, _
                            vdResponse.vCanDepResBasicPeriod, vdResponse.vCanDepResBonusPeriod, vdResponse.vCanDepResPointPeriod, vdResponse.vCanDepResCouponPeriod)

        strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
        ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                            CStr(clsUtilData.POSComputerID), transID, transComID, orderDetailID, ValueDesignTypeClass.FUNCTIONTYPE_CANCELTOPUP, clsVariable.ValueDesign_Config.TerminalID, _
                            vdResponse.vCanDepResId, vdResponse.vCanDepResPos, vdResponse.vCanDepResTrn, vdCancelPOSNo, vdCancelTransNo, vdResponse.vCanDepResCardid, _
                            cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                            cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                            vdResponse.vCanDepResBasicPeriod, vdResponse.vCanDepResBonusPeriod, vdResponse.vCanDepResCouponPeriod, vdResponse.vCanDepResPointPeriod, _
                            vdResponse.vCanDepResErrCD, vdResponse.vCanDepResErrMsg, vdResponse.vCanDepResEcd, vdResponse.vCanDepResEmsg, _
                            clsUtilData.POSStaffData.iStaffID, strUpdateDate)
        ' After the cancel row is logged, the earlier top-up row is marked void. The lookup passes
        ' FUNCTIONTYPE_TOPUP, the earlier POS and transaction numbers, and this call's transID and
        ' transComID.
        ValueDesignSQL.UpdateAlreadyVoidValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, transID, transComID, ValueDesignTypeClass.FUNCTIONTYPE_TOPUP, vdCancelPOSNo, vdCancelTransNo, _
                            clsUtilData.POSStaffData.iStaffID, strUpdateDate)
        ' The card record takes the total balance after the reversal, again with -1 for the
        ' member.
        ValueDesignSQL.AddOrUpdateValueCardNoDetail(clsVariable.POSDBUtil, clsVariable.POSConn, vdResponse.vCanDepResCardid, -1, cashCardInfo.TotalBalance, _
                            transID, transComID, clsUtilData.POSShopID, strUpdateDate)

        Call DisconnectFromValueDesign(clsVariable)
        resultText = ""
        Return True
    End Function
    'Cancel Topup CashCard ผ่าน API
    Private Function API_CancelTopupCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal orderDetailID As Integer, _
                                             ByVal cardNo As String, ByVal cancelTopupAmount As Decimal, ByVal vdCancelPOSNo As String, ByVal vdCancelTransNo As String, _
                                             ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim retValue As Boolean
        Dim strLog, strUpdateDate As String
        Dim intAmount As Integer
        Dim vDealInfo As VDServiceAPI.DealInfo
        Dim APIClass As VDServiceAPI.DealServiceWithPointPortTypeClient
        Dim vResult As VDServiceAPI.DealResult

        cashCardInfo = New ValueDesign_CashCard_Data

        strLog = "------------------------ API - Cancel Topup CashCard ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        APIClass = API_InitialClass(clsVariable, resultText)

        vDealInfo = New VDServiceAPI.DealInfo
        vDealInfo.cardNo = cardNo
        ' receiptNo uses the cancel form of the POS process number, so it differs from the
        ' receiptNo of the top-up being reversed.
        vDealInfo.receiptNo = CreatePOSProcessNoForValueDesign(clsVariable, transID, transComID, True)
        vDealInfo.reqId = CreateValueDesignRequestID(clsVariable)
        vDealInfo.pinCode = clsVariable.ValueDesign_Config.API_PINCode
        vDealInfo.termId = clsVariable.ValueDesign_Config.TerminalID
        vDealInfo.version = clsVariable.ValueDesign_Config.API_Version
        intAmount = CreateValueDesignAmountForAPI(clsVariable, cancelTopupAmount)

        strLog = "ValueDesign - Cancel Topup - Request : AccessKey = " & "********" & ", TerminalID = " & clsVariable.ValueDesign_Config.TerminalID & _
                 ", RequestID = " & vDealInfo.reqId & ", CardID = " & vDealInfo.cardNo & ", CancelTopupAmount = " & intAmount & _
                 ", CancelTransID = " & vdCancelTransNo
        Call WriteValueDesignLogFile(clsVariable, strLog)

        ' depositCancel names the earlier deal only by vdCancelTransNo. vdCancelPOSNo is not sent
        ' to the service; it is used only in the local log row and the void update.
        vResult = APIClass.depositCancel(clsVariable.ValueDesign_Config.API_AccessKey, vDealInfo, vdCancelTransNo, intAmount, "A")
        ' With FUNCTIONTYPE_CANCELTOPUP, the mapper reports an already-cancelled or missing deal
        ' as success. The branch below then still writes the cancel row and marks the earlier
        ' top-up void.
        If API_RetrieveErrorMessageFromValueDesign(clsVariable, ValueDesignTypeClass.FUNCTIONTYPE_CANCELTOPUP, vResult, resultText) = False Then
            strLog = "ValueDesign - Cancel Topup - Failed : ResultCode = " & vResult.resultCode & ", ErrorMessage = " & vResult.errorMessage
            Call WriteValueDesignLogFile(clsVariable, strLog)
            retValue = False
        Else
            strLog = "ValueDesign - Cancel Topup - Response : CardID : " & vDealInfo.cardNo & ", CancelTopupAmount = " & vResult.valueDepositCancel & _
                     ", CancelBonusValue = " & vResult.bonusGiven & ", CancelPointIssue = " & vResult.pointGiven & _
                     ", TotalBalance = " & vResult.balanceTotal & ", BasicBalance = " & vResult.balanceBasic & _
                     ", BonusBalance = " & vResult.balanceBonus & ", CouponBalance = " & vResult.balanceCoupon & _
                     ", PointBalance = " & vResult.balancePoint & _
                     ", BasicExpDate = " & Format(vResult.expireDateBasic, "dd/MM/yyy") & ", BonusExpDate = " & Format(vResult.expireDateBonus, "dd/MM/yyy") & _
                     ", CouponExpDate = " & Format(vResult.expireDateCoupon, "dd/MM/yyy") & ", PointExpDate = " & Format(vResult.expireDatePoint, "dd/MM/yyyy")
            Call WriteValueDesignLogFile(clsVariable, strLog)

            ' valueDepositCancel becomes the stored amount; bonusGiven and pointGiven fill the
            ' bonus and point amounts, as in the top-up.
            cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignAPIResult(vDealInfo.cardNo, _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.valueDepositCancel)), _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.bonusGiven)), _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.pointGiven)), vResult)

            strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
            ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                                CStr(clsUtilData.POSComputerID), transID, transComID, orderDetailID, ValueDesignTypeClass.FUNCTIONTYPE_CANCELTOPUP, clsVariable.ValueDesign_Config.TerminalID, _
                                vDealInfo.reqId, vResult.receiptNo, vResult.dealNo, vdCancelPOSNo, vdCancelTransNo, cardNo, _
                                cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                                cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBasic), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBonus), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateCoupon), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDatePoint), _
                                CStr(vResult.resultCode), vResult.errorMessage, "", "", _
                                clsUtilData.POSStaffData.iStaffID, strUpdateDate)
            ValueDesignSQL.UpdateAlreadyVoidValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, transID, transComID, ValueDesignTypeClass.FUNCTIONTYPE_TOPUP, vdCancelPOSNo, vdCancelTransNo, _
                                clsUtilData.POSStaffData.iStaffID, strUpdateDate)
            ValueDesignSQL.AddOrUpdateValueCardNoDetail(clsVariable.POSDBUtil, clsVariable.POSConn, cardNo, -1, cashCardInfo.TotalBalance, _
                                transID, transComID, clsUtilData.POSShopID, strUpdateDate)

            resultText = ""
            retValue = True
        End If

        Return retValue
    End Function
    'Cancel Use CashCard
    Friend Function CancelUseCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal cardNo As String, _
                                      ByVal useAmount As Decimal, ByVal vdCancelPOSNo As String, ByVal vdCancelTransNo As String, _
                                      ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        ' Reverses an earlier spend. The amount and the two reference numbers come from the
        ' caller, which for VoidValueDesignTopupAndUseCashCard means the row's Amount,
        ' POSProcessNo and TransactionNo.
        If clsVariable.ValueDesign_Config.IsUseServiceAPI = True Then
            Return API_CancelUseCashCard(clsVariable, transID, transComID, cardNo, useAmount, vdCancelPOSNo, vdCancelTransNo, cashCardInfo, resultText)
        Else
            Return DLL_CancelUseCashCard(clsVariable, transID, transComID, cardNo, useAmount, vdCancelPOSNo, vdCancelTransNo, cashCardInfo, resultText)
        End If
    End Function
    'Cancel Use CashCard ผ่าน DLL
    Private Function DLL_CancelUseCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal cardNo As String, _
                                           ByVal useAmount As Decimal, ByVal vdCancelPOSNo As String, ByVal vdCancelTransNo As String, _
                                           ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim vdResultCode As Integer
        Dim strLog As String
        Dim strTemp, strUpdateDate As String
        Dim vdRequest As VALUE_CANCELUSE_REQ
        Dim vdResponse As VALUE_CANCELUSE_RES

        cashCardInfo = New ValueDesign_CashCard_Data
        clsVariable.ValueDesign_Config.VDPOS = New ValuePOSLIB.ValuePOS

        strLog = "------------------------ DLL - Cancel Use CashCard ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        If ConnectToValueDesign(clsVariable, resultText) = False Then Return False

        vdRequest.vCanUseReqTsmp = CreateRequestTimeStamp(clsVariable)
        vdRequest.vCanUseReqVer = ValueDesignTypeClass.VERSION
        strTemp = "0"
        vdRequest.vCanUseReqRtry = strTemp.PadLeft(4, "0"c)
        vdRequest.vCanUseReqId = CreateValueDesignRequestID(clsVariable)
        vdRequest.vCanUseReqClas = "4006"
        strTemp = clsVariable.ValueDesign_Config.TerminalID
        vdRequest.vCanUseReqTid = strTemp.PadRight(13, " "c)
        strTemp = ValueDesignTypeClass.OPERATORID
        vdRequest.vCanUseReqOpid = strTemp.PadRight(16, " "c)
        ' The value sent in vCanUseReqPrm equals the one used for cancel top-up, while
        ' vCanUseReqClas differs.
        vdRequest.vCanUseReqPrm = "0095"
        strTemp = cardNo
        vdRequest.vCanUseReqCardid = strTemp.PadRight(16, " "c)
        ' The cancel form of the POS process number is used here too, and vCanUseReqCpos and
        ' vCanUseReqCtrn carry the earlier spend's numbers.
        vdRequest.vCanUseReqPos = CreatePOSProcessNoForValueDesign(clsVariable, transID, transComID, True)
        vdRequest.vCanUseReqCpos = vdCancelPOSNo
        vdRequest.vCanUseReqCtrn = vdCancelTransNo
        vdRequest.vCanUseReqAmt = CreateValueDesignAmountString(clsVariable, useAmount)
        strTemp = ""
        vdRequest.vCanUseReqYobi = strTemp.PadRight(32, " "c)
        vdRequest.vCanUseReqEncFlg = 1
        vdRequest.vCanUseReqErrCD = ""
        vdRequest.vCanUseReqErrMsg = ""

        strLog = "ValueDesign - Cancel Use - Request : TimeStamp = " & vdRequest.vCanUseReqTsmp & ", TerminalID = " & vdRequest.vCanUseReqTid & _
                 ", RequestID = " & vdRequest.vCanUseReqId & ", CardID = " & vdRequest.vCanUseReqCardid & _
                 ", CancelUseAmount = " & vdRequest.vCanUseReqAmt & ", CancelTransID = " & vdRequest.vCanUseReqCtrn
        Call WriteValueDesignLogFile(clsVariable, strLog)

        'Send Request
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueCancelUseSend(vdRequest)
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_CANCELUSE, "", "", vdRequest.vCanUseReqErrCD, vdRequest.vCanUseReqErrMsg, resultText) = False Then
            strLog = "ValueDesign - Use - Request Failed : Result = " & vdResultCode & ", ErrorCode = " & vdRequest.vCanUseReqErrCD & _
                     ", ErrorMessage = " & vdRequest.vCanUseReqErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        'Receive Response
        vdResponse = Init_CancelUseRespose()
        vdResultCode = clsVariable.ValueDesign_Config.VDPOS.ValueCancelUseRecv(vdResponse)
        If RetrieveErrorMessageFromValueDesign(vdResultCode, ValueDesignTypeClass.FUNCTIONTYPE_CANCELUSE, vdResponse.vCanUseResEcd, vdResponse.vCanUseResEmsg, vdResponse.vCanUseResErrCD, vdResponse.vCanUseResErrMsg, resultText) = False Then
            strLog = "ValueDesign - Use - Response Failed : Result = " & vdResultCode & ", ErrorCode (Center) = " & vdResponse.vCanUseResEcd & _
                     ", ErrorMessage(Center) = " & vdResponse.vCanUseResEmsg & ", ErrorCode = " & vdResponse.vCanUseResErrCD & _
                     ", ErrorMessage = " & vdResponse.vCanUseResErrMsg
            Call WriteValueDesignLogFile(clsVariable, strLog)
            Call DisconnectFromValueDesign(clsVariable)
            Return False
        End If

        strLog = "ValueDesign - Cancel Use - Response : CardID : " & vdResponse.vCanUseResCardid & ", CancelUsemount = " & vdResponse.vCanUseResAmt & _
                 ", CancelBonusValue = " & vdResponse.vCanUseResCbval & ", CancelPointIssue = " & vdResponse.vCanUseResCpoint & _
                 ", TotalBalance = " & vdResponse.vCanUseResGzan & ", BasicBalance = " & vdResponse.vCanUseResBasicZan & _
                 ", BonusBalance = " & vdResponse.vCanUseResBonusZan & ", CouponBalance = " & vdResponse.vCanUseResCouponZan & _
                 ", PointBalance = " & vdResponse.vCanUseResPointZan & ", BasicExpDate = " & vdResponse.vCanUseResBasicPeriod & _
                 ", BonusExpDate = " & vdResponse.vCanUseResBonusPeriod & ", CouponExpDate = " & vdResponse.vCanUseResCouponPeriod & _
                 ", PointExpDate = " & vdResponse.vCanUseResPointPeriod
        Call WriteValueDesignLogFile(clsVariable, strLog)

        cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignResponse(vdResponse.vCanUseResCardid, vdResponse.vCanUseResPos, vdResponse.vCanUseResTrn, _
                            vdResponse.vCanUseResAmt, vdResponse.vCanUseResCbval, vdResponse.vCanUseResCpoint, _
                            vdResponse.vCanUseResGzan, vdResponse.vCanUseResBasicZan, vdResponse.vCanUseResBonusZan, vdResponse.vCanUseResPointZan, vdResponse.vCanUseResCouponZan, _
                            vdResponse.vCanUseResBasicPeriod, vdResponse.vCanUseResBonusPeriod, vdResponse.vCanUseResPointPeriod, vdResponse.vCanUseResCouponPeriod)

        strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
        ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                            CStr(clsUtilData.POSComputerID), transID, transComID, 0, ValueDesignTypeClass.FUNCTIONTYPE_CANCELUSE, clsVariable.ValueDesign_Config.TerminalID, _
                            vdResponse.vCanUseResId, vdResponse.vCanUseResPos, vdResponse.vCanUseResTrn, vdCancelPOSNo, vdCancelTransNo, vdResponse.vCanUseResCardid, _
                            cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                            cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                            vdResponse.vCanUseResBasicPeriod, vdResponse.vCanUseResBonusPeriod, vdResponse.vCanUseResCouponPeriod, vdResponse.vCanUseResPointPeriod, _
                            vdResponse.vCanUseResErrCD, vdResponse.vCanUseResErrMsg, vdResponse.vCanUseResEcd, vdResponse.vCanUseResEmsg, _
                            clsUtilData.POSStaffData.iStaffID, strUpdateDate)
        ' The earlier spend row is found with FUNCTIONTYPE_USE, not the cancel type, together with
        ' its POS and transaction numbers.
        ValueDesignSQL.UpdateAlreadyVoidValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, transID, transComID, ValueDesignTypeClass.FUNCTIONTYPE_USE, vdCancelPOSNo, vdCancelTransNo, _
                            clsUtilData.POSStaffData.iStaffID, strUpdateDate)
        ValueDesignSQL.AddOrUpdateValueCardNoDetail(clsVariable.POSDBUtil, clsVariable.POSConn, vdResponse.vCanUseResCardid, -1, cashCardInfo.TotalBalance, _
                            transID, transComID, clsUtilData.POSShopID, strUpdateDate)

        Call DisconnectFromValueDesign(clsVariable)
        resultText = ""
        Return True
    End Function
    'Cancel Use CashCard ผ่าน API
    Private Function API_CancelUseCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, ByVal cardNo As String, _
                                           ByVal useAmount As Decimal, ByVal vdCancelPOSNo As String, ByVal vdCancelTransNo As String, _
                                           ByRef cashCardInfo As ValueDesign_CashCard_Data, ByRef resultText As String) As Boolean
        Dim retValue As Boolean
        Dim strLog, strUpdateDate As String
        Dim intAmount As Integer
        Dim vDealInfo As VDServiceAPI.DealInfo
        Dim APIClass As VDServiceAPI.DealServiceWithPointPortTypeClient
        Dim vResult As VDServiceAPI.DealResult

        cashCardInfo = New ValueDesign_CashCard_Data

        strLog = "------------------------ API - Cancel Use CashCard ------------------------"
        Call WriteValueDesignLogFile(clsVariable, strLog)

        APIClass = API_InitialClass(clsVariable, resultText)

        vDealInfo = New VDServiceAPI.DealInfo
        vDealInfo.cardNo = cardNo
        vDealInfo.receiptNo = CreatePOSProcessNoForValueDesign(clsVariable, transID, transComID, True)
        vDealInfo.reqId = CreateValueDesignRequestID(clsVariable)
        vDealInfo.pinCode = clsVariable.ValueDesign_Config.API_PINCode
        vDealInfo.termId = clsVariable.ValueDesign_Config.TerminalID
        vDealInfo.version = clsVariable.ValueDesign_Config.API_Version
        intAmount = CreateValueDesignAmountForAPI(clsVariable, useAmount)

        strLog = "ValueDesign - Cancel Use - Request : AccessKey = " & "********" & ", TerminalID = " & clsVariable.ValueDesign_Config.TerminalID & _
                 ", RequestID = " & vDealInfo.reqId & ", CardID = " & vDealInfo.cardNo & ", CancelUseAmount = " & intAmount & _
                 ", CancelTransID = " & vdCancelTransNo
        Call WriteValueDesignLogFile(clsVariable, strLog)

        ' withdrawCancel, like depositCancel, receives only vdCancelTransNo from the earlier deal,
        ' plus the amount in hundredths.
        vResult = APIClass.withdrawCancel(clsVariable.ValueDesign_Config.API_AccessKey, vDealInfo, vdCancelTransNo, intAmount)
        ' For FUNCTIONTYPE_CANCELUSE, the mapper accepts already-cancelled and no-deal codes as
        ' success, with the same effect as for cancel top-up.
        If API_RetrieveErrorMessageFromValueDesign(clsVariable, ValueDesignTypeClass.FUNCTIONTYPE_CANCELUSE, vResult, resultText) = False Then
            strLog = "ValueDesign - Cancel Use - Failed : ResultCode = " & vResult.resultCode & ", ErrorMessage = " & vResult.errorMessage
            Call WriteValueDesignLogFile(clsVariable, strLog)
            retValue = False
        Else
            strLog = "ValueDesign - Cancel Use - Response : CardID : " & vDealInfo.cardNo & ", CancelTopupAmount = " & vResult.valueWithdrawCancel & _
                     ", CancelBonusValue = " & vResult.bonusGiven & ", CancelPointIssue = " & vResult.pointGiven & _
                     ", TotalBalance = " & vResult.balanceTotal & ", BasicBalance = " & vResult.balanceBasic & _
                     ", BonusBalance = " & vResult.balanceBonus & ", CouponBalance = " & vResult.balanceCoupon & _
                     ", PointBalance = " & vResult.balancePoint & _
                     ", BasicExpDate = " & Format(vResult.expireDateBasic, "dd/MM/yyy") & ", BonusExpDate = " & Format(vResult.expireDateBonus, "dd/MM/yyy") & _
                     ", CouponExpDate = " & Format(vResult.expireDateCoupon, "dd/MM/yyy") & ", PointExpDate = " & Format(vResult.expireDatePoint, "dd/MM/yyyy")
            Call WriteValueDesignLogFile(clsVariable, strLog)

            ' valueWithdrawCancel becomes the stored amount; bonusGiven and pointGiven fill the
            ' bonus and point amounts.
            cashCardInfo = ValueDesign_CashCard_Data.ConvertDataFromValueDesignAPIResult(vDealInfo.cardNo, _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.valueWithdrawCancel)), _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.bonusGiven)), _
                                ValueDesign_CashCard_Data.ConvertStringToBalance(CStr(vResult.pointGiven)), vResult)

            strUpdateDate = FormatDateTimeForMySQL(GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
            ValueDesignSQL.InsertValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, FormatDateForMySQL(clsUtilData.POSCurrentDate), _
                                CStr(clsUtilData.POSComputerID), transID, transComID, 0, ValueDesignTypeClass.FUNCTIONTYPE_CANCELUSE, clsVariable.ValueDesign_Config.TerminalID, _
                                vDealInfo.reqId, vResult.receiptNo, vResult.dealNo, vdCancelPOSNo, vdCancelTransNo, cardNo, _
                                cashCardInfo.Amount, cashCardInfo.BonusAmount, cashCardInfo.PointAmount, cashCardInfo.TotalBalance, _
                                cashCardInfo.BasicBalance, cashCardInfo.BonusBalance, cashCardInfo.CouponBalance, cashCardInfo.PointBalance, _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBasic), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateBonus), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDateCoupon), _
                                ValueDesign_CashCard_Data.ConvertExpireDateToString(vResult.expireDatePoint), _
                                CStr(vResult.resultCode), vResult.errorMessage, "", "", _
                                clsUtilData.POSStaffData.iStaffID, strUpdateDate)
            ValueDesignSQL.UpdateAlreadyVoidValueDesignLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, transID, transComID, ValueDesignTypeClass.FUNCTIONTYPE_USE, vdCancelPOSNo, vdCancelTransNo, _
                                clsUtilData.POSStaffData.iStaffID, strUpdateDate)
            ValueDesignSQL.AddOrUpdateValueCardNoDetail(clsVariable.POSDBUtil, clsVariable.POSConn, cardNo, -1, cashCardInfo.TotalBalance, _
                                transID, transComID, clsUtilData.POSShopID, strUpdateDate)

            resultText = ""
            retValue = True
        End If

        Return retValue
    End Function
    'Initial DLLCheckBalanceResponse
    Friend Function Init_CheckBalanceRespose() As VALUE_REMAIN_RES
        ' Returns a VALUE_REMAIN_RES with its reply fields set to empty strings.
        ' DLL_CheckCardBalance hands this structure to ValueRemainRecv, so a field the library
        ' leaves alone reads as empty text in the logs, the conversion and the log row.
        Dim tmpRes As VALUE_REMAIN_RES

        tmpRes.vRemResTsmp = ""
        tmpRes.vRemResVer = ""
        tmpRes.vRemResId = ""
        tmpRes.vRemResTid = ""
        tmpRes.vRemResTrn = ""
        tmpRes.vRemResEcd = ""
        tmpRes.vRemResPrm = ""
        tmpRes.vRemResCardid = ""
        tmpRes.vRemResZan = ""
        tmpRes.vRemResLmt = ""
        tmpRes.vRemResPointLmt = ""
        tmpRes.vRemResBasicZan = ""
        tmpRes.vRemResBonusZan = ""
        tmpRes.vRemResCouponZan = ""
        tmpRes.vRemResPointZan = ""
        tmpRes.vRemResBasicPeriod = ""
        tmpRes.vRemResBonusPeriod = ""
        tmpRes.vRemResCouponPeriod = ""
        tmpRes.vRemResPointPeriod = ""
        tmpRes.vRemResYobi = ""
        tmpRes.vRemResEmsg = ""
        tmpRes.vRemResErrCD = ""
        tmpRes.vRemResErrMsg = ""

        Return tmpRes
    End Function
    'Initial DLLDepositResponse
    Friend Function Init_DepositResponse() As VALUE_DEPOSIT_RES
        ' Uses the same empty-string initialization for VALUE_DEPOSIT_RES, which DLL_TopupCashCard
        ' prepares before ValueDepositRecv.
        Dim tmpRes As VALUE_DEPOSIT_RES

        tmpRes.vDepResTsmp = ""
        tmpRes.vDepResVer = ""
        tmpRes.vDepResId = ""
        tmpRes.vDepResTid = ""
        tmpRes.vDepResTrn = ""
        tmpRes.vDepResEcd = ""
        tmpRes.vDepResPrm = ""
        tmpRes.vDepResCardid = ""
        tmpRes.vDepResPos = ""
        tmpRes.vDepResAmt = ""
        tmpRes.vDepResBval = ""
        tmpRes.vDepResGzan = ""
        tmpRes.vDepResBpoint = ""
        tmpRes.vDepResBasicZan = ""
        tmpRes.vDepResBonusZan = ""
        tmpRes.vDepResCouponZan = ""
        tmpRes.vDepResPointZan = ""
        tmpRes.vDepResBasicPeriod = ""
        tmpRes.vDepResBonusPeriod = ""
        tmpRes.vDepResCouponPeriod = ""
        tmpRes.vDepResPointPeriod = ""
        tmpRes.vDepResYobi = ""
        tmpRes.vDepResEmsg = ""
        tmpRes.vDepResErrCD = ""
        tmpRes.vDepResErrMsg = ""

        Return tmpRes
    End Function
    'Initial DLLUseResponse
    Friend Function Init_UseRespose() As VALUE_USE_RES
        ' Uses the same empty-string initialization for VALUE_USE_RES, which DLL_UseCashCard
        ' prepares before ValueUseRecv.
        Dim tmpRes As VALUE_USE_RES

        tmpRes.vUseResTsmp = ""
        tmpRes.vUseResVer = ""
        tmpRes.vUseResId = ""
        tmpRes.vUseResTid = ""
        tmpRes.vUseResTrn = ""
        tmpRes.vUseResEcd = ""
        tmpRes.vUseResPrm = ""
        tmpRes.vUseResCardid = ""
        tmpRes.vUseResPos = ""
        tmpRes.vUseResAmt = ""
        tmpRes.vUseResBval = ""
        tmpRes.vUseResGzan = ""
        tmpRes.vUseResBpoint = ""
        tmpRes.vUseResBasicZan = ""
        tmpRes.vUseResBonusZan = ""
        tmpRes.vUseResCouponZan = ""
        tmpRes.vUseResPointZan = ""
        tmpRes.vUseResBasicPeriod = ""
        tmpRes.vUseResBonusPeriod = ""
        tmpRes.vUseResCouponPeriod = ""
        tmpRes.vUseResPointPeriod = ""
        tmpRes.vUseResYobi = ""
        tmpRes.vUseResEmsg = ""
        tmpRes.vUseResErrCD = ""
        tmpRes.vUseResErrMsg = ""

        Return tmpRes
    End Function
    'Initial DLLCancelDeposotResponse
    Friend Function Init_CancelDepositResponse() As VALUE_CANCELDEPOSIT_RES
        ' Uses the same empty-string initialization for VALUE_CANCELDEPOSIT_RES, which
        ' DLL_CancelTopupCashCard prepares before ValueCancelDepositRecv.
        Dim tmpRes As VALUE_CANCELDEPOSIT_RES

        tmpRes.vCanDepResTsmp = ""
        tmpRes.vCanDepResVer = ""
        tmpRes.vCanDepResId = ""
        tmpRes.vCanDepResTid = ""
        tmpRes.vCanDepResTrn = ""
        tmpRes.vCanDepResEcd = ""
        tmpRes.vCanDepResPrm = ""
        tmpRes.vCanDepResCardid = ""
        tmpRes.vCanDepResPos = ""
        tmpRes.vCanDepResAmt = ""
        tmpRes.vCanDepResCbval = ""
        tmpRes.vCanDepResGzan = ""
        tmpRes.vCanDepResCpoint = ""
        tmpRes.vCanDepResBasicZan = ""
        tmpRes.vCanDepResBonusZan = ""
        tmpRes.vCanDepResCouponZan = ""
        tmpRes.vCanDepResPointZan = ""
        tmpRes.vCanDepResBasicPeriod = ""
        tmpRes.vCanDepResBonusPeriod = ""
        tmpRes.vCanDepResCouponPeriod = ""
        tmpRes.vCanDepResPointPeriod = ""
        tmpRes.vCanDepResYobi = ""
        tmpRes.vCanDepResEmsg = ""
        tmpRes.vCanDepResErrCD = ""
        tmpRes.vCanDepResErrMsg = ""

        Return tmpRes
    End Function
    'Initial DLLCancelUseResponse
    Friend Function Init_CancelUseRespose() As VALUE_CANCELUSE_RES
        ' Uses the same empty-string initialization for VALUE_CANCELUSE_RES, which
        ' DLL_CancelUseCashCard prepares before ValueCancelUseRecv.
        Dim tmpRes As VALUE_CANCELUSE_RES

        tmpRes.vCanUseResTsmp = ""
        tmpRes.vCanUseResVer = ""
        tmpRes.vCanUseResId = ""
        tmpRes.vCanUseResTid = ""
        tmpRes.vCanUseResTrn = ""
        tmpRes.vCanUseResEcd = ""
        tmpRes.vCanUseResPrm = ""
        tmpRes.vCanUseResCardid = ""
        tmpRes.vCanUseResPos = ""
        tmpRes.vCanUseResAmt = ""
        tmpRes.vCanUseResCbval = ""
        tmpRes.vCanUseResGzan = ""
        tmpRes.vCanUseResCpoint = ""
        tmpRes.vCanUseResBasicZan = ""
        tmpRes.vCanUseResBonusZan = ""
        tmpRes.vCanUseResCouponZan = ""
        tmpRes.vCanUseResPointZan = ""
        tmpRes.vCanUseResBasicPeriod = ""
        tmpRes.vCanUseResBonusPeriod = ""
        tmpRes.vCanUseResCouponPeriod = ""
        tmpRes.vCanUseResPointPeriod = ""
        tmpRes.vCanUseResYobi = ""
        tmpRes.vCanUseResEmsg = ""
        tmpRes.vCanUseResErrCD = ""
        tmpRes.vCanUseResErrMsg = ""


        Return tmpRes
    End Function
    'Initial DLLRefundResponse
    Friend Function Init_RefundRespose() As VALUE_REFUND_RES
        ' Uses the same empty-string initialization for VALUE_REFUND_RES, covering its timestamp,
        ' ID, card, amount, balance and error fields.
        Dim tmpRes As VALUE_REFUND_RES

        tmpRes.vRefResTsmp = ""
        tmpRes.vRefResVer = ""
        tmpRes.vRefResId = ""
        tmpRes.vRefResTid = ""
        tmpRes.vRefResTrn = ""
        tmpRes.vRefResEcd = ""
        tmpRes.vRefResPrm = ""
        tmpRes.vRefResCardid = ""
        tmpRes.vRefResPos = ""
        tmpRes.vRefResAmt = ""
        tmpRes.vRefResCbval = ""
        tmpRes.vRefResGzan = ""
        tmpRes.vRefResEmsg = ""
        tmpRes.vRefResErrCD = ""
        tmpRes.vRefResErrMsg = ""

        Return tmpRes
    End Function
    'เขียน Log File ของ ValueDesign
    Friend Function WriteValueDesignLogFile(ByVal clsVariable As ClassGlobalVariable, ByVal logHeader As String, Optional ByVal logDetail As String = "") As Boolean
        ' Every text-log line of this module goes through here into the log named
        ' 'ValueDesignLinkLog' via clsUtilData.WriteOtherDataToLogFile. logDetail defaults to
        ' empty, and all callers in this module ignore the Boolean result.
        Return clsUtilData.WriteOtherDataToLogFile(logHeader, logDetail, "ValueDesignLinkLog")

    End Function
    'ส่ง Void Topup และ UseCashCard ไป Value
    Friend Function VoidValueDesignTopupAndUseCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, _
                                                       ByVal dtVDTopupOrUse As DataTable, ByRef resultText As String) As Boolean
        Dim amount As Decimal
        Dim cashCardInfo As ValueDesign_CashCard_Data
        Dim i As Integer

        ' Reverses each top-up or spend row of dtVDTopupOrUse with the host, in row order; rows
        ' whose FunctionType is neither FUNCTIONTYPE_TOPUP nor FUNCTIONTYPE_USE are skipped. The
        ' first failed reversal returns False with that call's resultText, leaving earlier rows
        ' reversed and later rows untouched.
        For i = 0 To dtVDTopupOrUse.Rows.Count - 1
            ' DBNull card, POS and transaction numbers are replaced with empty strings in the
            ' caller's own DataTable, because CStr throws on DBNull. Amount, and OrderDetailID for
            ' top-up rows, must hold values, since CDec and CInt also throw on DBNull.
            If IsDBNull(dtVDTopupOrUse.Rows(i)("CardID")) = True Then dtVDTopupOrUse.Rows(i)("CardID") = ""
            If IsDBNull(dtVDTopupOrUse.Rows(i)("POSProcessNo")) = True Then dtVDTopupOrUse.Rows(i)("POSProcessNo") = ""
            If IsDBNull(dtVDTopupOrUse.Rows(i)("TransactionNo")) = True Then dtVDTopupOrUse.Rows(i)("TransactionNo") = ""

            amount = CDec(dtVDTopupOrUse.Rows(i)("Amount"))

            ' Each row gets a fresh cashCardInfo; the reply data from the cancels is not passed
            ' back to the caller.
            cashCardInfo = New ValueDesign_CashCard_Data


            ' The cancel calls pass this function's transID and transComID, from which the new
            ' cancel reference numbers are built. The row's POSProcessNo and TransactionNo
            ' identify the earlier deal.
            Select Case dtVDTopupOrUse.Rows(i)("FunctionType")
                Case ValueDesignTypeClass.FUNCTIONTYPE_TOPUP
                    'Cancel Topup
                    If CancelTopupCashCard(clsVariable, transID, transComID, CInt(dtVDTopupOrUse.Rows(i)("OrderDetailID")), _
                                           CStr(dtVDTopupOrUse.Rows(i)("CardID")), amount, _
                                           CStr(dtVDTopupOrUse.Rows(i)("POSProcessNo")), _
                                           CStr(dtVDTopupOrUse.Rows(i)("TransactionNo")) _
                                           , cashCardInfo, resultText) = False Then
                        Return False
                    End If

                Case ValueDesignTypeClass.FUNCTIONTYPE_USE
                    'Cancel Use
                    If CancelUseCashCard(clsVariable, transID, transComID, CStr(dtVDTopupOrUse.Rows(i)("CardID")), _
                                         amount, _
                                         CStr(dtVDTopupOrUse.Rows(i)("POSProcessNo")), _
                                         CStr(dtVDTopupOrUse.Rows(i)("TransactionNo")), _
                                         cashCardInfo, resultText) = False Then
                        Return False
                    End If
            End Select

        Next

        ' resultText is cleared only when every row succeeded; an empty table also returns True.
        resultText = ""
        Return True

    End Function
    'ตรวจดูว่า Transaction นี้ ผูก การจ่ายเงินของ ValueDesign CashCard ได้หรือไม่
    Friend Function CanThisTransactionPayByValueDesignCashCard(ByVal clsVariable As ClassGlobalVariable, ByVal transID As Integer, ByVal transComID As Integer, _
                               ByVal dtPayType As DataTable, ByVal payIndex As Integer) As Boolean
        Dim hasTopupPrepaidInTrans As Boolean
        Dim dt As DataTable
        Dim retValue As Boolean
        Dim i As Integer
        Dim msgText As String

        ' Only a payment type whose EDCType column equals 16 is checked. For any other row the
        ' function returns True at once, without querying the sale.
        If dtPayType.Rows(payIndex)("EDCType") = 16 Then
            hasTopupPrepaidInTrans = True
        End If

        If hasTopupPrepaidInTrans = False Then Return True

        'ตรวจดูว่ามีการ Topup Product ใน Transaction นี้หรือไม่
        dt = GetTopupPrepaidProductInOrderDetail(clsVariable.POSDBUtil, clsVariable.POSConn, transID, transComID)
        ' For such a payment, the sale's top-up prepaid product lines are fetched, and the payment
        ' is refused if any line has ForSystemType 1. If the result has no ForSystemType column,
        ' no row can match and the payment is allowed.
        retValue = False
        For i = 0 To dt.Rows.Count - 1
            If dt.Columns.Contains("ForSystemType") = True Then
                If dt.Rows(i)("ForSystemType") = 1 Then
                    retValue = True
                    Exit For
                End If
            End If
        Next

        If retValue = True Then
            ' The refusal is shown to the user here as an exclamation dialog before False is
            ' returned; no text is passed back to the caller.
            msgText = GetLanguageText(73, 28, "เนื่องจากมีรายการการเติมเงิน cash card อยู่ ไม่อนุญาตให้จ่ายด้วยการจ่ายเงินประเภทนี้ได้ กรุณาจ่ายเงินด้วยวิธีจ่ายเงินอื่น")
            MessageDialog(msgText, GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns the characters between the first ';' and the first '=' in strText, e.g. ';12345=678'
    ''' gives '12345' and ';=' gives an empty string. If either character is missing, or '=' comes
    ''' before ';', the input is returned unchanged.
    ''' </summary>
    Friend Function ExtractTextFromValueCashCardFormat(ByVal strText As String) As String
        Dim start As Integer
        Dim ends As Integer
        start = InStr(strText, ";")
        ends = InStr(strText, "=")

        ' InStr positions are 1-based, so Mid starts just after ';' and takes ends - start - 1
        ' characters: for ';12345=678', start 1 and ends 7 give Mid from 2 for 5 characters.
        If start > 0 And ends > 0 And start < ends Then
            Return Mid(strText, start + 1, ends - start - 1)
        Else
            Return strText
        End If

    End Function
    ''' <summary>
    ''' Both updates receive the caller's MySqlTransaction dbTrans along with the bill's transID and
    ''' transComID. Step one marks the bill's top-up and spend log rows void with the given staff
    ''' and date. Step two flags the bill's card-detail rows as exported and reports how many rows
    ''' it changed.
    ''' </summary>
    Friend Sub FinalizeCashCardData(ByVal clsVariable As ClassGlobalVariable, ByVal dbTrans As MySqlTransaction, ByVal transID As Integer, ByVal transComID As Integer, _
                                    ByVal receiptNo As String, ByVal updateStaffID As Integer, ByVal updateDate As String _
                                    , ByRef hasToUpdateCardNoToWebService As Boolean)
        '1. Update Void Flag, VoidDate, VoidStaffID ของ Topup and Use CashCard Transaction
        Call ValueDesignSQL.SetAlreadyVoidValueDesignLogInfoWhenFinalizeBill(clsVariable.POSDBUtil, clsVariable.POSConn, dbTrans, transID, transComID, updateStaffID, updateDate)

        '2. Update ExportStatus ของ CashCard Detail
        Dim num As Integer
        ' hasToUpdateCardNoToWebService becomes True only when the export update reports more than
        ' zero rows; a count of 0 or less sets it False, so the ByRef flag is assigned on every
        ' call.
        num = ValueDesignSQL.SetAlreadyExportToHQForCardNoDetailWhenFinalizeBill(clsVariable.POSDBUtil, clsVariable.POSConn, dbTrans, transID, transComID)
        If num > 0 Then
            hasToUpdateCardNoToWebService = True
        Else
            hasToUpdateCardNoToWebService = False
        End If

    End Sub
    'Replace เลขบัตร cash card บางตัว ให้เป็น xxxxxxxxxxxx1234 4 ตัวท้าย
    Friend Function ReturnValueDesignCashCardNoForPrintReceipt(ByVal cashCardNo As String) As String

        ' Masks a card number for printing: after trimming, all but the last four characters
        ' become 'x'. Example: a 16-character number '1234567890123456' gives twelve 'x' followed
        ' by '3456'. Four characters or fewer, including an empty string, are returned unmasked.
        Dim length, i As Integer
        Dim strReturn As String

        cashCardNo = Trim(cashCardNo)
        length = Len(cashCardNo)
        If length <= 4 Then
            Return cashCardNo
        Else

            strReturn = ""
            ' The loop runs from 0 to length - 5, which is length - 4 passes, one 'x' for each
            ' hidden character.
            For i = 0 To length - 5
                strReturn = strReturn & "x"
            Next

            ' Mid from position length - 3 to the end returns exactly the last four characters,
            ' e.g. from position 13 of a 16-character number.
            strReturn = strReturn & Mid(cashCardNo, length - 3)

            Return strReturn
        End If

    End Function

End Module
