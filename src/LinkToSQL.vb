Imports POSMySQL.POSControl
Imports MySql.Data.MySqlClient

''' <summary>
''' Returns only rows with IsAvailable = 1. If the query fails for any reason, the result is an
''' empty table, so callers see no linked features enabled rather than an error.
''' </summary>
Public Class LinkToSQL

    Public Shared Function GetAvailableOtherSystemFeature(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection) As DataTable
        Dim dt As DataTable
        Dim sql As String
        Try
            sql = "Select * From LinkOtherSystemFeature Where IsAvailable = 1 "
            dt = dbUtil.List(sql, objCnn)
        Catch ex As Exception
            dt = New DataTable
        End Try
        Return dt
    End Function

End Class
