Imports POSTypeClass

Public Class BuzzeBeeTests
    ' Pay types of the seed: 2 scans a wallet code (starts with W, 9 to 20 characters), 3 is manual.
    Private Const WALLET_PAY As Integer = 1
    Private Const MANUAL_PAY As Integer = 2

    ''' <summary>
    ''' Queues the dialog script before calling BuzzeBee_PayByWallet, because the call opens the
    ''' dialog that reads the code and confirms the payment. The amount, the pay types and payIndex
    ''' go straight to the call, and any payment line the call makes is added to list.
    ''' </summary>
    Private Function Pay(ByVal link As POSLinkToOtherSystem.POSLinkToOtherSystem, ByVal transID As Integer, ByVal payIndex As Integer, _
                         ByVal amount As Decimal, ByVal list As List(Of PaymentDetail_Data), ByVal code As String) As Boolean
        OnDialog(TypeIn("txtReadCode", code), Click("cmdSubmitPayment"), CloseDialog())
        Return link.BuzzeBee_PayByWallet(Trans(transID), amount, PayTypes(), 1, "", payIndex, list)
    End Function

    ' A closed bill: its payment lines as the host saves them in PayDetail.
    Private Sub SaveBill(ByVal transID As Integer, ByVal list As List(Of PaymentDetail_Data))
        For Each p As PaymentDetail_Data In list
            ' CardID goes into SmartCardID and CardHolderName keeps the reference the pay call put
            ' there, so the void can tell which lines to refund.
            Exec("Insert INTO PayDetail(TransactionID, ComputerID, PayTypeID, ISFromEDC, Amount, CardHolderName, SmartCardID) " & _
                 "VALUES(@0, 1, @1, @2, @3, @4, @5)", transID, p.PayTypeID, p.ISFromEDC, p.PayAmount, p.CardHolderName, p.CardID)
        Next
    End Sub

    <Fact>
    Public Sub PayByWalletAddsTheLineAndMovesTheBalance()
        Dim list As New List(Of PaymentDetail_Data)
        Assert.True(Pay(NewLink(), 1001, WALLET_PAY, 120D, list, "W10000001"))
        Dim line As PaymentDetail_Data = Assert.Single(list)
        Assert.Equal(120D, line.PayAmount)
        Assert.Equal(15, line.ISFromEDC)
        Assert.StartsWith("BB", line.CardHolderName)
        Dim log As DataTable = Rows("Select * From BuzzBee_LogInfo Where TransactionID = 1001")
        Assert.Equal("Success", log.Rows(0)("Status"))
        Assert.Equal(CDec(line.Balance) + 120D, CDec(log.Rows(0)("Balance")) + 120D)
        Dim second As New List(Of PaymentDetail_Data)
        Assert.True(Pay(NewLink(), 1002, WALLET_PAY, 10D, second, "W10000001"))
        Assert.Equal(CDec(line.Balance) - 10D, CDec(second(0).Balance))
    End Sub

    <Fact>
    Public Sub ManualPayTypeOpensTheManualDialog()
        Dim list As New List(Of PaymentDetail_Data)
        Assert.True(Pay(NewLink(), 1003, MANUAL_PAY, 35D, list, "SLIP-001"))
        Assert.Equal(1, list(0).CardID)
        Assert.Equal("SLIP-001", list(0).CardHolderName)
        Assert.Equal(0, Rows("Select * From BuzzBee_LogInfo Where TransactionID = 1003").Rows.Count)
    End Sub

    <Fact>
    Public Sub AmountThatIsNoNumberIsAskedForAgain()
        ' The dialog script first submits "." as the amount, which must be refused with the
        ' asked-again text, then submits "12.00". Both pay indexes go through the same check.
        For Each payIndex As Integer In {WALLET_PAY, MANUAL_PAY}
            Dim list As New List(Of PaymentDetail_Data)
            OnDialog(TypeIn("txtReadCode", "W10000001"), TypeIn("txtPayAmount", "."), Click("cmdSubmitPayment"), _
                     TypeIn("txtPayAmount", "12.00"), Click("cmdSubmitPayment"), CloseDialog())
            Dim said As String = Console("", Sub() Assert.True(NewLink().BuzzeBee_PayByWallet(Trans(1013), 12D, PayTypes(), 1, "", payIndex, list)))
            Assert.Contains("กรุณาใส่จำนวนเงินด้วย", said)
            Assert.Equal(12D, Assert.Single(list).PayAmount)
        Next
    End Sub

    <Fact>
    Public Sub RedeemCodeGivesTheReferenceOnce()
        Dim reference As String = ""
        OnDialog(TypeIn("txtReadCode", "RDM-0001"), Click("cmdSubmit"))
        Assert.True(NewLink().BuzzeBee_GetReferenceFromRedeemPoint(Trans(1004), 10, reference))
        Assert.StartsWith("RDM-0001|0001004", reference)
        OnDialog(TypeIn("txtReadCode", "RDM-0001"), Click("cmdSubmit"), CloseDialog())
        Dim said As String = Console("", Sub() Assert.False(NewLink().BuzzeBee_GetReferenceFromRedeemPoint(Trans(1005), 10, reference)))
        Assert.Contains("(Code : 409)", said)
    End Sub

    <Fact>
    Public Sub VoidPaymentRefundsTheBillAndNamesTheManualLines()
        Exec("UPDATE BuzzeBee_ConfigSetting SET MessageForVoidManualPayment = 'Call 1240 for the manual slip'")
        Dim list As New List(Of PaymentDetail_Data)
        Dim link = NewLink()
        Assert.True(Pay(link, 1006, WALLET_PAY, 50D, list, "W10000001"))
        Assert.True(Pay(link, 1006, MANUAL_PAY, 5D, list, "SLIP-002"))
        SaveBill(1006, list)
        Dim resultText As String = ""
        Dim said As String = Console("", Sub() Assert.True(link.BuzzeBee_VoidPayment(1006, 1, resultText)))
        Assert.Contains("Call 1240 for the manual slip", said)
        Dim refund As DataTable = Rows("Select * From BuzzBee_LogInfo Where TransactionID = 1006 AND APIType = 3")
        Assert.Equal(CDec(list(0).Balance) + 50D, CDec(refund.Rows(0)("Balance")))
    End Sub

    <Fact>
    Public Sub DeletePaymentRefundsOneLineOnce()
        Dim list As New List(Of PaymentDetail_Data)
        Dim link = NewLink()
        Assert.True(Pay(link, 1007, WALLET_PAY, 20D, list, "W10000001"))
        Dim resultText As String = ""
        Assert.True(link.BuzzeBee_DeletePaymentFromPaymentList(Trans(1007), 20D, list(0).CardHolderName, resultText))
        Dim said As String = Console("", Sub() Assert.False(link.BuzzeBee_DeletePaymentFromPaymentList(Trans(1007), 20D, list(0).CardHolderName, resultText)))
        Assert.Contains("(Code : 409)", said)
    End Sub

    <Fact>
    Public Sub ScanCodeRulesStopTheCodeBeforeTheService()
        Exec("UPDATE BuzzeBee_PayTypeCheckCodeCondition SET NumericOnly = 1, StartCharacter = '9' WHERE PayTypeID = 2")
        Try
            Dim list As New List(Of PaymentDetail_Data)
            Dim said As String = ""
            For Each code As String In {"", "12345678901", "9123", "9123456789012345678901", "9ABCDEFGHIJ"}
                OnDialog(TypeIn("txtReadCode", code), Click("cmdSubmitPayment"), CloseDialog())
                said &= Console("", Sub() Assert.False(NewLink().BuzzeBee_PayByWallet(Trans(1008), 10D, PayTypes(), 1, "", WALLET_PAY, list)))
            Next
            Assert.Equal(1, CountOf(said, "กรุณาสแกน Bar Code หรือ QR"))
            Assert.Equal(3, CountOf(said, "รหัสที่ใช้ชำระเงินไม่ถูกต้อง"))
            Assert.Equal(1, CountOf(said, "รหัสชำระเงินต้องเป็นตัวเลขเท่านั้น"))
            Assert.Empty(list)
            Assert.Equal(0, Rows("Select * From BuzzBee_LogInfo Where TransactionID = 1008").Rows.Count)
        Finally
            ' Restores the seed rule, so the other tests that pay with W codes are still accepted.
            Exec("UPDATE BuzzeBee_PayTypeCheckCodeCondition SET NumericOnly = 0, StartCharacter = 'W' WHERE PayTypeID = 2")
        End Try
    End Sub

    <Fact>
    Public Sub WrongTokenAndShortBalanceGiveTheirTexts()
        Dim list As New List(Of PaymentDetail_Data)
        ' An amount of 99999 is more than the wallet holds and is refused with code 409. Neither
        ' this refusal nor the wrong-token refusal adds a line.
        Dim said As String = Console("", Sub() Assert.False(Pay(NewLink(), 1009, WALLET_PAY, 99999D, list, "W10000001")))
        Assert.Contains("เงินไม่พอ", said)
        Assert.Contains("(Code : 409)", said)
        Exec("UPDATE BuzzeBee_ConfigSetting SET WebService_Token = 'WRONG'")
        Try
            said = Console("", Sub() Assert.False(Pay(NewLink(), 1009, WALLET_PAY, 1D, list, "W10000001")))
        Finally
            ' Puts the seed token back even when the call throws, because every later test signs
            ' its requests with it.
            Exec("UPDATE BuzzeBee_ConfigSetting SET WebService_Token = 'BB-TOKEN-2026'")
        End Try
        Assert.Contains("Token ไม่ถูกต้อง (Code : 412)", said)
        Assert.Empty(list)
    End Sub

    <Fact>
    Public Sub UnknownAnswerIsPolledUntilSuccess()
        Dim list As New List(Of PaymentDetail_Data)
        Assert.True(Pay(NewLink(), 1010, WALLET_PAY, 15D, list, "W20000002"))
        Dim statuses = Rows("Select APIType, Status From BuzzBee_LogInfo Where TransactionID = 1010 Order By LogID")
        Assert.Equal("Unknown", statuses.Rows(0)("Status"))
        Assert.Equal(6, statuses.Rows(1)("APIType"))
        Assert.Equal("Success", statuses.Rows(1)("Status"))
    End Sub

    <Fact>
    Public Sub UnconfirmedAliPayIsReversedAfterTheDeadline()
        Dim list As New List(Of PaymentDetail_Data)
        Dim said As String = Console("", Sub() Assert.False(Pay(NewLink(), 1012, WALLET_PAY, 30D, list, "W30000003")))
        Assert.Contains("การชำระเงินไม่สมบูรณ์", said)
        Assert.Empty(list)
        Dim reverse As DataRow = Rows("Select * From BuzzBee_LogInfo Where TransactionID = 1012 AND APIType = 7").Rows(0)
        Assert.Equal("Success", reverse("Status"))
        Assert.Equal("300.00", reverse("Balance"))
    End Sub

    <Fact>
    Public Sub RefusedRefundNeedsAnAuthorisedManualVoid()
        Dim list As New List(Of PaymentDetail_Data)
        Dim link = NewLink()
        Assert.True(Pay(link, 1011, WALLET_PAY, 10D, list, "W10000001"))
        Dim resultText As String = ""
        Assert.True(link.BuzzeBee_DeletePaymentFromPaymentList(Trans(1011), 10D, list(0).CardHolderName, resultText))
        SaveBill(1011, list)
        Console("n" & vbLf, Sub() Assert.False(link.BuzzeBee_VoidPayment(1011, 1, resultText)))
        Console("y" & vbLf & vbLf, Sub() Assert.False(link.BuzzeBee_VoidPayment(1011, 1, resultText)))
        Assert.Equal(0, Rows("Select * From BuzzBee_ManualVoidPayDetail Where TransactionID = 1011").Rows.Count)
        Console("y" & vbLf & "2" & vbLf, Sub() Assert.True(link.BuzzeBee_VoidPayment(1011, 1, resultText)))
        Assert.Equal(2, Rows("Select * From BuzzBee_ManualVoidPayDetail Where TransactionID = 1011").Rows(0)("VoidStaffID"))
    End Sub

    ''' <summary>
    ''' Every occurrence is removed, and the drop in length is divided by the length of part. For
    ''' example, "abab" with "ab" gives (4 - 0) \ 2 = 2. part must not be empty.
    ''' </summary>
    Private Function CountOf(ByVal text As String, ByVal part As String) As Integer
        Return (text.Length - text.Replace(part, "").Length) \ part.Length
    End Function
End Class
