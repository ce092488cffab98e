' Lets a cashier pay some or all of a transaction's outstanding amount from a value-design cash
' card. The constructor stores the amount due, the payment-type row, the caller's payment list and
' the authorization data; Load then creates an empty card object, which every later handler reads,
' so no other handler may run first. Entering a card number, by keyboard Enter or keypad Enter,
' runs SearchAndInsertCashCardNo: it fills the card from CheckCardBalance and proposes the smaller
' of amount due and balance. CalculateTotalPayPriceInControl keeps the remaining figures and the
' submit button in step with the entered amount. Submit validates, charges the card through
' UseCashCard, records the payment in the caller's list and closes.
Imports FrontUtil
Imports POSAuthorizeAndMessageModule

Friend Class frmPayByValueDesignCashCard
    ''' <summary>
    ''' Load sets this to True and only a successful submit sets it to False, so closing the window
    ''' any other way reports a cancel.
    ''' </summary>
    Private _clickCancel As Boolean

    ''' <summary>
    ''' Handed to the VDLinkModule calls for both the balance lookup and the card charge.
    ''' </summary>
    Private clsVariable As ClassGlobalVariable

    ''' <summary>
    ''' Applied in the constructor after InitializeComponent, so this size replaces the designer's
    ''' size.
    ''' </summary>
    Private Const FORM_WIDTH As Integer = 740
    Private Const FORM_HEIGHT As Integer = 430

    ''' <summary>
    ''' Amount still owed on the transaction; both the display and the submit cap a single card
    ''' payment at this value.
    ''' </summary>
    Private dclTotalHasToPay As Decimal
    Private _transDetail As POSTypeClass.Data_TransactionDetail
    ''' <summary>
    ''' Payment-type table; the row at _paymentIndex supplies MaximumCanPayPrice and is passed on
    ''' when the payment is recorded.
    ''' </summary>
    Private _dtPaymentType As DataTable
    Private _paymentIndex As Integer
    ''' <summary>
    ''' Holds the caller's own list instance, so the payment added at submit is visible to the
    ''' caller; ArrayPaymentDetail returns this same reference.
    ''' </summary>
    Private arrayCurrentPayDetail As List(Of POSTypeClass.PaymentDetail_Data)
    ''' <summary>
    ''' Authorization staff and reason are not used here; they are copied unchanged into the
    ''' recorded payment.
    ''' </summary>
    Private _authorizeStaffID As Integer
    Private _authorizeReason As String
    ''' <summary>
    ''' Card returned by the last successful lookup. Submit compares its CardID with the text box to
    ''' detect a number edited after that lookup.
    ''' </summary>
    Private currentCashCardDetail As ValueDesign_CashCard_Data

    ''' <summary>
    ''' Read by the caller after the form closes; False means a card payment was charged and
    ''' recorded.
    ''' </summary>
    Public ReadOnly Property ClickCancel() As Boolean
        Get
            Return _clickCancel
        End Get
    End Property

    Public ReadOnly Property ArrayPaymentDetail() As List(Of POSTypeClass.PaymentDetail_Data)
        Get
            Return arrayCurrentPayDetail
        End Get
    End Property

    ''' <summary>
    ''' Only stores its inputs; no lookup or display of amounts happens until Load. SetTextInControl
    ''' must follow InitializeComponent because it writes into designer controls.
    ''' </summary>
    Public Sub New(ByVal clsGlobalVariable As ClassGlobalVariable, ByVal transDetail As POSTypeClass.Data_TransactionDetail, _
                     ByVal totalPayPrice As Decimal, ByVal dtPayType As DataTable, ByVal payTypeIndex As Integer, _
                     ByVal arrayPayDetail As List(Of POSTypeClass.PaymentDetail_Data), _
                     ByVal authoStaffID As Integer, ByVal authoReason As String)
        InitializeComponent()
        clsVariable = clsGlobalVariable
        SetTextInControl()
        Me.Size = New Size(FORM_WIDTH, FORM_HEIGHT)

        _transDetail = transDetail
        _authorizeStaffID = authoStaffID
        _authorizeReason = authoReason

        arrayCurrentPayDetail = arrayPayDetail
        dclTotalHasToPay = totalPayPrice
        _dtPaymentType = dtPayType
        _paymentIndex = payTypeIndex
    End Sub

    ''' <summary>
    ''' Labels and buttons get language texts by group and item number; the keypad captions are
    ''' fixed strings.
    ''' </summary>
    Private Sub SetTextInControl()
        lblHeader.Text = POSLanguageFunction.GetLanguageText(73, 14, "จ่ายเงินจาก Cash Card")
        grbCashCardDetail.Text = POSLanguageFunction.GetLanguageText(73, 15, "ข้อมูล Cash Card")
        lblCashCardNo.Text = POSLanguageFunction.GetLanguageText(73, 6, "Card No. :")
        lblCurrentAmount.Text = POSLanguageFunction.GetLanguageText(73, 7, "จำนวนเงินปัจจุบัน :")
        lblAmountLeft.Text = POSLanguageFunction.GetLanguageText(73, 17, "ยอดเงินคงเหลือหลังจ่าย :")
        lblTotalPayPrice.Text = POSLanguageFunction.GetLanguageText(73, 18, "จำนวนเงินที่ต้องจ่าย")
        lblPayAmount.Text = POSLanguageFunction.GetLanguageText(73, 19, "จำนวนเงินที่จ่าย :")
        lblPaymentLeft.Text = POSLanguageFunction.GetLanguageText(73, 20, "เหลือที่ต้องจ่าย :")
        lblExpireDate.Text = POSLanguageFunction.GetLanguageText(73, 29, "วันหมดอายุ :")

        xcmdSubmitPayment.Text = POSLanguageFunction.GetLanguageText(73, 11, "ตกลง")
        xcmdClose.Text = POSLanguageFunction.GetLanguageText(73, 12, "ยกเลิก")

        cmdKeyPadOne.Text = "1"
        cmdKeyPadTwo.Text = "2"
        cmdKeyPadThree.Text = "3"
        cmdKeyPadFour.Text = "4"
        cmdKeyPadFive.Text = "5"
        cmdKeyPadSix.Text = "6"
        cmdKeyPadSeven.Text = "7"
        cmdKeyPadEight.Text = "8"
        cmdKeyPadNine.Text = "9"
        cmdKeyPadZero.Text = "0"
        cmdKeyPadClear.Text = "C"
        cmdKeyPadBack.Text = "<<"
        cmdKeyPadOk.Text = "Enter"

        Me.Text = POSLanguageFunction.GetLanguageText(73, 22, "Payment By Value Design Cash Card")
    End Sub

    ''' <summary>
    ''' Empties every card-dependent field and disables submit, so nothing can be paid until a new
    ''' lookup succeeds.
    ''' </summary>
    Private Sub ClearCashCardDetailControl()
        txtCashCardNo.Text = ""
        txtCurrentAmount.Text = ""
        txtAmountLeft.Text = ""
        txtExpireDate.Text = ""
        xcmdSubmitPayment.Enabled = False
        txtPayAmount.Text = ""
        txtPaymentLeft.Text = ""
    End Sub

    ''' <summary>
    ''' Checks run in order: the payment-type cap on the raw text, then normalizing the text, then a
    ''' positive amount, then the card balance, then expiry. Each failure except the zero amount
    ''' shows a message.
    ''' </summary>
    Private Function CheckValidCashAmountPayment() As Boolean
        Dim dclMinus, dclPayAmount As Decimal

        ' A maximum of zero or less means this payment type has no cap.
        If _dtPaymentType.Rows(_paymentIndex)("MaximumCanPayPrice") > 0 Then
            ' Empty or non-numeric text counts as zero here, as it does below.
            If IsNumeric(txtPayAmount.Text) Then dclPayAmount = CDec(txtPayAmount.Text)

            ' E.g. a maximum of 500 and an entry of 600 gives the message and False.
            If dclPayAmount > _dtPaymentType.Rows(_paymentIndex)("MaximumCanPayPrice") Then
                POSFrontAuthorizeAndMessage.MessageDialog( _
                    POSLanguageFunction.GetLanguageText(18, 51, "โปรแกรมอนุญาตให้จ่ายเงินชนิดนี้ได้ไม่เกิน") & _
                    " " & Format(_dtPaymentType.Rows(_paymentIndex)("MaximumCanPayPrice"), clsUtilData.StringFormat_Price), _
                POSLanguageFunction.GetLanguageText(20, 20, "เกิดข้อผิดพลาด"), MessageBoxIcon.Exclamation)
                ' Message แจ้งให้ทราบ
                Return False
            End If
        End If

        ' Replaces non-numeric text with "0" and caps the entry at the amount due, so the CDec
        ' calls below read a number.
        Call CalculateTotalPayPriceInControl()

        ' A zero amount fails silently; the text is selected for retyping.
        If CDec(txtPayAmount.Text) <= 0 Then
            txtPayAmount.SelectAll()
            Return False
        End If

        dclPayAmount = CDec(txtPayAmount.Text)
        ' Uses the balance from the last lookup: balance 250 and payment 300 give -50, so the
        ' payment is rejected.
        dclMinus = currentCashCardDetail.TotalBalance - dclPayAmount

        If dclMinus < 0 Then
            POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(73, 26, "จำนวนเงินของ cash card ไม่เพียงพอกับจำนวนเงินที่ป้อน"), POSLanguageFunction.GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
            Return False
        Else
            ' Check expire date before paying.
            If currentCashCardDetail.BasicExpireDate <> Nothing Then
                ' Strictly later: paying on the expire date itself still passes.
                If clsUtilData.POSCurrentDate > currentCashCardDetail.BasicExpireDate Then
                    POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(73, 30, "ไม่สามารถทำการจ่ายเงินได้เนื่องจากบัตรหมดอายุแล้ว"), POSLanguageFunction.GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
                    Return False
                End If
            End If

            Return True
        End If
    End Function

    Private Sub xcmdSubmitPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSubmitPayment.Click
        Dim ok As Boolean
        Dim dclPayAmount As Decimal
        Dim errMsg As String

        ' A number edited after the last lookup no longer matches the loaded card, so this click
        ' only looks the new number up and the cashier must press the button again to pay.
        If Trim(txtCashCardNo.Text) <> currentCashCardDetail.CardID Then
            Call SearchAndInsertCashCardNo()
            Exit Sub
        End If

        ' The card is never charged unless every validation step passes.
        If CheckValidCashAmountPayment() = False Then Exit Sub

        ' Second cap at the amount due: due 120 and entry 150 charge 120.
        If CDec(txtPayAmount.Text) > dclTotalHasToPay Then
            dclPayAmount = dclTotalHasToPay
        Else
            dclPayAmount = CDec(txtPayAmount.Text)
        End If

        errMsg = ""
        ' The card is charged remotely before the local list is touched; on failure nothing is
        ' recorded and focus returns to the card number.
        ok = VDLinkModule.UseCashCard(clsVariable, _transDetail.TransactionID, _transDetail.ComputerID, _
            currentCashCardDetail.CardID, dclPayAmount, currentCashCardDetail, errMsg)
        If ok = False Then
            ' A failure with an empty errMsg shows no message.
            If errMsg <> "" Then
                POSFrontAuthorizeAndMessage.MessageDialog(errMsg, POSLanguageFunction.GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
            End If
            txtCashCardNo.Select()
            Exit Sub
        End If

        ' Records the amount, shop VAT, card ID, balance as text, and the card's POS and
        ' transaction numbers as they stand after UseCashCard.
        POSTypeClass.PaymentDetail_Data.InsertOrUpdatePayByValueDesignCashCardInList(arrayCurrentPayDetail, _dtPaymentType, _paymentIndex, _
                dclPayAmount, clsUtilData.POSShopVAT, _
            currentCashCardDetail.CardID, CStr(currentCashCardDetail.TotalBalance), _
            currentCashCardDetail.VDPOSNo, currentCashCardDetail.VDTransactionNo, _
            _authorizeStaffID, _authorizeReason)

        ' Only reached after a successful charge, so False here always means the card was charged.
        _clickCancel = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Recomputes the remaining amount, the card balance after paying and whether submit is
    ''' allowed. Keyboard Enter, keypad Enter, leaving the amount field, lookup and validation all
    ''' call it.
    ''' </summary>
    Private Sub CalculateTotalPayPriceInControl()
        Dim dclPayAmount As Decimal
        If Not IsNumeric(txtPayAmount.Text) Then
            txtPayAmount.Text = "0"
            dclPayAmount = 0
        Else
            dclPayAmount = CDec(txtPayAmount.Text)
        End If

        Dim dclPayLeft As Decimal = dclTotalHasToPay - dclPayAmount
        ' E.g. due 1000 and entry 1200 give -200: the remaining shows "-" and the entry is reset
        ' to 1000.
        If dclPayLeft < 0 Then
            txtPaymentLeft.Text = "-"
            txtPayAmount.Text = Format(dclTotalHasToPay, clsUtilData.StringFormat_Price)
            dclPayAmount = dclTotalHasToPay
        Else
            txtPaymentLeft.Text = Format(dclPayLeft, clsUtilData.StringFormat_Price)
        End If

        ' Continuing the example, a balance of 800 leaves -200, so submit is disabled.
        Dim dclCashLeft As Decimal = currentCashCardDetail.TotalBalance - dclPayAmount
        txtAmountLeft.Text = Format(dclCashLeft, clsUtilData.StringFormat_Price)

        If dclCashLeft >= 0 Then
            xcmdSubmitPayment.Enabled = True
        Else
            xcmdSubmitPayment.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Closes without charging or changing the payment list.
    ''' </summary>
    Private Sub xcmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdClose.Click
        _clickCancel = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Text box the on-screen keypad writes into; the Enter handlers of the card-number and amount
    ''' fields switch it.
    ''' </summary>
    Private txtTarget As TextBox
    Private Sub frmPayByValueDesignCashCard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Default to cancel so that closing with the window's close box counts as a cancel.
        _clickCancel = True

        txtTotalPayPriceLeft.Text = Format(dclTotalHasToPay, clsUtilData.StringFormat_Price)

        ' Created here so submit and the calculations always have a card object to read, even
        ' before any lookup.
        currentCashCardDetail = New ValueDesign_CashCard_Data

        Call ClearCashCardDetailControl()

        txtTarget = txtCashCardNo
        txtCashCardNo.Select()
        ' Starts the input-timing state as if the card-number field were empty.
        bolZeroLenText = True
    End Sub

    ''' <summary>
    ''' Looks the entered number up and fills the card fields, proposes an amount and moves focus to
    ''' the amount field.
    ''' </summary>
    Private Sub SearchAndInsertCashCardNo()
        Dim dclCashCardBalance As Decimal
        Dim errMsg As String

        If Trim(txtCashCardNo.Text) = "" Then
            POSFrontAuthorizeAndMessage.MessageDialog( _
                POSLanguageFunction.GetLanguageText(73, 5, "กรุณาใส่หมายเลข cash card ก่อน"), _
                POSLanguageFunction.GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), _
                MessageBoxIcon.Exclamation)
            txtCashCardNo.Select()
        Else
            errMsg = ""
            ' On failure all card fields are cleared and submit disabled, so a stale card cannot
            ' be paid.
            If VDLinkModule.CheckCardBalance(clsVariable, Trim(txtCashCardNo.Text), currentCashCardDetail, errMsg) = False Then
                If errMsg <> "" Then
                    POSFrontAuthorizeAndMessage.MessageDialog(errMsg, POSLanguageFunction.GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
                End If
                Call ClearCashCardDetailControl()
                txtCashCardNo.Select()
            Else
                ' Shows the card ID from the lookup so the text matches CardID at submit.
                txtCashCardNo.Text = currentCashCardDetail.CardID

                dclCashCardBalance = currentCashCardDetail.TotalBalance
                txtCurrentAmount.Text = Format(dclCashCardBalance, clsUtilData.StringFormat_Price)

                ' Proposes the smaller value: due 500 and balance 300 propose 300.
                If dclTotalHasToPay > dclCashCardBalance Then
                    txtPayAmount.Text = Format(dclCashCardBalance, clsUtilData.StringFormat_Price)
                Else
                    txtPayAmount.Text = Format(dclTotalHasToPay, clsUtilData.StringFormat_Price)
                End If
                Call CalculateTotalPayPriceInControl()

                If currentCashCardDetail.BasicExpireDate = Nothing Then
                    txtExpireDate.Text = "-"
                Else
                    txtExpireDate.Text = Format(currentCashCardDetail.BasicExpireDate, clsUtilData.StringFormat_Date)
                End If

                xcmdSubmitPayment.Enabled = True
                ' The amount becomes editable only after a card has been found.
                txtPayAmount.Enabled = True

                txtPayAmount.Select()
            End If
        End If
    End Sub

    Private Sub txtCashCardNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashCardNo.Enter
        txtTarget = txtCashCardNo
    End Sub

    ''' <summary>
    ''' Time the current card-number entry began, passed to CheckLockKeyInputMemberTime when the
    ''' lock setting is on.
    ''' </summary>
    Private dInputStartTime As Date
    ''' <summary>
    ''' True while the card-number field is empty, so the next typed character restarts the timer.
    ''' </summary>
    Private bolZeroLenText As Boolean

    ''' <summary>
    ''' Only tracked when POSLockInputMember is above zero. Clearing the field and typing again
    ''' restarts the start time.
    ''' </summary>
    Private Sub txtCashCardNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCashCardNo.TextChanged
        If clsUtilData.POSLockInputMember > 0 Then
            Dim intLenText As Integer = Len(txtCashCardNo.Text)
            If intLenText = 0 Then
                bolZeroLenText = True
            ElseIf intLenText = 1 Then
                dInputStartTime = Now
                bolZeroLenText = False
            ElseIf intLenText > 1 Then
                If bolZeroLenText = True Then
                    dInputStartTime = Now
                    bolZeroLenText = False
                End If
            End If
        End If
    End Sub

    Private Sub txtCashCardNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCashCardNo.KeyPress
        If txtCashCardNo.Text <> "" Then
            If e.KeyChar = ControlChars.Cr Then
                If clsUtilData.POSLockInputMember > 0 Then
                    ' When the timing check fails the entry is discarded and no lookup is made.
                    If POSFrontAuthorizeAndMessage.CheckLockKeyInputMemberTime(dInputStartTime) = False Then
                        txtCashCardNo.Text = ""
                        txtCashCardNo.Select()
                        Exit Sub
                    End If
                End If

                ' Reduces the raw card input to the card number before the lookup.
                txtCashCardNo.Text = VDLinkModule.ExtractTextFromValueCashCardFormat(txtCashCardNo.Text)
                SearchAndInsertCashCardNo()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike keyboard Enter, a keypad lookup skips the timing check and the format extraction.
    ''' </summary>
    Private Sub cmdKeyPadOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKeyPadOk.Click
        Select Case UCase(txtTarget.Name)
            Case UCase("txtCashCardNo")
                SearchAndInsertCashCardNo()
            Case UCase("txtPayAmount")
                Call CalculateTotalPayPriceInControl()
                If txtPayAmount.Text <> "" Then
                    xcmdSubmitPayment.Select()
                End If
            Case Else
        End Select
    End Sub

    Private Sub cmdKeyPadClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKeyPadClear.Click
        txtTarget.Text = ""
    End Sub

    Private Sub cmdKeyPadBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdKeyPadBack.Click
        If txtTarget.Text <> "" Then
            ' Removes the last character whatever the caret position.
            txtTarget.Text = Mid(txtTarget.Text, 1, Len(txtTarget.Text) - 1)
        End If
    End Sub

    Private Sub cmdKeyPadZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadZero.Click
        ' Replaces the current selection, or inserts at the caret if nothing is selected.
        txtTarget.SelectedText = "0"
    End Sub

    Private Sub cmdKeyPadOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadOne.Click
        txtTarget.SelectedText = "1"
    End Sub

    Private Sub cmdKeyPadTwo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadTwo.Click
        txtTarget.SelectedText = "2"
    End Sub

    Private Sub cmdKeyPadThree_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadThree.Click
        txtTarget.SelectedText = "3"
    End Sub

    Private Sub cmdKeyPadFour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadFour.Click
        txtTarget.SelectedText = "4"
    End Sub

    Private Sub cmdKeyPadFive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadFive.Click
        txtTarget.SelectedText = "5"
    End Sub

    Private Sub cmdKeyPadSix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadSix.Click
        txtTarget.SelectedText = "6"
    End Sub

    Private Sub cmdKeyPadSeven_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadSeven.Click
        txtTarget.SelectedText = "7"
    End Sub

    Private Sub cmdKeyPadEight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadEight.Click
        txtTarget.SelectedText = "8"
    End Sub

    Private Sub cmdKeyPadNine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdKeyPadNine.Click
        txtTarget.SelectedText = "9"
    End Sub

    Private Sub txtPayAmount_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPayAmount.Enter
        txtTarget = txtPayAmount
    End Sub

    ''' <summary>
    ''' Allows only digits, backspace and a single decimal point; Enter recalculates and moves focus
    ''' to submit.
    ''' </summary>
    Private Sub txtPayAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPayAmount.KeyPress
        Select Case e.KeyChar
            Case ControlChars.Cr
                CalculateTotalPayPriceInControl()
                If txtPayAmount.Text <> "" Then
                    xcmdSubmitPayment.Select()
                End If
            Case ControlChars.Back, "0"c To "9"c
            Case Else
                If e.KeyChar = "."c Then
                    ' A second point is blocked once the text already has one.
                    If InStr(txtPayAmount.Text, ".") > 0 Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Recalculates when focus leaves the amount field, so the figures and submit state follow the
    ''' last entry.
    ''' </summary>
    Private Sub txtPayAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPayAmount.Leave
        Call CalculateTotalPayPriceInControl()
    End Sub

    Private Sub txtPayAmount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPayAmount.TextChanged
        ' Non-numeric text is left as typed; numeric text is reformatted by
        ' FormatTextBoxForInsertAmount on every change.
        If IsNumeric(txtPayAmount.Text) Then
            Call clsUtilData.FormatTextBoxForInsertAmount(txtPayAmount)
        End If
    End Sub

End Class
