' Part of the partner server stand-in: a small HTTP/1.1 server over TcpListener, plain or TLS, one request per connection.
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Public Class HttpReply
    Public StatusCode As Integer
    Public Body As String
    Public ContentType As String

    Public Sub New(ByVal statusCode As Integer, ByVal body As String, Optional ByVal contentType As String = "application/json; charset=utf-8")
        Me.StatusCode = statusCode
        Me.Body = body
        Me.ContentType = contentType
    End Sub
End Class

Public Module HttpServer

    ' Serves every HTTP request on its own thread; handler gets the path and the request body.
    Public Sub Start(ByVal port As Integer, ByVal certificate As X509Certificate2, ByVal handler As Func(Of String, String, HttpReply))
        Listen(port, Sub(client) Serve(client, certificate, handler))
    End Sub

    ' Accepts connections on the loopback port and serves each on its own thread.
    Public Sub Listen(ByVal port As Integer, ByVal serveClient As Action(Of TcpClient))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim acceptThread As New Thread(Sub()
                                           Do
                                               Dim client As TcpClient = listener.AcceptTcpClient()
                                               Dim worker As New Thread(Sub() serveClient(client))
                                               worker.IsBackground = True
                                               worker.Start()
                                           Loop
                                       End Sub)
        acceptThread.IsBackground = True
        acceptThread.Start()
    End Sub

    Private Sub Serve(ByVal client As TcpClient, ByVal certificate As X509Certificate2, ByVal handler As Func(Of String, String, HttpReply))
        Try
            Using client
                Dim stream As Stream = client.GetStream()
                If certificate IsNot Nothing Then
                    Dim ssl As New SslStream(stream)
                    ssl.AuthenticateAsServer(certificate, False, System.Security.Authentication.SslProtocols.Tls12, False)
                    stream = ssl
                End If
                ' Headers end at the first empty line; the body is Content-Length bytes.
                Dim requestLine As String = ReadLine(stream)
                ' Only Content-Length sizes the body, so a request sent with Transfer-Encoding
                ' chunked, which HTTP/1.1 allows, is read as having none.
                Dim contentLength As Integer = 0
                Do
                    Dim header As String = ReadLine(stream)
                    If header = "" Then Exit Do
                    If header.ToLower().StartsWith("content-length:") Then contentLength = CInt(header.Substring(15).Trim())
                Loop
                Dim body(contentLength - 1) As Byte
                Dim read As Integer = 0
                While read < contentLength
                    Dim n As Integer = stream.Read(body, read, contentLength - read)
                    If n = 0 Then Exit While
                    read += n
                End While
                Dim path As String = requestLine.Split(" "c)(1)
                Dim reply As HttpReply
                Try
                    reply = handler(path, Encoding.UTF8.GetString(body, 0, read))
                Catch ex As Exception
                    Console.WriteLine(ex.ToString())
                    reply = New HttpReply(500, "{}")
                End Try
                Dim content As Byte() = Encoding.UTF8.GetBytes(reply.Body)
                Dim head As String = "HTTP/1.1 " & reply.StatusCode & " " & ReasonPhrase(reply.StatusCode) & vbCrLf & _
                                     "Content-Type: " & reply.ContentType & vbCrLf & _
                                     "Content-Length: " & content.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
                Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head)
                stream.Write(headBytes, 0, headBytes.Length)
                stream.Write(content, 0, content.Length)
                stream.Flush()
            End Using
        Catch ex As Exception
            Console.WriteLine("Connection failed: " & ex.Message)
        End Try
    End Sub

    Private Function ReadLine(ByVal stream As Stream) As String
        Dim bytes As New List(Of Byte)
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 OrElse b = 10 Then Exit Do
            If b <> 13 Then bytes.Add(CByte(b))
        Loop
        Return Encoding.ASCII.GetString(bytes.ToArray())
    End Function

    Private Function ReasonPhrase(ByVal code As Integer) As String
        Select Case code
            Case 200 : Return "OK"
            Case 404 : Return "Not Found"
            Case 409 : Return "Conflict"
            Case 412 : Return "Precondition Failed"
            ' Any other code, 500 included, goes out with the phrase Error, where HTTP names 500
            ' Internal Server Error.
            Case Else : Return "Error"
        End Select
    End Function

    ' name=value pairs of a form-encoded body.
    Public Function ParseForm(ByVal body As String) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each pair As String In body.Split("&"c)
            Dim eq As Integer = pair.IndexOf("="c)
            ' A bare name or an empty name is dropped, and a repeated name keeps only its last
            ' value. The form-urlencoded standard instead keeps a bare name with an empty value
            ' and keeps every pair.
            If eq > 0 Then form(Uri.UnescapeDataString(pair.Substring(0, eq).Replace("+", " "))) = Uri.UnescapeDataString(pair.Substring(eq + 1).Replace("+", " "))
        Next
        Return form
    End Function

End Module
