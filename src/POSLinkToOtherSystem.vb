Imports pRoMiSeUtil
Imports POSMySQL
Imports POSMySQL.POSControl
Imports MySql.Data.MySqlClient
Imports POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage
Imports FrontUtil
Imports POSTypeClass

''' <summary>
''' Single entry point the POS front end uses to reach the BuzzeBee, Value-Design and iNetLoga
''' links. It holds which links are enabled and passes one shared settings object to every dialog
''' and link module it calls.
''' </summary>
Public Class POSLinkToOtherSystem

    ''' <summary>
    ''' Set only by the constructor, from the SystemTypeID rows of the available-feature table.
    ''' Callers read these flags to decide whether to offer each link.
    ''' </summary>
    Public HasBuzzeBeeFeature As Boolean
    Public HasValueDesignCashCardFeature As Boolean
    Public HasiNetLogaFeature As Boolean
    ''' <summary>
    ''' Shared state handed to every form and link module below. It carries the database utility and
    ''' connection, plus the per-link config objects that the constructor fills in.
    ''' </summary>
    Dim clsVariable As ClassGlobalVariable

    ''' <summary>
    ''' All three flags start False and are switched on only for SystemTypeID values that appear in
    ''' the table. A failed feature query therefore leaves every link disabled.
    ''' </summary>
    Public Sub New(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection, ByVal shopID As Integer, ByVal computerID As Integer)
        clsVariable = New ClassGlobalVariable(dbUtil, conn)

        HasBuzzeBeeFeature = False
        HasValueDesignCashCardFeature = False
        HasiNetLogaFeature = False
        ' LinkToSQL turns query errors into an empty table. In that case the loop below runs zero
        ' times.
        Dim availableFeature As DataTable = LinkToSQL.GetAvailableOtherSystemFeature(dbUtil, conn)
        Dim i As Integer

        For i = 0 To availableFeature.Rows.Count - 1
            ' Only SystemTypeID 1, 2 and 3 are recognised, and other values are ignored. A
            ' duplicate row for the same type sets the flag again and reloads that config.
            Select Case availableFeature.Rows(i)("SystemTypeID")
                Case 1
                    HasBuzzeBeeFeature = True
                    ' Each link's config is assigned only when its feature row exists. The
                    ' Check...ConfigSetting methods later read these config objects.
                    clsVariable.BuzzeBee_Config = BuzzeBeeConfig_Data.NewConfigData(dbUtil, conn, shopID, computerID)
                Case 2
                    HasValueDesignCashCardFeature = True
                    clsVariable.ValueDesign_Config = ValueDesignConfig_Data.NewConfigData(dbUtil, conn, shopID, computerID)
                Case 3
                    HasiNetLogaFeature = True
                    clsVariable.iNetLoga_Config = iNetLogaConfig_Data.NewConfigData(dbUtil, conn, shopID, computerID)
            End Select
        Next
    End Sub

#Region "BuzzeBee"

    ''' <summary>
    ''' Pays part of the bill through a BuzzeBee wallet. It checks the config first, then opens
    ''' either the manual or the normal payment dialog, depending on the selected pay type. The
    ''' caller's payment list is replaced only when the dialog is confirmed.
    ''' </summary>
    Public Function BuzzeBee_PayByWallet(ByVal transDetail As Data_TransactionDetail, ByVal payPrice As Decimal, ByVal dtPayType As DataTable, ByVal authoStaffID As Integer, ByVal authoReason As String, ByVal selPaymentIndex As Integer, ByRef arrayCurrentPayment As List(Of PaymentDetail_Data)) As Boolean
        If Me.BuzzeBee_CheckValidConfigSetting = False Then
            Return False
        End If
        ' selPaymentIndex is a row index into dtPayType. The PayTypeID of that row selects the
        ' check-code condition.
        Dim dt As DataTable = BuzzeBeeMySQL.GetPayTypeCheckCodeCondition(clsVariable.POSDBUtil, clsVariable.POSConn, dtPayType.Rows(selPaymentIndex)("PayTypeID"))
        Dim isManualCheckCode As Boolean

        ' If no condition row is found, the normal dialog is used. Otherwise, IsManualPayment = 1
        ' picks the manual dialog and any other value picks the normal one.
        If dt.Rows.Count = 0 Then
            isManualCheckCode = False
        Else
            If dt.Rows(0)("IsManualPayment") = 1 Then
                isManualCheckCode = True
            Else
                isManualCheckCode = False
            End If
        End If
        If Not isManualCheckCode Then
            ' The dialog receives the current payment list so it can build on it. After a cancel,
            ' the caller's list is left as it was.
            Dim frmPay As New frmPayByBuzzeBeePayment(clsVariable, transDetail, payPrice, dtPayType, selPaymentIndex, arrayCurrentPayment, authoStaffID, authoReason)
            frmPay.ShowDialog()
            If frmPay.ClickCancel Then
                Return False
            Else
                ' The ByRef list now refers to the dialog's ArrayPaymentDetail.
                arrayCurrentPayment = frmPay.ArrayPaymentDetail
                Return True
            End If
        Else
            Dim frmPay As New frmPayByManualBuzzeBeePayment(clsVariable, transDetail, payPrice, dtPayType, selPaymentIndex, arrayCurrentPayment, authoStaffID, authoReason)
            frmPay.ShowDialog()
            If frmPay.ClickCancel Then
                Return False
            Else
                arrayCurrentPayment = frmPay.ArrayPaymentDetail
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Opens a dialog to obtain a redeem-point reference number for the given price group. If the
    ''' config check fails, referenceNo is not touched. Otherwise it is cleared first, so a
    ''' cancelled dialog leaves it empty.
    ''' </summary>
    Public Function BuzzeBee_GetReferenceFromRedeemPoint(ByVal transDetail As Data_TransactionDetail, ByVal priceGroupID As Integer, ByRef referenceNo As String) As Boolean
        If Me.BuzzeBee_CheckValidConfigSetting = False Then
            Return False
        End If
        referenceNo = ""
        Dim frm As New frmInsertReferenceFromBuzzeBee(clsVariable, transDetail, priceGroupID)
        frm.ShowDialog()
        If frm.ClickCancel Then
            Return False
        Else
            referenceNo = frm.ReferenceNo
            Return True
        End If
    End Function

    ''' <summary>
    ''' Every BuzzeBee action except the reference lookup's clear step is gated by this check. If
    ''' any of the five settings is an empty string, a localised warning is shown and False is
    ''' returned.
    ''' </summary>
    Private Function BuzzeBee_CheckValidConfigSetting() As Boolean
        If clsVariable.BuzzeBee_Config.WS_Token = "" Or _
                clsVariable.BuzzeBee_Config.WS_URL = "" Or _
                clsVariable.BuzzeBee_Config.BrandID = "" Or _
                clsVariable.BuzzeBee_Config.BranchID = "" Or clsVariable.BuzzeBee_Config.TerminalID = "" Then
            ' GetLanguageText takes a section and an item number, and uses the literal text as its
            ' default.
            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(72, 12, "ไม่พบการตั้งค่าที่ใช้สำหรับการเชื่อมต่อไปยังระบบของ BuzzeBee กรุณาตรวจสอบการค่าอีกครั้ง"), POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' The void is done by SendDataToBuzzeBeeModule after the config check passes. The module's
    ''' success flag and resultText are passed straight back.
    ''' </summary>
    Public Function BuzzeBee_VoidPayment(ByVal transID As Integer, ByVal transComID As Integer, ByRef resultText As String) As Boolean
        If Me.BuzzeBee_CheckValidConfigSetting = False Then
            Return False
        End If
        Return SendDataToBuzzeBeeModule.VoidPayment(clsVariable, transID, transComID, resultText)
    End Function

    ''' <summary>
    ''' Identifies the transaction by TransactionID and ComputerID from transDetail. buzzeBeeTransID
    ''' selects which BuzzeBee payment to remove.
    ''' </summary>
    Public Function BuzzeBee_DeletePaymentFromPaymentList(ByVal transDetail As Data_TransactionDetail, ByVal paymentAmount As Decimal, ByVal buzzeBeeTransID As String, ByRef resultText As String) As Boolean
        If Me.BuzzeBee_CheckValidConfigSetting = False Then
            Return False
        End If

        Return SendDataToBuzzeBeeModule.DeletePayment(clsVariable, transDetail.TransactionID, transDetail.ComputerID, paymentAmount, buzzeBeeTransID, resultText)
    End Function

