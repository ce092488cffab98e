' Stand-in for the BuzzeBee wallet service: pay (and redeem codes), query, refund and reverse, on the ledger.
Imports System.Web.Script.Serialization

Public Class BuzzeBeeService
    Private ledger As Ledger

    Public Sub New(ByVal ledger As Ledger)
        Me.ledger = ledger
    End Sub

    Public Function Handle(ByVal path As String, ByVal form As Dictionary(Of String, String)) As HttpReply
        SyncLock ledger
            If Field(form, "token") <> ledger.BuzzeBeeToken Then Return New HttpReply(412, "{""error"":""invalid token""}")
            Select Case path
                Case "/wallet/pay"
                    If form.ContainsKey("campaignId") Then Return Redeem(form)
                    Return Pay(form)
                Case "/wallet/query"
                    Return Query(form)
                Case "/wallet/refund"
                    Return Refund(form)
                Case "/module/alibaba/tmnmerchant/reverse"
                    Return Reverse(form)
            End Select
            Return New HttpReply(404, "{}")
        End SyncLock
    End Function

    Private Function Pay(ByVal form As Dictionary(Of String, String)) As HttpReply
        Dim wallet As Wallet = Nothing
        If Not ledger.Wallets.TryGetValue(Field(form, "code"), wallet) Then Return New HttpReply(404, "{""error"":""unknown code""}")
        Dim amount As Decimal = CDec(Val(Field(form, "amount")))
        If amount > wallet.Balance Then Return New HttpReply(409, "{""error"":""balance too short""}")
        wallet.Balance -= amount
        Dim deal As New WalletDeal With {.TransactionID = "BB" & ledger.NextNo(), .POSTransactionID = Field(form, "transaction_id"), .Wallet = wallet, .Amount = amount}
        ledger.WalletDeals(deal.TransactionID) = deal
        Dim reply As Dictionary(Of String, Object) = DealReply(deal, form)
        ' A payer who confirms in the app leaves the answer open until the POS queries it.
        reply("status") = If(wallet.Confirm = "0", "Success", "Unknown")
        reply("footer_name") = wallet.FooterName
        reply("query_time_limit_seconds") = If(wallet.Confirm = "0", "", "60")
        Return Json(reply)
    End Function

    Private Function Redeem(ByVal form As Dictionary(Of String, String)) As HttpReply
        Dim code As String = Field(form, "code")
        Dim campaign As String = Nothing
        If Not ledger.RedeemCodes.TryGetValue(code, campaign) OrElse campaign <> Field(form, "campaignId") Then
            Return New HttpReply(404, "{""error"":""unknown code""}")
        End If
        If ledger.UsedRedeemCodes.Contains(code) Then Return New HttpReply(409, "{""error"":""code already used""}")
        ledger.UsedRedeemCodes.Add(code)
        Dim reply As New Dictionary(Of String, Object) From {{"status", "Success"}, {"transactionId", "RD" & ledger.NextNo()}, {"amount", "0"}}
        Return Json(reply)
    End Function

    Private Function Query(ByVal form As Dictionary(Of String, String)) As HttpReply
        Dim deal As WalletDeal = FindDeal(Field(form, "transactionId"))
        If deal Is Nothing Then Return New HttpReply(404, "{""error"":""unknown transaction""}")
        Dim reply As Dictionary(Of String, Object) = DealReply(deal, form)
        reply("status") = "Success"
        reply("payment_status") = If(deal.Reversed, "Cancel", If(deal.Wallet.Confirm = "2", "Unknown", "Success"))
        Return Json(reply)
    End Function

    Private Function Refund(ByVal form As Dictionary(Of String, String)) As HttpReply
        Dim deal As WalletDeal = FindDeal(Field(form, "transactionId"))
        If deal Is Nothing Then Return New HttpReply(404, "{""error"":""unknown transaction""}")
        Dim amount As Decimal = CDec(Val(Field(form, "amount")))
        If deal.Reversed OrElse deal.Refunded + amount > deal.Amount Then Return New HttpReply(409, "{""error"":""nothing left to refund""}")
        deal.Refunded += amount
        deal.Wallet.Balance += amount
        Dim reply As Dictionary(Of String, Object) = DealReply(deal, form)
        reply("amount") = amount.ToString("0.00")
        reply("result") = "Success"
        Return Json(reply)
    End Function

    Private Function Reverse(ByVal form As Dictionary(Of String, String)) As HttpReply
        Dim deal As WalletDeal = FindDeal(Field(form, "transactionId"))
        If deal Is Nothing Then Return New HttpReply(404, "{""error"":""unknown transaction""}")
        If deal.Reversed OrElse deal.Refunded > 0 Then Return New HttpReply(409, "{""error"":""already reversed""}")
        deal.Reversed = True
        deal.Wallet.Balance += deal.Amount
        Dim reply As Dictionary(Of String, Object) = DealReply(deal, form)
        reply("status") = "Success"
        Return Json(reply)
    End Function

    ' A deal by the service's transactionId or by the POS transaction_id it was paid with.
    Private Function FindDeal(ByVal id As String) As WalletDeal
        If ledger.WalletDeals.ContainsKey(id) Then Return ledger.WalletDeals(id)
        Return ledger.WalletDeals.Values.FirstOrDefault(Function(d) d.POSTransactionID = id)
    End Function

    Private Function DealReply(ByVal deal As WalletDeal, ByVal form As Dictionary(Of String, String)) As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object) From {
            {"transactionId", deal.TransactionID}, {"terminalId", Field(form, "terminalId")}, {"branchId", Field(form, "branchid")},
            {"brandId", Field(form, "brandId")}, {"userId", deal.Wallet.UserID}, {"cardId", deal.Wallet.Code},
            {"amount", deal.Amount.ToString("0.00")}, {"balance", deal.Wallet.Balance.ToString("0.00")}}
    End Function

    Friend Shared Function Field(ByVal form As Dictionary(Of String, String), ByVal name As String) As String
        If form.ContainsKey(name) Then Return form(name)
        Return ""
    End Function

    Friend Shared Function Json(ByVal reply As Object) As HttpReply
        Return New HttpReply(200, New JavaScriptSerializer().Serialize(reply))
    End Function
End Class
