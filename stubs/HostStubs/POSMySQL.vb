' Stand-in for the POS host's POSMySQL library: CDBUtil runs the callers' SQL on their connection.
Imports MySql.Data.MySqlClient

Namespace POSMySQL.POSControl

    Public Class CDBUtil

        ' Runs a query and returns its rows.
        Public Function List(ByVal sql As String, ByVal conn As MySqlConnection, Optional ByVal trans As MySqlTransaction = Nothing) As DataTable
            Dim dt As New DataTable
            Using cmd As New MySqlCommand(sql, conn, trans)
                Using adapter As New MySqlDataAdapter(cmd)
                    adapter.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        ' Runs a statement and returns the rows it touched.
        Public Function sqlExecute(ByVal sql As String, ByVal conn As MySqlConnection, Optional ByVal trans As MySqlTransaction = Nothing) As Integer
            Using cmd As New MySqlCommand(sql, conn, trans)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

    End Class

End Namespace
