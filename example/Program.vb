' The example host: opens the POS database, sets the host's globals, creates POSLinkToOtherSystem,
' prints the features and settings it found, then runs one command a line from standard input.
' Type "help" for the commands, "quit" to end.
Imports System.Globalization
Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl
Imports POSTypeClass
Imports POSLinkToOtherSystem

''' <summary>
''' All commands run one after another on this thread and share one open connection, one dbUtil, one
''' link and the payments dictionary. Nothing is reset between commands, so a bill's payment lines
''' and the last member found carry over until the bill is closed or the program ends.
''' </summary>
Module Program
    ''' <summary>
    ''' These ids are passed into the FrontUtil globals, into the link's constructor and into each
    ''' call that takes a staff or computer id. The PayDetail rows that CloseBill writes use the
    ''' same computer id.
    ''' </summary>
    Private Const SHOP_ID As Integer = 1
    Private Const COMPUTER_ID As Integer = 1
    Private Const STAFF_ID As Integer = 1

    Private dbUtil As New CDBUtil
    ''' <summary>
    ''' The connection is opened once in Main and closed after the loop ends. Every query uses it,
    ''' including CloseBill's transaction, so commands must not overlap.
    ''' </summary>
    Private conn As MySqlConnection
    Private link As POSLinkToOtherSystem.POSLinkToOtherSystem
    ' The open bills' payment lists, by transaction id, and the member the last search found.
    Private payments As New Dictionary(Of Integer, List(Of PaymentDetail_Data))
    ''' <summary>
    ''' This is Nothing until a search or addmember succeeds, and a failed search leaves the
    ''' previous member in place. savemember and mobile use it as it stands, so running them before
    ''' any search passes Nothing.
    ''' </summary>
    Private foundMember As iNetLoga_MemberInfo_Data

    ''' <summary>
    ''' The link can open Windows Forms dialogs, such as the one vdbalance waits on. Windows Forms
    ''' needs a single-threaded apartment thread.
    ''' </summary>
    <STAThread>
    Sub Main()
        ' Without the POS_DATABASE variable the database is "pos". Any value of the variable is
        ' put into the connection string as it is.
        Dim database As String = If(Environment.GetEnvironmentVariable("POS_DATABASE"), "pos")
        conn = New MySqlConnection("server=127.0.0.1;user id=pos;password=pos;database=" & database & ";SslMode=None;CharSet=utf8mb4")
        conn.Open()

        ' The host's globals are all set before the link is constructed. The VAT is a percentage,
        ' so 7 means 7%.
        FrontUtil.clsUtilData.POSShopID = SHOP_ID
        FrontUtil.clsUtilData.POSComputerID = COMPUTER_ID
        FrontUtil.clsUtilData.POSStaffData.iStaffID = STAFF_ID
        FrontUtil.clsUtilData.POSCurrentDate = Date.Today
        FrontUtil.clsUtilData.POSShopVAT = 7
        FrontUtil.clsUtilData.POSShopProperties("ProductLevelCode") = "BRANCH01"

        ' The link gets the same dbUtil, connection and ids that the rest of this module uses.
        link = New POSLinkToOtherSystem.POSLinkToOtherSystem(dbUtil, conn, SHOP_ID, COMPUTER_ID)
        PrintFeatures()

        Do
            Console.Write("> ")
            Dim line As String = Console.ReadLine()
            ' ReadLine gives Nothing at the end of input, for example when input is redirected
            ' from a file. That ends the loop and closes the connection.
            If line Is Nothing Then Exit Do
            ' Only spaces separate arguments, and RemoveEmptyEntries drops the gaps. For example,
            ' "pay  12 3  50.00" gives {"pay", "12", "3", "50.00"}.
            Dim args As String() = line.Trim().Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If args.Length = 0 Then Continue Do
            ' The comparison is case-sensitive, so "Quit" goes to RunCommand, which prints the
            ' command list.
            If args(0) = "quit" Then Exit Do
            ' A missing argument, a non-numeric id or a database error throws inside RunCommand.
            ' The message is printed here and the loop goes on to the next line.
            Try
                RunCommand(args)
            Catch ex As Exception
                Console.WriteLine("error: " & ex.Message)
            End Try
        Loop
        conn.Close()
    End Sub

    ''' <summary>
    ''' For each of the three features the flag comes from the link. The settings are then read
    ''' fresh from the database through NewConfigData, using the same dbUtil, connection and ids as
    ''' the link.
    ''' </summary>
    Private Sub PrintFeatures()
        Console.WriteLine("BuzzeBee: " & link.HasBuzzeBeeFeature)
        If link.HasBuzzeBeeFeature Then
            Dim c As BuzzeBeeConfig_Data = BuzzeBeeConfig_Data.NewConfigData(dbUtil, conn, SHOP_ID, COMPUTER_ID)
            Console.WriteLine("  URL " & c.WS_URL & ", brand " & c.BrandID & ", branch " & c.BranchID & ", terminal " & c.TerminalID)
        End If
        Console.WriteLine("Value Design: " & link.HasValueDesignCashCardFeature)
        If link.HasValueDesignCashCardFeature Then
            Dim c As ValueDesignConfig_Data = ValueDesignConfig_Data.NewConfigData(dbUtil, conn, SHOP_ID, COMPUTER_ID)
            ' IsUseServiceAPI decides whether the service URL or the card center is shown. The
            ' host, port and terminal are printed in both cases.
            Console.WriteLine("  " & If(c.IsUseServiceAPI, "service " & c.API_ServiceURL, "card center") & _
                              ", host " & c.Host_IPAddress & ":" & c.Host_PortNo & ", terminal " & c.TerminalID)
        End If
        Console.WriteLine("iNetLoga: " & link.HasiNetLogaFeature)
        If link.HasiNetLogaFeature Then
            Dim c As iNetLogaConfig_Data = iNetLogaConfig_Data.NewConfigData(dbUtil, conn, SHOP_ID, COMPUTER_ID)
            Console.WriteLine("  URL " & c.URL & ", user " & c.UserName & ", card " & c.CardID)
        End If
    End Sub

    ''' <summary>
    ''' args(0) picks the case, and each case converts only the arguments it needs. resultText
    ''' starts empty, and PrintResult shows it only when a call has put text in it.
    ''' </summary>
    Private Sub RunCommand(ByVal args As String())
        Dim ok As Boolean
        Dim resultText As String = ""
        Select Case args(0)
            Case "pay", "vdpay"
                ' pay TRANS PAYTYPE AMOUNT: the dialog adds the line to the bill's payment list.
                Dim list As List(Of PaymentDetail_Data) = PaymentList(CInt(args(1)))
                Dim dtPayType As DataTable = PayTypes()
                ' The calls take the position of the pay type's row, not its id. With PayTypeIDs
                ' 1, 3 and 5, pay type 5 becomes index 2. An unknown id throws before any call is
                ' made.
                Dim index As Integer = PayTypeIndex(dtPayType, CInt(args(2)))
                If args(0) = "pay" Then
                    ok = link.BuzzeBee_PayByWallet(Trans(args(1)), Amount(args(3)), dtPayType, STAFF_ID, "", index, list)
                Else
                    ok = link.ValueDesign_PayByCashCard(Trans(args(1)), Amount(args(3)), dtPayType, STAFF_ID, "", index, list)
                End If
                payments(CInt(args(1))) = list
                PrintResult(ok, resultText)
                ' All lines of the bill are printed, including those added by earlier pay or vdpay
                ' commands.
                PrintPayments(CInt(args(1)))
            Case "redeem"
                Dim reference As String = ""
                ' The reference is printed whether or not the call succeeded.
                ok = link.BuzzeBee_GetReferenceFromRedeemPoint(Trans(args(1)), CInt(args(2)), reference)
                PrintResult(ok, resultText)
                Console.WriteLine("reference: " & reference)
            Case "bbvoid"
                PrintResult(link.BuzzeBee_VoidPayment(CInt(args(1)), COMPUTER_ID, resultText), resultText)
            Case "bbdelete"
                PrintResult(link.BuzzeBee_DeletePaymentFromPaymentList(Trans(args(1)), Amount(args(2)), args(3), resultText), resultText)
            Case "vdtopup"
                Dim dtProduct As DataTable = dbUtil.List("Select * From PrepaidProduct", conn)
                PrintResult(link.ValueDesign_Topup(Trans(args(1)), CInt(args(2)), dtProduct, Amount(args(3)), Amount(args(4)), resultText), resultText)
            Case "vdvoid"
                ' The deals to void are read first, so their count can be shown, and that same
                ' table is handed to the void call.
                Dim dt As DataTable = link.ValueDesign_GetTopupOrPaymentLogForVoid(CInt(args(1)), COMPUTER_ID)
                Console.WriteLine("deals to void: " & dt.Rows.Count)
                PrintResult(link.ValueDesign_VoidTopupOrUseCashCard(CInt(args(1)), COMPUTER_ID, dt, resultText), resultText)
            Case "vddeleteorder"
                PrintResult(link.ValueDesign_DeleteTopupOrder(CInt(args(1)), COMPUTER_ID, args(2), resultText), resultText)
            Case "vddelete"
                ' vddelete TRANS CARDNO AMOUNT POSNO TRANSNO
                PrintResult(link.ValueDesign_DeletePaymentFromPaymentList(Trans(args(1)), args(2), Amount(args(3)), args(4), args(5), resultText), resultText)
            Case "vdbalance"
                link.ValueDesign_CheckBalance()
                Console.WriteLine("balance dialog closed")
            Case "vdcanpay"
                Dim dtPayType As DataTable = PayTypes()
                ' An empty text is passed because this call reports only yes or no.
                PrintResult(link.ValueDesign_CanPayThisPayment(Trans(args(1)), dtPayType, PayTypeIndex(dtPayType, CInt(args(2)))), "")
            Case "close"
                CloseBill(CInt(args(1)), args(2))
            Case "vdreceipt"
                ' Only the exact word "void" as the third argument sets the void flag. A missing
                ' or different word leaves it False.
                Dim dt As DataTable = link.ValueDesign_CashCardInfoForPrintReceipt(CInt(args(1)), COMPUTER_ID, args.Length > 2 AndAlso args(2) = "void")
                For Each row As DataRow In dt.Rows
                    Console.WriteLine(link.ValueDesign_DisplayCashCardNoForPrintReceipt(CStr(row("CardID"))) & " type " & row("FunctionType") & _
                                      " amount " & row("Amount") & " balance " & row("TotalBalance"))
                Next
            Case "search"
                Dim member As New iNetLoga_MemberInfo_Data
                ok = link.iNetLoga_SearchMember(args(1), member, resultText)
                PrintResult(ok, resultText)
                If ok Then
                    foundMember = member
                    PrintMember(member)
                End If
            Case "savemember"
                ' savemember: a new POS member; savemember MEMBERID: over that member.
                Dim memberID As Integer
                ' With no member id, memberID starts at 0. The query below uses whatever value
                ' memberID holds after the add call.
                If args.Length = 1 Then
                    ok = link.iNetLoga_AddNewMemberInfoFromLogaToDB(foundMember, memberID)
                Else
                    memberID = CInt(args(1))
                    ok = link.iNetLoga_UpdateMemberInfoFromLogaToDB(memberID, foundMember)
                End If
                PrintResult(ok, "")
                ' The Left Join still prints a member that has no iNetLoga_MemberLink row, with
                ' empty link columns. A member id that does not exist prints nothing.
                PrintRows("Select m.MemberID, MemberCode, MemberFirstName, MemberLastName, MemberMobile, MemberGroupID, MemberGender, " & _
                                      "MemberBirthDay, Loga_UID, Loga_PCardID From Members m Left Join iNetLoga_MemberLink l On m.MemberID = l.MemberID " & _
                                      "Where m.MemberID = @id", memberID)
            Case "addmember"
                ' addmember CODE MOBILE FIRSTNAME LASTNAME BIRTHDAY(yyyy-MM-dd or -) ADDRESS...
                Dim birthDay As Date = If(args(5) = "-", Date.MinValue, Date.ParseExact(args(5), "yyyy-MM-dd", CultureInfo.InvariantCulture))
                ' All words after the birthday are joined with single spaces, so "12 Main Road"
                ' stays one address. With no words left the address is "".
                Dim address As String = String.Join(" ", args.Skip(6))
                Dim member As New iNetLoga_MemberInfo_Data
                ok = link.iNetLoga_AddNewMember(args(1), args(2), args(3), args(4), birthDay, address, member, resultText)
                PrintResult(ok, resultText)
                If ok Then
                    foundMember = member
                    PrintMember(member)
                End If
            Case "sendpoint", "voidredeem"
                ' sendpoint UID PCARD POINT RECEIPT
                Dim member As New iNetLoga_MemberInfo_Data
                If args(0) = "sendpoint" Then
                    ok = link.iNetLoga_SendNewPoint(args(1), args(2), Amount(args(3)), args(4), member, resultText)
                Else
                    ok = link.iNetLoga_VoidRedeemPoint(args(1), args(2), Amount(args(3)), args(4), member, resultText)
                End If
                PrintResult(ok, resultText)
                If ok Then PrintMember(member)
            Case "voidreward", "usepoint"
                Dim info As New iNetLoga_VoidMemberRewardPoint_Data
                If args(0) = "voidreward" Then
                    ok = link.iNetLoga_VoidRewardPoint(args(1), args(2), Amount(args(3)), args(4), info, resultText)
                Else
                    ok = link.iNetLoga_Redeem_UsePoint(args(1), args(2), Amount(args(3)), args(4), info, resultText)
                End If
                PrintResult(ok, resultText)
                ' The fields are read only on success, because the info object may not be filled
                ' after a failure.
                If ok Then Console.WriteLine("points taken " & info.point & ", points now " & info.cust_point.now)
            Case "mobile"
                Console.WriteLine("mobile: " & link.iNetLoga_RetreiveMobileNo(foundMember))
            Case "points"
                Dim points As Decimal
                PrintResult(link.iNetLoga_RetreiveCurrentRewardPoint(CInt(args(1)), points, resultText), resultText)
                Console.WriteLine("points: " & points)
            Case "logout"
                link.iNetLoga_LogOutWhenExitProgram()
                Console.WriteLine("logged out")
            Case Else
                ' Any unknown word, "help" included, prints this list.
                Console.WriteLine("commands: pay TRANS PAYTYPE AMOUNT | redeem TRANS PRICEGROUP | bbvoid TRANS | bbdelete TRANS AMOUNT BBTRANSID |" & _
                                  " vdtopup TRANS ORDER AMOUNT SALEPRICE | vdpay TRANS PAYTYPE AMOUNT | vdvoid TRANS | vddeleteorder TRANS ORDERS |" & _
                                  " vddelete TRANS CARDNO AMOUNT POSNO TRANSNO | vdbalance | vdcanpay TRANS PAYTYPE | close TRANS RECEIPTNO |" & _
                                  " vdreceipt TRANS [void] | search CODE | savemember [MEMBERID] | addmember CODE MOBILE FIRST LAST BIRTHDAY ADDRESS |" & _
                                  " sendpoint|voidreward|usepoint|voidredeem UID PCARD POINT RECEIPT | mobile | points MEMBERID | logout | quit")
        End Select
    End Sub

    ' Closing the bill: its payment lines go into PayDetail and the cash-card data is finalized,
    ' in one database transaction.
    Private Sub CloseBill(ByVal transID As Integer, ByVal receiptNo As String)
        ' The finalize call sets this flag, and it is then reported.
        Dim hasToUpdateCardNo As Boolean
        Dim dbTrans As MySqlTransaction = conn.BeginTransaction()
        ' A bill with no pay commands gets an empty list here. Nothing is inserted, but the
        ' cash-card data is still finalized.
        For Each p As PaymentDetail_Data In PaymentList(transID)
            Dim cmd As New MySqlCommand("Insert INTO PayDetail(TransactionID, ComputerID, PayTypeID, ISFromEDC, Amount, VATAmount, CreditCardNo, " & _
                                        "CardHolderName, SmartCardID, RefPOSNo, RefTransactionNo, AuthorizeStaffID, AuthorizeReason) VALUES(@trans, @com, " & _
                                        "@type, @edc, @amount, @vat, @card, @holder, @smart, @pos, @no, @staff, @reason)", conn, dbTrans)
            cmd.Parameters.AddWithValue("@trans", transID)
            cmd.Parameters.AddWithValue("@com", COMPUTER_ID)
            cmd.Parameters.AddWithValue("@type", p.PayTypeID)
            cmd.Parameters.AddWithValue("@edc", p.ISFromEDC)
            cmd.Parameters.AddWithValue("@amount", p.PayAmount)
            cmd.Parameters.AddWithValue("@vat", p.VATAmount)
            cmd.Parameters.AddWithValue("@card", p.CreditCardNo)
            cmd.Parameters.AddWithValue("@holder", p.CardHolderName)
            ' The payment line's CardID field is saved into the SmartCardID column.
            cmd.Parameters.AddWithValue("@smart", p.CardID)
            cmd.Parameters.AddWithValue("@pos", p.RefPOSNo)
            cmd.Parameters.AddWithValue("@no", p.RefTransactionNo)
            cmd.Parameters.AddWithValue("@staff", p.AuthorizeStaffID)
            cmd.Parameters.AddWithValue("@reason", p.AuthorizeReason)
            cmd.ExecuteNonQuery()
        Next
        link.ValueDesign_FinalizeCashCardData(dbTrans, transID, COMPUTER_ID, receiptNo, STAFF_ID, _
                                              pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(Now), hasToUpdateCardNo)
        dbTrans.Commit()
        ' The list is dropped only after Commit, so if anything before it throws, the bill's lines
        ' stay in memory for another close.
        payments.Remove(transID)
        Console.WriteLine("bill " & transID & " closed, card numbers to send on: " & hasToUpdateCardNo)
        ' This runs outside the transaction, after Commit, and shows the rows as saved.
        PrintRows("Select PayDetailID, PayTypeID, ISFromEDC, Amount, CreditCardNo, CardHolderName, SmartCardID From PayDetail Where TransactionID = @id", transID)
    End Sub

    ''' <summary>
    ''' Only the transaction and computer ids are set, and the discount detail is left at its new,
    ''' empty value.
    ''' </summary>
    Private Function Trans(ByVal transID As String) As Data_TransactionDetail
        Dim t As New Data_TransactionDetail
        t.TransactionID = CInt(transID)
        t.ComputerID = COMPUTER_ID
        Return t
    End Function

    Private Function Amount(ByVal text As String) As Decimal
        ' The invariant culture reads "." as the decimal point and allows "," as a thousands
        ' separator, so "1,250.50" gives 1250.50.
        Return Decimal.Parse(text, CultureInfo.InvariantCulture)
    End Function

    Private Function PaymentList(ByVal transID As Integer) As List(Of PaymentDetail_Data)
        If Not payments.ContainsKey(transID) Then payments(transID) = New List(Of PaymentDetail_Data)
        Return payments(transID)
    End Function

    ''' <summary>
    ''' Pay types are read fresh on each call and ordered by id. PayTypeIndex relies on this table
    ''' to turn an id into a row position.
    ''' </summary>
    Private Function PayTypes() As DataTable
        Return dbUtil.List("Select * From PayType Order By PayTypeID", conn)
    End Function

    Private Function PayTypeIndex(ByVal dtPayType As DataTable, ByVal payTypeID As Integer) As Integer
        For i As Integer = 0 To dtPayType.Rows.Count - 1
            If CInt(dtPayType.Rows(i)("PayTypeID")) = payTypeID Then Return i
        Next
        ' The exception is caught and printed by Main's loop.
        Throw New ArgumentException("no pay type " & payTypeID)
    End Function

    Private Sub PrintResult(ByVal ok As Boolean, ByVal resultText As String)
        Console.WriteLine("result: " & ok & If(resultText <> "", ", resultText: " & resultText, ""))
    End Sub

    Private Sub PrintPayments(ByVal transID As Integer)
        For Each p As PaymentDetail_Data In PaymentList(transID)
            ' CardHolderName is printed as the reference and CardID as the manual number. RefPOSNo
            ' is printed only when it is not empty.
            Console.WriteLine("  pay type " & p.PayTypeID & " amount " & p.PayAmount & " card " & p.CreditCardNo & " reference " & p.CardHolderName & _
                              " balance " & p.Balance & If(p.RefPOSNo <> "", " POS no " & p.RefPOSNo, "") & " manual " & p.CardID)
        Next
    End Sub

    Private Sub PrintMember(ByVal m As iNetLoga_MemberInfo_Data)
        Console.WriteLine("member uid " & m.card.uid & ", card " & m.card.pcard_id & ", " & m.user_info.fname & " " & m.user_info.lname & _
                          ", tel " & m.user_info.tel & ", points " & m.point.now & ", level " & m.level)
    End Sub

    Private Sub PrintRows(ByVal sql As String, ByVal id As Integer)
        Dim dt As New DataTable
        Dim cmd As New MySqlCommand(sql, conn)
        cmd.Parameters.AddWithValue("@id", id)
        Call New MySqlDataAdapter(cmd).Fill(dt)
        For Each row As DataRow In dt.Rows
            Console.WriteLine("  " & String.Join(", ", dt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName & "=" & row(c).ToString())))
        Next
    End Sub
End Module
