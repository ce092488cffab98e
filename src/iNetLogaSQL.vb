Imports POSMySQL.POSControl
Imports MySql.Data.MySqlClient
Imports pRoMiSeUtil.pRoMiSeUtil

''' <summary>
''' SQL helpers for the iNetLoga link. They read config, API types, test JSON and group mappings,
''' and write member rows. Values are concatenated into SQL text, with string values passed through
''' ReplaceSuitableStringForSQL.
''' </summary>
Friend Class iNetLogaSQL

    ''' <summary>
    ''' Any query failure yields an empty table instead of an exception.
    ''' </summary>
    Public Shared Function GetiNetLogaConfig(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection) As DataTable
        Dim dt As DataTable
        Dim sql As String
        sql = "Select * From iNetLoga_ConfigSetting "
        Try
            dt = dbUtil.List(sql, objCnn)
        Catch ex As Exception
            dt = New DataTable
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Has no Try block, so a query error propagates to the caller. apiType is a number and is
    ''' placed unquoted in the WHERE clause.
    ''' </summary>
    Public Shared Function GetAPIType(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal apiType As Integer) As DataTable
        Dim sql As String
        sql = "Select * From iNetLoga_APIType Where APIType = " & apiType
        Return dbUtil.List(sql, objCnn)
    End Function

    ''' <summary>
    ''' Returns the JSonText of the first matching row. It returns an empty string when no row
    ''' matches or when the column is NULL.
    ''' </summary>
    Friend Shared Function GetiNetLogaTestJSon(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal apiType As Integer) As String
        Dim dt As DataTable
        Dim sql As String
        sql = "Select * From iNetLoga_TestJSon Where APIType = " & apiType
        dt = dbUtil.List(sql, objCnn)
        If dt.Rows.Count = 0 Then
            Return ""
        End If
        If IsDBNull(dt.Rows(0)("JSonText")) Then
            Return ""
        End If
        Return dt.Rows(0)("JSonText")
    End Function


    ''' <summary>
    ''' Inserts or updates the single link row for memberID, depending on whether one exists, and
    ''' returns the sqlExecute result. updateDate is inserted unquoted, so it must already be a
    ''' valid SQL expression.
    ''' </summary>
    Public Shared Function AddUpdateLogaMemberLink(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal objTrans As MySqlTransaction, ByVal memberID As Integer, ByVal pCardID As String, ByVal uID As String, ByVal updateDate As String) As Integer
        Dim dt As DataTable
        Dim sql As String

        ' The lookup runs inside objTrans, so it sees rows written earlier in the same
        ' transaction. This keeps a repeat call from inserting a second row.
        sql = "Select * From iNetLoga_MemberLink Where MemberID = " & memberID
        dt = dbUtil.List(sql, objCnn, objTrans)
        If dt.Rows.Count = 0 Then
            sql = "Insert INTO iNetLoga_MemberLink(MemberID, Loga_PCardID, Loga_UID, UpdateDate) VALUES(" & _
                    memberID & ", '" & ReplaceSuitableStringForSQL(pCardID) & "', '" & ReplaceSuitableStringForSQL(uID) & "', " & updateDate & ") "
        Else
            sql = "Update iNetLoga_MemberLink Set Loga_PCardID = '" & ReplaceSuitableStringForSQL(pCardID) & "', Loga_UID = '" & ReplaceSuitableStringForSQL(uID) & "', UpdateDate = " & updateDate & _
                    " Where MemberID = " & memberID
        End If
        Return dbUtil.sqlExecute(sql, objCnn, objTrans)
    End Function

    Public Shared Function AddNewMemberDataFromiNetLoga(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal objTrans As MySqlTransaction, ByVal memberID As Integer, ByVal memberGroupID As Integer, ByVal memberCode As String, ByVal memberGender As Integer, ByVal memberFirstName As String, ByVal memberLastName As String, ByVal addr1 As String, ByVal addr2 As String, ByVal mobile As String, ByVal email As String, ByVal birthDay As String, ByVal insertAtShopID As Integer, ByVal inputBy As Integer, ByVal updateDate As String) As Integer
        Dim sql As String
        ' The caller supplies MemberID. City, ZipCode and Telephone are stored as empty strings
        ' and Province as 0. Both InputDate and UpdateDate take updateDate, and both InputBy and
        ' UpdateBy take inputBy. The row is Activated = 1, Deleted = 0 and AlreadyExportToHQ = 0.
        ' birthDay and updateDate go in unquoted.
        sql = "Insert INTO Members(MemberID, MemberGroupID, MemberCode, MemberGender, MemberFirstName, MemberLastName, MemberAddress1, MemberAddress2, " & _
                " MemberCity, MemberProvince, MemberZipCode, MemberTelephone, MemberMobile, MemberEMail, MemberBirthDay, Deleted, Activated, " & _
                " InputDate, InputBy, UpdateDate, UpdateBy, InsertAtProductLevelID, AlreadyExportToHQ) VALUES(" & _
                memberID & ", " & memberGroupID & ", '" & ReplaceSuitableStringForSQL(memberCode) & "', " & memberGender & ", '" & _
                ReplaceSuitableStringForSQL(memberFirstName) & "', '" & ReplaceSuitableStringForSQL(memberLastName) & "', '" & _
                ReplaceSuitableStringForSQL(addr1) & "', '" & ReplaceSuitableStringForSQL(addr2) & "', " & _
                "'', 0, '', '', '" & ReplaceSuitableStringForSQL(mobile) & "', '" & ReplaceSuitableStringForSQL(email) & "', " & _
                birthDay & ", 0, 1, " & updateDate & ", " & inputBy & ", " & updateDate & ", " & inputBy & ", " & insertAtShopID & ", 0) "
        Return dbUtil.sqlExecute(sql, objCnn, objTrans)
    End Function

    Public Shared Function UpdateMemberDataFromiNetLoga(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal objTrans As MySqlTransaction, ByVal memberID As Integer, ByVal memberGroupID As Integer, ByVal memberCode As String, ByVal memberGender As Integer, ByVal memberFirstName As String, ByVal memberLastName As String, ByVal addr1 As String, ByVal addr2 As String, ByVal mobile As String, ByVal email As String, ByVal birthDay As String, ByVal updateBy As Integer, ByVal updateDate As String) As Integer
        Dim sql As String
        ' Overwrites the fields that iNetLoga provides and leaves City, Province, ZipCode and
        ' Telephone unchanged. It also forces Activated = 1 and Deleted = 0, and resets
        ' AlreadyExportToHQ to 0 so the row is exported again.
        sql = "Update Members Set MemberGroupID = " & memberGroupID & ", MemberCode = '" & ReplaceSuitableStringForSQL(memberCode) & _
                "', MemberGender = " & memberGender & ", MemberFirstName = '" & ReplaceSuitableStringForSQL(memberFirstName) & _
                "', MemberLastName = '" & ReplaceSuitableStringForSQL(memberLastName) & "', MemberAddress1 = '" & _
                ReplaceSuitableStringForSQL(addr1) & "', MemberAddress2 = '" & ReplaceSuitableStringForSQL(addr2) & _
                "', MemberMobile = '" & ReplaceSuitableStringForSQL(mobile) & "', MemberEMail = '" & ReplaceSuitableStringForSQL(email) & _
                "', MemberBirthDay = " & birthDay & ", Activated = 1, Deleted = 0 , UpdateBy = " & updateBy & ", UpdateDate = " & updateDate & _
                ", AlreadyExportToHQ = 0 Where MemberID = " & memberID
        Return dbUtil.sqlExecute(sql, objCnn, objTrans)
    End Function

    ''' <summary>
    ''' Maps an iNetLoga level to a local member group. An unmapped level falls back to group 1; if
    ''' several rows match, the first row's MemberGroupID is used.
    ''' </summary>
    Public Shared Function GetMemberGroupIDFromLogaLevelID(ByVal dbUtil As CDBUtil, ByVal objCnn As MySqlConnection, ByVal logaLevelID As Integer) As Integer
        Dim dt As DataTable
        Dim sql As String
        sql = "Select * From iNetLoga_MemberGroupLink Where Loga_Level_ID = " & logaLevelID
        dt = dbUtil.List(sql, objCnn)
        If dt.Rows.Count = 0 Then
            Return 1
        End If
        Return CInt(dt.Rows(0)("MemberGroupID"))
    End Function

End Class
