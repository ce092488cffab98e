' Stand-in for the host's message, confirm and staff-authorisation dialogs: plain console prompts.
' Messages go to standard output; answers are read a line at a time from standard input.
Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl

Namespace POSAuthorizeAndMessageModule

    Public Class POSFrontAuthorizeAndMessage

        Public Shared Sub MessageDialog(ByVal text As String, ByVal title As String, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None)
            Console.WriteLine("[" & icon.ToString & "] " & title & " : " & text)
        End Sub

        ' Yes for an answer starting with y, No otherwise.
        Public Shared Function ConfirmDialog(ByVal text As String, ByVal title As String) As DialogResult
            Console.WriteLine("[Question] " & title & " : " & text & " (y/n)")
            Dim answer As String = Console.ReadLine()
            If answer IsNot Nothing AndAlso answer.Trim().ToLower().StartsWith("y") Then Return DialogResult.Yes
            Return DialogResult.No
        End Function

        ' Asks for a staff id; a blank, unknown or inactive one leaves AuthorizeStaffID at -1.
        Public Shared Function AuthorizeStaffPermission(ByVal dbUtil As CDBUtil, ByVal conn As MySqlConnection, ByVal staffID As Integer, _
                                                        ByVal permissionName As String, ByVal isCheckPassword As Boolean, ByVal isShowReason As Boolean, _
                                                        ByVal permissionLevel As Integer) As POSTypeClass.Data_POSAuthorize
            Dim data As New POSTypeClass.Data_POSAuthorize
            Console.WriteLine("[Authorize] " & permissionName & " : staff id?")
            Dim answer As String = Console.ReadLine()
            Dim id As Integer
            If answer Is Nothing OrElse Not Integer.TryParse(answer.Trim(), id) Then Return data
            Using cmd As New MySqlCommand("Select Count(*) From Staffs Where StaffID = @id AND Activated = 1", conn)
                cmd.Parameters.AddWithValue("@id", id)
                If CInt(cmd.ExecuteScalar()) > 0 Then data.AuthorizeStaffID = id
            End Using
            Return data
        End Function

        ' A card number must be keyed within POSLockInputMember milliseconds (a reader, not a hand).
        Public Shared Function CheckLockKeyInputMemberTime(ByVal inputStartTime As Date) As Boolean
            Return (Now - inputStartTime).TotalMilliseconds <= FrontUtil.clsUtilData.POSLockInputMember
        End Function

    End Class

End Namespace
