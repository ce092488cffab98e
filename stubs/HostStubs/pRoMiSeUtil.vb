' Stand-in for the host's pRoMiSeUtil library: SQL literal helpers and a time helper.
Imports System.Globalization

Namespace pRoMiSeUtil

    Public Module pRoMiSeUtil

        ' A quoted date literal, ready to join into SQL: '2026-12-16'.
        Public Function FormatDateForMySQL(ByVal d As Date) As String
            Return "'" & d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & "'"
        End Function

        ' A quoted date-time literal, ready to join into SQL: '2026-12-16 13:05:09'.
        Public Function FormatDateTimeForMySQL(ByVal d As Date) As String
            Return "'" & d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Function

        ' Escapes text for use inside a quoted SQL string.
        Public Function ReplaceSuitableStringForSQL(ByVal text As String) As String
            If text Is Nothing Then Return ""
            Return text.Replace("\", "\\").Replace("'", "''")
        End Function

        ' Seconds since midnight of the given time.
        Public Function ConvertTimeToSecond(ByVal t As Date) As Integer
            Return t.Hour * 3600 + t.Minute * 60 + t.Second
        End Function

    End Module

End Namespace
