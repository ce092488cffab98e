Imports System.Net
Imports System.Net.Sockets
Imports POSTypeClass

' The Value Design jobs where the card-center path (IsUseServiceAPI = 0, ValuePOSLIB) differs.
Public Class CardCenterTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so every test here runs
    ''' with IsUseServiceAPI 0. Dispose then puts back the service path and the port that
    ''' CenterRefusalsReachTheUser changes.
    ''' </summary>
    Public Sub New()
        Exec("UPDATE ValueDesign_ConfigSetting SET IsUseServiceAPI = 0")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Exec("UPDATE ValueDesign_ConfigSetting SET IsUseServiceAPI = 1, Host_PortNo = '28500'")
    End Sub

    <Fact>
    Public Sub BalanceAndTopupGoThroughTheCenter()
        Dim link = NewLink()
        Dim before As Decimal = CDec(ValueDesignTests.ShownBalance(link, ValueDesignTests.CARD))
        Assert.True(ValueDesignTests.Topup(link, 3001, 1, ValueDesignTests.CARD, 70D))
        Dim log As DataRow = ValueDesignTests.LogOf(3001).Rows(0)
        Assert.Equal("0000", log("ErrorCode_Center"))
        Assert.Equal("000010000003001", log("POSProcessNo"))
        Assert.Equal(before + 70D, CDec(log("TotalBalance")))
        Assert.Equal(before + 70D, CDec(ValueDesignTests.ShownBalance(link, ValueDesignTests.CARD)))
    End Sub

    <Fact>
    Public Sub PayAndItsCancelGoThroughTheCenter()
        Dim link = NewLink()
        Dim list As New List(Of PaymentDetail_Data)
        Assert.True(ValueDesignTests.Pay(link, 3002, ValueDesignTests.CARD, 25D, list))
        Dim resultText As String = ""
        Assert.True(link.ValueDesign_DeletePaymentFromPaymentList(Trans(3002), ValueDesignTests.CARD, 25D, list(0).RefPOSNo, list(0).RefTransactionNo, resultText))
        Dim log As DataTable = ValueDesignTests.LogOf(3002)
        Assert.Equal(CDec(log.Rows(0)("TotalBalance")) + 25D, CDec(log.Rows(1)("TotalBalance")))
        Assert.Equal(1, log.Rows(0)("IsAlreadyVoid"))
        ' Unlike the service, the center's refusal of an unknown deal fails the cancel.
        Assert.False(link.ValueDesign_DeletePaymentFromPaymentList(Trans(3002), ValueDesignTests.CARD, 25D, list(0).RefPOSNo, "999999", resultText))
        ' The text is the center's Emsg followed by its Ecd, which is the code padded to four
        ' digits: 511 becomes 0511.
        Assert.Equal("No deal to cancel (0511)", resultText)
    End Sub

    <Fact>
    Public Sub TopupCancelGoesThroughTheCenter()
        Dim link = NewLink()
        Assert.True(ValueDesignTests.Topup(link, 3003, 4, ValueDesignTests.CARD, 15D))
        Dim resultText As String = ""
        Assert.True(link.ValueDesign_DeleteTopupOrder(3003, 1, "4", resultText))
        Dim log As DataTable = ValueDesignTests.LogOf(3003)
        Assert.Equal(4, log.Rows(1)("FunctionType"))
        Assert.Equal(log.Rows(0)("TransactionNo"), log.Rows(1)("RefTransactionNo"))
        Assert.Equal(CDec(log.Rows(0)("TotalBalance")) - 15D, CDec(log.Rows(1)("TotalBalance")))
    End Sub

    <Fact>
    Public Sub CenterRefusalsReachTheUser()
        Dim link = NewLink()
        Dim said As String = Console("", Sub() ValueDesignTests.ShownBalance(link, "1000000000000099"))
        Assert.Contains("ไม่พบบัตรหมายเลขนี้", said)
        ' A center that accepts the connection and never answers times out.
        Dim silent As New TcpListener(IPAddress.Loopback, 0)
        silent.Start()
        Try
            Exec("UPDATE ValueDesign_ConfigSetting SET Host_PortNo = @0", CStr(CType(silent.LocalEndpoint, IPEndPoint).Port))
            said = Console("", Sub() ValueDesignTests.ShownBalance(NewLink(), ValueDesignTests.CARD))
            Assert.Contains("Time Out 9003", said)
        Finally
            silent.Stop()
        End Try
        ' The configured port still points at the stopped listener, so this request's connection
        ' is refused.
        said = Console("", Sub() ValueDesignTests.ShownBalance(NewLink(), ValueDesignTests.CARD))
        Assert.Contains("refused", said)
    End Sub
End Class
