' Stand-in for the Value Design cash-card systems, on one card ledger: the SOAP service (getBalance, deposit,
' withdraw, depositCancel, withdrawCancel) and the card center that ValuePOSLIB talks to over TCP.
Imports System.IO
Imports System.Net.Sockets
Imports System.Security
Imports System.Xml

Public Class ValueCardService
    Private Const SERVICE_NS As String = "http://services.soap.valuecardservice.com"
    Private Const DTO_NS As String = "http://dto.soap.valuecardservice.com/xsd"
    Private ledger As Ledger

    ' The outcome of one card operation; Code follows the service's result codes.
    Private Class CardResult
        Public Code As Integer = 200
        Public Message As String = ""
        Public Card As Card
        Public Deal As CardDeal
        Public Volume As Integer
    End Class

    Public Sub New(ByVal ledger As Ledger)
        Me.ledger = ledger
    End Sub

#Region "Card ledger"

    ' op: Balance, Deposit, Withdraw, DepositCancel, WithdrawCancel; volume in hundredths.
    Private Function Execute(ByVal op As String, ByVal cardNo As String, ByVal volume As Integer, ByVal dealNoCanceled As String) As CardResult
        Dim result As New CardResult
        SyncLock ledger
            ' Numbers shorter than 16 digits are the same card left-padded with zeros.
            cardNo = cardNo.Trim().PadLeft(16, "0"c)
            If Not ledger.Cards.TryGetValue(cardNo, result.Card) Then Return Fail(result, 501, "Card does not exist")
            ' A card comes into use with its first deposit.
            If op <> "Deposit" AndAlso Not result.Card.Activated Then Return Fail(result, 504, "Card is not in use yet")
            Select Case op
                Case "Deposit"
                    result.Card.Activated = True
                    result.Volume = volume
                    NewDeal(result, volume)
                Case "Withdraw"
                    If volume > result.Card.Balance Then Return Fail(result, 503, "Payment exceeds the balance")
                    result.Volume = volume
                    NewDeal(result, -volume)
                Case "DepositCancel", "WithdrawCancel"
                    Dim original As CardDeal = Nothing
                    If Not ledger.CardDeals.TryGetValue(dealNoCanceled.Trim(), original) OrElse original.Card IsNot result.Card _
                       OrElse (op = "DepositCancel") <> (original.Volume > 0) Then Return Fail(result, 511, "No deal to cancel")
                    If original.Cancelled Then Return Fail(result, 508, "Deal already cancelled")
                    If original.Volume > result.Card.Balance Then Return Fail(result, 503, "Balance too short to cancel the deposit")
                    original.Cancelled = True
                    result.Volume = Math.Abs(original.Volume)
                    NewDeal(result, -original.Volume)
            End Select
        End SyncLock
        Return result
    End Function

    Private Sub NewDeal(ByVal result As CardResult, ByVal signedVolume As Integer)
        result.Card.Balance += signedVolume
        result.Deal = New CardDeal With {.DealNo = ledger.NextNo(), .Card = result.Card, .Volume = signedVolume}
        ledger.CardDeals(result.Deal.DealNo) = result.Deal
    End Sub

    Private Shared Function Fail(ByVal result As CardResult, ByVal code As Integer, ByVal message As String) As CardResult
        result.Code = code
        result.Message = message
        Return result
    End Function

#End Region

