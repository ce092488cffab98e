' Stand-in for the card vendor's ValuePOSLIB client library. ValuePOS talks to the card center over
' the TCP connection that ValueConnect opens: each Send writes the request's fields as one line of
' tab-separated name=value pairs (names without their v...Req prefix), and each Recv reads the
' center's answer line into the response's fields. Results: 0 = done, -1 = error, -3 = time-out.
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection

Namespace ValuePOSLIB

    Public Structure VALUE_CONNECTION
        Public vConErrCD As String
        Public vConErrMsg As String
        Public vConHost As String
        Public vConPort As Integer
    End Structure

    Public Structure VALUE_REMAIN_REQ
        Public vRemReqCardid As String
        Public vRemReqClas As String
        Public vRemReqEncFlg As Integer
        Public vRemReqErrCD As String
        Public vRemReqErrMsg As String
        Public vRemReqId As String
        Public vRemReqOpid As String
        Public vRemReqPrm As String
        Public vRemReqRtry As String
        Public vRemReqTid As String
        Public vRemReqTsmp As String
        Public vRemReqVer As String
        Public vRemReqYobi As String
    End Structure

    Public Structure VALUE_REMAIN_RES
        Public vRemResBasicPeriod As String
        Public vRemResBasicZan As String
        Public vRemResBonusPeriod As String
        Public vRemResBonusZan As String
        Public vRemResCardid As String
        Public vRemResCouponPeriod As String
        Public vRemResCouponZan As String
        Public vRemResEcd As String
        Public vRemResEmsg As String
        Public vRemResErrCD As String
        Public vRemResErrMsg As String
        Public vRemResId As String
        Public vRemResLmt As String
        Public vRemResPointLmt As String
        Public vRemResPointPeriod As String
        Public vRemResPointZan As String
        Public vRemResPrm As String
        Public vRemResTid As String
        Public vRemResTrn As String
        Public vRemResTsmp As String
        Public vRemResVer As String
        Public vRemResYobi As String
        Public vRemResZan As String
    End Structure

    Public Structure VALUE_DEPOSIT_REQ
        Public vDepReqAmt As String
        Public vDepReqCardid As String
        Public vDepReqClas As String
        Public vDepReqCoupon As String
        Public vDepReqEncFlg As Integer
        Public vDepReqErrCD As String
        Public vDepReqErrMsg As String
        Public vDepReqId As String
        Public vDepReqOpid As String
        Public vDepReqPoint As String
        Public vDepReqPos As String
        Public vDepReqPrm As String
        Public vDepReqPur As String
        Public vDepReqRtry As String
        Public vDepReqTid As String
        Public vDepReqTsmp As String
        Public vDepReqVer As String
        Public vDepReqYobi As String
    End Structure

    Public Structure VALUE_DEPOSIT_RES
        Public vDepResAmt As String
        Public vDepResBasicPeriod As String
        Public vDepResBasicZan As String
        Public vDepResBonusPeriod As String
        Public vDepResBonusZan As String
        Public vDepResBpoint As String
        Public vDepResBval As String
        Public vDepResCardid As String
        Public vDepResCouponPeriod As String
        Public vDepResCouponZan As String
        Public vDepResEcd As String
        Public vDepResEmsg As String
        Public vDepResErrCD As String
        Public vDepResErrMsg As String
        Public vDepResGzan As String
        Public vDepResId As String
        Public vDepResPointPeriod As String
        Public vDepResPointZan As String
        Public vDepResPos As String
        Public vDepResPrm As String
        Public vDepResTid As String
        Public vDepResTrn As String
        Public vDepResTsmp As String
        Public vDepResVer As String
        Public vDepResYobi As String
    End Structure

    Public Structure VALUE_USE_REQ
        Public vUseReqAmt As String
        Public vUseReqCardid As String
        Public vUseReqClas As String
        Public vUseReqCoupon As String
        Public vUseReqEncFlg As Integer
        Public vUseReqErrCD As String
        Public vUseReqErrMsg As String
        Public vUseReqId As String
        Public vUseReqOpid As String
        Public vUseReqPoint As String
        Public vUseReqPos As String
        Public vUseReqPrm As String
        Public vUseReqRtry As String
        Public vUseReqTid As String
        Public vUseReqTsmp As String
        Public vUseReqVer As String
        Public vUseReqYobi As String
    End Structure

    Public Structure VALUE_USE_RES
        Public vUseResAmt As String
        Public vUseResBasicPeriod As String
        Public vUseResBasicZan As String
        Public vUseResBonusPeriod As String
        Public vUseResBonusZan As String
        Public vUseResBpoint As String
        Public vUseResBval As String
        Public vUseResCardid As String
        Public vUseResCouponPeriod As String
        Public vUseResCouponZan As String
        Public vUseResEcd As String
        Public vUseResEmsg As String
        Public vUseResErrCD As String
        Public vUseResErrMsg As String
        Public vUseResGzan As String
        Public vUseResId As String
        Public vUseResPointPeriod As String
        Public vUseResPointZan As String
        Public vUseResPos As String
        Public vUseResPrm As String
        Public vUseResTid As String
        Public vUseResTrn As String
        Public vUseResTsmp As String
        Public vUseResVer As String
        Public vUseResYobi As String
    End Structure

    Public Structure VALUE_CANCELDEPOSIT_REQ
        Public vCanDepReqAmt As String
        Public vCanDepReqCardid As String
        Public vCanDepReqClas As String
        Public vCanDepReqCpos As String
        Public vCanDepReqCtrn As String
        Public vCanDepReqEncFlg As Integer
        Public vCanDepReqErrCD As String
        Public vCanDepReqErrMsg As String
        Public vCanDepReqId As String
        Public vCanDepReqOpid As String
        Public vCanDepReqPos As String
        Public vCanDepReqPrm As String
        Public vCanDepReqRtry As String
        Public vCanDepReqTid As String
        Public vCanDepReqTsmp As String
        Public vCanDepReqVer As String
        Public vCanDepReqYobi As String
    End Structure

    Public Structure VALUE_CANCELDEPOSIT_RES
        Public vCanDepResAmt As String
        Public vCanDepResBasicPeriod As String
        Public vCanDepResBasicZan As String
        Public vCanDepResBonusPeriod As String
        Public vCanDepResBonusZan As String
        Public vCanDepResCardid As String
        Public vCanDepResCbval As String
        Public vCanDepResCouponPeriod As String
        Public vCanDepResCouponZan As String
        Public vCanDepResCpoint As String
        Public vCanDepResEcd As String
        Public vCanDepResEmsg As String
        Public vCanDepResErrCD As String
        Public vCanDepResErrMsg As String
        Public vCanDepResGzan As String
        Public vCanDepResId As String
        Public vCanDepResPointPeriod As String
        Public vCanDepResPointZan As String
        Public vCanDepResPos As String
        Public vCanDepResPrm As String
        Public vCanDepResTid As String
        Public vCanDepResTrn As String
        Public vCanDepResTsmp As String
        Public vCanDepResVer As String
        Public vCanDepResYobi As String
    End Structure

    Public Structure VALUE_CANCELUSE_REQ
        Public vCanUseReqAmt As String
        Public vCanUseReqCardid As String
        Public vCanUseReqClas As String
        Public vCanUseReqCpos As String
        Public vCanUseReqCtrn As String
        Public vCanUseReqEncFlg As Integer
        Public vCanUseReqErrCD As String
        Public vCanUseReqErrMsg As String
        Public vCanUseReqId As String
        Public vCanUseReqOpid As String
        Public vCanUseReqPos As String
        Public vCanUseReqPrm As String
        Public vCanUseReqRtry As String
        Public vCanUseReqTid As String
        Public vCanUseReqTsmp As String
        Public vCanUseReqVer As String
        Public vCanUseReqYobi As String
    End Structure

    Public Structure VALUE_CANCELUSE_RES
        Public vCanUseResAmt As String
        Public vCanUseResBasicPeriod As String
        Public vCanUseResBasicZan As String
        Public vCanUseResBonusPeriod As String
        Public vCanUseResBonusZan As String
        Public vCanUseResCardid As String
        Public vCanUseResCbval As String
        Public vCanUseResCouponPeriod As String
        Public vCanUseResCouponZan As String
        Public vCanUseResCpoint As String
        Public vCanUseResEcd As String
        Public vCanUseResEmsg As String
        Public vCanUseResErrCD As String
        Public vCanUseResErrMsg As String
        Public vCanUseResGzan As String
        Public vCanUseResId As String
        Public vCanUseResPointPeriod As String
        Public vCanUseResPointZan As String
        Public vCanUseResPos As String
        Public vCanUseResPrm As String
        Public vCanUseResTid As String
        Public vCanUseResTrn As String
        Public vCanUseResTsmp As String
        Public vCanUseResVer As String
        Public vCanUseResYobi As String
    End Structure

    Public Structure VALUE_REFUND_RES
        Public vRefResAmt As String
        Public vRefResCardid As String
        Public vRefResCbval As String
        Public vRefResEcd As String
        Public vRefResEmsg As String
        Public vRefResErrCD As String
        Public vRefResErrMsg As String
        Public vRefResGzan As String
        Public vRefResId As String
        Public vRefResPos As String
        Public vRefResPrm As String
        Public vRefResTid As String
        Public vRefResTrn As String
        Public vRefResTsmp As String
        Public vRefResVer As String
    End Structure
    Public Class ValuePOS
        Private Const TIMEOUT_MS As Integer = 10000
        Private client As TcpClient
        Private reader As StreamReader
        Private writer As StreamWriter

        Public Function ValueConnect(ByRef conn As VALUE_CONNECTION) As Integer
            Try
                client = New TcpClient()
                client.Connect(conn.vConHost, conn.vConPort)
                client.ReceiveTimeout = TIMEOUT_MS
                reader = New StreamReader(client.GetStream(), System.Text.Encoding.UTF8)
                writer = New StreamWriter(client.GetStream(), New System.Text.UTF8Encoding(False))
                writer.AutoFlush = True
                Return 0
            Catch ex As Exception
                conn.vConErrCD = "9001"
                conn.vConErrMsg = ex.Message
                Return -1
            End Try
        End Function

        Public Function ValueDisConnect() As Integer
            If client Is Nothing Then Return -1
            client.Close()
            client = Nothing
            Return 0
        End Function

        Public Function ValueRemainSend(ByRef req As VALUE_REMAIN_REQ) As Integer
            Return SendRequest("Rem", req)
        End Function
        Public Function ValueRemainRecv(ByRef res As VALUE_REMAIN_RES) As Integer
            Return ReceiveResponse("Rem", res)
        End Function
        Public Function ValueDepositSend(ByRef req As VALUE_DEPOSIT_REQ) As Integer
            Return SendRequest("Dep", req)
        End Function
        Public Function ValueDepositRecv(ByRef res As VALUE_DEPOSIT_RES) As Integer
            Return ReceiveResponse("Dep", res)
        End Function
        Public Function ValueUseSend(ByRef req As VALUE_USE_REQ) As Integer
            Return SendRequest("Use", req)
        End Function
        Public Function ValueUseRecv(ByRef res As VALUE_USE_RES) As Integer
            Return ReceiveResponse("Use", res)
        End Function
        Public Function ValueCancelDepositSend(ByRef req As VALUE_CANCELDEPOSIT_REQ) As Integer
            Return SendRequest("CanDep", req)
        End Function
        Public Function ValueCancelDepositRecv(ByRef res As VALUE_CANCELDEPOSIT_RES) As Integer
            Return ReceiveResponse("CanDep", res)
        End Function
        Public Function ValueCancelUseSend(ByRef req As VALUE_CANCELUSE_REQ) As Integer
            Return SendRequest("CanUse", req)
        End Function
        Public Function ValueCancelUseRecv(ByRef res As VALUE_CANCELUSE_RES) As Integer
            Return ReceiveResponse("CanUse", res)
        End Function

        ' Writes op=NAME and every field of the request; an error goes into its ErrCD / ErrMsg.
        Private Function SendRequest(Of T As Structure)(ByVal op As String, ByRef req As T) As Integer
            Dim prefix As String = "v" & op & "Req"
            Dim boxed As ValueType = req
            Dim result As Integer = 0
            Try
                If writer Is Nothing Then Throw New IOException("Not connected")
                Dim line As String = "op=" & op
                For Each f As FieldInfo In GetType(T).GetFields()
                    line &= vbTab & f.Name.Substring(prefix.Length) & "=" & Clean(CStr(f.GetValue(boxed)))
                Next
                writer.WriteLine(line)
            Catch ex As Exception
                SetField(boxed, prefix & "ErrCD", "9002")
                SetField(boxed, prefix & "ErrMsg", ex.Message)
                result = -1
            End Try
            req = CType(boxed, T)
            Return result
        End Function

        ' Reads the center's answer into the response's fields; a silent center is a time-out.
        Private Function ReceiveResponse(Of T As Structure)(ByVal op As String, ByRef res As T) As Integer
            Dim prefix As String = "v" & op & "Res"
            Dim boxed As ValueType = res
            Dim result As Integer = 0
            Try
                If reader Is Nothing Then Throw New IOException("Not connected")
                Dim line As String = reader.ReadLine()
                If line Is Nothing Then Throw New IOException("Connection closed by the card center")
                For Each pair As String In line.Split(CChar(vbTab))
                    Dim eq As Integer = pair.IndexOf("="c)
                    If eq > 0 Then SetField(boxed, prefix & pair.Substring(0, eq), pair.Substring(eq + 1))
                Next
            Catch ex As IOException When TypeOf ex.InnerException Is SocketException
                SetField(boxed, prefix & "ErrCD", "9003")
                SetField(boxed, prefix & "ErrMsg", ex.Message)
                result = -3
            Catch ex As Exception
                SetField(boxed, prefix & "ErrCD", "9002")
                SetField(boxed, prefix & "ErrMsg", ex.Message)
                result = -1
            End Try
            res = CType(boxed, T)
            Return result
        End Function

        Private Shared Sub SetField(ByVal boxed As ValueType, ByVal name As String, ByVal value As String)
            Dim f As FieldInfo = boxed.GetType().GetField(name)
            If f IsNot Nothing AndAlso f.FieldType Is GetType(String) Then f.SetValue(boxed, value)
        End Sub

        Private Shared Function Clean(ByVal value As String) As String
            If value Is Nothing Then Return ""
            Return value.Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        End Function
    End Class

End Namespace
