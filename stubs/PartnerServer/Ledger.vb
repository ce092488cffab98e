' Part of the partner server stand-in: the partner systems' ledgers, in memory, seeded from a '|'-separated file (see stubs/ledger.txt).
Imports System.IO

Public Class Wallet
    Public Code As String
    Public Balance As Decimal
    Public FooterName As String
    Public Confirm As String              ' 0 pays at once, 1 the payer confirms in the app, 2 never confirms
    Public UserID As String
End Class

Public Class WalletDeal
    Public TransactionID As String
    Public POSTransactionID As String
    Public Wallet As Wallet
    Public Amount As Decimal
    Public Refunded As Decimal
    Public Reversed As Boolean
End Class

Public Class Card
    Public CardNo As String
    Public Balance As Integer              ' hundredths
    Public ExpireDate As Date
    Public Activated As Boolean
End Class

Public Class CardDeal
    Public DealNo As String
    Public Card As Card
    Public Volume As Integer               ' hundredths: + deposit, - withdraw
    Public Cancelled As Boolean
End Class

Public Class Member
    Public UID As String
    Public PCardID As String
    Public FirstName As String
    Public LastName As String
    Public Tel As String
    Public Points As Decimal
    Public Level As String
    Public Gender As String
    Public Birthday As String              ' yyyy-MM-dd or ""
    Public Address As String
    Public Mail As String
End Class

Public Class Ledger
    Public BuzzeBeeToken As String
    Public Wallets As New Dictionary(Of String, Wallet)
    Public RedeemCodes As New Dictionary(Of String, String)      ' code -> campaign
    Public UsedRedeemCodes As New HashSet(Of String)
    Public WalletDeals As New Dictionary(Of String, WalletDeal)
    Public VDAccessKey As String
    Public VDPINCode As String
    Public Cards As New Dictionary(Of String, Card)
    Public CardDeals As New Dictionary(Of String, CardDeal)
    Public LogaUsers As New Dictionary(Of String, String)         ' user -> password
    Public LogaSessions As New Dictionary(Of String, String)      ' uuid -> token
    Public Members As New List(Of Member)
    Private lastNo As Integer = 100000

    ' A new deal or transaction number, unique in this ledger.
    Public Function NextNo() As String
        lastNo += 1
        Return CStr(lastNo)
    End Function

    Public Shared Function Load(ByVal fileName As String) As Ledger
        Dim data As New Ledger
        For Each line As String In File.ReadAllLines(fileName)
            If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
            Dim f As String() = line.Split("|"c)
            Select Case f(0)
                Case "buzzebee-token"
                    data.BuzzeBeeToken = f(1)
                Case "wallet"
                    data.Wallets(f(1)) = New Wallet With {.Code = f(1), .Balance = CDec(Val(f(2))), .FooterName = f(3), .Confirm = f(4), .UserID = f(5)}
                Case "redeem"
                    data.RedeemCodes(f(1)) = f(2)
                Case "vd-key"
                    data.VDAccessKey = f(1)
                    data.VDPINCode = f(2)
                Case "card"
                    data.Cards(f(1)) = New Card With {.CardNo = f(1), .Balance = CInt(f(2)), _
                        .ExpireDate = Date.ParseExact(f(3), "yyyyMMdd", Globalization.CultureInfo.InvariantCulture), .Activated = (f(4) = "active")}
                Case "loga-user"
                    data.LogaUsers(f(1)) = f(2)
                Case "member"
                    data.Members.Add(New Member With {.UID = f(1), .PCardID = f(2), .FirstName = f(3), .LastName = f(4), .Tel = f(5), _
                        .Points = CDec(Val(f(6))), .Level = f(7), .Gender = f(8), .Birthday = f(9), .Address = f(10), .Mail = f(11)})
            End Select
        Next
        Return data
    End Function
End Class
