''' <summary>
''' Groups the constants shared by the card code and holds no state or methods. These are the
''' function type for each card operation, local result codes, the void and export status flags, a
''' version string, an operator ID and the result codes returned by the service API. Callers compare
''' stored or returned integers against these names.
''' </summary>
Public Class ValueDesignTypeClass

    'Function Type
    Public Const FUNCTIONTYPE_CHECKBALANCE As Integer = 1           'เช็คยอด
    Public Const FUNCTIONTYPE_TOPUP As Integer = 2                  'เติมเงิน
    Public Const FUNCTIONTYPE_USE As Integer = 3                    'ใช้เงิน
    Public Const FUNCTIONTYPE_CANCELTOPUP As Integer = 4            'ยกเลิกเติมเงิน
    Public Const FUNCTIONTYPE_CANCELUSE As Integer = 5              'ยกเลิกใช้เงิน
    Public Const FUNCTIONTYPE_REFUND As Integer = 6                 'คืนเงิน

    'Result Code
    Public Const RESULT_SUCCESS As Integer = 0
    ''' <summary>
    ''' Local result codes put success at zero and every failure below zero, so a less-than-zero
    ''' test catches any failure.
    ''' </summary>
    Public Const RESULT_ERROR As Integer = -1
    Public Const RESULT_PARAMETER_ERROR As Integer = -2
    Public Const RESULT_TIMEOUT As Integer = -3

    'AlreadyVoid, เพื่อ Check ว่า ได้มีการทำรายการ Void ไปแล้วหรือยัง
    Public Const ISALREADYVOID_NO As Integer = 0                'ความหมายว่า ยังไม่ ว่าง 
    Public Const ISALREADYVOID_YES As Integer = 1               'ความหมายว่า ว่าง 
    Public Const ISALREADYVOID_BEFORECLOSEBILL As Integer = 2   'ความหมายว่า ทำ Void ไปแล้ว

    'Version
    Public Const VERSION As String = "020000"

    'Operator ID
    Public Const OPERATORID As String = "0"

    '--------------------- CONSTANT -------------------------------
    Public Const API_RESULTCODE_SUCCESS As Integer = 200
    Public Const API_RESULTCODE_NORMAL As Integer = 201

    ''' <summary>
    ''' The service codes fall into ranges: 200 and 201 for accepted requests, 401 for a rejected
    ''' access key and 500 and up for argument and card problems.
    ''' </summary>
    Public Const API_RESULTCODE_INVALID_ACCESSKEY As Integer = 401

    Public Const API_RESULTCODE_INVALID_ARGUEMENT As Integer = 500
    Public Const API_RESULTCODE_CARD_NOTEXIST As Integer = 501
    Public Const API_RESULTCODE_CARD_NOTAVAILABLE As Integer = 502
    Public Const API_RESULTCODE_PAYMENTEXCEEDBALANCE As Integer = 503
    Public Const API_RESULTCODE_CARD_UNUSE As Integer = 504
    Public Const API_RESULTCODE_ALREADYCANCEL As Integer = 508
    Public Const API_RESULTCODE_NODEALNOTOCANCEL As Integer = 511

    '--------------------- ISALREADYEXPORT ------------------------------- 
    Public Const ISALREADYEXPORT_NOTSEND As Integer = 0
    Public Const ISALREADYEXPORT_ALREADYSEND As Integer = 1
    Public Const ISALREADYEXPORT_WAIT As Integer = 99

End Class
