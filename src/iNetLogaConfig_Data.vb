' Carries the iNetLoga web service settings: URL, user name, password and card ID, plus UUID and
' Token fields that start empty.
Imports System.Data
Imports POSMySQL.POSControl
Imports MySql.Data.MySqlClient

Public Class iNetLogaConfig_Data
    Public URL As String = ""
    Public UserName As String = ""
    Public Password As String = ""
    Public UUID As String = ""
    Public Token As String = ""
    Public CardID As String = ""

    Sub New()

    End Sub

    ''' <summary>
    ''' Reads the first row returned by iNetLogaSQL.GetiNetLogaConfig. DBNull columns are replaced
    ''' with "" in the DataTable itself before CStr, because CStr of DBNull throws. With no rows,
    ''' the returned object keeps its "" defaults, and UUID and Token are always left empty.
    ''' </summary>
    Public Shared Function NewConfigData(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection, ByVal shopID As Integer, ByVal comID As Integer) As iNetLogaConfig_Data
        Dim config As New iNetLogaConfig_Data()

        Dim dt As DataTable = iNetLogaSQL.GetiNetLogaConfig(dbUtil, conn)

        If (dt.Rows.Count <> 0) Then
            If IsDBNull(dt.Rows(0)("WebService_URL")) Then dt.Rows(0)("WebService_URL") = ""
            If IsDBNull(dt.Rows(0)("WebService_UserName")) Then dt.Rows(0)("WebService_UserName") = ""
            If IsDBNull(dt.Rows(0)("WebService_Password")) Then dt.Rows(0)("WebService_Password") = ""

            If IsDBNull(dt.Rows(0)("LogaCardID")) Then dt.Rows(0)("LogaCardID") = ""

            config.URL = CStr(dt.Rows(0)("WebService_URL"))
            config.UserName = CStr(dt.Rows(0)("WebService_UserName"))
            config.Password = CStr(dt.Rows(0)("WebService_Password"))
            config.CardID = CStr(dt.Rows(0)("LogaCardID"))
            config.UUID = ""
            config.Token = ""
        End If

        Return config
    End Function

End Class
