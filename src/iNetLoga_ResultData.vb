''' <summary>
''' Public-field classes that model iNetLoga responses. Each Result class pairs a code and msg with
''' a typed data payload: login details, member info, or the outcome of voiding reward points.
''' Member info nests card, user and point objects, and point data holds balances and a history
''' list.
''' </summary>
Public Class iNetLoga_Result_Login_Data
    Public code As String
    Public msg As String
    Public data As iNetLoga_LoginDetail_Data
End Class
Public Class iNetLoga_LoginDetail_Data
    Public token As String
    Public mid As String
    Public name As String
    Public position As String
    Public store_id As String
End Class

Public Class iNetLoga_Result_MemberInfo_Data
    Public code As String
    Public msg As String
    Public data As iNetLoga_MemberInfo_Data
End Class

Public Class iNetLoga_Result_VoidMemberRewardPoint_Data
    Public code As String
    Public msg As String
    Public data As iNetLoga_VoidMemberRewardPoint_Data
End Class

Public Class iNetLoga_MemberInfo_Data
    ''' <summary>
    ''' card, user_info and point are created with New, so a fresh member info object never starts
    ''' with them as Nothing, while the history list inside point starts as Nothing.
    ''' </summary>
    Public card As New iNetLoga_CardInfo_Data
    Public card_type As String
    Public user_info As New iNetLoga_MemberUserInfo_Data
    Public point As New iNetLoga_MemberPoint_Data
    Public level As String
    Public level_text As String
    Public remark As String
    Public tid As String
    Public credit As String
    Public status As String
End Class

Public Class iNetLoga_MemberPoint_Data
    Public expiring As String
    Public now As Decimal
    Public history As List(Of iNetLoga_MemberPointHistory_Data)
    ''' <summary>
    ''' The brackets let this field use the keyword New as its name.
    ''' </summary>
    Public [new] As Decimal
    Public remark As String
    Public private_remark As String
End Class

Public Class iNetLoga_MemberPointHistory_Data
    Public transaction_id As String
    Public at As String
    Public amount As Decimal
    Public name As String
    Public balance As Decimal
End Class

Public Class iNetLoga_VoidMemberRewardPoint_Data
    Public point As Decimal
    Public remark As String
    Public private_remark As String
    Public tid As String
    Public status As String
    Public cust_point As New iNetLoga_MemberPoint_Data
End Class

Public Class iNetLoga_MemberUserInfo_Data
    Public uid As String
    Public pcard_id As String
    Public name As String
    Public mail As String
    Public fname As String
    Public lname As String
    Public address As String
    Public tel As String
    ''' <summary>
    ''' Declared as Object, so birthday can hold a value of any type.
    ''' </summary>
    Public birthday As Object
    Public gender As String
    Public social As String
End Class

''' <summary>
''' Splits a date into integer year, month and day parts.
''' </summary>
Public Class iNetLoga_Date_Data
    Public year As Integer
    Public month As Integer
    Public day As Integer
End Class

Public Class iNetLoga_CardInfo_Data
    Public ss_id As String
    Public card_id As String
    Public uid As String
    Public pcard_id As String
    Public created As String
    Public create_by As String
    Public updated As String
    Public expired As String
    Public status As String
    Public mid As String
    Public pcard_no As String
End Class
