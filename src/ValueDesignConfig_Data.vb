' Builds one terminal's settings by reading a shared settings row and then a per-computer row
' through ValueDesignSQL. Each column is copied from row 0 only, and a null column is replaced
' with an empty string or 0 first. When either query returns no rows, the matching fields keep
' their initial values. NewConfigData then fills in the display formats and attaches a new
' ValuePOSLIB.ValuePOS. A directly constructed instance has no formats and no VDPOS, so
' NewConfigData is the way to get a usable object.
Imports POSMySQL.POSControl
Imports MySql.Data.MySqlClient

Public Class ValueDesignConfig_Data

    Public Host_IPAddress As String = ""
    Public Host_PortNo As String = ""

    ''' <summary>
    ''' Starts as True, so when the shared settings query returns no row the service API stays
    ''' enabled with empty URL, key, PIN and version.
    ''' </summary>
    Public IsUseServiceAPI As Boolean = True
    Public API_ServiceURL As String = ""
    Public API_AccessKey As String = ""
    Public API_PINCode As String = ""
    Public API_Version As String = ""

    Public TerminalID As String = ""

    ''' <summary>
    ''' These fields have no initial value, so they start as Nothing; NewConfigData relies on VB
    ''' treating Nothing = "" as true to apply its defaults.
    ''' </summary>
    Public Format_Price As String
    Public Format_Qty As String

    Public VDPOS As ValuePOSLIB.ValuePOS

    '[หา Config จาก Database]
    '1) หา DefaultValue จาก VDPOSConfig
    '2) หาจาก VDPOSComputerConfig
    'ถ้าหาไม่ได้ จะ Create ค่าใหม่ขึ้นมา 
    Public Shared Function NewConfigData(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection, ByVal shopID As Integer, ByVal comID As Integer) As ValueDesignConfig_Data
        'Create Variable to Keep Config
        Dim config As New ValueDesignConfig_Data()

        'Get DataBase From VDPOSConfig
        Dim tbConfig As DataTable = ValueDesignSQL.GetValueDesignConfig(dbUtil, conn)
        ' Nulls are overwritten in the DataTable before being copied, because assigning DBNull to
        ' a String field would throw.
        If tbConfig.Rows.Count <> 0 Then
            If IsDBNull(tbConfig.Rows(0)("Host_IPAddress")) = True Then tbConfig.Rows(0)("Host_IPAddress") = ""
            config.Host_IPAddress = tbConfig.Rows(0)("Host_IPAddress")

            If IsDBNull(tbConfig.Rows(0)("Host_PortNo")) = True Then tbConfig.Rows(0)("Host_PortNo") = ""
            config.Host_PortNo = tbConfig.Rows(0)("Host_PortNo")

            ' Only a value of 1 turns the service API on; any other value, or none, turns it off.
            If IsDBNull(tbConfig.Rows(0)("IsUseServiceAPI")) = True Then tbConfig.Rows(0)("IsUseServiceAPI") = 0
            If tbConfig.Rows(0)("IsUseServiceAPI") = 1 Then config.IsUseServiceAPI = True Else config.IsUseServiceAPI = False
            ' The API settings are read only when the service is enabled; otherwise those fields
            ' stay empty strings.
            If config.IsUseServiceAPI = True Then
                If IsDBNull(tbConfig.Rows(0)("API_ServiceURL")) = True Then tbConfig.Rows(0)("API_ServiceURL") = ""
                If IsDBNull(tbConfig.Rows(0)("API_AccessKey")) = True Then tbConfig.Rows(0)("API_AccessKey") = ""
                If IsDBNull(tbConfig.Rows(0)("API_PINCode")) = True Then tbConfig.Rows(0)("API_PINCode") = ""
                If IsDBNull(tbConfig.Rows(0)("API_Version")) = True Then tbConfig.Rows(0)("API_Version") = ""

                config.API_ServiceURL = tbConfig.Rows(0)("API_ServiceURL")
                config.API_AccessKey = tbConfig.Rows(0)("API_AccessKey")
                config.API_PINCode = tbConfig.Rows(0)("API_PINCode")
                config.API_Version = tbConfig.Rows(0)("API_Version")
            End If
        End If

        'Get DataBase From VDPOSComputerConfig
        tbConfig = ValueDesignSQL.GetValueDesignComputerConfig(dbUtil, conn, comID)
        If tbConfig.Rows.Count <> 0 Then
            If IsDBNull(tbConfig.Rows(0)("ValueDesign_TerminalID")) = True Then tbConfig.Rows(0)("ValueDesign_TerminalID") = ""
            config.TerminalID = tbConfig.Rows(0)("ValueDesign_TerminalID")
        End If

        'Set Default Value
        If config.Format_Qty = "" Then config.Format_Qty = "0.##"
        ' Price always shows two decimals, so 5 becomes 5.00, while the quantity pattern drops
        ' trailing zeros, so 2.50 shows as 2.5 and 2 as 2.
        If config.Format_Price = "" Then config.Format_Price = "0.00"

        config.VDPOS = New ValuePOSLIB.ValuePOS()

        Return config
    End Function

End Class
