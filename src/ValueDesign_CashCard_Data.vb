' Holds the outcome of a cash card operation: the card, receipt and deal numbers, the amounts
' applied, and the card's balances and expiry dates. One factory builds it from raw strings and
' the other from decimals plus a VDServiceAPI.DealResult. Both pass balance strings through
' ConvertStringToBalance, which reads them as hundredths. Both map expiry dates so that
' Date.MinValue means no date. ConvertExpireDateToString turns such a date back into yyyyMMdd
' text, or into an empty string for no date.
Imports System.Globalization

Public Class ValueDesign_CashCard_Data


#Region "Design Member"

    Public CardID As String            'เลขที่ Card
    Public VDPOSNo As String            'เลขที่ POS ของ Value Design
    Public VDTransactionNo As String    'เลขที่รายการ ของ Value Design

    Public Amount As Decimal            'เงินสดที่เติม
    Public BonusAmount As Decimal            'เงิน Bonus ที่เติม
    Public PointAmount As Decimal            'เงิน Point ที่เติม
    Public TotalBalance As Decimal            'ยอดคงเหลือ ของ Card ทั้งหมด อ่านเมื่อไหร่ ก็ยอดเดียวกัน
    Public BasicBalance As Decimal            'ยอดคงเหลือ เงินสด
    Public BonusBalance As Decimal            'ยอดคงเหลือ Bonus
    Public PointBalance As Decimal            'ยอดคงเหลือ Point
    Public CouponBalance As Decimal            'ยอดคงเหลือ Coupon

    Public BasicExpireDate As Date        'วันที่ หมดอายุ ของ เงินสด
    Public BonusExpireDate As Date        'วันที่ หมดอายุ ของ Bouns
    Public PointExpireDate As Date        'วันที่ หมดอายุ ของ Point
    Public CouponExpireDate As Date        'วันที่ หมดอายุ ของ Coupon

#End Region

