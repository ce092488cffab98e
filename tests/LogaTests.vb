Imports POSLinkToOtherSystem
''' <summary>
''' Drives the library's iNetLoga_ calls against the seeded members. Each test builds its own link,
''' and the Console helper catches what the host prints so that failed lookups can be checked.
''' </summary>
Public Class LogaTests
    ' Seed members: U5001 / PC5001 with mobile +66812345678, U5002 / PC5002 without a mobile.

    Private Function Search(ByVal link As POSLinkToOtherSystem.POSLinkToOtherSystem, ByVal code As String, ByRef resultText As String) As iNetLoga_MemberInfo_Data
        Dim member As New iNetLoga_MemberInfo_Data
        ' A failed search returns Nothing rather than a half-filled record, so tests can assert
        ' Null, and resultText still carries the refusal.
        If Not link.iNetLoga_SearchMember(code, member, resultText) Then Return Nothing
        Return member
    End Function

    <Fact>
    Public Sub SearchFallsBackFromUidToPlasticCard()
        Dim resultText As String = ""
        Dim link = NewLink()
        Assert.Equal("U5001", Search(link, "U5001", resultText).card.uid)
        Dim member = Search(link, "PC5001", resultText)
        ' A plastic-card code resolves to the same member as the uid U5001.
        Assert.Equal("U5001", member.card.uid)
        ' The stored mobile +66812345678 is expected back in local form: the +66 prefix becomes 0,
        ' giving 0812345678.
        Assert.Equal("0812345678", link.iNetLoga_RetreiveMobileNo(member))
        Assert.Equal("U5001", Search(link, "+66812345678", resultText).card.uid)
        ' An unknown code fails with a fixed refusal text in resultText, and anything printed is
        ' captured rather than shown.
        Dim said As String = Console("", Sub() Assert.Null(Search(link, "NOBODY", resultText)))
        Assert.Equal("ไม่พบข้อมูลสมาชิกที่ค้นหา", resultText)
        ' PC5002 exists but has no mobile, so the search itself is expected to fail and print the
        ' missing-mobile message.
        said = Console("", Sub() Assert.Null(Search(link, "PC5002", resultText)))
        Assert.Contains("ไม่พบข้อมูลเบอร์มือถือ", said)
    End Sub

    <Fact>
    Public Sub FoundMemberIsSavedAndUpdatedInTheDatabase()
        Dim resultText As String = ""
        Dim link = NewLink()
        Dim member = Search(link, "U5001", resultText)
        Dim memberID As Integer
        ' The new MemberID comes back through the ByRef argument, and the join below proves that
        ' an iNetLoga_MemberLink row was written with it.
        Assert.True(link.iNetLoga_AddNewMemberInfoFromLogaToDB(member, memberID))
        Dim saved As DataRow = Rows("Select * From Members m Join iNetLoga_MemberLink l On m.MemberID = l.MemberID Where m.MemberID = @0", memberID).Rows(0)
        Assert.Equal("0812345678", saved("MemberMobile"))
        Assert.Equal(1, saved("MemberGender"))
        Assert.Equal(New Date(1985, 4, 12), saved("MemberBirthDay"))
        Assert.Equal("PC5001", saved("Loga_PCardID"))
        member.user_info.fname = "Somsak"
        Assert.True(link.iNetLoga_UpdateMemberInfoFromLogaToDB(memberID, member))
        Assert.Equal("Somsak", Rows("Select MemberFirstName From Members Where MemberID = @0", memberID).Rows(0)(0))
        Dim points As Decimal
        ' The points read for the saved member must equal point.now from the earlier search.
        Assert.True(link.iNetLoga_RetreiveCurrentRewardPoint(memberID, points, resultText))
        Assert.Equal(member.point.now, points)
    End Sub

    <Fact>
    Public Sub SavedMemberFieldsFollowTheRules()
        Dim member As New iNetLoga_MemberInfo_Data
        member.card.uid = "U9001"
        member.user_info.tel = "0811111111"
        ' Gender arrives as text, and FEMALE is expected to be stored as 2.
        member.user_info.gender = "FEMALE"
        ' This gives 301 characters with one space after the 200th: Address1 is expected to take
        ' the first 201 (the a's and the space) and Address2 the 100 b's.
        member.user_info.address = New String("a"c, 200) & " " & New String("b"c, 100)
        ' A birthday set as one plain string, rather than as year, month and day parts, is
        ' expected to save as NULL.
        member.user_info.birthday = "1990-01-01"
        Dim memberID As Integer
        Assert.True(NewLink().iNetLoga_AddNewMemberInfoFromLogaToDB(member, memberID))
        Dim saved As DataRow = Rows("Select * From Members Where MemberID = @0", memberID).Rows(0)
        Assert.Equal(2, saved("MemberGender"))
        Assert.Equal(201, CStr(saved("MemberAddress1")).Length)
        Assert.Equal(New String("b"c, 100), saved("MemberAddress2"))
        Assert.True(IsDBNull(saved("MemberBirthDay")))
        ' A link that cannot be written takes the member row back with it.
        member.card.uid = New String("x"c, 300)
        ' Taken before the failing add, this is the MemberID a new row would get, so finding no
        ' row there afterwards shows the member insert was undone.
        Dim nextID As Integer = CInt(Rows("Select MAX(MemberID) + 1 From Members").Rows(0)(0))
        Assert.False(NewLink().iNetLoga_AddNewMemberInfoFromLogaToDB(member, memberID))
        Assert.Equal(0, Rows("Select * From Members Where MemberID = @0", nextID).Rows.Count)
    End Sub

    <Fact>
    Public Sub AddNewMemberRefusesAKnownCardOrMobile()
        Dim resultText As String = ""
        Dim member As New iNetLoga_MemberInfo_Data
        Dim link = NewLink()
        ' The last name holds & and +, which must come back unchanged in the returned record.
        Assert.True(link.iNetLoga_AddNewMember("PC7001", "0897000001", "Anan", "Mee&Suk+1", New Date(1990, 5, 3), "9 Rama Road", member, resultText))
        Assert.Equal("PC7001", member.card.pcard_id)
        Assert.Equal("Mee&Suk+1", member.user_info.lname)
        ' The returned birthday is split into year, month and day parts, which are rebuilt here
        ' into a Date to compare.
        Assert.Equal(New Date(1990, 5, 3), New Date(CInt(member.user_info.birthday("year")), CInt(member.user_info.birthday("month")), CInt(member.user_info.birthday("day"))))
        Console("", Sub() Assert.False(link.iNetLoga_AddNewMember("PC7001", "0897000002", "A", "B", Date.MinValue, "", member, resultText)))
        Assert.Equal("สมาชิกนี้มีอยู่แล้ว", resultText)
        ' A new card with a mobile already in use is refused with its own text, just as a known
        ' card with a new mobile was refused above.
        Console("", Sub() Assert.False(link.iNetLoga_AddNewMember("PC7002", "0897000001", "A", "B", Date.MinValue, "", member, resultText)))
        Assert.Equal("เบอร์มือถือนี้มีอยู่ในระบบแล้ว", resultText)
    End Sub

    <Fact>
    Public Sub PointsMoveBothWays()
        Dim resultText As String = ""
        Dim link = NewLink()
        Dim member As New iNetLoga_MemberInfo_Data
        Assert.True(link.iNetLoga_AddNewMember("PC7101", "0897100001", "Mali", "Dee", Date.MinValue, "", member, resultText))
        Dim uid As String = member.card.uid
        Assert.True(link.iNetLoga_SendNewPoint(uid, "PC7101", 40D, "R001", member, resultText))
        Assert.Equal(40D, member.point.now)
        Dim used As New iNetLoga_VoidMemberRewardPoint_Data
        ' The uid is passed as 0 here, so the redemption must find the member by plastic card
        ' alone; 40 minus 15 leaves 25.
        Assert.True(link.iNetLoga_Redeem_UsePoint("0", "PC7101", 15D, "R002", used, resultText))
        Assert.Equal(25D, used.cust_point.now)
        ' Voiding the 15-point redemption brings the balance back to 40, and voiding the 40-point
        ' award then takes it to 0.
        Assert.True(link.iNetLoga_VoidRedeemPoint(uid, "PC7101", 15D, "R002", member, resultText))
        Assert.Equal(40D, member.point.now)
        Assert.True(link.iNetLoga_VoidRewardPoint(uid, "PC7101", 40D, "R001", used, resultText))
        Assert.Equal(0D, used.cust_point.now)
        Console("", Sub() Assert.False(link.iNetLoga_Redeem_UsePoint(uid, "PC7101", 1D, "R003", used, resultText)))
        Assert.Equal("Not enough points", resultText)
    End Sub

    <Fact>
    Public Sub SessionIsKeptUntilLogOut()
        Dim resultText As String = ""
        Dim link = NewLink()
        Search(link, "U5001", resultText)
        Dim token As Object = Setting(link, "iNetLoga_Config", "Token")
        Search(link, "U5001", resultText)
        ' The token is read through reflection from the link's private settings, and a second
        ' search must reuse it instead of logging in again.
        Assert.Equal(token, Setting(link, "iNetLoga_Config", "Token"))
        ' Log-out clears the stored token, so the next search must log in afresh and get a
        ' different one.
        link.iNetLoga_LogOutWhenExitProgram()
        Assert.Equal("", Setting(link, "iNetLoga_Config", "Token"))
        Assert.NotNull(Search(link, "U5001", resultText))
        Assert.NotEqual(token, Setting(link, "iNetLoga_Config", "Token"))
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Exec("UPDATE iNetLoga_ConfigSetting SET WebService_Password = 'wrong'")
        Dim resultText As String = ""
        Try
            Console("", Sub() Assert.Null(Search(NewLink(), "U5001", resultText)))
        Finally
            ' The seed password is put back before the assertion, so a failed check cannot leave
            ' it wrong for later tests.
            Exec("UPDATE iNetLoga_ConfigSetting SET WebService_Password = 'pospass'")
        End Try
        Assert.Equal("Invalid User Name or Password to link to Loga system.", resultText)
    End Sub
End Class
