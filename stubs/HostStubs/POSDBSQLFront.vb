' Stand-in for the host's POSDBSQLFront library: the few reads and writes of the host's tables
' that the project calls.
Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl

Namespace POSDBSQLFront

    Public Class POSUtilSQL

        Public Shared Function GetServerCurrentDateTime(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection) As Date
            Return CDate(dbUtil.List("Select NOW() AS CurrentDateTime", conn).Rows(0)(0))
        End Function

        Public Shared Sub InsertErrorDetail(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection, ByVal errorText As String)
            Using cmd As New MySqlCommand("Insert INTO ErrorDetail(ErrorText, InsertDateTime) VALUES(@text, NOW())", conn)
                cmd.Parameters.AddWithValue("@text", errorText)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

    End Class

    Public Class POSManageTransaction

        Public Shared Function InsertDataIntoOrderPrepaidTopupInfoFront(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection, ByVal trans As MySqlTransaction, _
                                                                        ByVal transID As Integer, ByVal computerID As Integer, ByVal orderDetailID As Integer, _
                                                                        ByVal productID As Integer, ByVal prepaidType As Integer, ByVal cardNo As String, _
                                                                        ByVal topupAmount As Decimal, ByVal salePrice As Decimal, ByVal bonusAmount As Decimal, _
                                                                        ByVal expireDate As String, ByVal forSystemType As Integer) As Integer
            Dim sql As String = "Insert INTO OrderPrepaidTopupInfoFront(TransactionID, ComputerID, OrderDetailID, ProductID, PrepaidType, CardNo, " & _
                                "TopupAmount, SalePrice, BonusAmount, ExpireDate, ForSystemType) VALUES(@trans, @com, @order, @product, @type, @card, " & _
                                "@topup, @price, @bonus, @expire, @system)"
            Using cmd As New MySqlCommand(sql, conn, trans)
                cmd.Parameters.AddWithValue("@trans", transID)
                cmd.Parameters.AddWithValue("@com", computerID)
                cmd.Parameters.AddWithValue("@order", orderDetailID)
                cmd.Parameters.AddWithValue("@product", productID)
                cmd.Parameters.AddWithValue("@type", prepaidType)
                cmd.Parameters.AddWithValue("@card", cardNo)
                cmd.Parameters.AddWithValue("@topup", topupAmount)
                cmd.Parameters.AddWithValue("@price", salePrice)
                cmd.Parameters.AddWithValue("@bonus", bonusAmount)
                ' "NULL" is the caller's word for no expiry date.
                cmd.Parameters.AddWithValue("@expire", If(expireDate = "NULL", CObj(DBNull.Value), expireDate))
                cmd.Parameters.AddWithValue("@system", forSystemType)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ' The prepaid top-ups ordered in this sale, with the system each one is for.
        Public Shared Function GetTopupPrepaidProductInOrderDetail(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection, ByVal transID As Integer, ByVal computerID As Integer) As DataTable
            Return SelectRows("Select * From OrderPrepaidTopupInfoFront Where TransactionID = @id AND ComputerID = @com", conn, transID, computerID)
        End Function

    End Class

    Public Class POSMemberStaff

        Public Shared Function GetMemberDetail(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection, ByVal memberID As Integer) As DataTable
            Return SelectRows("Select * From Members Where MemberID = @id AND Deleted = 0", conn, memberID, 0)
        End Function

    End Class

    Friend Module SelectHelper
        Friend Function SelectRows(ByVal sql As String, ByVal conn As MySqlConnection, ByVal id As Integer, ByVal computerID As Integer) As DataTable
            Dim dt As New DataTable
            Using cmd As New MySqlCommand(sql, conn)
                cmd.Parameters.AddWithValue("@id", id)
                cmd.Parameters.AddWithValue("@com", computerID)
                Using adapter As New MySqlDataAdapter(cmd)
                    adapter.Fill(dt)
                End Using
            End Using
            Return dt
        End Function
    End Module

End Namespace
