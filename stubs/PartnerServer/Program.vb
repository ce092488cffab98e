' Stand-in for the partner systems (see PartnerServer.vbproj). Usage:
'   PartnerServer.exe LEDGERFILE HTTPPORT HTTPSPORT CENTERPORT CERT.pfx
' http://localhost:HTTPPORT/buzzebee/... and /loga/..., https://localhost:HTTPSPORT/ValueCardService,
' and the card center on 127.0.0.1:CENTERPORT, all on one ledger kept in memory.
Imports System.Security.Cryptography.X509Certificates

Module Program
    Sub Main(ByVal args As String())
        Dim ledger As Ledger = Ledger.Load(args(0))
        Dim buzzeBee As New BuzzeBeeService(ledger)
        Dim loga As New LogaService(ledger)
        Dim valueCard As New ValueCardService(ledger)

        Dim route As Func(Of String, Dictionary(Of String, String), HttpReply) = _
            Function(path, form)
                If path.StartsWith("/buzzebee/") Then Return buzzeBee.Handle(path.Substring(9), form)
                If path.StartsWith("/loga/") Then Return loga.Handle(path.Substring(5), form)
                Return New HttpReply(404, "{}")
            End Function

        HttpServer.Start(CInt(args(1)), Nothing, Function(path, body) route(path, HttpServer.ParseForm(body)))
        HttpServer.Start(CInt(args(2)), New X509Certificate2(args(4), ""), Function(path, body) valueCard.HandleSoap(body))
        valueCard.StartCardCenter(CInt(args(3)))
        Console.WriteLine("Partner server ready")
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub
End Module