#Region "SOAP service"

    Public Function HandleSoap(ByVal body As String) As HttpReply
        Dim request As New XmlDocument
        request.LoadXml(body)
        Dim operation As XmlElement = CType(request.GetElementsByTagName("Body", "http://schemas.xmlsoap.org/soap/envelope/")(0).FirstChild, XmlElement)
        Dim op As String = operation.LocalName
        Dim result As CardResult
        If Value(request, "accessKey") <> ledger.VDAccessKey OrElse Value(request, "pinCode") <> ledger.VDPINCode Then
            result = Fail(New CardResult, 401, "Invalid access key or PIN")
        Else
            Select Case op
                Case "getBalance" : result = Execute("Balance", Value(request, "cardNo"), 0, "")
                Case "deposit" : result = Execute("Deposit", Value(request, "cardNo"), CInt(Value(request, "volume")), "")
                Case "withdraw" : result = Execute("Withdraw", Value(request, "cardNo"), CInt(Value(request, "volume")), "")
                Case "depositCancel" : result = Execute("DepositCancel", Value(request, "cardNo"), 0, Value(request, "dealNoCanceled"))
                Case "withdrawCancel" : result = Execute("WithdrawCancel", Value(request, "cardNo"), 0, Value(request, "dealNoCanceled"))
                Case Else : result = Fail(New CardResult, 500, "Unknown operation " & op)
            End Select
        End If

        ' DealResult's elements, in their schema order.
        Dim fields As New List(Of KeyValuePair(Of String, String))
        Dim add = Sub(name As String, value As String) fields.Add(New KeyValuePair(Of String, String)(name, value))
        If result.Card IsNot Nothing AndAlso (result.Code = 200 OrElse result.Code = 504) Then
            add("balanceBasic", CStr(result.Card.Balance))
            add("balanceBonus", "0")
            add("balanceCoupon", "0")
            add("balancePoint", "0")
            add("balanceTotal", CStr(result.Card.Balance))
            add("bonusGiven", "0")
        End If
        If result.Deal IsNot Nothing Then add("dealNo", result.Deal.DealNo)
        add("errorMessage", result.Message)
        If result.Card IsNot Nothing AndAlso result.Code = 200 Then add("expireDateBasic", result.Card.ExpireDate.ToString("yyyy-MM-dd'T'00:00:00"))
        If result.Code = 200 Then add("pointGiven", "0")
        If result.Deal IsNot Nothing Then add("receiptNo", Value(request, "receiptNo"))
        add("resultCode", CStr(result.Code))
        If result.Deal IsNot Nothing Then
            Select Case op
                Case "deposit" : add("valueDeposit", CStr(result.Volume))
                Case "depositCancel" : add("valueDepositCancel", CStr(result.Volume))
                Case "withdraw" : add("valueWithdraw", CStr(result.Volume))
                Case "withdrawCancel" : add("valueWithdrawCancel", CStr(result.Volume))
            End Select
        End If

        Dim xml As String = "<?xml version=""1.0"" encoding=""utf-8""?><soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"">" & _
                            "<soapenv:Body><ns:" & op & "Response xmlns:ns=""" & SERVICE_NS & """><ns:return xmlns:ax=""" & DTO_NS & """>"
        For Each f As KeyValuePair(Of String, String) In fields
            xml &= "<ax:" & f.Key & ">" & SecurityElement.Escape(f.Value) & "</ax:" & f.Key & ">"
        Next
        xml &= "</ns:return></ns:" & op & "Response></soapenv:Body></soapenv:Envelope>"
        Return New HttpReply(200, xml, "text/xml; charset=utf-8")
    End Function

    Private Shared Function Value(ByVal doc As XmlDocument, ByVal localName As String) As String
        Dim nodes As XmlNodeList = doc.GetElementsByTagName(localName, "*")
        If nodes.Count = 0 Then Return ""
        Return nodes(0).InnerText
    End Function

#End Region

#Region "Card center"

    ' Serves the ValuePOSLIB line protocol: op=Rem|Dep|Use|CanDep|CanUse and the request's fields.
    Public Sub StartCardCenter(ByVal port As Integer)
        HttpServer.Listen(port, AddressOf ServeCenter)
    End Sub

    Private Sub ServeCenter(ByVal client As TcpClient)
        Try
            Using client
                Dim reader As New StreamReader(client.GetStream())
                Dim writer As New StreamWriter(client.GetStream())
                writer.AutoFlush = True
                Do
                    Dim line As String = reader.ReadLine()
                    If line Is Nothing Then Exit Do
                    writer.WriteLine(CenterAnswer(line))
                Loop
            End Using
        Catch ex As Exception
            Console.WriteLine("Card center connection failed: " & ex.Message)
        End Try
    End Sub

    Private Function CenterAnswer(ByVal line As String) As String
        Dim req As New Dictionary(Of String, String)
        For Each pair As String In line.Split(CChar(vbTab))
            Dim eq As Integer = pair.IndexOf("="c)
            If eq > 0 Then req(pair.Substring(0, eq)) = pair.Substring(eq + 1)
        Next
        Dim op As String = req("op")
        Dim volume As Integer = If(req.ContainsKey("Amt"), CInt(Val(req("Amt"))), 0)
        Dim result As CardResult
        Select Case op
            Case "Rem" : result = Execute("Balance", req("Cardid"), 0, "")
            Case "Dep" : result = Execute("Deposit", req("Cardid"), volume, "")
            Case "Use" : result = Execute("Withdraw", req("Cardid"), volume, "")
            Case "CanDep" : result = Execute("DepositCancel", req("Cardid"), 0, req("Ctrn"))
            Case Else : result = Execute("WithdrawCancel", req("Cardid"), 0, req("Ctrn"))
        End Select
        ' The center answers an unused card's balance as zero, like any other balance.
        If op = "Rem" AndAlso result.Code = 504 Then result.Code = 200

        Dim answer As New List(Of String) From {"Tsmp=" & req("Tsmp"), "Ver=" & req("Ver"), "Id=" & req("Id"), "Tid=" & req("Tid"), _
                                                "Prm=" & req("Prm"), "Ecd=" & If(result.Code = 200, "0000", result.Code.ToString("0000"))}
        If result.Code <> 200 Then
            answer.Add("Emsg=" & result.Message)
            Return String.Join(vbTab, answer)
        End If
        Dim balance As String = CStr(result.Card.Balance)
        answer.AddRange({"Cardid=" & result.Card.CardNo, "Zan=" & balance, "Gzan=" & balance, "BasicZan=" & balance, "BonusZan=0", _
                         "CouponZan=0", "PointZan=0", "BasicPeriod=" & result.Card.ExpireDate.ToString("yyyyMMdd"), "Emsg="})
        If result.Deal IsNot Nothing Then
            answer.AddRange({"Trn=" & result.Deal.DealNo, "Pos=" & req("Pos"), "Amt=" & CStr(result.Volume), "Bval=0", "Bpoint=0", "Cbval=0", "Cpoint=0"})
        End If
        Return String.Join(vbTab, answer)
    End Function

#End Region

End Class
