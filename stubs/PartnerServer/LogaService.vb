' Stand-in for the iNetLoga loyalty service: sessions, member look-up and sign-up, and points, on the ledger.
Imports System.Security.Cryptography
Imports System.Text

Public Class LogaService
    Private ledger As Ledger

    Public Sub New(ByVal ledger As Ledger)
        Me.ledger = ledger
    End Sub

    Public Function Handle(ByVal path As String, ByVal form As Dictionary(Of String, String)) As HttpReply
        SyncLock ledger
            If path = "/main/login" Then Return LogIn(form)
            Dim token As String = Nothing
            If Not ledger.LogaSessions.TryGetValue(Field(form, "uuid"), token) OrElse token <> Field(form, "token") Then
                Return New HttpReply(412, "{""code"":""412"",""msg"":""invalid token""}")
            End If
            Select Case path
                Case "/main/logout"
                    ledger.LogaSessions.Remove(Field(form, "uuid"))
                    Return Answer("200", "OK", Nothing)
                Case "/main/get_customer_info"
                    Dim member As Member = FindMember(form)
                    If member Is Nothing Then Return Answer("251", "Member not found", Nothing)
                    Return Answer("200", "OK", MemberInfo(member))
                Case "/main/add_member"
                    Return AddMember(form)
                Case "/points/add_customer_point", "/points/use_customer_point"
                    Return MovePoints(form, path = "/points/add_customer_point")
            End Select
            Return New HttpReply(404, "{}")
        End SyncLock
    End Function

    Private Function LogIn(ByVal form As Dictionary(Of String, String)) As HttpReply
        Dim password As String = Nothing
        If Not ledger.LogaUsers.TryGetValue(Field(form, "user"), password) OrElse MD5Hex(password) <> Field(form, "pass") Then
            Return Answer("411", "Invalid user or password", Nothing)
        End If
        Dim token As String = Guid.NewGuid().ToString("N")
        ledger.LogaSessions(Field(form, "uuid")) = token
        Return Answer("200", "OK", New Dictionary(Of String, Object) From {{"token", token}, {"mid", "1"}, {"name", Field(form, "user")}, {"store_id", "1"}})
    End Function

    Private Function AddMember(ByVal form As Dictionary(Of String, String)) As HttpReply
        If ledger.Members.Any(Function(m) m.PCardID = Field(form, "pcard_id")) Then Return Answer("253", "Member already exists", Nothing)
        If ledger.Members.Any(Function(m) SameMobile(m.Tel, Field(form, "mobile"))) Then Return Answer("481", "Mobile number already exists", Nothing)
        Dim member As New Member With {.UID = "U" & ledger.NextNo(), .PCardID = Field(form, "pcard_id"), .FirstName = Field(form, "fname"), _
            .LastName = Field(form, "lname"), .Tel = Field(form, "mobile"), .Level = "1", .Gender = "", .Birthday = Field(form, "birthday"), _
            .Address = Field(form, "address"), .Mail = ""}
        ledger.Members.Add(member)
        Return Answer("200", "OK", MemberInfo(member))
    End Function

    ' Adds or takes points; a member cannot use more points than held.
    Private Function MovePoints(ByVal form As Dictionary(Of String, String), ByVal isAdd As Boolean) As HttpReply
        Dim member As Member = FindMember(form)
        If member Is Nothing Then Return Answer("251", "Member not found", Nothing)
        Dim point As Decimal = CDec(Val(Field(form, "point")))
        If isAdd Then
            member.Points += point
            Return Answer("200", "OK", MemberInfo(member))
        End If
        If point > member.Points Then Return Answer("400", "Not enough points", Nothing)
        member.Points -= point
        Return Answer("200", "OK", New Dictionary(Of String, Object) From {
            {"point", point}, {"remark", Field(form, "remark")}, {"tid", ledger.NextNo()}, {"status", "1"},
            {"cust_point", PointInfo(member)}})
    End Function

    ' By cuid (the member's uid or mobile number), plastic_ident or pcard_id (the plastic card).
    Private Function FindMember(ByVal form As Dictionary(Of String, String)) As Member
        If form.ContainsKey("cuid") Then Return ledger.Members.FirstOrDefault(Function(m) m.UID = form("cuid") OrElse SameMobile(m.Tel, form("cuid")))
        Dim card As String = If(form.ContainsKey("plastic_ident"), form("plastic_ident"), Field(form, "pcard_id"))
        Return ledger.Members.FirstOrDefault(Function(m) card <> "" AndAlso m.PCardID = card)
    End Function

    Private Shared Function SameMobile(ByVal tel As String, ByVal mobile As String) As Boolean
        If mobile = "" Then Return False
        If tel.StartsWith("+66") Then tel = "0" & tel.Substring(3)
        If mobile.StartsWith("+66") Then mobile = "0" & mobile.Substring(3)
        Return tel = mobile
    End Function

    Private Function MemberInfo(ByVal m As Member) As Dictionary(Of String, Object)
        Dim birthday As Object = ""
        If m.Birthday <> "" Then
            Dim parts As String() = m.Birthday.Split("-"c)
            birthday = New Dictionary(Of String, Object) From {{"year", CInt(parts(0))}, {"month", CInt(parts(1))}, {"day", CInt(parts(2))}}
        End If
        Return New Dictionary(Of String, Object) From {
            {"card", New Dictionary(Of String, Object) From {{"uid", m.UID}, {"pcard_id", m.PCardID}, {"status", "1"}}},
            {"user_info", New Dictionary(Of String, Object) From {{"uid", m.UID}, {"pcard_id", m.PCardID}, {"name", m.FirstName & " " & m.LastName},
                {"mail", m.Mail}, {"fname", m.FirstName}, {"lname", m.LastName}, {"address", m.Address}, {"tel", m.Tel},
                {"birthday", birthday}, {"gender", m.Gender}}},
            {"point", PointInfo(m)}, {"level", m.Level}, {"status", "1"}}
    End Function

    Private Shared Function PointInfo(ByVal m As Member) As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object) From {{"now", m.Points}, {"new", 0}, {"history", New List(Of Object)}}
    End Function

    Private Shared Function Answer(ByVal code As String, ByVal msg As String, ByVal data As Object) As HttpReply
        Return BuzzeBeeService.Json(New Dictionary(Of String, Object) From {{"code", code}, {"msg", msg}, {"data", data}})
    End Function

    Private Shared Function Field(ByVal form As Dictionary(Of String, String), ByVal name As String) As String
        Return BuzzeBeeService.Field(form, name)
    End Function

    Private Shared Function MD5Hex(ByVal text As String) As String
        Dim hash As Byte() = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(text))
        Return String.Concat(hash.Select(Function(b) b.ToString("x2")))
    End Function
End Class
