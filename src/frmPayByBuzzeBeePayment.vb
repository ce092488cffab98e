' Shows a dialog that takes a pay amount and a scanned bar code or QR code, charges it through the
' BuzzeBee wallet module, and on success records the payment in the caller's payment list. The
' constructor stores the transaction, the payment-type table, the row index and the remaining
' amount, then fills the captions from that row. Load pre-fills both amounts and focuses the scan
' box. The submit button and Enter in a non-blank scan box both run SubmitBuzzeBeePayment, which
' validates, charges and then updates the list. After the form closes, the caller reads
' ClickCancel and ArrayPaymentDetail.
Option Explicit On
Imports POSTypeClass
Imports FrontUtil

Friend Class frmPayByBuzzeBeePayment
    ''' <summary>
    ''' Set to True on Load, and set to False only after a successful charge, so closing the form
    ''' any other way reports a cancel.
    ''' </summary>
    Private _clickCancel As Boolean
    Private clsVariable As ClassGlobalVariable

    Private Const FORM_WIDTH As Integer = 674
    Private Const FORM_HEIGHT As Integer = 435

    ''' <summary>
    ''' Holds the same list object the caller passed in, so an entry added or updated here is
    ''' visible to the caller and through ArrayPaymentDetail.
    ''' </summary>
    Private arrayCurrentPayDetail As List(Of PaymentDetail_Data)
    Private _transDetail As Data_TransactionDetail
    Private _dtPaymentType As DataTable
    ''' <summary>
    ''' Row of _dtPaymentType whose DisplayName, PayTypeID, IsFixPrice and MaximumCanPayPrice drive
    ''' the captions, the header image, whether the amount can be edited, and the limit check.
    ''' </summary>
    Private _paymentIndex As Integer
    ''' <summary>
    ''' The amount still owed, shown in both the total box and the editable pay amount box.
    ''' </summary>
    Private dclTotalPayPriceLeft As Decimal
    Private _authorizeStaffID As Integer
    Private _authorizeReason As String

    Public ReadOnly Property ClickCancel() As Boolean
        Get
            Return _clickCancel
        End Get
    End Property

    Public ReadOnly Property ArrayPaymentDetail() As List(Of PaymentDetail_Data)
        Get
            Return arrayCurrentPayDetail
        End Get
    End Property

    Public Sub New(ByVal clsGlobalVariable As ClassGlobalVariable, ByVal transDetail As Data_TransactionDetail, ByVal totalPayPrice As Decimal, ByVal dtPayType As DataTable, ByVal payTypeIndex As Integer, ByVal arrayPayDetail As List(Of PaymentDetail_Data), ByVal authoStaffID As Integer, ByVal authoReason As String)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        clsVariable = clsGlobalVariable
        Me.BackColor = Color.Lavender
        Me.Size = New System.Drawing.Size(FORM_WIDTH, FORM_HEIGHT)

        _transDetail = transDetail

        _authorizeStaffID = authoStaffID
        _authorizeReason = authoReason

        arrayCurrentPayDetail = arrayPayDetail
        dclTotalPayPriceLeft = totalPayPrice
        _dtPaymentType = dtPayType
        _paymentIndex = payTypeIndex
        ' Must run after the fields are assigned, because it reads _dtPaymentType at
        ' _paymentIndex.
        SetTextInControl()
    End Sub

    Private Sub SetTextInControl()
        cmdSubmitPayment.Text = POSLanguageFunction.GetLanguageText(72, 1, "Submit")
        xcmdCancel.Text = POSLanguageFunction.GetLanguageText(72, 2, "ยกเลิก")

        lblHeader.Text = POSLanguageFunction.GetLanguageText(72, 3, "การจ่ายเงิน :") & " " & _dtPaymentType.Rows(_paymentIndex)("DisplayName")
        lblTotalPayPrice.Text = POSLanguageFunction.GetLanguageText(72, 4, "ยอดจ่ายทั้งหมด :")
        lblPayAmount.Text = POSLanguageFunction.GetLanguageText(72, 5, "จำนวนเงินจ่าย :")
        lblScanCode.Text = POSLanguageFunction.GetLanguageText(72, 6, "กรุณาสแกน Bar Code หรือ QR Code :")

        Me.Text = POSLanguageFunction.GetLanguageText(72, 3, "การจ่ายเงิน :") & " " & _dtPaymentType.Rows(_paymentIndex)("DisplayName")
    End Sub

    Private Sub cmdSubmitPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmitPayment.Click
        SubmitBuzzeBeePayment()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdCancel.Click
        _clickCancel = True
        Me.Close()
    End Sub

    Private Sub frmPayByBuzzeBeePayment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _clickCancel = True
        LoadPaymentImageToHeaderPicture()
        txtTotalPayPrice.Text = Format(dclTotalPayPriceLeft, clsUtilData.StringFormat_Price)
        txtPayAmount.Text = Format(dclTotalPayPriceLeft, clsUtilData.StringFormat_Price)
        ' An IsFixPrice of 0 lets the cashier pay part of the amount; otherwise the full remaining
        ' amount is locked.
        If _dtPaymentType.Rows(_paymentIndex)("IsFixPrice") = 0 Then
            txtPayAmount.ReadOnly = False
        Else
            txtPayAmount.ReadOnly = True
        End If
        txtReadCode.Text = ""
        txtReadCode.Select()
    End Sub

    Private Sub LoadPaymentImageToHeaderPicture()
        Dim bmpImageHolder As Bitmap
        bmpImageHolder = clsUtilData.GetPaymentImage(CInt(_dtPaymentType.Rows(_paymentIndex)("PayTypeID")))
        ' When no image is found for the PayTypeID, the header keeps whatever image it already
        ' had.
        If Not bmpImageHolder Is Nothing Then picHeader.Image = bmpImageHolder
    End Sub

    Private Sub txtReadCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtReadCode.KeyPress
        'Return is send
        Select Case e.KeyChar
            Case ChrW(Keys.Enter)
                ' Enter on a blank scan box only refocuses it, so an empty code is never
                ' submitted.
                If Trim(txtReadCode.Text) = "" Then
                    txtReadCode.Select()
                Else
                    SubmitBuzzeBeePayment()
                End If
        End Select
    End Sub

    Private Sub txtPayAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPayAmount.KeyPress
        'Return is send
        Select Case e.KeyChar
            ' Enter here moves to the scan box without submitting the payment.
            Case ChrW(Keys.Enter)
                txtReadCode.Select()
            ' Digits and backspace pass through and a second dot is rejected, so with "12.5" in
            ' the box another "." is swallowed. Every other key is discarded.
            Case ChrW(Keys.D0) To ChrW(Keys.D9), ChrW(Keys.Back)
                Exit Sub
            Case "."C
                If InStr(sender.Text, ".") > 0 Then e.Handled = True
            Case Else
                e.Handled = True
        End Select
    End Sub

    Private Sub txtPayAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPayAmount.TextChanged
        ' Reformats only numeric text, so an empty or partly typed value is left alone.
        If IsNumeric(txtPayAmount.Text) Then
            clsUtilData.FormatTextBoxForInsertAmount(txtPayAmount)
        End If
    End Sub

    Private Function CheckValidDataForBuzzeBeePayment() As Boolean
        If Trim(txtPayAmount.Text) = "" Or IsNumeric(txtPayAmount.Text) = False Then
            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(20, 21, "กรุณาใส่จำนวนเงินด้วย"), POSLanguageFunction.GetLanguageText(20, 20, "เกิดข้อผิดพลาด"), MessageBoxIcon.Exclamation)
            txtPayAmount.Select()
            Return False
        End If

        ' A MaximumCanPayPrice of zero or less means no cap. For example, with a cap of 500 an
        ' amount of 600 is refused, while 500 passes.
        If _dtPaymentType.Rows(_paymentIndex)("MaximumCanPayPrice") > 0 Then
            Dim dclTxtPayAmount As Decimal
            dclTxtPayAmount = CDec(txtPayAmount.Text)

            If dclTxtPayAmount > _dtPaymentType.Rows(_paymentIndex)("MaximumCanPayPrice") Then
                POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(18, 51, "โปรแกรมอนุญาตให้จ่ายเงินชนิดนี้ได้ไม่เกิน") & " " & Format(_dtPaymentType.Rows(_paymentIndex)("MaximumCanPayPrice"), clsUtilData.StringFormat_Price), POSLanguageFunction.GetLanguageText(20, 20, "เกิดข้อผิดพลาด"), MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Dim readCode As String
        readCode = Trim(txtReadCode.Text)

        ' The scan code is checked against the PayTypeID before any charge is attempted; on
        ' failure, focus returns to the scan box.
        If SendDataToBuzzeBeeModule.ValidateScanCodeBuzzeBeePayment(clsVariable, readCode, CInt(_dtPaymentType.Rows(_paymentIndex)("PayTypeID"))) = False Then
            txtReadCode.Select()
            Return False
        End If

        Return True
    End Function

    Private Sub SubmitBuzzeBeePayment()
        If CheckValidDataForBuzzeBeePayment() = False Then Exit Sub

        Dim readCode As String
        readCode = Trim(txtReadCode.Text)
        Dim payAmount As Decimal = CDec(txtPayAmount.Text)

        Dim data As BuzzeBeeResult_Data = New BuzzeBeeResult_Data
        Dim isReturnSuccess As Boolean = False
        Dim ErrMessage As String

        Dim refPOSTransID As String = ""

        Dim strErr As String

        ErrMessage = ""

        ' Charges payAmount as a payment type, using the transaction and computer IDs with an
        ' empty refPOSTransID. The card, user, balance and transaction values read from data later
        ' come from this call.
        isReturnSuccess = SendDataToBuzzeBeeModule.WalletPaymentOrRedeemPoint(clsVariable, BuzzeBeeTypeClass.APITYPE_PAYMENT, _transDetail.TransactionID, _transDetail.ComputerID, "", readCode, payAmount, True, refPOSTransID, data, ErrMessage)

        ' On failure the error is logged with both IDs and shown to the cashier. The form stays
        ' open for a rescan, and _clickCancel stays True.
        If isReturnSuccess = False Then
            strErr = "Payment To BuzzeBee error : TransactionID = " & _transDetail.TransactionID & ", ComputerID = " & _transDetail.ComputerID & " : " & ErrMessage
            POSDBSQLFront.POSUtilSQL.InsertErrorDetail(clsVariable.POSDBUtil, clsVariable.POSConn, strErr)

            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(ErrMessage, POSLanguageFunction.GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)

            txtReadCode.Select()
            Exit Sub
        End If

        ' Adds or updates the entry for this payment type in the shared list. The entry holds the
        ' amount, the shop VAT, the wallet card, user, balance, transaction ID and the authorizing
        ' staff and reason.
        PaymentDetail_Data.InsertOrUpdatePayByBuzzeBeePaymentInList(arrayCurrentPayDetail, _dtPaymentType, _paymentIndex, payAmount, clsUtilData.POSShopVAT, data.cardId, data.userId, data.balance, data.transactionId, _authorizeStaffID, _authorizeReason)
        POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(72, 25, "ทำการตัดเงินสำเร็จ"), POSLanguageFunction.GetLanguageText(72, 25, "ทำการตัดเงินสำเร็จ"), MessageBoxIcon.Asterisk)
        ' This is the only place the cancel flag is cleared, and it happens just before closing,
        ' so the caller sees success only after the list is updated.
        _clickCancel = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking either code picture sends focus back to the scan box so the scanner input lands
    ''' there.
    ''' </summary>
    Private Sub picPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBarCode.Click, picQRCode.Click
        txtReadCode.Select()
    End Sub

End Class
