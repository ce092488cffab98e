''' <summary>
''' Holds integer codes naming each iNetLoga API call (login, logout, member search and add, sending
''' and voiding reward points, using and voiding redeemed points). It also holds result codes kept
''' as strings, matching the String code field of the iNetLoga result classes.
''' </summary>
Friend Class iNetLogaTypeClass
    Public Const APITYPE_LOGIN As Integer = 1
    Public Const APITYPE_LOGOUT As Integer = 2

    Public Const APITYPE_SEARCHMEMBER As Integer = 3
    Public Const APITYPE_ADDMEMBER As Integer = 4
    Public Const APITYPE_REWARD_SENDPOINT As Integer = 5
    Public Const APITYPE_REWARD_VOIDPOINT As Integer = 6
    Public Const APITYPE_REDEEM_USEPOINT As Integer = 7
    Public Const APITYPE_REDEEM_VOIDUSEPOINT As Integer = 8

    Public Const RESULT_MESSAGE_OK As String = "200"
    Public Const RESULT_MESSAGE_ERROR As String = "400"
    Public Const RESULT_MESSAGE_INVALIDINPUT As String = "241"
    Public Const RESULT_MESSAGE_MEMBERNOTFOUND As String = "251"
    Public Const RESULT_MESSAGE_MEMBERALREADYEXIST As String = "253"
    Public Const RESULT_MESSAGE_MOBILENUMBERALREADYEXIST As String = "481"
    Public Const RESULT_MESSAGE_INVALIDUSERNAMEPASSWORD As String = "411"

End Class
