' A dialog that records one payment of the type held in a given row of a payment-type table, using
' a typed amount and a scanned reference code. The constructor stores the caller's payment list,
' the remaining total and that row index. Load fills in the amounts and puts focus on the scan
' box. Pressing Enter in the scan box or clicking Submit runs SubmitBuzzeBeePayment. That method
' validates the input, writes the payment into the caller's list and closes the form with
' ClickCancel False. Any other way of closing leaves ClickCancel True, so the caller should read
' ClickCancel before using ArrayPaymentDetail.
Imports System.Data.SqlClient
Imports FrontUtil
Imports FrontUtil.clsUtilData
Imports POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage

Friend Class frmPayByManualBuzzeBeePayment
    ''' <summary>
    ''' Set True on Load and on Cancel, and cleared only by a successful submit, so closing the
    ''' window any other way also counts as a cancel.
    ''' </summary>
    Private _clickCancel As Boolean
    ''' <summary>
    ''' This is the caller's list reference, so submitting changes the caller's list in place, and
    ''' ArrayPaymentDetail returns that same object.
    ''' </summary>
    Private arrayCurrentPayDetail As List(Of POSTypeClass.PaymentDetail_Data)
    Private _transDetail As POSTypeClass.Data_TransactionDetail
    Private _dtPaymentType As DataTable ' ข้อมูล Cache
    ''' <summary>
    ''' The row of _dtPaymentType used for every lookup of DisplayName, IsFixPrice,
    ''' MaximumCanPayPrice and PayTypeID, so it must be a valid row index.
    ''' </summary>
    Private _paymentIndex As Integer
    ''' <summary>
    ''' The remaining amount to pay, shown in both the total box and the editable amount box on
    ''' Load.
    ''' </summary>
    Private dclTotalPayPriceLeft As Decimal
    Private _authorizeStaffID As Integer
    Private _authorizeReason As String
    Private clsVariable As ClassGlobalVariable

    Private Const FORM_WIDTH As Integer = 595
    Private Const FORM_HEIGHT As Integer = 435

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

    Public Sub New(ByVal clsGlobalVariable As ClassGlobalVariable, _
                   ByVal transDetail As POSTypeClass.Data_TransactionDetail, _
                   ByVal totalPayPrice As Decimal, _
                   ByVal dtPayType As DataTable, _
                   ByVal payTypeIndex As Integer, _
                   ByVal arrayPayDetail As List(Of POSTypeClass.PaymentDetail_Data), _
                   ByVal authoStaffID As Integer, _
                   ByVal authoReason As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        clsVariable = clsGlobalVariable
        BackColor = Color.Lavender
        Me.Size = New Size(FORM_WIDTH, FORM_HEIGHT)

        _transDetail = transDetail
        _authorizeStaffID = authoStaffID
        _authorizeReason = authoReason

        arrayCurrentPayDetail = arrayPayDetail
        dclTotalPayPriceLeft = totalPayPrice

        _dtPaymentType = dtPayType
        _paymentIndex = payTypeIndex

        ' Must run after _dtPaymentType and _paymentIndex are assigned, because the header and
        ' title read DisplayName from that row.
        SetTextInControl()

    End Sub

    Private Sub SetTextInControl()
        Me.cmdSubmitPayment.Text = POSLanguageFunction.GetLanguageText(72, 1, "Submit")
        Me.xcmdCancel.Text = POSLanguageFunction.GetLanguageText(72, 2, "ยกเลิก")
        Me.lblHeader.Text = POSLanguageFunction.GetLanguageText(72, 3, "การจ่ายเงิน :") & " " & _dtPaymentType.Rows(_paymentIndex)("DisplayName")
        Me.lblTotalPayPrice.Text = POSLanguageFunction.GetLanguageText(72, 4, "ยอดจ่ายทั้งหมด :")
        Me.lblPayAmount.Text = POSLanguageFunction.GetLanguageText(72, 5, "จำนวนเงินจ่าย :")
        Me.lblScanCode.Text = POSLanguageFunction.GetLanguageText(72, 30, "กรุณาสแกน Bar Code หรือ QR Code เพื่อใช้ในการอ้างอิง :")
        Me.Text = POSLanguageFunction.GetLanguageText(72, 3, "การจ่ายเงิน :") & " " & _dtPaymentType.Rows(_paymentIndex)("DisplayName")
    End Sub

    Private Sub cmdSubmitPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmitPayment.Click
        SubmitBuzzeBeePayment()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles xcmdCancel.Click
        _clickCancel = True
        Me.Close()
    End Sub

    Private Sub frmPayByManualBuzzeBeePayment_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _clickCancel = True

        LoadPaymentImageToHeaderPicture()
        Me.txtTotalPayPrice.Text = Format(dclTotalPayPriceLeft, StringFormat_Price)

        Me.txtPayAmount.Text = Format(dclTotalPayPriceLeft, StringFormat_Price)
        ' When IsFixPrice is 0 the cashier may change the amount; otherwise it stays locked at the
        ' remaining total.
        If _dtPaymentType.Rows(_paymentIndex)("IsFixPrice") = 0 Then
            Me.txtPayAmount.ReadOnly = False
        Else
            Me.txtPayAmount.ReadOnly = True
        End If

        Me.txtReadCode.Text = ""
        ' Focus starts in the scan box so that scanned input lands there.
        Me.txtReadCode.Select()

    End Sub

    Private Sub LoadPaymentImageToHeaderPicture()
        'Load Picture for payment icon image
        Dim paymentImageBitmap As Bitmap
        paymentImageBitmap = GetPaymentImage(_dtPaymentType.Rows(_paymentIndex)("PayTypeID"))
        ' If the payment type has no image, the header picture keeps whatever it had before.
        If Not paymentImageBitmap Is Nothing Then
            picHeader.Image = CType(paymentImageBitmap, Image)
        End If
    End Sub

    Private Sub txtReadCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtReadCode.KeyPress
        Select Case e.KeyChar
            Case ControlChars.Cr 'Enter
                ' Enter with a blank or space-only code submits nothing and just keeps focus in
                ' the scan box.
                If Trim(Me.txtReadCode.Text) = "" Then
                    Me.txtReadCode.Select()
                Else
                    SubmitBuzzeBeePayment()
                End If
        End Select
    End Sub

    Private Sub txtPayAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPayAmount.KeyPress
        Select Case e.KeyChar
            Case ControlChars.Cr 'Enter
                Me.txtReadCode.Select()
            ' Digits and backspace fall through with Handled left False, so they are accepted;
            ' every other key except Enter and a first dot is blocked.
            Case "0"c To "9"c 'Number
            Case ControlChars.Back '<--
            Case "."c 'Dot .
                ' Only one decimal point is allowed; a second dot is swallowed, so "12.5" cannot
                ' become "12.5.".
                If InStr(sender.Text, ".") > 0 Then
                    e.Handled = True
                End If
            Case Else
                e.Handled = True
        End Select

    End Sub

    Private Sub txtPayAmount_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPayAmount.TextChanged
        ' Reformatting only happens once the text is numeric, so partial input such as a lone "."
        ' is left as typed.
        If IsNumeric(txtPayAmount.Text) Then
            FormatTextBoxForInsertAmount(txtPayAmount)
        End If
    End Sub

    Private Function CheckValidDataForBuzzeBeePayment() As Boolean
        ' The checks run in order: amount, then maximum, then scan code. The first failure returns
        ' False, and only the first two show a message here.
        If Trim(txtPayAmount.Text) = "" Or IsNumeric(txtPayAmount.Text) = False Then
            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(20, 21, "กรุณาใส่จำนวนเงินด้วย"), POSLanguageFunction.GetLanguageText(20, 20, "เกิดข้อผิดพลาด"), MessageBoxIcon.Exclamation)
            txtPayAmount.Select()
            Return False
        End If

        ' A MaximumCanPayPrice of 0 or less means no limit. With a limit of 500 and an input of
        ' 650, the payment is rejected and the message shows 500 in price format.
        If _dtPaymentType.Rows(_paymentIndex)("MaximumCanPayPrice") > 0 Then
            Dim dclInputAmount As Decimal
            ' The string is converted implicitly to Decimal, which the IsNumeric check above makes
            ' possible.
            dclInputAmount = txtPayAmount.Text
            If dclInputAmount > _dtPaymentType.Rows(_paymentIndex)("MaximumCanPayPrice") Then
                POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(18, 51, "โปรแกรมอนุญาตให้จ่ายเงินชนิดนี้ได้ไม่เกิน") & " " & Format(_dtPaymentType.Rows(_paymentIndex)("MaximumCanPayPrice"), StringFormat_Price), POSLanguageFunction.GetLanguageText(20, 20, "เกิดข้อผิดพลาด"), MessageBoxIcon.Exclamation)
                Return False
            End If
        End If

        Dim strScanCode As String = Trim(txtReadCode.Text)
        ' Checking the code is left to the BuzzeBee module; on failure, focus simply returns to
        ' the scan box.
        If Not SendDataToBuzzeBeeModule.ValidateScanCodeBuzzeBeePayment(clsVariable, strScanCode, _dtPaymentType.Rows(_paymentIndex)("PayTypeID")) Then
            txtReadCode.Select()
            Return False
        End If

        Return True
    End Function

    Private Sub SubmitBuzzeBeePayment()
        If Not CheckValidDataForBuzzeBeePayment() Then
            Exit Sub
        End If

        Dim strScanCode As String = Trim(txtReadCode.Text)
        Dim decInputAmount As Decimal = txtPayAmount.Text
        ' The code below treats -1 as meaning a new entry was appended at the end of the list, and
        ' any other value as the index of an existing entry that was updated.
        Dim intModifyDetailIndex As Integer = POSTypeClass.PaymentDetail_Data.InsertOrUpdatePayByBuzzeBeePaymentInList(arrayCurrentPayDetail, _dtPaymentType, _paymentIndex, decInputAmount, POSShopVAT, "", "", "", strScanCode, _authorizeStaffID, _authorizeReason)

        Dim payData As POSTypeClass.PaymentDetail_Data
        If intModifyDetailIndex = -1 Then
            payData = arrayCurrentPayDetail(arrayCurrentPayDetail.Count - 1)
        Else
            payData = arrayCurrentPayDetail(intModifyDetailIndex)
        End If
        ' CardID is set to 1 on whichever entry was just written, whether new or updated.
        payData.CardID = 1

        ' This is the only place the cancel flag is cleared, so the caller accepts the list only
        ' after a submit that passed validation.
        _clickCancel = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs for one minute. Each pass logs the next target time, does a counting loop, and then
    ''' sleeps until the target is reached, so a log line is written about every five seconds.
    ''' </summary>
    Private Sub TestForWriteLogEvery5Sec()
        Dim xStopTime As DateTime = Now.AddMinutes(1)
        While Now < xStopTime
            Dim xNextTime As DateTime = Now.AddSeconds(5)

            SendDataToBuzzeBeeModule.WriteBuzzeBeeLogFile(clsVariable, "NextLoop = " & Format(xNextTime, "HH:mm:ss"), "")

            'Start Test Write Time Ten Milisec ------------------------------------------------------
            Dim j As Integer = 0
            For i As Integer = 1 To 1000000
                j = j + 1
            Next

            Dim finishTime As DateTime = Now
            Dim DiffSecs As Integer = DateDiff(DateInterval.Second, xNextTime, finishTime) * 1000

            ' Sleep takes milliseconds, so the difference of the two ConvertTimeToSecond results
            ' is multiplied by 1000. If the difference is 3, the thread sleeps 3000 ms.
            DiffSecs = pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(xNextTime) - pRoMiSeUtil.pRoMiSeUtil.ConvertTimeToSecond(finishTime)
            DiffSecs = DiffSecs * 1000

            ' A zero or negative difference means the target time has already passed, so the next
            ' pass starts at once.
            If DiffSecs > 0 Then
                System.Threading.Thread.Sleep(DiffSecs)
            End If
        End While

    End Sub

End Class
