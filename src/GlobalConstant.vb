' Defines the relative folder path used for payment images.
Option Explicit On

Module GlobalConstant
    Friend Const POS_IMAGEPAYMENT_FOLDER As String = "Resources\Payment"
End Module
