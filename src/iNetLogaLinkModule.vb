' Drives a remote member-and-points web service over form-encoded HTTP POST and copies the member
' data it returns into the local MySQL database. The session state is the UUID and Token pair kept
' in clsVariable.iNetLoga_Config. Every search, add and point call first runs
' LogInOrLogOutFromLoga, which reuses an open session or logs in. Each call then follows the same
' path: build the URL with GetiNetLogaAPIFullURL, post through
' POSTDataToiNetLogaWebServiceAndSaveLogInfo, deserialize the JSON reply, and map its result code
' with ValidateReturnCodeAndMessage. Each step writes to one log file, with passwords and tokens
' masked, and the DB helpers convert phone, address, birthday and gender before a single
' transactional write.
Imports pRoMiSeUtil
Imports System.Globalization
Imports FrontUtil
Imports POSAuthorizeAndMessageModule

Module iNetLogaLinkModule

    ''' <summary>
    ''' Builds the endpoint URL from a per-APIType row in the POS database. Only the first row is
    ''' read. A non-empty CallAPIURL on that row overrides the built-in path. With no row, a NULL
    ''' value or a blank value, the default path for the type is used. For example, SearchMember
    ''' with no row gives iNetLoga_Config.URL &amp; "/main/get_customer_info".
    ''' </summary>
    Private Function GetiNetLogaAPIFullURL(ByVal clsVariable As ClassGlobalVariable, ByVal apiType As Integer) As String
        Dim aryIntegrateDB As DataTable
        Dim subUrl As String

        aryIntegrateDB = iNetLogaSQL.GetAPIType(clsVariable.POSDBUtil, clsVariable.POSConn, apiType)
        If aryIntegrateDB.Rows.Count = 0 Then
            ' No setup if APIType to iNetLoga
            subUrl = ""

        ElseIf IsDBNull(aryIntegrateDB.Rows(0)("CallAPIURL")) = True Then
            subUrl = "" ' Default URL by APIType

        Else
            ' Trim$ makes a whitespace-only CallAPIURL count as unset, so the default path below
            ' still applies.
            subUrl = Trim$(aryIntegrateDB.Rows(0)("CallAPIURL"))

        End If

        If subUrl = "" Then
            Select Case apiType
                Case iNetLogaAPI_APIType.LogIn
                    subUrl = "/main/login"

                Case iNetLogaAPI_APIType.LogOut
                    subUrl = "/main/logout"

                Case iNetLogaAPI_APIType.SearchMember
                    subUrl = "/main/get_customer_info"

                Case iNetLogaAPI_APIType.AddMember
                    subUrl = "/main/add_member"

                ' Void of a redeem gives points back, so it shares the add endpoint with AddPoint.
                ' Void of a reward takes points away, so below it shares the use endpoint with
                ' UsePoint. The remark and reference fields built by the callers tell these pairs
                ' apart.
                Case iNetLogaAPI_APIType.AddPoint, iNetLogaAPI_APIType.VoidRedeemedPoint
                    subUrl = "/points/add_customer_point"

                Case iNetLogaAPI_APIType.VoidRewardedPoint, iNetLogaAPI_APIType.UsePoint
                    subUrl = "/points/use_customer_point"

                ' An unlisted type with no DB override gets an empty path, so the function returns
                ' the bare base URL.
                Case Else
                    ' Not Suitable APIType
                    subUrl = ""

            End Select
        End If

        ' The path is appended as it stands, with no separator added, and the default paths
        ' already begin with "/".
        Return clsVariable.iNetLoga_Config.URL & subUrl

    End Function

    ''' <summary>
    ''' Opens or closes the shared session. LogIn returns at once when both UUID and Token are set.
    ''' LogOut returns at once when either is empty, so repeated calls do nothing and report success
    ''' with empty resultText. A successful login stores the token. A successful logout clears both
    ''' fields. Transport and JSON failures return False without a dialog. A non-OK result code also
    ''' shows a message dialog.
    ''' </summary>
    Friend Function LogInOrLogOutFromLoga(ByVal clsVariable As ClassGlobalVariable, ByVal apiType As Integer, ByRef resultText As String) As Boolean
        Dim result As Boolean
        Dim url, postValueString, jsonResultString As String
        Dim passwordMD5Hash, processName, processResultText As String

        If apiType = iNetLogaAPI_APIType.LogIn Then
            ' Every other public call in this module starts here, so a reused session costs no
            ' request.
            If clsVariable.iNetLoga_Config.UUID <> "" And clsVariable.iNetLoga_Config.Token <> "" Then
                resultText = ""
                Return True

            End If
            processName = "LogIn"

            Dim newGuid As System.Guid
            Dim newGuidString As String

            newGuid = System.Guid.NewGuid
            newGuidString = newGuid.ToString
            ' GUID.ToString gives the 36-character hyphenated form, so the cut always applies. The
            ' first 20 characters keep 8+4+4 hex digits, three hyphens and one more hex digit.
            If Len(newGuidString) > 20 Then
                newGuidString = Mid$(newGuidString, 1, 20)
            End If

            ' The UUID is stored before the request because the login body reads it from the
            ' config. If the login then fails, Token stays empty, and the next LogIn call
            ' generates a new UUID.
            clsVariable.iNetLoga_Config.UUID = newGuidString
        Else
            If clsVariable.iNetLoga_Config.UUID = "" Or clsVariable.iNetLoga_Config.Token = "" Then
                resultText = ""
                Return True

            End If
            processName = "LogOut"

        End If

        WriteiNetLogaLogFile(clsVariable, "iNetLoga - " & processName, "")

        url = GetiNetLogaAPIFullURL(clsVariable, apiType)

        If apiType = iNetLogaAPI_APIType.LogIn Then
            ' The password is sent as a lowercase hex MD5 digest, not as the configured text.
            passwordMD5Hash = ConvertStringToMD5Hash(clsVariable, clsVariable.iNetLoga_Config.Password)
            postValueString = "user=" & clsVariable.iNetLoga_Config.UserName & "&pass=" & passwordMD5Hash & "&uuid=" & clsVariable.iNetLoga_Config.UUID

        Else
            ' Logout identifies the session only by the current uuid and token.
            postValueString = "uuid=" & clsVariable.iNetLoga_Config.UUID & "&token=" & clsVariable.iNetLoga_Config.Token

        End If

        jsonResultString = ""
        processResultText = ""
        ' A transport failure leaves jsonResultString empty, so the method returns before
        ' deserializing and shows no dialog.
        result = POSTDataToiNetLogaWebServiceAndSaveLogInfo(clsVariable, apiType, url, postValueString, jsonResultString, processResultText)
        If result = False Then
            WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Failed : " & processResultText, " ")
            resultText = processResultText
            Return False

        End If

        Dim serializer As System.Web.Script.Serialization.JavaScriptSerializer
        serializer = New System.Web.Script.Serialization.JavaScriptSerializer()

        Dim logaResponse As iNetLoga_Result_Login_Data
        Try
            ' Only the code, msg and data.token members of the reply are used below.
            logaResponse = serializer.Deserialize(Of iNetLoga_Result_Login_Data)(jsonResultString)

        Catch ex As Exception
            processResultText = "Deserialize JSon Failed : " & ex.ToString
            WriteiNetLogaLogFile(clsVariable, processResultText, " ")
            resultText = processResultText

            Return False

        End Try

        processResultText = ""
        ' Any code other than OK fails here. processResultText receives either the server message
        ' or a localized text chosen by the code.
        If ValidateReturnCodeAndMessage(logaResponse.code, logaResponse.msg, apiType, processResultText) = False Then
            WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Failed : Code = " & logaResponse.code & " : msg = " & logaResponse.msg, " ")

            POSFrontAuthorizeAndMessage.MessageDialog(processResultText, "", MessageBoxIcon.Exclamation)

            resultText = processResultText
            Return False

        Else
            If apiType = iNetLogaAPI_APIType.LogIn Then
                ' Later calls send this token together with the UUID. It stays in use until logout
                ' clears it.
                clsVariable.iNetLoga_Config.Token = logaResponse.data.token

            Else
                '>>>>>>>>>>>>>>>>>>>
                ' Logout
                '>>>>>>>>>>>>>>>>>>>
                clsVariable.iNetLoga_Config.UUID = ""
                ' With both fields empty, the next LogIn call performs a full login with a fresh
                ' UUID.
                clsVariable.iNetLoga_Config.Token = ""

            End If

            WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Finish", " ")


            resultText = ""
            Return True

        End If

    End Function

    ''' <summary>
    ''' Looks up a member by searchCode in up to two attempts. The first attempt sends the code as
    ''' cuid, and the second sends it as plastic_ident. Any failure on the first attempt moves on to
    ''' the second: transport error, bad JSON, member-not-found or another non-OK code. A failure on
    ''' the second attempt is final. isDisplayErrorMessage affects only the second-attempt
    ''' validation dialog and the missing-mobile dialog. The member must also have a mobile number
    ''' for the call to return True.
    ''' </summary>
    Friend Function SearchMemberFromLoga(ByVal clsVariable As ClassGlobalVariable, ByVal apiType As Integer, ByVal searchCode As String, ByVal isDisplayErrorMessage As Boolean, ByRef searchLogaMemberInfo As iNetLoga_MemberInfo_Data, ByRef resultText As String) As Boolean
        Dim result, notFoundUID As Boolean
        Dim url, postValueString, jsonResultString As String
        Dim msg, memberMobileNo As String

        If LogInOrLogOutFromLoga(clsVariable, iNetLogaAPI_APIType.LogIn, resultText) = False Then
            Return False

        End If

        WriteiNetLogaLogFile(clsVariable, "iNetLoga - " & "Search Member", "")

        Dim logaResponse As iNetLoga_Result_MemberInfo_Data
        ' Pre-created so that the code check at the end of each attempt has an object to read even
        ' when no reply was parsed.
        logaResponse = New iNetLoga_Result_MemberInfo_Data()

        url = GetiNetLogaAPIFullURL(clsVariable, apiType)

        Dim tryIdenCodeType As Integer
        For tryIdenCodeType = 0 To 1

            ' Reset for each attempt, so a failure on the first attempt does not carry over into
            ' the second.
            notFoundUID = False
            Select Case apiType
                Case iNetLogaAPI_APIType.SearchMember
                    postValueString = "uuid=" & clsVariable.iNetLoga_Config.UUID & "&token=" & clsVariable.iNetLoga_Config.Token & _
                                      "&card_id=" & clsVariable.iNetLoga_Config.CardID
                    If tryIdenCodeType = 0 Then
                        ' UrlEncode keeps characters such as '&', '=' or '+' in the search code
                        ' from splitting or altering the form fields.
                        postValueString &= "&cuid=" & Net.WebUtility.UrlEncode(searchCode)

                    Else
                        postValueString &= "&plastic_ident=" & Net.WebUtility.UrlEncode(searchCode)
                    End If

                ' Reached on the first pass for any type other than SearchMember, so the method
                ' returns before any request is sent.
                Case Else
                    resultText = "Invalid API Function (SearchMember : APIType = " & apiType
                    WriteiNetLogaLogFile(clsVariable, "iNetLog - Search Member - Failed : " & resultText, " ")

                    Return False

            End Select

            jsonResultString = ""
            msg = ""
            result = POSTDataToiNetLogaWebServiceAndSaveLogInfo(clsVariable, apiType, url, postValueString, jsonResultString, msg)
            If result = False Then
                WriteiNetLogaLogFile(clsVariable, "iNetLog - SearchMember - Failed : " & msg, " ")

                ' A transport failure on the cuid attempt is not reported; the loop goes on to the
                ' plastic_ident attempt.
                If tryIdenCodeType = 0 Then
                    notFoundUID = True
                Else
                    resultText = msg
                    Return False

                End If

            End If

            If notFoundUID = False Then
                Dim serializer As System.Web.Script.Serialization.JavaScriptSerializer
                serializer = New System.Web.Script.Serialization.JavaScriptSerializer()

                Try
                    logaResponse = serializer.Deserialize(Of iNetLoga_Result_MemberInfo_Data)(jsonResultString)

                Catch ex As Exception
                    msg = "Deserialize JSon Failed : " & ex.ToString
                    WriteiNetLogaLogFile(clsVariable, msg, " ")

                    If tryIdenCodeType = 0 Then
                        notFoundUID = True
                    Else
                        resultText = msg

                        Return False
                    End If
                End Try
            End If

            ' On the first attempt a member-not-found code skips validation and goes straight to
            ' the retry. On the second attempt the same code reaches ValidateReturnCodeAndMessage,
            ' which turns it into the localized not-found text.
            If tryIdenCodeType = 0 And _
               logaResponse.code = iNetLogaTypeClass.RESULT_MESSAGE_MEMBERNOTFOUND Then 'ไม่พบข้อมูล

                notFoundUID = True

            End If

            If notFoundUID = False Then
                msg = ""
                If ValidateReturnCodeAndMessage(logaResponse.code, logaResponse.msg, apiType, msg) = False Then
                    WriteiNetLogaLogFile(clsVariable, "iNetLog - SearchMember - Failed : Code = " & logaResponse.code & " : msg = " & logaResponse.msg, " ")
                    If tryIdenCodeType = 0 Then
                        notFoundUID = True

                    Else
                        If isDisplayErrorMessage = True Then
                            POSFrontAuthorizeAndMessage.MessageDialog(msg, "", MessageBoxIcon.Exclamation)
                        End If

                        resultText = msg
                        Return False
                    End If

                Else
                    ' Leaves the loop at the first OK reply, so logaResponse holds that reply for
                    ' the steps below.
                    Exit For

                End If


            End If

        Next

        ' The member data is handed out before the mobile check, so a caller receives it even when
        ' the method then returns False.
        searchLogaMemberInfo = logaResponse.data

        ' Validate Member has Moblie No. or not
        memberMobileNo = GetMobileNoFromLogaMemberInfo(clsVariable, searchLogaMemberInfo.user_info.tel)

        ' After a successful login resultText is empty, so this False return comes with an empty
        ' resultText. The dialog is the only user-facing message, and it is shown only when
        ' isDisplayErrorMessage is set.
        If memberMobileNo = "" Then
            If isDisplayErrorMessage = True Then
                msg = POSLanguageFunction.GetLanguageText(80, 5, "ไม่พบข้อมูลเบอร์มือถือ กรุณาทำการ update ข้อมูลสมาชิกก่อน")
                POSFrontAuthorizeAndMessage.MessageDialog(msg, "", MessageBoxIcon.Exclamation)
            End If
            WriteiNetLogaLogFile(clsVariable, "iNetLog - SearchMember - There is No Member MobileNo.", " ")

            Return False

        End If

        WriteiNetLogaLogFile(clsVariable, "iNetLog - SearchMember - Member MobileNo. = " & memberMobileNo, "")
        WriteiNetLogaLogFile(clsVariable, "iNetLog - SearchMember - Finish", " ")

        resultText = ""
        Return True


    End Function

    ''' <summary>
    ''' Credits points to a member. AddPoint records a sale reward, and VoidRedeemedPoint returns
    ''' points that an earlier redeem took. The member is identified by cuid unless memberCard_UID
    ''' is "" or "0", in which case pcard_id is sent. On an OK reply the returned member info is
    ''' passed back in loga_MemberInfo. A transport failure returns False without a dialog. A non-OK
    ''' code shows a dialog and returns the mapped text.
    ''' </summary>
    Friend Function SendRewardOrVoidRedeemPointDataToLoga(ByVal clsVariable As ClassGlobalVariable, ByVal apiType As Integer, ByVal memberCard_UID As String, ByVal memberCard_PCardID As String, ByVal rewardPoint As Decimal, ByVal receiptNo As String, ByRef loga_MemberInfo As iNetLoga_MemberInfo_Data, ByRef resultText As String) As Boolean
        Dim result As Boolean
        Dim processName, processResultText As String
        Dim url, postValueString, jsonResultString As String

        If LogInOrLogOutFromLoga(clsVariable, iNetLogaAPI_APIType.LogIn, resultText) = False Then
            Return False

        End If

        Select Case apiType
            Case iNetLogaAPI_APIType.AddPoint
                processName = "Add New Point"

            Case iNetLogaAPI_APIType.VoidRedeemedPoint
                ' Void Redeem Point (Void Use Point From Customer)
                ' ยกเลิกรายการ ใช้แต้มแล้ว 
                ' ข้อมูล Input จะส่งยอดแต้มที่ใช้ แล้ว ส่งคืนให้ Customer ยอดที่ใช้ไป
                processName = "Void Redeem Point"

            Case Else
                ' Other types get an empty process name, which appears in the log, and are then
                ' rejected by the Case Else of the body builder.
                processName = ""

        End Select

        WriteiNetLogaLogFile(clsVariable, "iNetLoga - " & processName, "")

        url = GetiNetLogaAPIFullURL(clsVariable, apiType)

        Select Case apiType
            Case iNetLogaAPI_APIType.AddPoint, iNetLogaAPI_APIType.VoidRedeemedPoint
                postValueString = "uuid=" & clsVariable.iNetLoga_Config.UUID & "&token=" & clsVariable.iNetLoga_Config.Token & _
                                  "&card_id=" & clsVariable.iNetLoga_Config.CardID

                ' A UID of "0" is treated the same as no UID, so the printed card id is used
                ' instead.
                Select Case memberCard_UID
                    Case "", "0"
                        postValueString &= "&pcard_id=" & memberCard_PCardID

                    Case Else
                        postValueString &= "&cuid=" & memberCard_UID

                End Select

                Select Case apiType
                    Case iNetLogaAPI_APIType.AddPoint
                        ' rewardPoint is turned into text with the current culture's number
                        ' format. The remark and reference carry the receipt number as given, for
                        ' example receipt R001 gives remark=R001&reference=R001.
                        postValueString &= "&point=" & rewardPoint & "&remark=" & receiptNo & "&reference=" & receiptNo

                    Case iNetLogaAPI_APIType.VoidRedeemedPoint
                        ' The suffix sets the void apart from the original sale, for example
                        ' receipt R001 gives reference R001_VRM.
                        postValueString &= "&point=" & rewardPoint & "&remark=VoidRedeem" & "&reference=" & receiptNo & "_VRM"

                End Select

                ' branch_code is added only when the shop's ProductLevelCode property is
                ' non-empty; otherwise the field is left out.
                If FrontUtil.clsUtilData.POSShopProperty("ProductLevelCode") <> "" Then
                    postValueString &= "&branch_code=" & FrontUtil.clsUtilData.POSShopProperty("ProductLevelCode")
                End If


            Case Else
                resultText = "Invalid API Function (SendPointData : APIType = " & apiType

                WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Failed : " & resultText, " ")

                Return False

        End Select

        jsonResultString = ""
        processResultText = ""
        ' On failure resultText is not set here, so it keeps the empty value left by the login
        ' step; the failure text goes only to the log.
        result = POSTDataToiNetLogaWebServiceAndSaveLogInfo(clsVariable, apiType, url, postValueString, jsonResultString, processResultText)
        If result = False Then
            WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Failed : " & processResultText, " ")

            Return False

        End If

        Dim serializer As System.Web.Script.Serialization.JavaScriptSerializer
        serializer = New System.Web.Script.Serialization.JavaScriptSerializer()

        Dim logaResponse As iNetLoga_Result_MemberInfo_Data
        Try
            logaResponse = serializer.Deserialize(Of iNetLoga_Result_MemberInfo_Data)(jsonResultString)

        Catch ex As Exception
            processResultText = "Deserialize JSon Failed : " & ex.ToString
            WriteiNetLogaLogFile(clsVariable, processResultText, " ")
            resultText = processResultText

            Return False

        End Try

        processResultText = ""
        If ValidateReturnCodeAndMessage(logaResponse.code, logaResponse.msg, apiType, processResultText) = False Then
            WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Failed : Code = " & logaResponse.code & " : msg = " & logaResponse.msg, " ")
            POSFrontAuthorizeAndMessage.MessageDialog(processResultText, "", MessageBoxIcon.Exclamation)

            resultText = processResultText
            Return False

        End If

        ' On success the caller receives the member data from the reply.
        loga_MemberInfo = logaResponse.data

        WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Finish", " ")

        resultText = ""
        Return True

    End Function

    ''' <summary>
    ''' Deducts points from a member. VoidRewardedPoint takes back points that a sale earned, and
    ''' UsePoint spends points on a redeem. The member is chosen by cuid or pcard_id with the same
    ''' rule as the crediting call. The reply is parsed as the void-reward result type, and its data
    ''' is returned in loga_VoidRewardPointInfo. Failure handling matches the crediting call: no
    ''' dialog on transport failure, and a dialog on a non-OK code.
    ''' </summary>
    Friend Function VoidRewardOrUseRedeemPointDataToLoga(ByVal clsVariable As ClassGlobalVariable, ByVal apiType As Integer, ByVal memberCard_UID As String, ByVal memberCard_PCardID As String, ByVal rewardPoint As Decimal, ByVal receiptNo As String, ByRef loga_VoidRewardPointInfo As iNetLoga_VoidMemberRewardPoint_Data, ByRef resultText As String) As Boolean
        Dim result As Boolean
        Dim processName, processResultText As String
        Dim url, postValueString, jsonResultString As String

        If LogInOrLogOutFromLoga(clsVariable, iNetLogaAPI_APIType.LogIn, resultText) = False Then
            Return False

        End If

        Select Case apiType
            Case iNetLogaAPI_APIType.VoidRewardedPoint
                processName = "Void Reward Point"

            Case iNetLogaAPI_APIType.UsePoint
                processName = "Use Redeem Point"

            Case Else
                processName = ""

        End Select

        WriteiNetLogaLogFile(clsVariable, "iNetLoga - " & processName, "")

        url = GetiNetLogaAPIFullURL(clsVariable, apiType)

        Select Case apiType
            Case iNetLogaAPI_APIType.VoidRewardedPoint, iNetLogaAPI_APIType.UsePoint
                postValueString = "uuid=" & clsVariable.iNetLoga_Config.UUID & "&token=" & clsVariable.iNetLoga_Config.Token & _
                                  "&card_id=" & clsVariable.iNetLoga_Config.CardID

                ' An empty UID or "0" falls back to the printed card id.
                Select Case memberCard_UID
                    Case "", "0"
                        postValueString &= "&pcard_id=" & memberCard_PCardID

                    Case Else
                        postValueString &= "&cuid=" & memberCard_UID

                End Select

                Select Case apiType
                    Case iNetLogaAPI_APIType.VoidRewardedPoint
                        ' Receipt R001 gives reference R001V here and R001_RM for UsePoint. Each
                        ' differs from the plain R001 that AddPoint sends and from the R001_VRM of
                        ' a redeem void.
                        postValueString &= "&point=" & rewardPoint & "&remark=VoidReceipt" & _
                                           "&reference=" & receiptNo & "V"

                    Case iNetLogaAPI_APIType.UsePoint
                        postValueString &= "&point=" & rewardPoint & "&remark=Redeem" & _
                                           "&reference=" & receiptNo & "_RM"

                End Select

                ' The same optional branch_code rule as in the crediting call applies.
                If FrontUtil.clsUtilData.POSShopProperty("ProductLevelCode") <> "" Then
                    postValueString &= "&branch_code=" & FrontUtil.clsUtilData.POSShopProperty("ProductLevelCode")
                End If

            Case Else
                resultText = "Invalid API Function (VoidPointData : APIType = " & apiType

                WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Failed : " & resultText, " ")

                Return False

        End Select

        jsonResultString = ""
        processResultText = ""
        result = POSTDataToiNetLogaWebServiceAndSaveLogInfo(clsVariable, apiType, url, postValueString, jsonResultString, processResultText)
        If result = False Then
            WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Failed : " & processResultText, " ")

            Return False

        End If

        Dim serializer As System.Web.Script.Serialization.JavaScriptSerializer
        serializer = New System.Web.Script.Serialization.JavaScriptSerializer()

        Dim logaResponse As iNetLoga_Result_VoidMemberRewardPoint_Data
        Try
            logaResponse = serializer.Deserialize(Of iNetLoga_Result_VoidMemberRewardPoint_Data)(jsonResultString)

        Catch ex As Exception
            processResultText = "Deserialize JSon Failed : " & ex.ToString
            WriteiNetLogaLogFile(clsVariable, processResultText, " ")
            resultText = processResultText

            Return False

        End Try

        processResultText = ""
        If ValidateReturnCodeAndMessage(logaResponse.code, logaResponse.msg, apiType, processResultText) = False Then
            WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Failed : Code = " & logaResponse.code & " : msg = " & logaResponse.msg, " ")
            POSFrontAuthorizeAndMessage.MessageDialog(processResultText, "", MessageBoxIcon.Exclamation)

            resultText = processResultText
            Return False

        End If

        loga_VoidRewardPointInfo = logaResponse.data

        WriteiNetLogaLogFile(clsVariable, "iNetLog - " & processName & " - Finish", " ")

        resultText = ""
        Return True

    End Function

    ''' <summary>
    ''' Registers a new member. memberCode is sent as pcard_id, along with the mobile number and the
    ''' first and last names. The birthday and address are optional. An OK reply's member data is
    ''' returned in resultMemberInfo, which is the input AddOrUpdateMemberInfoFromLogaToDB takes.
    ''' Validation failures show a dialog. Transport and JSON failures only log and return.
    ''' </summary>
    Friend Function AddMemberToLoga(ByVal clsVariable As ClassGlobalVariable, ByVal apiType As Integer, _
                                       ByVal memberCode As String, ByVal mobileNo As String, ByVal firstName As String, ByVal lastName As String, ByVal birthDay As Date, ByVal address As String, _
                                       ByRef resultMemberInfo As iNetLoga_MemberInfo_Data, ByRef resultText As String) As Boolean
        Dim result As Boolean
        Dim birthDayString, processResultText As String
        Dim url, postValueString, jsonResultString As String

        If LogInOrLogOutFromLoga(clsVariable, iNetLogaAPI_APIType.LogIn, resultText) = False Then
            Return False

        End If

        WriteiNetLogaLogFile(clsVariable, "iNetLoga - " & "Add New Member", "")

        url = GetiNetLogaAPIFullURL(clsVariable, apiType)

        Select Case apiType
            Case iNetLogaAPI_APIType.AddMember
                postValueString = "uuid=" & clsVariable.iNetLoga_Config.UUID & "&token=" & clsVariable.iNetLoga_Config.Token & _
                                  "&card_id=" & clsVariable.iNetLoga_Config.CardID & "&pcard_id=" & Net.WebUtility.UrlEncode(memberCode) & _
                                  "&mobile=" & Net.WebUtility.UrlEncode(mobileNo) & "&fname=" & Net.WebUtility.UrlEncode(firstName) & _
                                  "&lname=" & Net.WebUtility.UrlEncode(lastName)
                ' Date.MinValue stands for no birthday, and the field is then left out. Otherwise
                ' an invariant yyyy-MM-dd form is used, so 5 March 1990 is sent as 1990-03-05
                ' whatever the culture.
                If birthDay <> Date.MinValue Then
                    birthDayString = birthDay.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
                    postValueString = postValueString & "&birthday=" & birthDayString
                End If
                ' An empty address is left out of the body rather than sent as an empty field.
                If address <> "" Then
                    postValueString = postValueString & "&address=" & Net.WebUtility.UrlEncode(address)
                End If

                ' A fixed remark is added to every member created through this call.
                postValueString = postValueString & "&remark=add from POS"

            Case Else
                resultText = "Invalid API Function (AddNewMember : APIType = " & apiType

                WriteiNetLogaLogFile(clsVariable, "iNetLog - Add New Member - Failed : " & resultText, " ")

                Return False

        End Select

        jsonResultString = ""
        processResultText = ""
        result = POSTDataToiNetLogaWebServiceAndSaveLogInfo(clsVariable, apiType, url, postValueString, jsonResultString, processResultText)
        If result = False Then
            WriteiNetLogaLogFile(clsVariable, "iNetLog - Add New Member - Failed : " & processResultText, " ")

            Return False

        End If


        Dim serializer As System.Web.Script.Serialization.JavaScriptSerializer
        serializer = New System.Web.Script.Serialization.JavaScriptSerializer()

        Dim logaResponse As iNetLoga_Result_MemberInfo_Data
        Try
            logaResponse = serializer.Deserialize(Of iNetLoga_Result_MemberInfo_Data)(jsonResultString)

        Catch ex As Exception
            processResultText = "Deserialize JSon Failed : " & ex.ToString
            WriteiNetLogaLogFile(clsVariable, processResultText, " ")
            resultText = processResultText

            Return False

        End Try

        processResultText = ""
        If ValidateReturnCodeAndMessage(logaResponse.code, logaResponse.msg, apiType, processResultText) = False Then
            WriteiNetLogaLogFile(clsVariable, "iNetLog - Add New Member - Failed : Code = " & logaResponse.code & " : msg = " & logaResponse.msg, " ")
            POSFrontAuthorizeAndMessage.MessageDialog(processResultText, "", MessageBoxIcon.Exclamation)

            resultText = processResultText
            Return False

        End If

        resultMemberInfo = logaResponse.data

        WriteiNetLogaLogFile(clsVariable, "iNetLog - Add New Member - Finish", " ")


        resultText = ""
        Return True


    End Function

    ''' <summary>
    ''' Maps a reply code to success or to user-facing text. Only RESULT_MESSAGE_OK returns True,
    ''' with empty resultText. Error, invalid-input and unlisted codes pass the server's message
    ''' through. Already-exists, not-found and duplicate-mobile codes use localized texts instead.
    ''' </summary>
    Private Function ValidateReturnCodeAndMessage(ByVal code As String, ByVal message As String, _
                                                  ByVal apiType As Integer, _
                                                  ByRef resultText As String) As Boolean
        Select Case code
            Case iNetLogaTypeClass.RESULT_MESSAGE_OK
                'Pass, continue to next step
                resultText = ""
                Return True

            Case iNetLogaTypeClass.RESULT_MESSAGE_ERROR
                resultText = message
                Return False

            Case iNetLogaTypeClass.RESULT_MESSAGE_INVALIDINPUT
                resultText = message
                Return False

            Case iNetLogaTypeClass.RESULT_MESSAGE_MEMBERALREADYEXIST
                resultText = POSLanguageFunction.GetLanguageText(80, 2, "สมาชิกนี้มีอยู่แล้ว")
                Return False

            Case iNetLogaTypeClass.RESULT_MESSAGE_MEMBERNOTFOUND
                resultText = POSLanguageFunction.GetLanguageText(80, 3, "ไม่พบข้อมูลสมาชิกที่ค้นหา")
                Return False

            Case iNetLogaTypeClass.RESULT_MESSAGE_MOBILENUMBERALREADYEXIST
                resultText = POSLanguageFunction.GetLanguageText(80, 4, "เบอร์มือถือนี้มีอยู่ในระบบแล้ว")
                Return False

            Case iNetLogaTypeClass.RESULT_MESSAGE_INVALIDUSERNAMEPASSWORD
                ' A credentials code during login or logout gets a fixed English message. The same
                ' code on any other call passes through the server's message.
                Select Case apiType
                    Case iNetLogaAPI_APIType.LogIn, iNetLogaAPI_APIType.LogOut
                        resultText = "Invalid User Name or Password to link to Loga system."
                        Return False

                    Case Else
                        resultText = message
                        Return False

                End Select

            Case Else
                resultText = message
                Return False

        End Select

    End Function

    ''' <summary>
    ''' Performs one form-encoded UTF-8 POST and returns the raw reply text in jsonResultString. It
    ''' logs the URL, the masked body and the masked reply. A WebException becomes a status-based
    ''' message through GetiNetLogaErrorMessageFromWebException. Any other exception becomes a
    ''' localized connection-problem text. Both return False, leaving jsonResultString untouched.
    ''' </summary>
    Private Function POSTDataToiNetLogaWebServiceAndSaveLogInfo(ByVal clsVariable As ClassGlobalVariable, ByVal apiType As Integer, ByVal url As String, _
                                               ByVal POSTValueString As String, ByRef jsonResultString As String, ByRef resultText As String) As Boolean
        Dim nowDateString As String
        nowDateString = pRoMiSeUtil.FormatDateTimeForMySQL(POSDBSQLFront.POSUtilSQL.GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))

        Dim client As New System.Net.WebClient
        ' The form content type matches the "key=value&key=value" bodies built by the callers.
        client.Headers("Content-type") = "application/x-www-form-urlencoded"
        client.Encoding = System.Text.Encoding.UTF8

        Dim response As String
        Dim logDataString As String

        '20211025 print iNetLoga link Type
        logDataString = "iNetLogaURL : " & url
        WriteiNetLogaLogFile(clsVariable, logDataString, "")

        logDataString = "POST Value : " & MaskSecretsForLog(POSTValueString)
        Select Case apiType
            ' Login and logout bodies already carry the uuid, so it is added to the log only for
            ' the other call types.
            Case iNetLogaAPI_APIType.LogIn, iNetLogaAPI_APIType.LogOut

            Case Else
                logDataString &= " : UUID = " & clsVariable.iNetLoga_Config.UUID

        End Select
        WriteiNetLogaLogFile(clsVariable, logDataString, "")

        Try
            ' WebClient throws a WebException with ProtocolError status for non-success HTTP
            ' codes, so such replies reach the first Catch and never become jsonResultString.
            response = client.UploadString(url, "POST", POSTValueString)
            logDataString = "Result : " & MaskSecretsForLog(response)
            WriteiNetLogaLogFile(clsVariable, logDataString, "")

        Catch wEx As System.Net.WebException
            ' The numeric status value and the full exception text go only to the log; the caller
            ' gets the shorter mapped message.
            response = CInt(wEx.Status) & " : " & wEx.ToString

            WriteiNetLogaLogFile(clsVariable, response, "")

            resultText = GetiNetLogaErrorMessageFromWebException(wEx, apiType)
            Return False

        Catch ex As Exception
            response = "OtherException : " & ex.ToString
            WriteiNetLogaLogFile(clsVariable, response, "")
            resultText = POSLanguageFunction.GetLanguageText(80, 1, "พบปัญหาการเชื่อมต่อ กรุณาตรวจสอบการตั้งค่ากับ Loga")

            Return False

        End Try

        jsonResultString = response
        resultText = ""
        Return True

    End Function

    ''' <summary>
    ''' Hides credentials before text reaches the log. The first pattern replaces everything after
    ''' pass= or token= up to the next '&amp;', so "uuid=ab&amp;token=XYZ&amp;card_id=1" becomes
    ''' "uuid=ab&amp;token=****&amp;card_id=1". The second pattern does the same for a JSON
    ''' "token":"..." pair in a reply. A Nothing input is returned as it is. The first pattern has
    ''' no anchor, so any key ending in pass or token is masked as well.
    ''' </summary>
    Private Function MaskSecretsForLog(ByVal logText As String) As String
        If logText Is Nothing Then
            Return logText
        End If

        logText = System.Text.RegularExpressions.Regex.Replace(logText, "(pass|token)=[^&]*", "$1=****")
        Return System.Text.RegularExpressions.Regex.Replace(logText, """token""\s*:\s*""[^""]*""", """token"":""****""")

    End Function

    ''' <summary>
    ''' Builds the message for a failed request. With ProtocolError status the HTTP code decides:
    ''' 412 gives the localized token text plus " (Code : 412) ", and any other code gives the
    ''' number and description, such as "500 : Internal Server Error". Other statuses, such as a
    ''' timeout or a name-resolution failure, return the exception's own message. The inner Select
    ''' has only a default branch, so apiType does not change the result.
    ''' </summary>
    Private Function GetiNetLogaErrorMessageFromWebException(ByVal wEx As System.Net.WebException, ByVal apiType As Integer) As String
        Dim msg As String

        If wEx.Status = Net.WebExceptionStatus.ProtocolError Then
            Dim statusCode As String
            statusCode = CStr(CInt(DirectCast(wEx.Response, System.Net.HttpWebResponse).StatusCode))

            Select Case statusCode
                Case "412"
                    msg = POSLanguageFunction.GetLanguageText(72, 15, "Token ไม่ถูกต้อง") & " (Code : " & statusCode & ") "
                    Return msg

                Case Else
                    Select Case apiType
                        Case Else 'default
                            msg = CInt(DirectCast(wEx.Response, System.Net.HttpWebResponse).StatusCode) & " : " & _
                                  DirectCast(wEx.Response, System.Net.HttpWebResponse).StatusDescription

                    End Select
            End Select

        Else
            msg = wEx.Message
        End If

        Return msg
    End Function

    ''' <summary>
    ''' Returns the MD5 digest of the UTF-8 bytes as lowercase hex. The "x2" format pads each byte
    ''' to two digits, so byte 0x0A becomes "0a" and the 16-byte digest always gives 32 characters.
    ''' </summary>
    Friend Function ConvertStringToMD5Hash(ByVal clsVariable As ClassGlobalVariable, ByVal convertString As String) As String
        Dim MD5CSP As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()

        Dim bytes As Byte() = MD5CSP.ComputeHash( _
            System.Text.Encoding.UTF8.GetBytes(convertString))

        Dim Hash As String = ""
        Dim i As Integer
        For i = 0 To bytes.Length - 1
            Hash += bytes(i).ToString("x2")
        Next

        Return Hash

    End Function


    ''' <summary>
    ''' Writes member data from the web service into the local tables. An addUpdateMemberID of -1
    ''' inserts a new member under a freshly allocated ID and returns that ID through the same
    ''' parameter. Any other value updates that member. The member row and the card link row are
    ''' written in one serializable transaction. Any exception rolls both back and returns False.
    ''' </summary>
    Friend Function AddOrUpdateMemberInfoFromLogaToDB(ByVal clsVariable As ClassGlobalVariable, ByVal logaMemberInfo As iNetLoga_MemberInfo_Data, ByRef addUpdateMemberID As Integer) As Boolean
        Dim newMemberID, memberGroupID, loginGroupCode, intMemberSex As Integer
        Dim memberMobile, memberAddress1, memberAddress2 As String
        Dim birthDay As Date
        Dim memberBirthdayString, nowDateString As String
        Dim posMySQLTran As MySql.Data.MySqlClient.MySqlTransaction

        '20230321 LogaLevel
        If logaMemberInfo.level Is Nothing Then
            ' A missing level becomes 0, so IsNumeric below passes and the member maps to the
            ' group for level code 0.
            logaMemberInfo.level = 0
        End If

        If IsNumeric(logaMemberInfo.level) Then
            ' A non-numeric level also falls back to code 0. The lookup below turns that code into
            ' a local member group ID.
            loginGroupCode = CInt(logaMemberInfo.level)

        Else
            loginGroupCode = 0

        End If

        memberGroupID = iNetLogaSQL.GetMemberGroupIDFromLogaLevelID(clsVariable.POSDBUtil, clsVariable.POSConn, loginGroupCode)

        '===============================================================================
        If addUpdateMemberID = -1 Then
            ' A new ID is allocated only for an insert. For an update newMemberID is never used.
            newMemberID = pRoMiSeIDAndCode.pRoMiSeIDAndCode.GetNewID(clsVariable.POSDBUtil, clsVariable.POSConn, clsUtilData.POSShopID, pRoMiSeIDAndCode.pRoMiSeIDAndCode.IDRangeType.rMemberID)
        End If
        ' The normalized number, with +66 replaced by 0, is passed in two argument positions of
        ' the insert and update calls below.
        memberMobile = GetMobileNoFromLogaMemberInfo(clsVariable, logaMemberInfo.user_info.tel)

        memberAddress1 = ""
        memberAddress2 = ""

        GetAddressFromLogaMemberInfo(clsVariable, logaMemberInfo, memberAddress1, memberAddress2)
        birthDay = GetBirthDayFromLogaMemberInfo(clsVariable, logaMemberInfo)
        If birthDay = Date.MinValue Then
            ' The literal text NULL is handed to the SQL helpers in place of a formatted date when
            ' no valid birthday was found.
            memberBirthdayString = "NULL"
        Else
            memberBirthdayString = FormatDateForMySQL(birthDay)
        End If

        ' A missing mail is turned into an empty string so that the SQL helpers always receive
        ' text.
        If logaMemberInfo.user_info.mail Is Nothing Then
            logaMemberInfo.user_info.mail = ""
        End If

        If logaMemberInfo.user_info.gender Is Nothing Then
            logaMemberInfo.user_info.gender = ""
        End If
        ' UCase makes the match case-insensitive, so "Male", "male" and "MALE" all give 1. Any
        ' other value, including an empty one, gives 0.
        Select Case UCase(logaMemberInfo.user_info.gender)
            Case "MALE"
                intMemberSex = 1

            Case "FEMALE"
                intMemberSex = 2

            Case Else
                intMemberSex = 0

        End Select

        ' The timestamp comes from the database server's clock, not from the POS machine.
        nowDateString = FormatDateTimeForMySQL(POSDBSQLFront.POSUtilSQL.GetServerCurrentDateTime(clsVariable.POSDBUtil, clsVariable.POSConn))

        posMySQLTran = clsVariable.POSConn.BeginTransaction(IsolationLevel.Serializable)
        Try
            If addUpdateMemberID = -1 Then
                iNetLogaSQL.AddNewMemberDataFromiNetLoga(clsVariable.POSDBUtil, clsVariable.POSConn, posMySQLTran, newMemberID, memberGroupID, memberMobile, intMemberSex, logaMemberInfo.user_info.fname, logaMemberInfo.user_info.lname, memberAddress1, memberAddress2, memberMobile, logaMemberInfo.user_info.mail, memberBirthdayString, clsUtilData.POSShopID, clsUtilData.POSStaffData.iStaffID, nowDateString)

                addUpdateMemberID = newMemberID

            Else
                iNetLogaSQL.UpdateMemberDataFromiNetLoga(clsVariable.POSDBUtil, clsVariable.POSConn, posMySQLTran, addUpdateMemberID, memberGroupID, memberMobile, intMemberSex, logaMemberInfo.user_info.fname, logaMemberInfo.user_info.lname, memberAddress1, memberAddress2, memberMobile, logaMemberInfo.user_info.mail, memberBirthdayString, clsUtilData.POSStaffData.iStaffID, nowDateString)

            End If

            ' Missing card identifiers are stored as empty strings in the link row.
            If logaMemberInfo.card.uid Is Nothing Then
                logaMemberInfo.card.uid = ""
            End If
            If logaMemberInfo.card.pcard_id Is Nothing Then
                logaMemberInfo.card.pcard_id = ""
            End If
            iNetLogaSQL.AddUpdateLogaMemberLink(clsVariable.POSDBUtil, clsVariable.POSConn, posMySQLTran, addUpdateMemberID, logaMemberInfo.card.pcard_id, logaMemberInfo.card.uid, nowDateString)

            posMySQLTran.Commit()

        Catch ex As Exception
            ' The rollback undoes both the member row and the link row, and the exception itself
            ' is not logged.
            posMySQLTran.Rollback()

            Return False

        End Try

        Return True


    End Function

    ''' <summary>
    ''' Reads a member's current point balance by looking the member up by mobile number. It returns
    ''' True with 0 points when the member row is missing or has no mobile. Only a failed search
    ''' returns False. Dialogs are suppressed, so errors arrive only through resultText.
    ''' </summary>
    Friend Function GetCurrentRewardPointFromLoga(ByVal clsVariable As ClassGlobalVariable, ByVal memberID As Integer, ByRef currentPoint As Decimal, ByRef resultText As String) As Boolean
        Dim resultTable As DataTable
        Dim logaMemberInfo As iNetLoga_MemberInfo_Data

        resultText = ""
        currentPoint = 0.0

        resultTable = POSDBSQLFront.POSMemberStaff.GetMemberDetail(clsVariable.POSDBUtil, clsVariable.POSConn, memberID)
        If resultTable.Rows.Count = 0 Then
            Return True

        End If
        If IsDBNull(resultTable.Rows(0)("MemberMobile")) = True Then
            ' DBNull is replaced in the in-memory row only, so the string comparison below does
            ' not fail; the database is not changed.
            resultTable.Rows(0)("MemberMobile") = ""
        End If
        If resultTable.Rows(0)("MemberMobile") = "" Then
            Return True
        End If

        logaMemberInfo = New iNetLoga_MemberInfo_Data()

        ' The mobile number goes through both search attempts, first as cuid and then as
        ' plastic_ident.
        If SearchMemberFromLoga(clsVariable, iNetLogaAPI_APIType.SearchMember, resultTable.Rows(0)("MemberMobile"), False, logaMemberInfo, resultText) = False Then
            Return False
        End If

        ' point.now of the found member is the balance returned.
        currentPoint = logaMemberInfo.point.now

        Return True

    End Function

    ''' <summary>
    ''' Turns a number in +66 country-code form into local form by replacing the prefix with 0, so
    ''' "+6612345" becomes "012345". Any other input is returned unchanged.
    ''' </summary>
    Friend Function GetMobileNoFromLogaMemberInfo(ByVal clsVariable As ClassGlobalVariable, ByVal logaMobileNo As String) As String
        Dim startChar3 As String

        startChar3 = Mid(logaMobileNo, 1, 3)
        Select Case startChar3
            Case "+66"
                Return "0" & Mid$(logaMobileNo, 4)

            Case Else
                Return logaMobileNo

        End Select

    End Function

    ''' <summary>
    ''' An address under 255 characters goes whole into address1. A longer one is split just after
    ''' its last space within the first 255 characters, with address2 taking at most 255 characters
    ''' after it. With no space there, a 600-character address gives 255 + 255 characters and the
    ''' rest is dropped.
    ''' </summary>
    Friend Sub GetAddressFromLogaMemberInfo(ByVal clsVariable As ClassGlobalVariable, ByVal logaMemberInfo As iNetLoga_MemberInfo_Data, _
                                            ByRef address1 As String, ByRef address2 As String)
        Dim logaAddress As String
        Dim spacePos As Integer

        address1 = ""
        address2 = ""

        logaAddress = logaMemberInfo.user_info.address

        ' In VB, a Nothing string compares equal to "", so a missing address also leaves both
        ' parts empty.
        If logaAddress = "" Then
            'Pass return space value

        ElseIf Len(logaAddress) < 255 Then
            address1 = logaAddress
            address2 = ""

        Else
            ' InStrRev searches backward from position 255. For example, a 300-character address
            ' with its last such space at 200 gives a 200-character address1 that ends in that
            ' space, and address2 takes characters 201 to 300.
            spacePos = InStrRev(logaAddress, " ", 255)
            If spacePos = 0 Then
                address1 = Mid$(logaAddress, 1, 255)
                address2 = Mid$(logaAddress, 256, 255)
            Else
                address1 = Mid$(logaAddress, 1, spacePos)
                address2 = Mid$(logaAddress, spacePos + 1, 255)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the birthday field, which is declared as Object. Only a JSON object, which
    ''' JavaScriptSerializer delivers as Dictionary(Of String, Object), is accepted. Null, a string
    ''' or any other shape gives Date.MinValue, which callers treat as no birthday.
    ''' </summary>
    Friend Function GetBirthDayFromLogaMemberInfo(ByVal clsVariable As ClassGlobalVariable, ByVal logaMemberInfo As iNetLoga_MemberInfo_Data) As Date
        Dim logaBirthDayArray As Dictionary(Of String, Object)
        Dim iDay, iMonth, iYear As Integer
        Dim tempDate As Date

        If logaMemberInfo.user_info.birthday Is Nothing Then
            Return Date.MinValue
        End If

        If logaMemberInfo.user_info.birthday.GetType Is GetType(Dictionary(Of String, Object)) Then
            logaBirthDayArray = CType(logaMemberInfo.user_info.birthday, Dictionary(Of String, Object))
            Try
                iYear = CInt(logaBirthDayArray("year"))
                iMonth = CInt(logaBirthDayArray("month"))
                iDay = CInt(logaBirthDayArray("day"))

            Catch ex As Exception
                ' A missing key or an unconvertible value zeroes all three parts, so the Date
                ' constructor below throws and Date.MinValue is returned.
                iYear = 0
                iMonth = 0
                iDay = 0

            End Try

            Try
                ' An impossible date also throws, for example year 1990, month 2, day 30, so it
                ' gives Date.MinValue instead of a shifted date.
                tempDate = New Date(iYear, iMonth, iDay)

                Return tempDate

            Catch ex As Exception
                Return Date.MinValue

            End Try

        Else
            Return Date.MinValue

        End If


    End Function

    ''' <summary>
    ''' Every entry in this module goes to the same "iNetLogaLinkLog" log through the shared util
    ''' writer, and the helper's Boolean result is returned as it is. Callers in this module ignore
    ''' it.
    ''' </summary>
    Friend Function WriteiNetLogaLogFile(ByVal clsVariable As ClassGlobalVariable, ByVal logHeader As String, ByVal logDetail As String) As Boolean
        Return clsUtilData.WriteOtherDataToLogFile(logHeader, logDetail, "iNetLogaLinkLog")

    End Function

End Module
