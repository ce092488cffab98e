' Carries out the POS side of BuzzeBee wallet work over HTTP: top-up, payment or point redemption,
' refund, earn and burn points, status query, reverse and the daily settlement summary. It also
' supplies the void, delete and scan-code checks used by the payment screens. Each wallet
' operation builds a form-encoded body from clsVariable.BuzzeBee_Config and resolves its endpoint
' through GetAPIFullURL. It then hands the request to POSTDataToBuzzeBeeWebServiceAndSaveLogInfo,
' which posts it, parses the JSON into BuzzeBeeResult_Data, writes a MySQL log row and sets
' ResultStatus for the caller to judge. A payment or redemption whose first reply is Unknown is
' polled through BuzzeBeeQuery until a deadline, and an AliPay charge that never confirms is
' reversed. Every function with a resultText parameter clears it whenever it returns True.
Imports System.Web.Script.Serialization

''' <summary>
''' The module keeps no state of its own; each call gets its configuration, database utility,
''' connection and log writer through the clsVariable argument and the shared FrontUtil helpers.
''' </summary>
Module SendDataToBuzzeBeeModule

    ''' <summary>
    ''' Tops up the wallet identified by the scanned code with amount, and returns True only when
    ''' the reply maps to Success. A transport or JSON failure returns False with the reason written
    ''' only to the log, because the call's message lands in the local resultString; resultText is
    ''' then left as the caller passed it. A parsed reply with any other status sets resultText to
    ''' the service's error code and description, or to a localized default when no error code came
    ''' back.
    ''' </summary>
    Friend Function WalletTopUp( _
                        ByVal clsVariable As ClassGlobalVariable, _
                        ByVal transID As Integer, _
                        ByVal transComID As Integer, _
                        ByVal code As String, _
                        ByVal amount As Decimal, _
                        ByVal isFromFrontTable As Boolean, _
                        ByRef buzzeBeeResult As BuzzeBeeResult_Data, _
                        ByRef resultText As String _
                        ) As Boolean

        Dim resultValue As Boolean
        ' Reference built by CreateBuzzeBeeTransaction_ID from transID, transComID and the clock.
        ' For a top-up it is not part of the body; it only reaches the log row written by the POST
        ' helper.
        Dim refPOSTransID As String
        'updated code and amount to buzzeBeeLogInfo
        'in step POSTDataToBuzzeBeeWebServiceAndSaveLogInfo at API Type = 1

        'Save Start Wallet Topup To Log File
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Topup - Start", "")

        'G# Create POS RefNo
        refPOSTransID = CreateBuzzeBeeTransaction_ID(clsVariable, transID, transComID)

        'G# Get Value
        Dim postValue As String
        Dim url As String = GetAPIFullURL(clsVariable, BuzzeBeeTypeClass.APITYPE_TOPUP)
        Dim strAmount As String
        ' The "##0.00" pattern always gives two decimals and at least one integer digit with no
        ' grouping, so 5 becomes "5.00", 0.5 becomes "0.50" and 1234.5 becomes "1234.50".
        strAmount = Format(amount, "##0.00")
        ' The top-up body names the terminal field posTerminalId and carries no brandId or
        ' transaction reference, unlike the payment, refund, earn and burn bodies below. Values
        ' are concatenated as given; no URL encoding is applied here.
        postValue = "token=" & clsVariable.BuzzeBee_Config.WS_Token & _
                    "&branchid=" & clsVariable.BuzzeBee_Config.BranchID & _
                    "&posTerminalId=" & clsVariable.BuzzeBee_Config.TerminalID & _
                    "&amount=" & strAmount & _
                    "&code=" & code

        'G# Send Data to BuzzeBee Web Service
        buzzeBeeResult = New BuzzeBeeResult_Data
        Dim resultString As String = ""
        ' The scanned code goes into the log row's code column as well as the body, and the empty
        ' string fills the promo code column, which only redemption supplies.
        resultValue = POSTDataToBuzzeBeeWebServiceAndSaveLogInfo(clsVariable, _
                                                                 BuzzeBeeTypeClass.APITYPE_TOPUP, _
                                                                 transID, _
                                                                 transComID, _
                                                                 code, "", _
                                                                 url, _
                                                                 postValue, _
                                                                 refPOSTransID, _
                                                                 buzzeBeeResult, _
                                                                 resultString)
        ' False means the request threw (HTTP error status, connection problem) or the reply was
        ' not valid JSON. A reply that parses but reports failure still returns True and is judged
        ' by the Select below.
        If resultValue = False Then
            'G# False = API Call Exception
            WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Topup - Failed : " & resultString, "")
            Return False
        End If

        '5. Check Result
        'G# Check Result from Web Service
        Select Case buzzeBeeResult.ResultStatus
            ' The empty Success branch lets control drop past the Select to the finish log and the
            ' True return; every other status, Unknown included, is final failure for a top-up,
            ' with no query or retry.
            Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Success
            Case Else
                'G# 4. Failed Case
                If buzzeBeeResult.error_code <> "" Then
                    resultText = buzzeBeeResult.error_code & " : " & buzzeBeeResult.error_description
                Else
                    resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 11, "ทำรายการไม่สำเร็จ กรุณาลองอีกครั้ง")
                End If
                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Topup - Failed : " & _
                                     buzzeBeeResult.error_code & " : " & _
                                     buzzeBeeResult.error_description, "")
                Return False
        End Select

        'G# 5. Successful Case
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Topup - Finish", "")
        resultText = ""
        Return True

    End Function

    ''' <summary>
    ''' Charges the wallet when apiType is APITYPE_PAYMENT; any other value is logged as
    ''' RedeemPoint, and APITYPE_REDEEMPOINT also adds the campaign ID to the body. The generated
    ''' POS reference is handed back through POSRefTransID. A Failed reply returns False at once,
    ''' and Success falls through to the finish log and True. Unknown starts a polling loop on
    ''' BuzzeBeeQuery behind a wait dialog, which ends in True only when a query confirms the
    ''' charge; otherwise an AliPay charge is reversed and others simply fail, both returning False.
    ''' </summary>
    Friend Function WalletPaymentOrRedeemPoint( _
                        ByVal clsVariable As ClassGlobalVariable, _
                        ByVal apiType As Integer, _
                        ByVal transID As Integer, _
                        ByVal transComID As Integer, _
                        ByVal redeemCampaignID As String, _
                        ByVal code As String, _
                        ByVal amount As Decimal, _
                        ByVal isFromFrontTable As Boolean, _
                        ByRef POSRefTransID As String, _
                        ByRef buzzeBeeResult As BuzzeBeeResult_Data, _
                        ByRef resultText As String _
                        ) As Boolean

        Dim resultValue As Boolean

        '1. Authen to BuzzeBee
        '2. Send_Data to BuzzeBee to Payment Code Info
        '3. Get Response and Save Log

        '4. Check Result
        'G# 4.1 Failed
        'G# 4.2 Unknown 
        'G# 4.3 Success
        '4.3.1 Test Query BuzzeBee
        '4.3.2 Retry Query BuzzeBee
        '4.3.3 Update and Commit Data


        'G# Save Start Wallet Topup To Log File
        Dim headerName As String

        If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
            headerName = "BuzzeBee - Payment - Start"
        Else
            headerName = "BuzzeBee - RedeemPoint - Start"
        End If
        WriteBuzzeBeeLogFile(clsVariable, headerName, "")

        'G# Create POS RefNo
        POSRefTransID = CreateBuzzeBeeTransaction_ID(clsVariable, transID, transComID)

        'G# Get Value
        Dim postValue As String
        Dim url As String = GetAPIFullURL(clsVariable, BuzzeBeeTypeClass.APITYPE_PAYMENT)

        Dim strAmount As String
        ' Redemption always sends an amount of "0"; only a payment sends the formatted amount, so
        ' 150 becomes "150.00".
        If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
            strAmount = Format(amount, "##0.00")
        Else
            strAmount = "0"
        End If
        ' This body adds brandId and sends the generated reference as transaction_id. Polling
        ' falls back to that same reference when the Unknown reply carries no transactionId, so
        ' both must stay the same value.
        postValue = "token=" & clsVariable.BuzzeBee_Config.WS_Token & _
                    "&branchid=" & clsVariable.BuzzeBee_Config.BranchID & _
                    "&terminalId=" & clsVariable.BuzzeBee_Config.TerminalID & _
                    "&brandId=" & clsVariable.BuzzeBee_Config.BrandID & _
                    "&transaction_id=" & POSRefTransID & _
                    "&amount=" & strAmount & _
                    "&code=" & code

        If apiType = BuzzeBeeTypeClass.APITYPE_REDEEMPOINT Then
            postValue = postValue & "&campaignId=" & redeemCampaignID
        End If

        'G# Send Data to BuzzeBee Web Service
        buzzeBeeResult = New BuzzeBeeResult_Data
        ' resultText is passed straight into the POST helper. On a transport failure it therefore
        ' comes back holding the cashier message from GetErrorMessageFromWebException, and that
        ' message is what this method returns with.
        resultText = ""
        resultValue = POSTDataToBuzzeBeeWebServiceAndSaveLogInfo(clsVariable, _
                                                                 apiType, _
                                                                 transID, _
                                                                 transComID, _
                                                                 code, redeemCampaignID, _
                                                                 url, _
                                                                 postValue, _
                                                                 POSRefTransID, _
                                                                 buzzeBeeResult, _
                                                                 resultText)

        ' A transport or parse failure logs the finish header and returns False with the helper's
        ' message. No query or reverse is attempted on this path.
        If resultValue = False Then
            'G# False = API Call Failed
            If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                headerName = "BuzzeBee - Payment - Finish"
            Else
                headerName = "BuzzeBee - RedeemPoint - Finish"
            End If
            WriteBuzzeBeeLogFile(clsVariable, headerName, "")
            'G# Send Data Failed
            Return False
        End If

        Select Case buzzeBeeResult.ResultStatus
            ' A Failed status ends the call at once. The message the cashier sees is the localized
            ' failure text with the service's error code and description appended in brackets.
            Case BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Failed
                'G# 4.1 Failed
                resultText = buzzeBeeResult.error_code & " : " & buzzeBeeResult.error_description

                resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 26, "ตัดเงินไม่สำเร็จ") & _
                                 " (" & buzzeBeeResult.error_code & " : " & buzzeBeeResult.error_description & _
                                ") "

                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Failed : " & _
                                         buzzeBeeResult.error_code & " : " & _
                                         buzzeBeeResult.error_description, "")

                Return False
            ' Unknown comes from a status or result text equal to the unknown constant, or from
            ' text that ReturnBuzzeBeeStatus does not recognise.
            Case BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Unknown
                Dim buzzeBeeQueryResult As New BuzzeBeeResult_Data
                'G# 4.2 Unknown (Each Service and Timeout Case)
                '4.2.1 Query Again (Each Service in 2 minutes and except AirPay Query is 5 minutes)
                '4.2.2 Reverse in TMNAliPay

                '4.2.1 Query Again (Each Service in 2 minutes and except AirPay Query is 5 minutes)
                'G# 2 minute for Query
                Dim QueryTimeLimitSecond As Integer
                ' The reply may suggest how long to keep querying. A missing or non-numeric
                ' suggestion counts as 0, which the floor below then replaces.
                If Not IsNumeric(buzzeBeeResult.query_time_limit_seconds) Then
                    QueryTimeLimitSecond = 0
                Else
                    QueryTimeLimitSecond = CInt(buzzeBeeResult.query_time_limit_seconds)
                End If
                '//check allow time Less than 60 Seconds
                If QueryTimeLimitSecond < 60 Then


                    ' A suggestion under 60 seconds is replaced by a floor chosen from the
                    ' trimmed, upper-cased footer name: 180 for AirPay, 60 for AliPay and 60 for
                    ' every other service. A suggestion of 60 or more is kept as given.
                    Select Case UCase(Trim(buzzeBeeResult.footer_name))

                        Case UCase(BuzzeBeeTypeClass.FOOTERNAME_AIRPAY)
                            QueryTimeLimitSecond = 180

                        Case UCase(BuzzeBeeTypeClass.FOOTERNAME_ALIPAY)
                            'Normal Alipay 60 Second

                            QueryTimeLimitSecond = 60

                        Case Else

                            'For Other
                            QueryTimeLimitSecond = 60
                    End Select

                End If

                'G# Additional query time for AirPay
                Select Case UCase(Trim(buzzeBeeResult.footer_name))
                    ' AirPay always gets 60 more seconds on top. With no suggestion it polls for
                    ' 180 + 60 = 240 seconds, and with a suggestion of 120 for 180 seconds. Other
                    ' services keep the value above, e.g. 60 when 30 or nothing was suggested.
                    Case UCase(BuzzeBeeTypeClass.FOOTERNAME_AIRPAY)
                        QueryTimeLimitSecond = QueryTimeLimitSecond + 60
                End Select

                'G# Query Another time
                'G# Send Data to Query Web Service
                Dim showProgressForm As New frmBuzzeBeeWaitDialog(QueryTimeLimitSecond)
                ' The dialog is built with the limit in seconds. Refresh paints it immediately,
                ' because the polling loop below runs on this same thread and blocks it with
                ' Thread.Sleep between rounds.
                showProgressForm.Show()
                showProgressForm.Refresh()

                'G# Save Start Wallet Topup To Log File
                If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                    headerName = "BuzzeBee - Payment - Unknown - Start Query"
                Else
                    headerName = "BuzzeBee - RedeemPoint - Unknown - Start Query"
                End If
                ' The log header records the chosen limit, the footer name and the service
                ' transaction ID, so a stalled payment can be traced in the text log.
                headerName &= " : " & _
                            "QueryTimeLimiteSecond = " & QueryTimeLimitSecond & _
                            ", FooterName = " & buzzeBeeResult.footer_name & _
                            ", BuzzeBeeTransactionID = " & buzzeBeeResult.transactionId
                WriteBuzzeBeeLogFile(clsVariable, headerName, "")


                'G# Addition QTS Time From ServerPc
                Dim stopTime As DateTime = Now.AddSeconds(QueryTimeLimitSecond)

                'G# Result
                resultValue = False
                'G# Query TimeOut
                Dim BuzzeBeeQueryTransactionID As String
                ' Queries prefer the transactionId from the Unknown reply. When it is empty they
                ' fall back to the POS reference that was sent as transaction_id, so the service
                ' can still locate the charge.
                If buzzeBeeResult.transactionId <> "" Then
                    'G# If result for Unknown can get transactionID
                    BuzzeBeeQueryTransactionID = buzzeBeeResult.transactionId
                Else
                    'G# If result for Unknown and cannot get transactionID 
                    'will use POSRefTransID as BuzzeBeeQueryTransactionID
                    BuzzeBeeQueryTransactionID = POSRefTransID
                End If

                ' Set True only when a query call succeeds and its payment_status also maps to
                ' Success. The code after the loop relies on it: False there always leads to a
                ' False return.
                Dim showProgressResult As Boolean = False

                'G# Define
                Do While Now < stopTime
                    '//Every 5 second
                    'G# Send Data to Query Web Service
                    buzzeBeeQueryResult = New BuzzeBeeResult_Data
                    Dim loopTime As Integer
                    ' Taken before the query call, so time spent waiting for the service counts
                    ' toward the five-second round. The sleep only covers what remains of the
                    ' round; a zero or negative remainder means the next query goes out at once.
                    Dim callQueryAgainStopTime As DateTime = Now.AddSeconds(5)
                    ' A query that cannot be sent or parsed is recorded as Failed, so the switch
                    ' below treats it like a failure reply. resultText then holds that call's
                    ' error until a later successful query clears it.
                    If BuzzeBeeQuery(clsVariable, _
                                    transID, _
                                    transComID, _
                                    code, _
                                    amount, _
                                    BuzzeBeeQueryTransactionID, _
                                    isFromFrontTable, _
                                    buzzeBeeQueryResult, _
                                    resultText) = False Then
                        'G#  False = API Call Failed
                        'G#  4.2.1.1 Query Failed (Call Exception)
                        buzzeBeeQueryResult.ResultStatus = BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Failed
                    End If

                    ' The branch is chosen from the footer name of the first Unknown reply, not
                    ' from the query reply. Every round of one payment therefore follows the same
                    ' branch.
                    Select Case UCase(Trim(buzzeBeeResult.footer_name))
                        Case UCase(BuzzeBeeTypeClass.FOOTERNAME_ALIPAY)
                            '4.2.1.2.2 Alipay (Separate from AirPay Case)
                            '4.2.2 TMN AliPay and not get result or result is unknown (Reverse and Failed)
                            Select Case buzzeBeeQueryResult.ResultStatus
                                ' For AliPay a Failed query, including a failed call, is not
                                ' final. It is logged and retried like Unknown until the deadline
                                ' passes, and the reverse after the loop settles the outcome.
                                Case BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Failed, BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Unknown
                                    If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                                        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Query (AliPay) - Failed/ Unknown --> Call Query Again", "")
                                    Else
                                        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - RedeemPoint - Query (AliPay) - Failed/ Unknown --> Call Query Again", "")
                                    End If
                                    '//Call again after delay time every 5 seconds

                                    loopTime = pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(callQueryAgainStopTime) - pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(Now)
                                    ' The remaining part of the round, in seconds, is converted to
                                    ' milliseconds for Thread.Sleep. A round whose query took the
                                    ' full five seconds or longer skips the sleep.
                                    If loopTime > 0 Then
                                        loopTime = loopTime * 1000
                                        System.Threading.Thread.Sleep(loopTime)
                                    End If
                                ' Success here only means the query itself was answered. The
                                ' charge's own outcome is read from payment_status; an empty
                                ' payment_status counts as Unknown and keeps polling.
                                Case BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Success
                                    Dim resultStatus As BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus
                                    If buzzeBeeQueryResult.payment_status = "" Then
                                        resultStatus = BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Unknown
                                    Else
                                        resultStatus = ReturnBuzzeBeeStatus(buzzeBeeQueryResult.payment_status)
                                    End If

                                    Select Case resultStatus
                                        ' A payment_status that maps to Failed ends polling with a
                                        ' failure. The dialog is closed here because this return
                                        ' bypasses the Close after the loop.
                                        Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Failed
                                            '4.2.1.2.2.1 Failed
                                            resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 8, "การจ่ายเงินไม่สำเร็จ กรุณาลองอีกครั้ง")
                                            If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Query (AliPay) - Failed", "")
                                            Else
                                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - RedeemPoint - Query (AliPay) - Failed", "")
                                            End If
                                            showProgressForm.Close()
                                            Return False
                                        Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Unknown
                                            '4.2.1.2.1.2 Unknown (Call again after delay time every 5 seconds)
                                            loopTime = pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(callQueryAgainStopTime) - pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(Now)
                                            If loopTime > 0 Then
                                                loopTime = loopTime * 1000
                                                System.Threading.Thread.Sleep(loopTime)
                                            End If
                                        ' Exit Do leaves the loop with showProgressResult True,
                                        ' which carries the method to its success ending.
                                        Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Success
                                            '4.2.1.2.1.3 Success
                                            If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Query (AliPay) - Success", "")
                                            Else
                                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - RedeemPoint - Query (AliPay) - Success", "")
                                            End If
                                            showProgressResult = True
                                            Exit Do
                                    End Select
                            End Select
                        ' Every footer other than AliPay, AirPay included, takes this branch. Here
                        ' a Failed query reply, including a failed call, ends the payment at once
                        ' instead of being retried.
                        Case Else
                            '4.2.1.2.1 AirPay, TrueMoney and etc.
                            '4.2.1.2.1.1 Failed (Failed)
                            'G# 4.2.1.2.1.2 Unknown (Call again after delay time every 5 seconds)
                            'G# 4.2.1.2.1.3 Success
                            Select Case buzzeBeeQueryResult.ResultStatus
                                Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Failed
                                    '4.2.1.2.1.1 Failed
                                    resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 8, "การจ่ายเงินไม่สำเร็จ กรุณาลองอีกครั้ง")
                                    If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                                        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Query (AirPay) - Failed", "")
                                    Else
                                        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - RedeemPoint - Query (AirPay) - Failed", "")
                                    End If
                                    showProgressForm.Close()
                                    Return False
                                Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Unknown
                                    '4.2.1.2.1.2 Unknown (Call again after delay time every 5 seconds)
                                    loopTime = pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(callQueryAgainStopTime) - pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(Now)
                                    If loopTime > 0 Then
                                        loopTime = loopTime * 1000
                                        System.Threading.Thread.Sleep(loopTime)
                                    End If
                                ' Same two-level check as the AliPay branch. The call succeeded,
                                ' so the charge outcome comes from payment_status, and an empty
                                ' value is polled again as Unknown.
                                Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Success
                                    '4.2.1.2.1.3 Success
                                    Dim resultStatus As BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus
                                    If buzzeBeeQueryResult.payment_status = "" Then
                                        resultStatus = BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Unknown
                                    Else
                                        resultStatus = ReturnBuzzeBeeStatus(buzzeBeeQueryResult.payment_status)
                                    End If

                                    Select Case resultStatus
                                        Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Failed
                                            '4.2.1.2.2.1 Failed
                                            resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 8, "การจ่ายเงินไม่สำเร็จ กรุณาลองอีกครั้ง")
                                            If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Query (AirPay) - Failed", "")
                                            Else
                                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - RedeemPoint - Query (AirPay) - Failed", "")
                                            End If
                                            showProgressForm.Close()
                                            Return False
                                        Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Unknown
                                            '4.2.1.2.2.2 Unknown (Call again after delay time every 5 seconds)
                                            loopTime = pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(callQueryAgainStopTime) - pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(Now)
                                            If loopTime > 0 Then
                                                loopTime = loopTime * 1000
                                                System.Threading.Thread.Sleep(loopTime)
                                            End If
                                        Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Success
                                            '4.2.1.2.2.3 Success
                                            If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Query (AirPay) - Success", "")
                                            Else
                                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - RedeemPoint - Query (AirPay) - Success", "")
                                            End If
                                            showProgressResult = True
                                            Exit Do
                                    End Select
                            End Select ' 4.2.1.1 Query Again (Each Service in 2 minutes and except AirPay Query is 5 minutes)
                    End Select
                Loop

                ' Reached when the deadline passes or when a confirmed Success left the loop. Each
                ' early return inside the loop has already closed the dialog.
                showProgressForm.Close()

                '4.2.1.2 Query Status
                '4.2.1.2.2 Alipay (Separate from AirPay Case)
                    '4.2.1.2.2.1 Failed (Reverse and Failed)


                '4.2.1.2.2.2 Unknown
                '//Query Unknow over Round time
                '--> Reverse in TMN AliPay Timeout (Table BuzzeBeeReverse)
                '4.2.1.2.2.3 Success

                'G# 4.2.2 Reverse in TMNAliPay
                If showProgressResult = False Then
                    'G# 4.2.2.2 Reverse By System
                    Select Case UCase(Trim(buzzeBeeResult.footer_name))
                        ' Only an AliPay charge that never confirmed is reversed, using the same
                        ' transaction ID the queries used. Even a successful reverse returns
                        ' False, since the sale was not paid.
                        Case UCase(BuzzeBeeTypeClass.FOOTERNAME_ALIPAY)
                            'G# 4.3.3 Send Data to Reverse Web Service
                            '// Buzzee Query to report realtime Void to pos
                            buzzeBeeQueryResult = New BuzzeBeeResult_Data
                            ' A reverse that cannot be sent or parsed returns False at once.
                            ' BuzzeBeeReversePayment writes its error only to the log, so
                            ' resultText keeps whatever the last query left in it.
                            If BuzzeBeeReversePayment(clsVariable, _
                                                      transID, _
                                                      transComID, _
                                                      BuzzeBeeQueryTransactionID, _
                                                      code, _
                                                      amount, _
                                                      isFromFrontTable, _
                                                      buzzeBeeQueryResult, _
                                                      resultText) = False Then
                                'G# Reverse Send Failed
                                Return False
                            End If

                            '5.  Check Result for Reverse
                            Select Case buzzeBeeQueryResult.ResultStatus
                                ' A reverse reply with Success status gets the incomplete-payment
                                ' message. Any other status gets the connection-problem message
                                ' after its error code and description are logged.
                                Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Success
                                    If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                                        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Reverse - Finish", "")
                                    Else
                                        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - RedeemPoint - Reverse - Finish", "")
                                    End If

                                    resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 10, "การชำระเงินไม่สมบูรณ์ กรุณาลองใหม่อีกครั้ง")
                                    Return False
                                Case Else
                                    '4.3.3.3 Failed
                                    If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                                        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Reverse - Failed : " & _
                                                             buzzeBeeQueryResult.error_code & " : " & _
                                                             buzzeBeeQueryResult.error_description, "")

                                    Else
                                        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - RedeemPoint - Reverse - Failed : " & _
                                                             buzzeBeeQueryResult.error_code & " : " & _
                                                             buzzeBeeQueryResult.error_description, "")

                                    End If
                                    resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 9, "พบปัญหาในการเชื่อมต่อ")
                                    Return False
                            End Select
                        ' Any service other than AliPay that ran out of time without confirmation
                        ' ends as a plain failure, with no reverse call.
                        Case Else
                            resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 8, "การจ่ายเงินไม่สำเร็จ กรุณาลองอีกครั้ง")
                            If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Payment - Query (AirPay) - Failed", "")
                            Else
                                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - RedeemPoint - Query (AirPay) - Failed", "")
                            End If
                            Return False
                    End Select
                End If
                ' Reached only after a confirmed Success, because every path with
                ' showProgressResult False returns above. Exit Select drops to the shared success
                ' ending.
                Exit Select
        End Select


        'G# 5. Successful Case
        If apiType = BuzzeBeeTypeClass.APITYPE_PAYMENT Then
            ' Success from the first reply and success found by polling both end here with True
            ' and an empty resultText.
            headerName = "BuzzeBee - Payment - Finish"
        Else
            headerName = "BuzzeBee - RedeemPoint - Finish"
        End If
        WriteBuzzeBeeLogFile(clsVariable, headerName, "")

        resultText = ""
        Return True

    End Function

    'G# Create POS TransectionID for Send Data To BuzzeBee
    Private Function CreateBuzzeBeeTransaction_ID(ByVal clsVariable As ClassGlobalVariable, _
                                                 ByVal transID As Integer, _
                                                 ByVal transComID As Integer _
                                                 ) As String
        ' Builds a 17-character reference when the inputs fit: transID left-padded with zeros to 7
        ' characters, transComID to 4, then the local time as HHmmss. For transID 123 and
        ' transComID 5 at 14:03:09 the result is "0000123" & "0005" & "140309" =
        ' "00001230005140309". Longer numbers are not truncated, so the length grows. Two calls
        ' for the same pair within one second give the same value.
        CreateBuzzeBeeTransaction_ID = ""

        '1. TransID (Shop to POS_Shop/ PosTransID/ IDLink/ Date) 7 Digits
        Dim stringResult As String
        ' Assigning the Integer to a String gives its decimal text, so the padding counts
        ' characters; -5 becomes "00000-5".
        stringResult = transID
        Do While Len(stringResult) < 7
            stringResult = "0" & stringResult
        Loop
        CreateBuzzeBeeTransaction_ID = CreateBuzzeBeeTransaction_ID & stringResult

        '2. TransComID (ComputerID) 4 Digits
        stringResult = transComID
        Do While Len(stringResult) < 4
            stringResult = "0" & stringResult
        Loop
        CreateBuzzeBeeTransaction_ID = CreateBuzzeBeeTransaction_ID & stringResult

        '3. Time (hhmmss) 6 Digits
        CreateBuzzeBeeTransaction_ID = CreateBuzzeBeeTransaction_ID & _
                                        Format$(Now(), "HHmmss")

    End Function

    ''' <summary>
    ''' Refunds amount against the BuzzeBee transaction buzzeBeeTransID, sending a freshly generated
    ''' POS reference as custom_refundId. A transport or parse failure returns False with the
    ''' helper's message kept in resultText and logged. A parsed reply that does not map to Success
    ''' returns False with the service's error code and description, or a localized default. The
    ''' refund's status is taken from the reply's result field, which the POST helper copies into
    ''' status for this API type.
    ''' </summary>
    Friend Function WalletRefundPayment( _
                        ByVal clsVariable As ClassGlobalVariable, _
                        ByVal transID As Integer, _
                        ByVal transComID As Integer, _
                        ByVal buzzeBeeTransID As String, _
                        ByVal amount As Decimal, _
                        ByVal isFromFrontTable As Boolean, _
                        ByRef buzzeBeeResult As BuzzeBeeResult_Data, _
                        ByRef resultText As String _
                        ) As Boolean

        Dim resultValue As Boolean
        Dim refPOSTransID As String
        'updated code and amount to buzzeBeeLogInfo
        'in step POSTDataToBuzzeBeeWebServiceAndSaveLogInfo at API Type = 3

        '1. Authen to BuzzeBee
        '2. Send_Data to BuzzeBee
        '3. Get Response and Save Log
        '4. Check Result
        '   4.1 Failed
        '   4.2 Unknown
        '   4.3 Success
        '5. Update and Commit Data

        'G# Save Start Wallet Topup To Log File
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Refund - Start", "")

        'G# Create POS RefNo
        refPOSTransID = CreateBuzzeBeeTransaction_ID(clsVariable, transID, transComID)

        'G# Get Value
        Dim postValue As String
        Dim url As String = GetAPIFullURL(clsVariable, BuzzeBeeTypeClass.APITYPE_REFUND)

        Dim strAmount As String
        strAmount = Format(amount, "##0.00")
        ' The original charge is identified by transactionId, while custom_refundId carries the
        ' new POS reference for this refund.
        postValue = "token=" & clsVariable.BuzzeBee_Config.WS_Token & _
                    "&branchid=" & clsVariable.BuzzeBee_Config.BranchID & _
                    "&terminalId=" & clsVariable.BuzzeBee_Config.TerminalID & _
                    "&brandId=" & clsVariable.BuzzeBee_Config.BrandID & _
                    "&transactionId=" & buzzeBeeTransID & _
                    "&custom_refundId=" & refPOSTransID & _
                    "&amount=" & strAmount

        'G# Send Data to BuzzeBee Web Service
        buzzeBeeResult = New BuzzeBeeResult_Data
        resultText = ""
        ' A refund has no scanned code, so the new reference fills both the code column and the
        ' reference column of the log row.
        resultValue = POSTDataToBuzzeBeeWebServiceAndSaveLogInfo(clsVariable, _
                                                                 BuzzeBeeTypeClass.APITYPE_REFUND, _
                                                                 transID, _
                                                                 transComID, _
                                                                 refPOSTransID, "", _
                                                                 url, _
                                                                 postValue, _
                                                                 refPOSTransID, _
                                                                 buzzeBeeResult, _
                                                                 resultText)

        ' Unlike top-up, earn and burn, the helper writes its message directly into resultText
        ' here, so the caller receives the cashier message from GetErrorMessageFromWebException.
        If resultValue = False Then
            'Save Data Failed
            WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Refund - Failed : " & resultText, "")
            Return False
        End If

        '5. Check Result
        'G# Check Result from Web Service
        Select Case buzzeBeeResult.ResultStatus
            Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Success
                'G# 1. Success Case
            Case Else
                'G# 4. Failed Case
                'G# 4.1 Failed
                If buzzeBeeResult.error_code <> "" Then
                    resultText = buzzeBeeResult.error_code & " : " & buzzeBeeResult.error_description
                Else
                    resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 11, "ทำรายการไม่สำเร็จ กรุณาลองอีกครั้ง")
                End If
                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Refund - Failed : " & _
                                     buzzeBeeResult.error_code & " : " & _
                                     buzzeBeeResult.error_description, "")
                Return False
        End Select

        'G# 5. Successful Case
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Refund - Finish", "")
        resultText = ""
        Return True

    End Function

    ''' <summary>
    ''' Earns points for the customer identified by code on the spent amount. It follows the same
    ''' request, log and result rules as WalletTopUp: a transport failure leaves resultText as
    ''' passed, and any non-Success status returns False with the service's error or a localized
    ''' default.
    ''' </summary>
    Friend Function WalletEarnPoint( _
                        ByVal clsVariable As ClassGlobalVariable, _
                        ByVal transID As Integer, _
                        ByVal transComID As Integer, _
                        ByVal code As String, _
                        ByVal amount As Decimal, _
                        ByVal isFromFrontTable As Boolean, _
                        ByRef buzzeBeeResult As BuzzeBeeResult_Data, _
                        ByRef resultText As String _
                        ) As Boolean

        Dim resultValue As Boolean
        Dim refPOSTransID As String

        '1. Authen to BuzzeBee
        '2. Send_Data to BuzzeBee
        '3. Get Response and Save Log
        '4. Check Result
        '   4.1 Failed
        '   4.2 Unknown
        '   4.3 Success
        '5. Update and Commit Data

        'G# Save Start Wallet Topup To Log File
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - EarnPoint - Start", "")

        'G# Create POS RefNo
        refPOSTransID = CreateBuzzeBeeTransaction_ID(clsVariable, transID, transComID)

        'G# Get Value
        Dim postValue As String
        Dim url As String = GetAPIFullURL(clsVariable, BuzzeBeeTypeClass.APITYPE_EARNPOINT)

        Dim strAmount As String
        strAmount = Format(amount, "##0.00")
        ' The generated reference is not part of this body; it only reaches the log row.
        postValue = "token=" & clsVariable.BuzzeBee_Config.WS_Token & _
                    "&branchid=" & clsVariable.BuzzeBee_Config.BranchID & _
                    "&terminalId=" & clsVariable.BuzzeBee_Config.TerminalID & _
                    "&brandId=" & clsVariable.BuzzeBee_Config.BrandID & _
                    "&amount=" & strAmount & _
                    "&code=" & code

        'G# Send Data to BuzzeBee Web Service
        buzzeBeeResult = New BuzzeBeeResult_Data
        Dim resultString As String = ""
        resultValue = POSTDataToBuzzeBeeWebServiceAndSaveLogInfo(clsVariable, _
                                                                 BuzzeBeeTypeClass.APITYPE_EARNPOINT, _
                                                                 transID, _
                                                                 transComID, _
                                                                 code, "", _
                                                                 url, _
                                                                 postValue, _
                                                                 refPOSTransID, _
                                                                 buzzeBeeResult, _
                                                                 resultString)

        If resultValue = False Then
            'G# False = API Call Exception
            WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Refund - Failed : " & resultString, "")
            Return False
        End If

        '5. Check Result
        'G# Check Result from Web Service
        Select Case buzzeBeeResult.ResultStatus
            Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Success
            Case Else
                'G# 4. Failed Case
                If buzzeBeeResult.error_code <> "" Then
                    resultText = buzzeBeeResult.error_code & " : " & buzzeBeeResult.error_description
                Else
                    resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 11, "ทำรายการไม่สำเร็จ กรุณาลองอีกครั้ง")
                End If
                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - EarnPoint - Failed : " & _
                                     buzzeBeeResult.error_code & " : " & _
                                     buzzeBeeResult.error_description, "")
                Return False
        End Select

        'G# 5. Successful Case
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - EarnPoint - Finish", "")
        resultText = ""
        Return True

    End Function


    ''' <summary>
    ''' Burns points for the given code and amount through the burn endpoint. It has the same
    ''' structure and result rules as WalletEarnPoint, including leaving resultText unchanged when
    ''' the call itself fails.
    ''' </summary>
    Friend Function WalletBurnPoint( _
                        ByVal clsVariable As ClassGlobalVariable, _
                        ByVal transID As Integer, _
                        ByVal transComID As Integer, _
                        ByVal code As String, _
                        ByVal amount As Decimal, _
                        ByVal isFromFrontTable As Boolean, _
                        ByRef buzzeBeeResult As BuzzeBeeResult_Data, _
                        ByRef resultText As String _
                        ) As Boolean

        Dim resultValue As Boolean
        Dim refPOSTransID As String

        '1. Authen to BuzzeBee
        '2. Send_Data to BuzzeBee
        '3. Get Response and Save Log
        '4. Check Result
        '   4.1 Failed
        '   4.2 Unknown
        '   4.3 Success
        '5. Update and Commit Data

        'G# Save Start Wallet Topup To Log File
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - BurnPoint - Start", "")

        'G# Create POS RefNo
        refPOSTransID = CreateBuzzeBeeTransaction_ID(clsVariable, transID, transComID)

        'G# Get Value
        Dim postValue As String
        Dim url As String = GetAPIFullURL(clsVariable, BuzzeBeeTypeClass.APITYPE_BURNPOINT)

        Dim strAmount As String
        strAmount = Format(amount, "##0.00")
        ' The same field set as the earn body; only the endpoint resolved above and the apiType
        ' passed to the log differ.
        postValue = "token=" & clsVariable.BuzzeBee_Config.WS_Token & _
                    "&branchid=" & clsVariable.BuzzeBee_Config.BranchID & _
                    "&terminalId=" & clsVariable.BuzzeBee_Config.TerminalID & _
                    "&brandId=" & clsVariable.BuzzeBee_Config.BrandID & _
                    "&amount=" & strAmount & _
                    "&code=" & code

        'G# Send Data to BuzzeBee Web Service
        buzzeBeeResult = New BuzzeBeeResult_Data
        Dim resultString As String = ""
        resultValue = POSTDataToBuzzeBeeWebServiceAndSaveLogInfo(clsVariable, _
                                                                 BuzzeBeeTypeClass.APITYPE_BURNPOINT, _
                                                                 transID, _
                                                                 transComID, _
                                                                 code, "", _
                                                                 url, _
                                                                 postValue, _
                                                                 refPOSTransID, _
                                                                 buzzeBeeResult, _
                                                                 resultString)

        If resultValue = False Then
            'G# False = API Call Exception
            WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - BurnPoint - Failed : " & resultString, "")
            Return False
        End If

        '5. Check Result
        'G# Check Result from Web Service
        Select Case buzzeBeeResult.ResultStatus
            Case [BuzzeBeeResult_Data].BuzzeBeeAPIResultStatus.Success
            Case Else
                'G# 4. Failed Case
                If buzzeBeeResult.error_code <> "" Then
                    resultText = buzzeBeeResult.error_code & " : " & buzzeBeeResult.error_description
                Else
                    resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 11, "ทำรายการไม่สำเร็จ กรุณาลองอีกครั้ง")
                End If
                WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - BurnPoint - Failed : " & _
                                     buzzeBeeResult.error_code & " : " & _
                                     buzzeBeeResult.error_description, "")
                Return False
        End Select

        'G# 5. Successful Case
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - BurnPoint - Finish", "")
        resultText = ""
        Return True

    End Function

    'G# BuzzeBee Query
    Friend Function BuzzeBeeQuery( _
                        ByVal clsVariable As ClassGlobalVariable, _
                        ByVal transID As Integer, _
                        ByVal transComID As Integer, _
                        ByVal code As String, _
                        ByVal amount As Decimal, _
                        ByVal buzzeBeeTransID As String, _
                        ByVal isFromFrontTable As Boolean, _
                        ByRef buzzeBeeResult As BuzzeBeeResult_Data, _
                        ByRef resultText As String _
                        ) As Boolean

        ' Asks the service for the state of buzzeBeeTransID, generating a fresh POS reference that
        ' is used only in the log row. It returns True for any reply that arrives and parses,
        ' whatever its status. ResultStatus and payment_status are left for the polling loop in
        ' WalletPaymentOrRedeemPoint to interpret. False means the call itself failed, and
        ' resultText holds the reason.
        Dim resultValue As Boolean
        Dim refPOSTransID As String

        '1. Authen to BuzzeBee
        '2. Send_Data to BuzzeBee
        '3. Get Response and Save Log
        '4. Check Result
        '   4.1 Failed
        '   4.2 Unknown
        '   4.3 Success
        '5. Update and Commit Data

        'G# Save Start Wallet Topup To Log File
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Query - Start", "")

        'G# Create POS RefNo
        refPOSTransID = CreateBuzzeBeeTransaction_ID(clsVariable, transID, transComID)

        'G# Get Value
        Dim postValue As String
        Dim url As String = GetAPIFullURL(clsVariable, BuzzeBeeTypeClass.APITYPE_QUERY)

        Dim strAmount As String
        strAmount = Format(amount, "##0.00")
        ' The amount and code are sent with the transaction ID. In the polling loop they are the
        ' original payment's amount and scanned code.
        postValue = "token=" & clsVariable.BuzzeBee_Config.WS_Token & _
                    "&branchid=" & clsVariable.BuzzeBee_Config.BranchID & _
                    "&terminalId=" & clsVariable.BuzzeBee_Config.TerminalID & _
                    "&brandId=" & clsVariable.BuzzeBee_Config.BrandID & _
                    "&transactionId=" & buzzeBeeTransID & _
                    "&amount=" & strAmount & _
                    "&code=" & code

        'G# Send Data to BuzzeBee Web Service
        buzzeBeeResult = New BuzzeBeeResult_Data
        resultText = ""
        resultValue = POSTDataToBuzzeBeeWebServiceAndSaveLogInfo(clsVariable, _
                                                                 BuzzeBeeTypeClass.APITYPE_QUERY, _
                                                                 transID, _
                                                                 transComID, _
                                                                 code, "", _
                                                                 url, _
                                                                 postValue, _
                                                                 refPOSTransID, _
                                                                 buzzeBeeResult, _
                                                                 resultText)

        If resultValue = False Then
            'G# False = API Call Exception
            WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Query - Failed : " & _
                                resultText, "")
            Return False
        End If

        'G# Return Result
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Query - Finish", "")
        resultText = ""
        Return True

    End Function

    Friend Function BuzzeBeeReversePayment( _
                            ByVal clsVariable As ClassGlobalVariable, _
                            ByVal transID As Integer, _
                            ByVal transComID As Integer, _
                            ByVal buzzeBeeTransID As String, _
                            ByVal code As String, _
                            ByVal amount As Decimal, _
                            ByVal isFromFrontTable As Boolean, _
                            ByRef buzzeBeeResult As BuzzeBeeResult_Data, _
                            ByRef resultText As String _
                            ) As Boolean

        ' Asks the service to reverse the charge buzzeBeeTransID. The body carries only token,
        ' terminal ID, transaction ID and code, and the transaction ID fills the reference column
        ' of the log row. As with BuzzeBeeQuery, True means a parsed reply of any status, and the
        ' caller checks ResultStatus. On False the error is logged, but resultText is left
        ' unchanged.
        Dim resultValue As Boolean
        '1. Authen to BuzzeBee
        '2. Send_Data to BuzzeBee
        '3. Get Response and Save Log
        '4. Check Result
        '   4.1 Failed
        '   4.2 Unknown
        '   4.3 Success
        '5. Update and Commit Data

        'updated transactionid to buzzeebeeLogInfo
        'in step  POSTDataToBuzzeBeeWebServiceAndSaveLogInfo

        'G# Save Start Wallet Topup To Log File
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Reverse - Start", "")
        'G# Get Value
        Dim postValue As String
        Dim url As String = GetAPIFullURL(clsVariable, BuzzeBeeTypeClass.APITYPE_REVERSE)

        postValue = "token=" & clsVariable.BuzzeBee_Config.WS_Token & _
                    "&terminalId=" & clsVariable.BuzzeBee_Config.TerminalID & _
                    "&transactionId=" & buzzeBeeTransID & _
                    "&code=" & code

        'G# Send Data to BuzzeBee Web Service
        buzzeBeeResult = New BuzzeBeeResult_Data
        Dim resultString As String = ""
        resultValue = POSTDataToBuzzeBeeWebServiceAndSaveLogInfo(clsVariable, _
                                                                 BuzzeBeeTypeClass.APITYPE_REVERSE, _
                                                                 transID, _
                                                                 transComID, _
                                                                 code, "", _
                                                                 url, _
                                                                 postValue, _
                                                                 buzzeBeeTransID, _
                                                                 buzzeBeeResult, _
                                                                 resultString)

        If resultValue = False Then
            'G# False = API Call Exception
            WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Reverse - Failed : " & _
                                resultString, "")
            Return False
        End If

        'G# Return Result
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Reverse - Finish", "")
        resultText = ""
        Return True

    End Function
    'G# BuzzeBee Settlement
    Friend Function BuzzeBeeSettlement( _
                            ByVal clsVariable As ClassGlobalVariable, _
                            ByRef buzzeBeeSettle As BuzzeBeeSettlementResult_Data, _
                            ByRef resultText As String _
                            ) As Boolean
        ' Fetches the daily settlement summary with a GET request whose parameters travel in the
        ' query string. It deserializes the reply into BuzzeBeeSettlementResult_Data and stores it
        ' through InsertBuzzeBeeSettlementInfo. Any web, other or JSON exception returns False
        ' with the full exception text in resultText, and nothing is stored.
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Settlement - Start", "")

        Dim currentTime As String
        ' The database server's time is read before the request, so the stored settlement row
        ' carries the moment the call started by the server clock.
        currentTime = pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(POSDBSQLFront.POSUtilSQL.GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))

        Dim resultString As String
        Dim responseString As String
        Dim postValue As String
        Dim url As String = GetAPIFullURL(clsVariable, BuzzeBeeTypeClass.APITYPE_SETTLEMENT)

        ' This string is never sent. It exists so the request parameters can be written to the
        ' text log below with the token masked.
        postValue = "token=" & clsVariable.BuzzeBee_Config.WS_Token & _
                    "&branchid=" & clsVariable.BuzzeBee_Config.BranchID & _
                    "&terminalId=" & clsVariable.BuzzeBee_Config.TerminalID & _
                    "&brandId=" & clsVariable.BuzzeBee_Config.BrandID

        buzzeBeeSettle = New BuzzeBeeSettlementResult_Data

        'G# Send Data to WebService
        Dim client As New System.Net.WebClient

        client.Headers("Content-type") = "application/x-www-form-urlencoded"
        client.Encoding = System.Text.Encoding.UTF8

        'G# Add Parameters of Web service
        client.QueryString.Add("token", clsVariable.BuzzeBee_Config.WS_Token)
        client.QueryString.Add("branchId", clsVariable.BuzzeBee_Config.BranchID)
        client.QueryString.Add("terminalId", clsVariable.BuzzeBee_Config.TerminalID)
        client.QueryString.Add("brandId", clsVariable.BuzzeBee_Config.BrandID)

        resultString = "BuzzeBeeURL : " & url
        WriteBuzzeBeeLogFile(clsVariable, resultString, "")
        ' Replace swaps every occurrence of the token for asterisks before the line is written,
        ' keeping the token text out of the log file.
        resultString = "Get Value : " & Replace(postValue, clsVariable.BuzzeBee_Config.WS_Token, "********")
        WriteBuzzeBeeLogFile(clsVariable, resultString, "")

        Try
            ' DownloadString issues a GET to the URL plus the QueryString collection filled above,
            ' and decodes the reply using the UTF-8 encoding set on the client.
            responseString = client.DownloadString(url)
            resultString = "Result : " & responseString
            WriteBuzzeBeeLogFile(clsVariable, resultString, "")

        Catch exWeb As System.Net.WebException
            'G# Web Exception
            resultString = exWeb.Status & " : " & exWeb.Message
            WriteBuzzeBeeLogFile(clsVariable, resultString, "")
            'G# Exception ToString (for Full Report Error)
            resultString = exWeb.ToString
            WriteBuzzeBeeLogFile(clsVariable, resultString, "")
            ' For a web exception the log gets the status with its message and then the full
            ' exception text, and resultText receives the full text rather than a cashier message.
            resultText = resultString
            Return False
        Catch ex As Exception
            'G# Other Exception
            resultString = ex.ToString
            WriteBuzzeBeeLogFile(clsVariable, resultString, "")
            resultText = resultString
            Return False
        End Try

        'G# Convert Data to JSON
        Dim jsonSz As New JavaScriptSerializer

        Try
            ' JavaScriptSerializer maps the JSON members onto the settlement class by name.
            ' Malformed JSON lands in the catch below and returns False before anything is stored.
            buzzeBeeSettle = jsonSz.Deserialize(Of BuzzeBeeSettlementResult_Data)(responseString)
        Catch exJSon As Exception
            'G# JSon Exception
            resultString = "Deserialize JSon Failed : " & exJSon.ToString
            WriteBuzzeBeeLogFile(clsVariable, resultString, "")
            resultText = resultString
            Return False
        End Try

        '3.6 Set Null Data to Empty String
        buzzeBeeSettle.SetNullDataToEmptyString()

        'G# Update Data to MySQL
        BuzzeBeeMySQL.InsertBuzzeBeeSettlementInfo(clsVariable.POSDBUtil, clsVariable.POSConn, _
                                                    FrontUtil.clsUtilData.POSShopID, _
                                                    pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(FrontUtil.clsUtilData.POSCurrentDate), _
                                                    CStr(FrontUtil.clsUtilData.POSComputerID), _
                                                    buzzeBeeSettle, _
                                                    currentTime)

        ' Reached only after the summary was stored; resultText is cleared for the True return.
        WriteBuzzeBeeLogFile(clsVariable, "BuzzeBee - Settlement - Finish", "")
        resultText = ""
        Return True

    End Function

    ''' <summary>
    ''' Subtracts midnight of 1 January 1970 from dDateTime and returns the span in seconds,
    ''' fractions included; one day after that instant gives 86400. The Date is used as given, with
    ''' no time-zone conversion, so a local time yields seconds counted on the local clock.
    ''' </summary>
    Friend Function GetUnixTimestamp(ByVal dDateTime As Date) As Double

        'Convert System Date Time To UnixTime
        Dim dTimeUnixStart As Date = New DateTime(1970, 1, 1, 0, 0, 0, 0)

        'Unix time in seconds
        Return (dDateTime - dTimeUnixStart).TotalSeconds

    End Function

    Friend Function GetDateStringForExportData(ByVal dDate As Date) As String

        ' The invariant culture fixes the text to yyyy-MM-dd in the Gregorian calendar, whatever
        ' calendar and separators the machine's regional settings use.
        Dim culture As System.Globalization.CultureInfo = _
           System.Globalization.CultureInfo.InvariantCulture

        Return dDate.ToString("yyyy-MM-dd", culture)

    End Function

    'G# Create Full API URL
    Private Function GetAPIFullURL(ByVal clsVariable As ClassGlobalVariable, _
                             ByVal apiType As Integer) As String
        Dim buzzeBeeAPIDetail As DataTable
        ' A CallAPIURL stored for the API type in the database takes priority. A missing row, a
        ' DBNull value or a value that trims to blank falls back to the built-in path. With no
        ' stored path the query type gives WS_URL & "/wallet/query", and a type with neither a
        ' stored nor a built-in path yields WS_URL alone.
        buzzeBeeAPIDetail = BuzzeBeeMySQL.GetAPIType(clsVariable.POSDBUtil, clsVariable.POSConn, apiType)
        Dim apiAddress As String

        If buzzeBeeAPIDetail.Rows.Count = 0 Then
            apiAddress = ""
        Else
            If IsDBNull(buzzeBeeAPIDetail.Rows(0).Item("CallAPIURL")) Then
                apiAddress = ""
            Else
                apiAddress = Trim(buzzeBeeAPIDetail.Rows(0).Item("CallAPIURL"))
            End If
        End If

        'G# Prepare Database Data
        Select Case apiAddress
            ' The outer Select acts only on the blank case. A stored path skips the defaults and
            ' is appended to WS_URL exactly as stored after trimming.
            Case ""
                Select Case apiType
                    Case BuzzeBeeTypeClass.APITYPE_TOPUP
                        apiAddress = "/wallet/topup"
                    Case BuzzeBeeTypeClass.APITYPE_PAYMENT
                        apiAddress = "/wallet/pay"
                    Case BuzzeBeeTypeClass.APITYPE_REFUND
                        apiAddress = "/wallet/refund"
                    Case BuzzeBeeTypeClass.APITYPE_EARNPOINT
                        apiAddress = "/earn/points"
                    Case BuzzeBeeTypeClass.APITYPE_BURNPOINT
                        apiAddress = "/wallet/burn/points"
                    Case BuzzeBeeTypeClass.APITYPE_QUERY
                        apiAddress = "/wallet/query"
                    Case BuzzeBeeTypeClass.APITYPE_REVERSE
                        apiAddress = "/module/alibaba/tmnmerchant/reverse"
                    Case BuzzeBeeTypeClass.APITYPE_SETTLEMENT
                        apiAddress = "/settlement/summary_daily"
                    Case Else
                        apiAddress = ""

                End Select
        End Select

        'G# Create Full URL Address
        GetAPIFullURL = clsVariable.BuzzeBee_Config.WS_URL & apiAddress

    End Function

    'G# Post Data to Web Service
    '1. Get Value
    '2. Create and add BuzzeBee Config and UUID to Value
    '3. Save Value to MySQL for Log File
    Private Function POSTDataToBuzzeBeeWebServiceAndSaveLogInfo( _
                        ByVal clsVariable As ClassGlobalVariable, _
                        ByVal apiType As Integer, _
                        ByVal transID As Integer, _
                        ByVal transComID As Integer, _
                        ByVal code As String, _
                        ByVal promoCode As String, _
                        ByVal url As String, _
                        ByVal POSTValueString As String, _
                        ByVal refPOSTransID As String, _
                        ByRef buzzeBeeResult As BuzzeBeeResult_Data, _
                        ByRef resultText As String _
                        ) As Boolean

        ' Posts POSTValueString as a form body and logs the URL, the masked body and the raw
        ' reply. It then deserializes the JSON into buzzeBeeResult, inserts one log row with shop,
        ' business date, computer, transaction, code, promo code and reference, and finally
        ' derives ResultStatus. It returns False only when the request throws or the JSON cannot
        ' be parsed; no log row is written in those cases. Any reply that parses returns True,
        ' whatever its status.
        Dim jsonSz As JavaScriptSerializer

        Dim currentTime As String
        ' The server time is read before the request and stored with the log row, so the row
        ' records when the call started.
        currentTime = pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(POSDBSQLFront.POSUtilSQL.GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))

        ' buzzeBeeResult is replaced first, so on an early False return the caller sees a fresh
        ' object rather than data from an earlier call.
        buzzeBeeResult = New BuzzeBeeResult_Data

        'G# Get Data to JSON
        Dim client As New System.Net.WebClient
        Dim resultString As String
        Dim responseString As String
        client.Headers("Content-type") = "application/x-www-form-urlencoded"
        client.Encoding = System.Text.Encoding.UTF8

        '2.3 Get Result from Web Service
        'G# Debug Save Data
        resultString = "BuzzeBeeURL : " & url
        WriteBuzzeBeeLogFile(clsVariable, resultString, "")
        resultString = "POST Value : " & Replace(POSTValueString, clsVariable.BuzzeBee_Config.WS_Token, "********")
        WriteBuzzeBeeLogFile(clsVariable, resultString, "")

        Try
            ' UploadString with "POST" sends the body in UTF-8 with the form content type set
            ' above. An HTTP error status raises a WebException with Status ProtocolError, which
            ' the next handler turns into a cashier message.
            responseString = client.UploadString(url, "POST", POSTValueString)
            resultString = "Result : " & responseString
            WriteBuzzeBeeLogFile(clsVariable, resultString, "")
        Catch exWebException As Net.WebException
            ' The numeric WebExceptionStatus and the full exception text go to the log. The
            ' user-facing text comes separately from GetErrorMessageFromWebException and depends
            ' on apiType.
            resultString = CInt(exWebException.Status) & " : " & _
                            exWebException.ToString
            WriteBuzzeBeeLogFile(clsVariable, resultString, "")

            resultText = GetErrorMessageFromWebException(exWebException, apiType)

            Return False

        Catch exOtherException As Exception
            'G# Other Exception
            resultString = "OtherException : " & exOtherException.ToString
            WriteBuzzeBeeLogFile(clsVariable, resultString, "")
            ' Any non-web exception gets one localized connection message for every API type, and
            ' the details stay in the log.
            Dim errorMessage As String = "พบปัญหาการเชื่อมต่อ กรุณาตรวจสอบการตัดเงินของลูกค้า"
            resultText = FrontUtil.POSLanguageFunction.GetLanguageText(72, 31, errorMessage)
            Return False
        End Try


        'G# Convert Data to JSON
        jsonSz = New JavaScriptSerializer

        Try
            ' Fields are matched to BuzzeBeeResult_Data by name. A reply that is not valid JSON
            ' returns False with the raw deserializer error as resultText.
            buzzeBeeResult = jsonSz.Deserialize(Of BuzzeBeeResult_Data)(responseString)
        Catch exJSon As Exception
            'G# JSon Exception
            resultString = "Deserialize JSon Failed : " & exJSon.ToString
            WriteBuzzeBeeLogFile(clsVariable, resultString, "")
            resultText = resultString
            Return False
        End Try

        'G# Set Null Data to Empty String
        buzzeBeeResult.SetNullDataToEmptyString(clsVariable.BuzzeBee_Config)

        ' The refund reply reports its outcome in result. Copying it into status lets the
        ' status-first rule below use it, and the log row written next already holds the copied
        ' value.
        If apiType = BuzzeBeeTypeClass.APITYPE_REFUND Then
            buzzeBeeResult.status = buzzeBeeResult.result
        End If

        'G# Save Data to MySQL
        BuzzeBeeMySQL.InsertBuzzeBeeLogInfo(clsVariable.POSDBUtil, clsVariable.POSConn, _
                                                            FrontUtil.clsUtilData.POSShopID, _
                                                           pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(FrontUtil.clsUtilData.POSCurrentDate), _
                                                           CStr(FrontUtil.clsUtilData.POSComputerID), _
                                                           transID, _
                                                           transComID, _
                                                           apiType, _
                                                           code, _
                                                           promoCode, _
                                                           refPOSTransID, _
                                                           buzzeBeeResult, _
                                                           currentTime)

        Dim resultStatus As String
        ' The status text is chosen in this order: status, then result, then the success flag
        ' mapped to the success or failed constant. A reply with status and result both empty and
        ' success False becomes Failed. One with an empty status and a result holding the success
        ' text becomes Success whatever the flag says.
        If buzzeBeeResult.status <> "" Then
            resultStatus = buzzeBeeResult.status
        ElseIf buzzeBeeResult.result <> "" Then
            resultStatus = buzzeBeeResult.result
        Else
            If buzzeBeeResult.success = True Then
                resultStatus = BuzzeBeeTypeClass.STATUSTEXT_SUCCESS
            Else
                resultStatus = BuzzeBeeTypeClass.STATUSTEXT_FAILED
            End If
        End If

        buzzeBeeResult.ResultStatus = ReturnBuzzeBeeStatus(resultStatus)

        resultText = ""
        Return True

    End Function

    Private Function ReturnBuzzeBeeStatus(ByVal resultStatusString As String) As BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus
        ' Compares case-insensitively against the status constants. The success text gives
        ' Success; the failed, fail and cancel texts give Failed; the unknown text and anything
        ' unrecognised give Unknown. Nothing is first turned into an empty string so UCase and the
        ' comparisons have a value to work on.
        If resultStatusString Is Nothing Then
            resultStatusString = ""
        End If
        Select Case UCase(resultStatusString)
            Case UCase(BuzzeBeeTypeClass.STATUSTEXT_SUCCESS)
                Return BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Success
            Case UCase(BuzzeBeeTypeClass.STATUSTEXT_FAILED), UCase(BuzzeBeeTypeClass.STATUSTEXT_FAIL)
                Return BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Failed
            Case UCase(BuzzeBeeTypeClass.STATUSTEXT_CANCEL)
                Return BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Failed
            Case UCase(BuzzeBeeTypeClass.STATUSTEXT_UNKNOWN)
                Return BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Unknown
            Case Else
                'G# Default (No Status) Return Unknown
                Return BuzzeBeeResult_Data.BuzzeBeeAPIResultStatus.Unknown
        End Select
    End Function

    'G# Write BuzzeBee Log File
    Friend Function WriteBuzzeBeeLogFile( _
                        ByVal clsVariable As ClassGlobalVariable, _
                        ByVal logHeader As String, _
                        ByVal logDetail As String) As Boolean
        ' Every BuzzeBee log line goes to the shared log writer under the name BuzzeBeeLinkLog.
        ' Its Boolean result is returned, but no caller in this module checks it.
        WriteBuzzeBeeLogFile = FrontUtil.clsUtilData.WriteOtherDataToLogFile(logHeader, logDetail, "BuzzeBeeLinkLog")
    End Function

    ''' <summary>
    ''' Turns a WebException into the text shown to the cashier. Only ProtocolError exceptions,
    ''' which carry an HTTP response, are examined by status code. Timeouts, name-resolution and
    ''' connection failures return the exception's own Message.
    ''' </summary>
    Private Function GetErrorMessageFromWebException(ByVal wEx As Net.WebException, ByVal apiType As Integer) As String
        'Check Code 400, 401, 403
        If wEx.Status = Net.WebExceptionStatus.ProtocolError Then
            ' The HTTP status is converted to its number and then to text, so a conflict response
            ' becomes "409" and the cases below compare strings.
            Dim errorCodeString As String = CInt(CType(wEx.Response, Net.HttpWebResponse).StatusCode)

            'G# (Syntex Error Case) Token not match.
            Select Case errorCodeString
                ' 412 gets the token message for every API type, before any per-type rule is
                ' applied.
                Case "412"
                    '= added condition for Token not Match( Error : 412 )
                    GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 15, "Token ไม่ถูกต้อง") & _
                                            " (Code : " & errorCodeString & ") "
                    Return GetErrorMessageFromWebException
                Case Else
                    Select Case apiType
                        Case BuzzeBeeTypeClass.APITYPE_PAYMENT
                            ' For a payment, 409 and any other unlisted code get a localized
                            ' message followed by the code, e.g. " (Code : 409) ". 404 and 500
                            ' share one message with no code appended.
                            Select Case errorCodeString
                                Case "409"
                                    GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 24, "ตัดเงินไม่สำเร็จ (เงินไม่พอ/ลูกค้าไม่ยืนยันภายในเวลาที่กำหนด)") & _
                                                        " (Code : " & errorCodeString & ") "
                                Case "404", "500"
                                    GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 13, "ตัดเงินไม่สำเร็จ (บาร์โค้ด/QR ไม่ถูกต้อง กรุณาสแกนด้วยโค้ดใหม่อีกครั้ง)")
                                Case Else
                                    GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 26, "ตัดเงินไม่สำเร็จ") & _
                                                        " (Code : " & errorCodeString & ") "
                            End Select
                        Case BuzzeBeeTypeClass.APITYPE_REDEEMPOINT
                            ' For a redemption, 500 and any other code give the same localized
                            ' message with the code appended; only 409 has its own text.
                            Select Case errorCodeString
                                Case "409"
                                    GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 23, "รหัสถูกใช้ไปแล้ว กรุณาตรวจสอบอีกครั้ง") & _
                                                        " (Code : " & errorCodeString & ") "
                                Case "500"
                                    GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 22, "รหัสไม่ถูกต้อง กรุณาตรวจสอบอีกครั้ง") & _
                                                        " (Code : " & errorCodeString & ") "
                                Case Else
                                    GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 22, "รหัสไม่ถูกต้อง กรุณาตรวจสอบอีกครั้ง") & _
                                                        " (Code : " & errorCodeString & ") "
                            End Select
                        Case BuzzeBeeTypeClass.APITYPE_REVERSE
                            ' For a reverse, 404, 500 and 409 share one localized message with the
                            ' code. Other codes show the raw number followed by whatever status
                            ' description the server sent.
                            Select Case errorCodeString
                                Case "404", "500"
                                    GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 24, "ตัดเงินไม่สำเร็จ (เงินไม่พอ/ลูกค้าไม่ยืนยันภายในเวลาที่กำหนด)") & _
                                                        " (Code : " & errorCodeString & ") "
                                Case "409"
                                    GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 24, "ตัดเงินไม่สำเร็จ (เงินไม่พอ/ลูกค้าไม่ยืนยันภายในเวลาที่กำหนด)") & _
                                                        " (Code : " & errorCodeString & ") "
                                Case Else
                                    GetErrorMessageFromWebException = CInt(CType(wEx.Response, Net.HttpWebResponse).StatusCode) & _
                                                        " : " & CType(wEx.Response, Net.HttpWebResponse).StatusDescription
                            End Select
                        ' A refund gets the same localized message for every HTTP code, with the
                        ' code appended.
                        Case BuzzeBeeTypeClass.APITYPE_REFUND
                            GetErrorMessageFromWebException = FrontUtil.POSLanguageFunction.GetLanguageText(72, 14, "ไม่สามารถยกเลิกการจ่ายเงินได้ กรุณาต่อทาง BuzzeBee") & _
                                                        " (Code : " & errorCodeString & ") "
                        ' Top-up, earn, burn, query and any other type show the raw status number
                        ' and the server's status description.
                        Case Else
                            'G# Other Case of Error
                            GetErrorMessageFromWebException = CInt(CType(wEx.Response, Net.HttpWebResponse).StatusCode) & _
                                                " : " & CType(wEx.Response, Net.HttpWebResponse).StatusDescription
                    End Select
            End Select
        Else
            'G# Other Case of Error
            GetErrorMessageFromWebException = wEx.Message
        End If

    End Function

    ''' <summary>
    ''' Refunds every BuzzeBee payment line of the transaction read by GetBuzzeBeePayDetail, using
    ''' the BuzzeBee transaction ID kept in the CardHolderName column. Lines with SmartCardID = 1
    ''' are not refunded but trigger a reminder dialog at the end, and lines without a transaction
    ''' ID are skipped. When a refund fails, the cashier may record a manual void after staff
    ''' authorization. Declining either step returns False with an empty resultText, and refunds
    ''' already made for earlier lines stay made.
    ''' </summary>
    Friend Function VoidPayment( _
                            ByVal clsVariable As ClassGlobalVariable, _
                            ByVal transID As Integer, _
                            ByVal transComID As Integer, _
                            ByRef resultText As String _
                            ) As Boolean

        Dim dtPayDetail As DataTable
        Dim buzzeBeeResult As BuzzeBeeResult_Data
        Dim dataManualUser As POSTypeClass.Data_POSAuthorize
        dataManualUser = New POSTypeClass.Data_POSAuthorize
        Dim BuzzeBeeTransactionID As String
        Dim msg As String


        'G# Get BuzzeBee Payment
        dtPayDetail = BuzzeBeeMySQL.GetBuzzeBeePayDetail(clsVariable.POSDBUtil, clsVariable.POSConn, _
                        transID, transComID, False)

        'G# Loop for Delete All Payment of BuzzeBee
        Dim indexBuzzeBeePayDetail As Integer
        Dim isManualVoid As Boolean = False

        For indexBuzzeBeePayDetail = 0 To dtPayDetail.Rows.Count - 1
            'G# Check Manual Void
            If dtPayDetail.Rows(indexBuzzeBeePayDetail)("SmartCardID") = 1 Then
                ' Continue For skips the refund for this line; the flag only makes the reminder
                ' appear after the loop.
                isManualVoid = True
                Continue For
            End If

            'G# Check Call Function and Blank for MySQL Condition
            If IsDBNull(dtPayDetail.Rows(indexBuzzeBeePayDetail)("CardHolderName")) Then
                ' Replacing DBNull in the in-memory row lets the String assignment and the empty
                ' check below work. Nothing is written back to the database here.
                dtPayDetail.Rows(indexBuzzeBeePayDetail)("CardHolderName") = ""
            End If

            BuzzeBeeTransactionID = dtPayDetail.Rows(indexBuzzeBeePayDetail)("CardHolderName")
            If BuzzeBeeTransactionID <> "" Then
                buzzeBeeResult = New BuzzeBeeResult_Data
                ' The line's own Amount is refunded against its transaction ID, and resultText
                ' receives the refund's failure message for the dialog below.
                If WalletRefundPayment(clsVariable, _
                                       transID, _
                                       transComID, _
                                       BuzzeBeeTransactionID, _
                                       dtPayDetail.Rows(indexBuzzeBeePayDetail)("Amount"), _
                                       False, _
                                       buzzeBeeResult, _
                                       resultText) = False Then
                    'G# Case Refund Failed
                    '//if case refund Fail response void for manual
                    POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(resultText, _
                                FrontUtil.POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), _
                                MessageBoxIcon.Warning)
                    msg = FrontUtil.POSLanguageFunction.GetLanguageText(72, 28, "คุณต้องการยกเลิกการจ่ายเงินแบบ manual หรือไม่")

                    If POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.ConfirmDialog(msg, FrontUtil.POSLanguageFunction.GetLanguageText(72, 29, "ยกเลิกการจ่าย e Payment แบบ manual")) = DialogResult.Yes Then

                        ' An AuthorizeStaffID of -1 is taken as no authorization, which ends the
                        ' whole void with False.
                        dataManualUser = POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.AuthorizeStaffPermission(clsVariable.POSDBUtil, clsVariable.POSConn, -1, "Manual_Void_BuzzeBee", False, False, 1)
                        'send to manual void
                        If dataManualUser.AuthorizeStaffID = -1 Then
                            resultText = ""
                            Return False
                        End If
                        Dim currentTime As String
                        currentTime = pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(POSDBSQLFront.POSUtilSQL.GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))
                        ' The manual void is stored against the line's PayDetailID with the
                        ' authorizing staff ID and the server time, and the loop goes on to the
                        ' next line.
                        BuzzeBeeMySQL.InsertBuzzeBeeManualVoidPayment(clsVariable.POSDBUtil, clsVariable.POSConn, transID, transComID, CInt(dtPayDetail.Rows(indexBuzzeBeePayDetail)("PayDetailID")), dataManualUser.AuthorizeStaffID, currentTime)

                    Else
                        resultText = ""
                        Return False
                    End If
                End If
            End If
        Next

        If isManualVoid = True Then
            ' A configured ManualVoidMessage takes priority; only when it is empty is the
            ' localized default shown.
            If clsVariable.BuzzeBee_Config.ManualVoidMessage = "" Then
                msg = FrontUtil.POSLanguageFunction.GetLanguageText(72, 32, "กรุณาติดต่อ call center เพื่อ refund  โทร  1240 ต่อ 2 ต่อ 5")
            Else
                msg = clsVariable.BuzzeBee_Config.ManualVoidMessage
            End If

            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(msg, _
                           FrontUtil.POSLanguageFunction.GetLanguageText(72, 29, "ยกเลิกการจ่าย e Payment แบบ manual"), _
                           MessageBoxIcon.Exclamation)
        End If
        resultText = ""
        Return True


    End Function

    ''' <summary>
    ''' Refunds one payment line from the caller's amount and BuzzeBee transaction ID, passing True
    ''' for isFromFrontTable. A failure is shown to the cashier in a dialog here and resultText is
    ''' then cleared, so callers receive False with no text to show.
    ''' </summary>
    Friend Function DeletePayment( _
                            ByVal clsVariable As ClassGlobalVariable, _
                            ByVal transID As Integer, _
                            ByVal transComID As Integer, _
                            ByVal payAmount As Decimal, _
                            ByVal buzzeBeeTransID As String, _
                            ByRef resultText As String _
                            ) As Boolean
        Dim buzzeBeeResult As New BuzzeBeeResult_Data
        If WalletRefundPayment(clsVariable, _
                            transID, _
                            transComID, _
                            buzzeBeeTransID, _
                            payAmount, True, _
                            buzzeBeeResult, resultText) = False Then
            'G# Case Refund Failed
            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(resultText, _
                        FrontUtil.POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), _
                        MessageBoxIcon.Warning)
            resultText = ""
            Return False
        End If
        resultText = ""
        Return True
    End Function

    ''' <summary>
    ''' Checks a scanned payment code before it is sent. The code must be non-empty, and when the
    ''' pay type has a condition row, that row's prefix, length bounds and numeric-only flag are
    ''' applied in turn; each failure shows a warning and returns False. Without a condition row any
    ''' non-empty code passes.
    ''' </summary>
    Friend Function ValidateScanCodeBuzzeBeePayment( _
                            ByVal clsVariable As ClassGlobalVariable, _
                            ByVal scanCode As String, _
                            ByVal payTypeID As Integer) As Boolean
        If scanCode = "" Then
            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(FrontUtil.POSLanguageFunction.GetLanguageText(72, 7, "กรุณาสแกน Bar Code หรือ QR เพื่อทำการจ่ายเงินก่อน"), _
                        FrontUtil.POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), _
                        MessageBoxIcon.Warning)
            Return False
        End If
        Dim dataCondition As DataTable

        dataCondition = BuzzeBeeMySQL.GetPayTypeCheckCodeCondition(clsVariable.POSDBUtil, clsVariable.POSConn, payTypeID)
        ' Only the first condition row is used, and its DBNull StartCharacter is blanked in memory
        ' so the comparisons below can run.
        If dataCondition.Rows.Count <> 0 Then
            'G# Check Startcharacter
            If IsDBNull(dataCondition.Rows(0).Item("StartCharacter")) = True Then
                dataCondition.Rows(0).Item("StartCharacter") = ""
            End If

            If dataCondition.Rows(0).Item("StartCharacter") <> "" Then
                ' InStr returning 1 means the code starts with StartCharacter. With "28", the code
                ' "2812..." passes, "1228..." (found at position 3) fails, and a code without it
                ' (0) fails.
                If InStr(scanCode, dataCondition.Rows(0).Item("StartCharacter")) <> 1 Then
                    POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(FrontUtil.POSLanguageFunction.GetLanguageText(72, 13, "รหัสที่ใช้ชำระเงินไม่ถูกต้อง กรุณาตรวจสอบอีกครั้ง"), _
                        FrontUtil.POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), _
                        MessageBoxIcon.Warning)
                    Return False
                End If
            End If

            'G# Check Condition for Scan Length
            If dataCondition.Rows(0).Item("ValidLength_Start") <> 0 Then
                ' A bound of 0 disables that side of the check. With ValidLength_Start 16 and
                ' ValidLength_End 18, codes of 16, 17 or 18 characters pass, while 15 or 19
                ' characters fail.
                If Len(scanCode) < dataCondition.Rows(0).Item("ValidLength_Start") Then
                    POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(FrontUtil.POSLanguageFunction.GetLanguageText(72, 13, "รหัสที่ใช้ชำระเงินไม่ถูกต้อง กรุณาตรวจสอบอีกครั้ง"), _
                        FrontUtil.POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), _
                        MessageBoxIcon.Warning)
                    Return False
                End If
            End If

            If dataCondition.Rows(0).Item("ValidLength_End") <> 0 Then
                If Len(scanCode) > dataCondition.Rows(0).Item("ValidLength_End") Then
                    POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(FrontUtil.POSLanguageFunction.GetLanguageText(72, 13, "รหัสที่ใช้ชำระเงินไม่ถูกต้อง กรุณาตรวจสอบอีกครั้ง"), _
                        FrontUtil.POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), _
                        MessageBoxIcon.Warning)
                    Return False
                End If
            End If
            ' NumericOnly works as a flag: any non-zero value requires IsNumeric to accept the
            ' whole code.
            If dataCondition.Rows(0).Item("NumericOnly") <> 0 Then
                If IsNumeric(scanCode) = False Then
                    POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(FrontUtil.POSLanguageFunction.GetLanguageText(72, 33, "รหัสชำระเงินต้องเป็นตัวเลขเท่านั้น"), _
                        FrontUtil.POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), _
                        MessageBoxIcon.Warning)
                    Return False
                End If
            End If

        End If

        ' Reached when every configured check passed, or when the pay type has no condition row.
        Return True
    End Function

End Module
