' Bundles the database helper and MySQL connection given at construction with a display language
' table and the config objects for three services.
Option Explicit On

Imports POSMySQL.POSControl

Friend Class ClassGlobalVariable
    Friend dtDisplayLang As New DataTable

    Friend POSDBUtil As CDBUtil
    Friend POSConn As MySql.Data.MySqlClient.MySqlConnection

    Friend BuzzeBee_Config As New BuzzeBeeConfig_Data
    ''' <summary>
    ''' Not created here, so this field stays Nothing until code assigns it.
    ''' </summary>
    Friend ValueDesign_Config As ValueDesignConfig_Data
    Friend iNetLoga_Config As New iNetLogaConfig_Data

    Sub New(ByVal dbUtil As CDBUtil, ByVal conn As MySql.Data.MySqlClient.MySqlConnection)
        POSDBUtil = dbUtil
        POSConn = conn
    End Sub
End Class
