' Collects a scanned redeem code, checks it with a remote redeem-point request, and hands the
' result back to the calling form. The caller builds the form with the shared global state, the
' transaction detail and a price group, shows it, and then reads ClickCancel and ReferenceNo. Both
' Enter in the text box and the submit button run the same validation and submit path. The form
' closes on its own only after a successful redeem.
Imports POSTypeClass
Imports POSDBSQLFront.POSUtilSQL
Imports FrontUtil.POSLanguageFunction
Imports POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage

Friend Class frmInsertReferenceFromBuzzeBee
    ''' <summary>
    ''' Set to True on every load, and set to False only after a successful redeem. Closing the
    ''' window any other way is therefore reported to the caller as a cancel.
    ''' </summary>
    Private _clickCancel As Boolean
    Private _transDetail As Data_TransactionDetail
    Private _priceGroupID As Integer
    ''' <summary>
    ''' Left unset unless the redeem succeeds. It then holds the scanned code and the tracking ID
    ''' joined by "|", for example "ABC123|T77".
    ''' </summary>
    Private _referenceNo As String

    Private clsVariable As ClassGlobalVariable
    Private Const FORM_WIDTH As Integer = 544
    Private Const FORM_HEIGHT As Integer = 350

    Public ReadOnly Property ClickCancel() As Boolean
        Get
            Return _clickCancel
        End Get
    End Property

    Public ReadOnly Property ReferenceNo() As String
        Get
            Return _referenceNo
        End Get
    End Property

    ''' <summary>
    ''' The transaction and price group saved here are used later by SubmitBuzzeBeeRedeemPoint.
    ''' InitializeComponent must run first because SetTextInControl writes to its controls.
    ''' </summary>
    Sub New(ByVal clsGlobalVariable As ClassGlobalVariable, ByVal transDetail As Data_TransactionDetail, ByVal priceGroupID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        clsVariable = clsGlobalVariable

        Me.BackColor = Color.Lavender
        Me.Size = New Size(FORM_WIDTH, FORM_HEIGHT)

        _transDetail = transDetail
        _priceGroupID = priceGroupID

        SetTextInControl()

    End Sub

    Private Sub SetTextInControl()
        Me.cmdSubmit.Text = GetLanguageText(72, 18, "ตกลง")
        Me.xcmdCancel.Text = GetLanguageText(72, 2, "ยกเลิก")
        Me.lblHeader.Text = GetLanguageText(72, 19, "ตรวจสอบสิทธิ์จากการ Redeem Point")
        Me.lblScanCode.Text = GetLanguageText(72, 16, "กรุณาสแกน Redeem Code :")
        Me.Text = GetLanguageText(72, 20, "Redeem Point")
    End Sub

    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        SubmitBuzzeBeeRedeemPoint()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdCancel.Click
        _clickCancel = True
        Me.Close()
    End Sub

    Private Sub frmInsertReferenceFromBuzzeBee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reset on each load so a reused instance starts out as cancelled.
        _clickCancel = True

        txtReadCode.Text = ""
        txtReadCode.Select()
    End Sub

    Private Sub txtReadCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtReadCode.KeyPress
        Select Case e.KeyChar
            Case Chr(13)
                ' A blank Enter only refocuses the box without any message. Pressing the button on
                ' a blank box shows a warning instead.
                If Trim(txtReadCode.Text) = "" Then
                    txtReadCode.Select()
                Else
                    SubmitBuzzeBeeRedeemPoint()
                End If
        End Select
    End Sub

    Private Function CheckValidDataForBuzzeBeeRedeemPoint() As Boolean
        If Trim(txtReadCode.Text) = "" Then
            MessageDialog(GetLanguageText(72, 17, "กรุณาสแกน Redeem code ก่อน"), GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Warning)
            txtReadCode.Select()
            Return False
        End If
        Return True
    End Function

    Private Sub SubmitBuzzeBeeRedeemPoint()
        If CheckValidDataForBuzzeBeeRedeemPoint() = False Then Exit Sub

        Dim readCode As String = Trim(txtReadCode.Text)
        ' The promotion code is looked up by price group. An empty result means no setting exists,
        ' so the remote call is skipped.
        Dim POSRedeemCode As String = BuzzeBeeMySQL.GetPromotionCode(clsVariable.POSDBUtil, clsVariable.POSConn, _priceGroupID)
        Dim buzzeBeeResult As New BuzzeBeeResult_Data()
        Dim buzzeBeeResultError As String = ""

        If POSRedeemCode = "" Then
            MessageDialog(GetLanguageText(72, 21, "ไม่พบการตั้งค่า Promotion Code กรุณาตรวจสอบการตั้งค่าก่อน"), GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Warning)
            txtReadCode.Select()

        Else
            Dim trackingID As String = ""
            ' The amount is 0D for a redeem-point request. The trackingID is read only on success,
            ' so ReferenceNo depends on this call filling it in.
            If SendDataToBuzzeBeeModule.WalletPaymentOrRedeemPoint(clsVariable, BuzzeBeeTypeClass.APITYPE_REDEEMPOINT, _transDetail.TransactionID, _transDetail.ComputerID, POSRedeemCode, readCode, 0D, True, trackingID, buzzeBeeResult, buzzeBeeResultError) = False Then

                ' The failure is logged with the transaction and computer IDs before the message
                ' is shown. The form stays open so the code can be scanned again.
                Dim errorStr As String = "RedeemPoint To BuzzeBee error : TransactionID = " & _transDetail.TransactionID & ", ComputerID = " & _transDetail.ComputerID & " : " & buzzeBeeResultError
                InsertErrorDetail(clsVariable.POSDBUtil, clsVariable.POSConn, errorStr)

                MessageDialog(buzzeBeeResultError, GetLanguageText(10, 6, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Warning)
                txtReadCode.Select()

            Else
                _referenceNo = readCode & "|" & trackingID

                _clickCancel = False
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking the picture sends focus back to the text box so the next scan lands there.
    ''' </summary>
    Private Sub picPayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picQRCode.Click
        txtReadCode.Select()
    End Sub

End Class
