' Stand-in for the host's POSTypeClass library: the sale, payment-line and authorisation data.
Namespace POSTypeClass

    Public Class Data_DiscountDetail
        Public MemberDiscountID As Integer
    End Class

    Public Class Data_TransactionDetail
        Public TransactionID As Integer
        Public ComputerID As Integer
        Public TransactionDiscountDetail As New Data_DiscountDetail
    End Class

    Public Class Data_POSAuthorize
        Public AuthorizeStaffID As Integer = -1
    End Class

    ' One line of the bill's payment list; the host saves it into PayDetail when the bill closes.
    Public Class PaymentDetail_Data
        Public PayTypeID As Integer
        Public ISFromEDC As Integer
        Public PayAmount As Decimal
        Public VATAmount As Decimal
        Public CreditCardNo As String = ""
        Public CardHolderName As String = ""
        Public UserID As String = ""
        Public Balance As String = ""
        Public RefPOSNo As String = ""
        Public RefTransactionNo As String = ""
        Public CardID As Integer
        Public AuthorizeStaffID As Integer
        Public AuthorizeReason As String = ""

        ' Adds a wallet line, or updates the line of the same pay type and transaction id.
        ' Returns -1 when a line was added, otherwise the index of the updated line.
        Public Shared Function InsertOrUpdatePayByBuzzeBeePaymentInList(ByVal payList As List(Of PaymentDetail_Data), ByVal dtPayType As DataTable, ByVal payIndex As Integer, _
                                                                       ByVal payAmount As Decimal, ByVal shopVAT As Decimal, ByVal cardID As String, ByVal userID As String, _
                                                                       ByVal balance As String, ByVal transactionID As String, ByVal authoStaffID As Integer, ByVal authoReason As String) As Integer
            Return InsertOrUpdateInList(payList, dtPayType, payIndex, payAmount, shopVAT, cardID, transactionID, userID, balance, "", "", authoStaffID, authoReason)
        End Function

        ' Adds a cash-card line, or updates the line of the same pay type and card deal.
        Public Shared Function InsertOrUpdatePayByValueDesignCashCardInList(ByVal payList As List(Of PaymentDetail_Data), ByVal dtPayType As DataTable, ByVal payIndex As Integer, _
                                                                           ByVal payAmount As Decimal, ByVal shopVAT As Decimal, ByVal cardNo As String, ByVal balance As String, _
                                                                           ByVal vdPOSNo As String, ByVal vdTransNo As String, ByVal authoStaffID As Integer, ByVal authoReason As String) As Integer
            Return InsertOrUpdateInList(payList, dtPayType, payIndex, payAmount, shopVAT, cardNo, vdTransNo, "", balance, vdPOSNo, vdTransNo, authoStaffID, authoReason)
        End Function

        Private Shared Function InsertOrUpdateInList(ByVal payList As List(Of PaymentDetail_Data), ByVal dtPayType As DataTable, ByVal payIndex As Integer, _
                                                     ByVal payAmount As Decimal, ByVal shopVAT As Decimal, ByVal cardNo As String, ByVal reference As String, _
                                                     ByVal userID As String, ByVal balance As String, ByVal refPOSNo As String, ByVal refTransNo As String, _
                                                     ByVal authoStaffID As Integer, ByVal authoReason As String) As Integer
            Dim payTypeID As Integer = CInt(dtPayType.Rows(payIndex)("PayTypeID"))
            Dim index As Integer = payList.FindIndex(Function(p) p.PayTypeID = payTypeID AndAlso p.CardHolderName = reference)
            Dim data As PaymentDetail_Data
            If index = -1 Then
                data = New PaymentDetail_Data
                payList.Add(data)
            Else
                data = payList(index)
            End If
            data.PayTypeID = payTypeID
            data.ISFromEDC = CInt(dtPayType.Rows(payIndex)("EDCType"))
            data.PayAmount = payAmount
            data.VATAmount = Math.Round(payAmount * shopVAT / (100 + shopVAT), 2)
            data.CreditCardNo = cardNo
            data.CardHolderName = reference
            data.UserID = userID
            data.Balance = balance
            data.RefPOSNo = refPOSNo
            data.RefTransactionNo = refTransNo
            data.AuthorizeStaffID = authoStaffID
            data.AuthorizeReason = authoReason
            Return index
        End Function
    End Class

End Namespace