#Region "Shared Function"

    ''' <summary>
    ''' The amount strings get the same divide-by-100 rule as the balances, so "500" becomes 5.00;
    ''' the three number fields are copied unchanged.
    ''' </summary>
    Public Shared Function ConvertDataFromValueDesignResponse( _
                            ByVal cardID As String, _
                            ByVal vdPOSNo As String, _
                            ByVal vdTransNo As String, _
                            ByVal amount As String, _
                            ByVal bonusAmount As String, _
                            ByVal pointAmount As String, _
                            ByVal totalBalnc As String, _
                            ByVal basicBalnc As String, _
                            ByVal bonusBalnc As String, _
                            ByVal pointBalnc As String, _
                            ByVal couponBalnc As String, _
                            ByVal basicExpDate As String, _
                            ByVal bonusExpDate As String, _
                            ByVal pointExpDate As String, _
                            ByVal couponExpDate As String) As ValueDesign_CashCard_Data

        'Declare Variable
        Dim data As New ValueDesign_CashCard_Data()

        data.CardID = cardID
        data.VDPOSNo = vdPOSNo
        data.VDTransactionNo = vdTransNo

        'Amount
        data.Amount = ConvertStringToBalance(amount)
        data.BonusAmount = ConvertStringToBalance(bonusAmount)
        data.PointAmount = ConvertStringToBalance(pointAmount)

        'Balance
        data.TotalBalance = ConvertStringToBalance(totalBalnc)
        data.BasicBalance = ConvertStringToBalance(basicBalnc)
        data.BonusBalance = ConvertStringToBalance(bonusBalnc)
        data.PointBalance = ConvertStringToBalance(pointBalnc)
        data.CouponBalance = ConvertStringToBalance(couponBalnc)

        'ExpireDate
        data.BasicExpireDate = ConvertStringToExpireDate(basicExpDate)
        data.BonusExpireDate = ConvertStringToExpireDate(bonusExpDate)
        data.PointExpireDate = ConvertStringToExpireDate(pointExpDate)
        data.CouponExpireDate = ConvertStringToExpireDate(couponExpDate)

        Return data
    End Function

    ''' <summary>
    ''' Amount, bonus and point are stored as passed, without scaling; only the balance strings in
    ''' the result are divided by 100.
    ''' </summary>
    Public Shared Function ConvertDataFromValueDesignAPIResult( _
                            ByVal cardNo As String, _
                            ByVal amount As Decimal, _
                            ByVal bonusAmount As Decimal, _
                            ByVal pointAmount As Decimal, _
                            ByVal vResult As VDServiceAPI.DealResult) As ValueDesign_CashCard_Data

        'Declare Variable
        Dim data As New ValueDesign_CashCard_Data()

        data.CardID = cardNo
        data.VDPOSNo = vResult.receiptNo
        data.VDTransactionNo = vResult.dealNo

        'Amount
        data.Amount = amount
        data.BonusAmount = bonusAmount
        data.PointAmount = pointAmount

        'Balance
        data.TotalBalance = ConvertStringToBalance(vResult.balanceTotal)
        data.BasicBalance = ConvertStringToBalance(vResult.balanceBasic)
        data.BonusBalance = ConvertStringToBalance(vResult.balanceBonus)
        data.PointBalance = ConvertStringToBalance(vResult.balancePoint)
        data.CouponBalance = ConvertStringToBalance(vResult.balanceCoupon)

        'ExpireDate
        If vResult.expireDateBasic Is Nothing Then vResult.expireDateBasic = Date.MinValue
        If vResult.expireDateBonus Is Nothing Then vResult.expireDateBonus = Date.MinValue
        If vResult.expireDatePoint Is Nothing Then vResult.expireDatePoint = Date.MinValue
        If vResult.expireDateCoupon Is Nothing Then vResult.expireDateCoupon = Date.MinValue

        data.BasicExpireDate = ConvertAPIDateTimeToExpireDate(vResult.expireDateBasic)
        data.BonusExpireDate = ConvertAPIDateTimeToExpireDate(vResult.expireDateBonus)
        data.PointExpireDate = ConvertAPIDateTimeToExpireDate(vResult.expireDatePoint)
        data.CouponExpireDate = ConvertAPIDateTimeToExpireDate(vResult.expireDateCoupon)

        Return data
    End Function

    ''' <summary>
    ''' IsNumeric returns False for empty, Nothing or non-numeric text, which gives 0. A numeric
    ''' string is read as hundredths, so "12345" becomes 123.45.
    ''' </summary>
    Public Shared Function ConvertStringToBalance(ByVal stringBalance As String) As Decimal
        If IsNumeric(stringBalance) = False Then
            Return 0
        Else
            Dim d As Decimal = CDec(stringBalance)
            d = d / 100
            Return d
        End If
    End Function

    ''' <summary>
    ''' Expects exactly eight characters in yyyyMMdd order, cut by position with no separators; any
    ''' other length, including empty, gives Date.MinValue.
    ''' </summary>
    Private Shared Function ConvertStringToExpireDate(ByVal stringExpDate As String) As Date
        'Define Variable
        Dim D, M, Y As String
        Dim dateOut As Date

        'Check Length
        If Len(stringExpDate) <> 8 Then Return Date.MinValue

        'Convet
        Y = Mid(stringExpDate, 1, 4)        'ปีค.ศ
        M = Mid(stringExpDate, 5, 2)        'เดือน
        D = Mid(stringExpDate, 7, 2)        'วัน

        'Check
        If IsNumeric(Y) = False Or IsNumeric(M) = False Or IsNumeric(D) = False Then
            ' Nothing returned as a Date is the default Date, equal to Date.MinValue, so
            ' non-numeric parts give the same no-date value.
            Return Nothing
        Else
            Try
                ' A numeric but impossible value, such as month 13, makes the constructor throw,
                ' and the catch also maps it to Date.MinValue.
                dateOut = New Date(CInt(Y), CInt(M), CInt(D))
            Catch ex As Exception
                dateOut = Date.MinValue
            End Try

            Return dateOut
        End If
    End Function

    ''' <summary>
    ''' Keeps Date.MinValue as the no-date marker and raises any other date before the start of 2000
    ''' to that floor; later dates pass through unchanged.
    ''' </summary>
    Private Shared Function ConvertAPIDateTimeToExpireDate(ByVal apiDate As Date) As Date
        If apiDate = Date.MinValue Then Return Date.MinValue
        If apiDate = Nothing Then Return apiDate

        If apiDate < New Date(2000, 1, 1) Then
            Return New Date(2000, 1, 1)
        End If

        Return apiDate
    End Function

    ''' <summary>
    ''' Reverses ConvertStringToExpireDate, so a round trip keeps the date. The invariant culture
    ''' keeps the Gregorian year whatever the machine's culture, and the time of day is dropped.
    ''' </summary>
    Public Shared Function ConvertExpireDateToString(ByVal expireDate As Date) As String
        If expireDate = Date.MinValue Then Return ""

        Dim fmt As CultureInfo = CultureInfo.InvariantCulture
        Return expireDate.ToString("yyyyMMdd", fmt)
    End Function

#End Region

End Class
