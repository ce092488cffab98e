''' <summary>
''' The loyalty service operations, with the same numbers as the APITYPE constants of
''' iNetLogaTypeClass and the iNetLoga_APIType table.
''' </summary>
Friend Enum iNetLogaAPI_APIType
    LogIn = 1
    LogOut = 2
    SearchMember = 3
    AddMember = 4
    AddPoint = 5
    VoidRewardedPoint = 6
    UsePoint = 7
    VoidRedeemedPoint = 8
End Enum
