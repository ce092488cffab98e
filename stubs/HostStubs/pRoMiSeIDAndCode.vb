' Stand-in for the host's pRoMiSeIDAndCode library: new ids for the host's tables.
Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl

Namespace pRoMiSeIDAndCode

    Public Class pRoMiSeIDAndCode

        Public Enum IDRangeType
            rMemberID
        End Enum

        ' The next free MemberID.
        Public Shared Function GetNewID(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection, ByVal shopID As Integer, ByVal rangeType As IDRangeType) As Integer
            Using cmd As New MySqlCommand("Select COALESCE(MAX(MemberID), 0) + 1 From Members", conn)
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Function

    End Class

End Namespace
