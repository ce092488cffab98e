Imports POSTypeClass

' The Value Design jobs on the SOAP service path (the seed's IsUseServiceAPI = 1).
Public Class ValueDesignTests
    ''' <summary>
    ''' This seeded card is topped up and paid with by several tests, so they compare against a
    ''' balance read first rather than a fixed figure.
    ''' </summary>
    Public Const CARD As String = "1000000000000001"
    ''' <summary>
    ''' This card shows a 0.00 balance and is refused as not yet in use when a payment on it is
    ''' cancelled.
    ''' </summary>
    Public Const UNUSED_CARD As String = "1000000000000002"
    Public Const EXPIRED_CARD As String = "1000000000000003"
    ''' <summary>
    ''' This pay type ID is passed as the cash-card payment; CanPayThisPayment is expected to let
    ''' pay type 0 through even in a blocked bill.
    ''' </summary>
    Private Const CASH_CARD_PAY As Integer = 3

    Public Shared Function Topup(ByVal link As POSLinkToOtherSystem.POSLinkToOtherSystem, ByVal transID As Integer, ByVal orderID As Integer, _
                                 ByVal cardNo As String, ByVal amount As Decimal) As Boolean
        ' Steps are queued before the call because the library shows a modal dialog and blocks
        ' until it closes; the timer then types the number, presses Enter to look it up, submits
        ' and closes.
        OnDialog(TypeIn("txtCashCardNo", cardNo), PressEnter("txtCashCardNo"), Click("xcmdSubmitTopupPrepaid"), CloseDialog())
        Return link.ValueDesign_Topup(Trans(transID), orderID, Rows("Select * From PrepaidProduct"), amount, amount, "")
    End Function

    Public Shared Function Pay(ByVal link As POSLinkToOtherSystem.POSLinkToOtherSystem, ByVal transID As Integer, ByVal cardNo As String, _
                               ByVal amount As Decimal, ByVal list As List(Of PaymentDetail_Data)) As Boolean
        ' Payment follows the same pattern: the card number is confirmed with the keypad OK button
        ' before the amount is typed and submitted.
        OnDialog(TypeIn("txtCashCardNo", cardNo), Click("cmdKeyPadOk"), TypeIn("txtPayAmount", CStr(amount)), Click("xcmdSubmitPayment"), CloseDialog())
        Return link.ValueDesign_PayByCashCard(Trans(transID), amount, PayTypes(), 1, "", CASH_CARD_PAY, list)
    End Function

    ' The balance the check-balance dialog shows for the card.
    Public Shared Function ShownBalance(ByVal link As POSLinkToOtherSystem.POSLinkToOtherSystem, ByVal cardNo As String) As String
        Dim shown As String = ""
        ' The third step reads the balance field while the dialog is still open, and the closure
        ' hands that value out after Cancel lets CheckBalance return.
        OnDialog(TypeIn("txtCashCardNo", cardNo), PressEnter("txtCashCardNo"), Sub(f) shown = f.Controls.Find("txtCurrentAmount", True)(0).Text, Click("cmdCancel"))
        link.ValueDesign_CheckBalance()
        Return shown
    End Function

    Public Shared Function LogOf(ByVal transID As Integer) As DataTable
        Return Rows("Select * From ValueDesign_LogInfo Where TransactionID = @0 Order By LogID", transID)
    End Function

    <Fact>
    Public Sub TopupLoadsTheCardAndBlocksCashCardPayInTheSameBill()
        Dim link = NewLink()
        Dim before As Decimal = CDec(ShownBalance(link, CARD))
        Assert.True(Topup(link, 2001, 1, CARD, 100D))
        Dim log As DataRow = LogOf(2001).Rows(0)
        ' The top-up row has FunctionType 2, and its TotalBalance is the earlier balance plus 100.
        Assert.Equal(2, log("FunctionType"))
        Assert.Equal(before + 100D, CDec(log("TotalBalance")))
        Assert.Equal(before + 100D, CDec(ShownBalance(link, CARD)))
        ' After a top-up the card row is flagged 99, while the finalize test expects 0 once its
        ' bill is finalized.
        Assert.Equal(99, Rows("Select AlreadyExportToHQ From ValueDesign_CardNoDetail Where CardNo = @0", CARD).Rows(0)(0))
        ' A bill that has just topped up a card may not also pay by cash card, but another bill is
        ' let through.
        Dim said As String = Console("", Sub() Assert.False(link.ValueDesign_CanPayThisPayment(Trans(2001), PayTypes(), CASH_CARD_PAY)))
        Assert.Contains("cash card", said)
        Assert.True(link.ValueDesign_CanPayThisPayment(Trans(2099), PayTypes(), CASH_CARD_PAY))
        Assert.True(link.ValueDesign_CanPayThisPayment(Trans(2001), PayTypes(), 0))
    End Sub

    <Fact>
    Public Sub PayByCashCardAddsTheLine()
        Dim list As New List(Of PaymentDetail_Data)
        Assert.True(Pay(NewLink(), 2002, CARD, 80D, list))
        Dim line As PaymentDetail_Data = Assert.Single(list)
        Assert.Equal(80D, line.PayAmount)
        ' The reference is 15 digits ending in the bill's transaction ID, 2002 here.
        Assert.Equal("000010000002002", line.RefPOSNo)
        Dim log As DataRow = LogOf(2002).Rows(0)
        Assert.Equal(3, log("FunctionType"))
        ' The payment line and its FunctionType 3 log row share the transaction number and the
        ' balance after payment.
        Assert.Equal(line.RefTransactionNo, log("TransactionNo"))
        Assert.Equal(CDec(line.Balance), CDec(log("TotalBalance")))
    End Sub

    <Fact>
    Public Sub PayDialogChecksLimitBalanceAndExpiry()
        Dim list As New List(Of PaymentDetail_Data)
        ' 6000 is over the per-payment limit named in the message, while 4999 is under it but is
        ' still refused, with a different message.
        Dim said As String = Console("", Sub() Assert.False(Pay(NewLink(), 2003, CARD, 6000D, list)))
        Assert.Contains("ได้ไม่เกิน 5,000.00", said)
        said = Console("", Sub() Assert.False(Pay(NewLink(), 2003, CARD, 4999D, list)))
        Assert.Contains("ไม่เพียงพอ", said)
        said = Console("", Sub() Assert.False(Pay(NewLink(), 2003, EXPIRED_CARD, 10D, list)))
        Assert.Contains("บัตรหมดอายุ", said)
        Assert.Empty(list)
        Assert.Equal(0, LogOf(2003).Select("FunctionType = 3").Length)
    End Sub

    <Fact>
    Public Sub PayDialogChargesOnlyTheCardLookedUp()
        Const OTHER_CARD As String = "1000000000000004"
        Dim link = NewLink()
        ' The top-up gives OTHER_CARD at least the 10 that is charged to it below.
        Assert.True(Topup(link, 2010, 1, OTHER_CARD, 10D))
        Dim list As New List(Of PaymentDetail_Data)
        ' An empty amount is refused; an edited number is looked up before anything is charged.
        OnDialog(TypeIn("txtCashCardNo", CARD), Click("cmdKeyPadOk"), TypeIn("txtPayAmount", ""), Click("xcmdSubmitPayment"), _
                 TypeIn("txtCashCardNo", OTHER_CARD), TypeIn("txtPayAmount", "10"), Click("xcmdSubmitPayment"), Click("xcmdSubmitPayment"), CloseDialog())
        Assert.True(link.ValueDesign_PayByCashCard(Trans(2010), 10D, PayTypes(), 1, "", CASH_CARD_PAY, list))
        ' Only one payment is logged, and it is against the edited card, not the one first looked
        ' up.
        Assert.Equal(OTHER_CARD, Assert.Single(LogOf(2010).Select("FunctionType = 3"))("CardID"))
    End Sub

    <Fact>
    Public Sub VoidCancelsTheBillsTopupsAndPayments()
        Dim link = NewLink()
        Dim before As Decimal = CDec(ShownBalance(link, CARD))
        Assert.True(Topup(link, 2004, 1, CARD, 30D))
        Assert.True(Pay(link, 2004, CARD, 10D, New List(Of PaymentDetail_Data)))
        ' The bill holds one top-up and one payment, and both are still open for void.
        Dim deals As DataTable = link.ValueDesign_GetTopupOrPaymentLogForVoid(2004, 1)
        Assert.Equal(2, deals.Rows.Count)
        Dim resultText As String = ""
        ' Voiding both takes the 30 off and gives the 10 back, so the balance returns to what it
        ' was before.
        Assert.True(link.ValueDesign_VoidTopupOrUseCashCard(2004, 1, deals, resultText))
        Assert.Equal(before, CDec(ShownBalance(link, CARD)))
        Assert.Equal(0, link.ValueDesign_GetTopupOrPaymentLogForVoid(2004, 1).Rows.Count)
        ' The two original rows are marked 1, and the two rows written by the void stay 0.
        Assert.Equal("1,1,0,0", String.Join(",", LogOf(2004).Rows.Cast(Of DataRow).Select(Function(r) r("IsAlreadyVoid"))))
        ' A failed read is no empty list of deals to void.
        Exec("RENAME TABLE ValueDesign_LogInfo TO ValueDesign_LogInfo_Off")
        Try
            ' Renaming the table makes the read fail, and it is renamed back in Finally so later
            ' tests find it.
            Assert.ThrowsAny(Of Exception)(Function() link.ValueDesign_GetTopupOrPaymentLogForVoid(2004, 1))
        Finally
            Exec("RENAME TABLE ValueDesign_LogInfo_Off TO ValueDesign_LogInfo")
        End Try
    End Sub

    <Fact>
    Public Sub DeleteTopupOrderCancelsThatOrderOnly()
        Dim link = NewLink()
        Assert.True(Topup(link, 2005, 7, CARD, 20D))
        Assert.True(Topup(link, 2005, 8, CARD, 25D))
        Dim resultText As String = ""
        ' Only order 7 is cancelled: its top-up row is marked void, order 8 stays 0, and a
        ' FunctionType 4 row logs the 20 taken back.
        Assert.True(link.ValueDesign_DeleteTopupOrder(2005, 1, "7", resultText))
        Dim log As DataTable = LogOf(2005)
        Assert.Equal(1, log.Select("OrderDetailID = 7 AND FunctionType = 2")(0)("IsAlreadyVoid"))
        Assert.Equal(0, log.Select("OrderDetailID = 8")(0)("IsAlreadyVoid"))
        Assert.Equal(20D, CDec(log.Select("FunctionType = 4")(0)("Amount")))
    End Sub

    <Fact>
    Public Sub CancelRefusalsPassOnlyForCancels()
        Dim link = NewLink()
        Dim list As New List(Of PaymentDetail_Data)
        Assert.True(Pay(link, 2006, CARD, 5D, list))
        Dim resultText As String = ""
        Assert.True(link.ValueDesign_DeletePaymentFromPaymentList(Trans(2006), CARD, 5D, list(0).RefPOSNo, list(0).RefTransactionNo, resultText))
        ' 508 (already cancelled) and 511 (no such deal) pass for a cancel.
        Assert.True(link.ValueDesign_DeletePaymentFromPaymentList(Trans(2006), CARD, 5D, list(0).RefPOSNo, list(0).RefTransactionNo, resultText))
        ' A transaction number the service does not know, 999999, gives 511, which a cancel also
        ' accepts.
        Assert.True(link.ValueDesign_DeletePaymentFromPaymentList(Trans(2006), CARD, 5D, "000010000002006", "999999", resultText))
        ' The payment and the first cancel return 200, and the repeat and the unknown number give
        ' 508 and 511; all four are logged.
        Assert.Equal("200,200,508,511", String.Join(",", LogOf(2006).Rows.Cast(Of DataRow).Select(Function(r) r("ErrorCode"))))
        ' 504 (card not in use) passes for a balance check only.
        Assert.Equal("0.00", ShownBalance(link, UNUSED_CARD))
        ' The same 504 that passes for the balance check fails a cancel, and the cancel reports
        ' the description text.
        Assert.False(link.ValueDesign_DeletePaymentFromPaymentList(Trans(2006), UNUSED_CARD, 1D, "000010000002006", "999999", resultText))
        Assert.Equal("Card is not in use yet", resultText)
    End Sub

    <Fact>
    Public Sub RefusalTextComesFromTheDescriptionTable()
        Dim link = NewLink()
        Assert.True(Topup(link, 2007, 1, "1000000000000004", 40D))
        Assert.True(Pay(link, 2007, "1000000000000004", 40D, New List(Of PaymentDetail_Data)))
        Dim resultText As String = ""
        ' Once the 40 is spent, taking back the 40 top-up is refused, and the text comes from the
        ' description table.
        Assert.False(link.ValueDesign_DeleteTopupOrder(2007, 1, "1", resultText))
        Assert.Equal("The card balance is too short", resultText)
        ' An unknown card number makes the balance dialog print its not-found message.
        Dim said As String = Console("", Sub() ShownBalance(link, "1000000000000099"))
        Assert.Contains("ไม่พบบัตรหมายเลขนี้", said)
        Exec("UPDATE ValueDesign_ConfigSetting SET API_AccessKey = 'WRONG'")
        Try
            ' A new link is built because settings are read when the link is created, and the seed
            ' key is restored before asserting.
            said = Console("", Sub() ShownBalance(NewLink(), CARD))
        Finally
            Exec("UPDATE ValueDesign_ConfigSetting SET API_AccessKey = 'VD-KEY-2026'")
        End Try
        Assert.Contains("Access key or PIN refused", said)
    End Sub

    <Fact>
    Public Sub RequestIDCyclesAfter999999()
        ' With the counter at 999998, the next two requests are 999999 and then 000001: six
        ' digits, zero-padded, with 000000 skipped.
        Exec("REPLACE INTO ValueDesign_MaxRequestID VALUES (1, 999998)")
        Dim link = NewLink()
        Assert.True(Topup(link, 2008, 1, CARD, 1D))
        Assert.True(Topup(link, 2008, 2, CARD, 1D))
        Assert.Equal("999999,000001", String.Join(",", LogOf(2008).Rows.Cast(Of DataRow).Select(Function(r) r("RequestID"))))
    End Sub

    <Fact>
    Public Sub FinalizeMarksVoidsAndCardsInTheBillTransaction()
        Dim link = NewLink()
        Dim list As New List(Of PaymentDetail_Data)
        Assert.True(Pay(link, 2009, CARD, 12D, list))
        Assert.True(Pay(link, 2009, CARD, 3D, list))
        Dim resultText As String = ""
        Assert.True(link.ValueDesign_DeletePaymentFromPaymentList(Trans(2009), CARD, 3D, list(1).RefPOSNo, list(1).RefTransactionNo, resultText))
        Dim hasToUpdate As Boolean
        ' Finalize is given the caller's transaction, which the test commits before it reads the
        ' results.
        Dim dbTrans As MySql.Data.MySqlClient.MySqlTransaction = Conn().BeginTransaction()
        link.ValueDesign_FinalizeCashCardData(dbTrans, 2009, 1, "R2009", 1, "NOW()", hasToUpdate)
        dbTrans.Commit()
        Assert.True(hasToUpdate)
        ' The kept 12 payment stays 0, while the cancelled 3 payment and its cancel row are both
        ' marked 2.
        Assert.Equal("0,2,2", String.Join(",", LogOf(2009).Rows.Cast(Of DataRow).Select(Function(r) r("IsAlreadyVoid"))))
        Assert.Equal(0, Rows("Select AlreadyExportToHQ From ValueDesign_CardNoDetail Where CardNo = @0", CARD).Rows(0)(0))
        Dim receipt As DataTable = link.ValueDesign_CashCardInfoForPrintReceipt(2009, 1, False)
        Assert.Equal(12D, CDec(Assert.Single(receipt.Rows.Cast(Of DataRow))("Amount")))
        ' All but the last four of the 16 digits are masked with x.
        Assert.Equal("xxxxxxxxxxxx0001", link.ValueDesign_DisplayCashCardNoForPrintReceipt(CStr(receipt.Rows(0)("CardID"))))
        Assert.Empty(link.ValueDesign_CashCardInfoForPrintReceipt(2009, 1, True).Rows)
    End Sub
End Class