#End Region

#Region "Value-Design"

    ''' <summary>
    ''' Opens the top-up dialog. The only outcome reported to the caller is whether the dialog was
    ''' cancelled.
    ''' </summary>
    Public Function ValueDesign_Topup(ByVal transDetail As Data_TransactionDetail, ByVal orderID As Integer, ByVal dtPrepaidProduct As DataTable, ByVal addAmount As Decimal, ByVal salePrice As Decimal, ByRef resultText As String) As Boolean
        If Me.ValueDesign_CheckValidConfigSetting = False Then
            Return False
        End If
        Dim prepaidAmount As Decimal
        ' Reads only the first row of dtPayType's prepaid product table, so dtPrepaidProduct must
        ' contain at least one row. For example, AddPrepaidAmount 500 with addAmount 2 gives a
        ' top-up of 1000.
        prepaidAmount = CDec(dtPrepaidProduct.Rows(0)("AddPrepaidAmount") * addAmount)
        Dim frm As New frmValueDesignTopupCashCard(clsVariable, dtPrepaidProduct, prepaidAmount, salePrice, transDetail, orderID)
        frm.ShowDialog()
        If frm.ClickCancel Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Works like the BuzzeBee wallet payment but has a single dialog. On confirm, the ByRef list
    ''' is swapped for the dialog's ArrayPaymentDetail; on cancel, it is left unchanged.
    ''' </summary>
    Public Function ValueDesign_PayByCashCard(ByVal transDetail As Data_TransactionDetail, ByVal payPrice As Decimal, ByVal dtPayType As DataTable, ByVal authoStaffID As Integer, ByVal authoReason As String, ByVal selPaymentIndex As Integer, ByRef arrayCurrentPayment As List(Of PaymentDetail_Data)) As Boolean
        If Me.ValueDesign_CheckValidConfigSetting = False Then
            Return False
        End If

        Dim frmPay As New frmPayByValueDesignCashCard(clsVariable, transDetail, payPrice, dtPayType, selPaymentIndex, arrayCurrentPayment, authoStaffID, authoReason)
        frmPay.ShowDialog()
        If frmPay.ClickCancel Then
            Return False
        Else
            arrayCurrentPayment = frmPay.ArrayPaymentDetail
            Return True
        End If

    End Function

    ''' <summary>
    ''' The host address, port and terminal ID are all held as strings. If any one of them is empty,
    ''' the user is warned and every guarded Value-Design call stops.
    ''' </summary>
    Private Function ValueDesign_CheckValidConfigSetting() As Boolean
        If clsVariable.ValueDesign_Config.Host_IPAddress = "" Or _
                clsVariable.ValueDesign_Config.Host_PortNo = "" Or _
                clsVariable.ValueDesign_Config.TerminalID = "" Then
            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(73, 2, "ไม่พบการตั้งค่าที่ใช้สำหรับการเชื่อมต่อไปยังระบบของ ValueDesing กรุณาตรวจสอบการค่าอีกครั้ง"), POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function

    Public Function ValueDesign_GetTopupOrPaymentLogForVoid(ByVal transID As Integer, ByVal transComID As Integer) As DataTable
        ' A failed read is passed on: an empty table would void nothing and report success.
        Return ValueDesignSQL.GetTopupOrPaymentLogForVoid(clsVariable.POSDBUtil, clsVariable.POSConn, transID, transComID)
    End Function

    ''' <summary>
    ''' Voids the Value-Design activity described by the log rows, typically taken from
    ''' ValueDesign_GetTopupOrPaymentLogForVoid.
    ''' </summary>
    Public Function ValueDesign_VoidTopupOrUseCashCard(ByVal transID As Integer, ByVal transComID As Integer, ByVal dtValueDesignTopupOrPayment As DataTable, ByRef resultText As String) As Boolean
        ' When there is nothing to void, the method reports success with an empty resultText
        ' before checking the config. A bill without Value-Design activity therefore voids even
        ' when the link is not configured.
        If dtValueDesignTopupOrPayment.Rows.Count = 0 Then
            resultText = ""
            Return True
        End If
        If Me.ValueDesign_CheckValidConfigSetting = False Then
            Return False
        End If

        Return VDLinkModule.VoidValueDesignTopupAndUseCashCard(clsVariable, transID, transComID, dtValueDesignTopupOrPayment, resultText)
    End Function

    ''' <summary>
    ''' Loads the top-up log rows that belong to the deleted order group, then reuses the same void
    ''' routine as a full bill void. An empty result is treated as success without contacting the
    ''' host.
    ''' </summary>
    Public Function ValueDesign_DeleteTopupOrder(ByVal transID As Integer, ByVal transComID As Integer, ByVal groupOfDeleteOrder As String, ByRef resultText As String) As Boolean
        Dim dt As DataTable = ValueDesignSQL.GetTopupLogForDeleteOrder(clsVariable.POSDBUtil, clsVariable.POSConn, transID, transComID, groupOfDeleteOrder)
        If dt.Rows.Count = 0 Then
            resultText = ""
            Return True
        End If
        If Me.ValueDesign_CheckValidConfigSetting = False Then
            Return False
        End If

        Return VDLinkModule.VoidValueDesignTopupAndUseCashCard(clsVariable, transID, transComID, dt, resultText)
    End Function

    Public Function ValueDesign_DeletePaymentFromPaymentList(ByVal transDetail As Data_TransactionDetail, ByVal cardNo As String, ByVal paymentAmount As Decimal, ByVal vdUsePOSNo As String, ByVal vdUseTransNo As String, ByRef resultText As String) As Boolean
        If Me.ValueDesign_CheckValidConfigSetting = False Then
            Return False
        End If

        ' A fresh object is passed in to receive card data from the cancel call. It is not
        ' returned to the caller; only the success flag and resultText come back.
        Dim vdCash As New ValueDesign_CashCard_Data
        Return VDLinkModule.CancelUseCashCard(clsVariable, transDetail.TransactionID, transDetail.ComputerID, cardNo, paymentAmount, vdUsePOSNo, vdUseTransNo, vdCash, resultText)
    End Function

    ''' <summary>
    ''' Unlike the payment and void methods, this one and the two that follow run without the config
    ''' check.
    ''' </summary>
    Public Sub ValueDesign_CheckBalance()
        Dim frm As New frmValueDesignCashCardCheckBalance(clsVariable)
        frm.ShowDialog()
    End Sub

    Public Function ValueDesign_CanPayThisPayment(ByVal transDetail As Data_TransactionDetail, ByVal dtPayType As DataTable, ByVal payIndex As Integer) As Boolean
        Return VDLinkModule.CanThisTransactionPayByValueDesignCashCard(clsVariable, transDetail.TransactionID, transDetail.ComputerID, dtPayType, payIndex)
    End Function

    ''' <summary>
    ''' Runs inside the caller's open database transaction, so its writes commit or roll back with
    ''' the rest of the bill. hasToUpdateCardNoToWebService is an output set by the module.
    ''' </summary>
    Public Sub ValueDesign_FinalizeCashCardData(ByVal dbTrans As MySqlTransaction, ByVal transID As Integer, ByVal transComID As Integer, ByVal receiptNo As String, ByVal staffID As Integer, ByVal updateDate As String, ByRef hasToUpdateCardNoToWebService As Boolean)
        VDLinkModule.FinalizeCashCardData(clsVariable, dbTrans, transID, transComID, receiptNo, staffID, updateDate, hasToUpdateCardNoToWebService)
    End Sub

    Public Function ValueDesign_CashCardInfoForPrintReceipt(ByVal transID As Integer, ByVal transComID As Integer, ByVal isForVoid As Boolean) As DataTable
        Dim txtType As String
        If isForVoid Then
            ' Joins two function-type constants with ", " into a list that the receipt query
            ' filters on. Void receipts use the cancel-top-up and cancel-use types, and normal
            ' receipts use the top-up and use types.
            txtType = ValueDesignTypeClass.FUNCTIONTYPE_CANCELTOPUP & ", " & ValueDesignTypeClass.FUNCTIONTYPE_CANCELUSE
        Else
            txtType = ValueDesignTypeClass.FUNCTIONTYPE_TOPUP & ", " & ValueDesignTypeClass.FUNCTIONTYPE_USE
        End If
        Return ValueDesignSQL.GetCashCardLogForPrintReceipt(clsVariable.POSDBUtil, clsVariable.POSConn, transID, transComID, txtType)
    End Function

    Public Function ValueDesign_DisplayCashCardNoForPrintReceipt(ByVal cashCardNo As String) As String
        Return VDLinkModule.ReturnValueDesignCashCardNoForPrintReceipt(cashCardNo)
    End Function

#End Region

#Region "iNetLoga"

    Public Function iNetLoga_SearchMember(ByVal searchCode As String, ByRef resultMemberInfo As iNetLoga_MemberInfo_Data, ByRef resultText As String) As Boolean
        ' Looks up a member on iNetLoga using the SearchMember API type. The found member and the
        ' result text are returned through the ByRef arguments.
        Return iNetLogaLinkModule.SearchMemberFromLoga(clsVariable, iNetLogaAPI_APIType.SearchMember, searchCode, True, resultMemberInfo, resultText)
    End Function

    Public Function iNetLoga_AddNewMemberInfoFromLogaToDB(ByVal logaMemberInfo As iNetLoga_MemberInfo_Data, ByRef newMemberID As Integer) As Boolean
        ' Preset to -1 so the caller sees -1 unless the link module assigns a new member ID.
        newMemberID = -1
        Return iNetLogaLinkModule.AddOrUpdateMemberInfoFromLogaToDB(clsVariable, logaMemberInfo, newMemberID)
    End Function

    Public Function iNetLoga_UpdateMemberInfoFromLogaToDB(ByVal memberID As Integer, ByVal logaMemberInfo As iNetLoga_MemberInfo_Data) As Boolean
        ' Shares the routine with the add path. Because memberID is a ByVal parameter here, any
        ' change the routine makes to it is not returned to the caller.
        Return iNetLogaLinkModule.AddOrUpdateMemberInfoFromLogaToDB(clsVariable, logaMemberInfo, memberID)
    End Function

    Public Function iNetLoga_AddNewMember(ByVal memberCode As String, ByVal mobileNo As String, ByVal firstName As String, ByVal lastName As String, ByVal birthDay As DateTime, ByVal address As String, ByRef resultMemberInfo As iNetLoga_MemberInfo_Data, ByRef resultText As String) As Boolean
        Return iNetLogaLinkModule.AddMemberToLoga(clsVariable, iNetLogaAPI_APIType.AddMember, memberCode, mobileNo, firstName, lastName, birthDay, address, resultMemberInfo, resultText)
    End Function

    ''' <summary>
    ''' AddPoint and VoidRedeemedPoint go through the same routine, which returns member info.
    ''' VoidRewardedPoint and UsePoint go through the other routine, which returns void/use point
    ''' data.
    ''' </summary>
    Public Function iNetLoga_SendNewPoint(ByVal memberCard_UID As String, ByVal memberCard_PCardID As String, ByVal rewardPoint As Decimal, ByVal receiptNo As String, ByRef loga_MemberInfo As iNetLoga_MemberInfo_Data, ByRef resultText As String) As Boolean
        Return iNetLogaLinkModule.SendRewardOrVoidRedeemPointDataToLoga(clsVariable, iNetLogaAPI_APIType.AddPoint, memberCard_UID, memberCard_PCardID, rewardPoint, receiptNo, loga_MemberInfo, resultText)
    End Function

    Public Function iNetLoga_VoidRewardPoint(ByVal memberCard_UID As String, ByVal memberCard_PCardID As String, ByVal rewardPoint As Decimal, ByVal receiptNo As String, ByRef loga_VoidRewardInfo As iNetLoga_VoidMemberRewardPoint_Data, ByRef resultText As String) As Boolean
        ' Same routine as iNetLoga_Redeem_UsePoint; only the API type differs.
        Return iNetLogaLinkModule.VoidRewardOrUseRedeemPointDataToLoga(clsVariable, iNetLogaAPI_APIType.VoidRewardedPoint, memberCard_UID, memberCard_PCardID, rewardPoint, receiptNo, loga_VoidRewardInfo, resultText)
    End Function

    Public Function iNetLoga_Redeem_UsePoint(ByVal memberCard_UID As String, ByVal memberCard_PCardID As String, ByVal rewardPoint As Decimal, ByVal receiptNo As String, ByRef loga_UseRedeemMemberInfo As iNetLoga_VoidMemberRewardPoint_Data, ByRef resultText As String) As Boolean
        Return iNetLogaLinkModule.VoidRewardOrUseRedeemPointDataToLoga(clsVariable, iNetLogaAPI_APIType.UsePoint, memberCard_UID, memberCard_PCardID, rewardPoint, receiptNo, loga_UseRedeemMemberInfo, resultText)
    End Function

    Public Function iNetLoga_VoidRedeemPoint(ByVal memberCard_UID As String, ByVal memberCard_PCardID As String, ByVal rewardPoint As Decimal, ByVal receiptNo As String, ByRef loga_VoidRedeemInfo As iNetLoga_MemberInfo_Data, ByRef resultText As String) As Boolean
        Return iNetLogaLinkModule.SendRewardOrVoidRedeemPointDataToLoga(clsVariable, iNetLogaAPI_APIType.VoidRedeemedPoint, memberCard_UID, memberCard_PCardID, rewardPoint, receiptNo, loga_VoidRedeemInfo, resultText)
    End Function

    Public Function iNetLoga_RetreiveMobileNo(ByVal loga_MemberInfo As iNetLoga_MemberInfo_Data) As String
        ' Reads user_info.tel directly, so both loga_MemberInfo and its user_info must be set.
        Return iNetLogaLinkModule.GetMobileNoFromLogaMemberInfo(clsVariable, loga_MemberInfo.user_info.tel)
    End Function

    ''' <summary>
    ''' Gets the member's current point balance from iNetLoga by local memberID. The balance and any
    ''' message are returned through the ByRef arguments.
    ''' </summary>
    Public Function iNetLoga_RetreiveCurrentRewardPoint(ByVal memberID As Integer, ByRef currentRewardPoint As Decimal, ByRef resultText As String) As Boolean
        Return iNetLogaLinkModule.GetCurrentRewardPointFromLoga(clsVariable, memberID, currentRewardPoint, resultText)
    End Function

    ''' <summary>
    ''' The log-out result text and success flag are both discarded, so a failed log-out does not
    ''' stop the program from exiting.
    ''' </summary>
    Public Sub iNetLoga_LogOutWhenExitProgram()
        Dim resultText As String = ""
        iNetLogaLinkModule.LogInOrLogOutFromLoga(clsVariable, iNetLogaAPI_APIType.LogOut, resultText)
    End Sub

#End Region

End Class
