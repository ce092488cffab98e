' Takes a cash card number, looks up the card's balance, shows the balance alongside the fixed
' top-up amount given to the constructor, and on confirmation tops up the card and records the
' top-up against the order. Pressing Enter in the card box cleans the typed text and calls
' SearchCashCardForTopup. That method fills _cashCardInfo through CheckCardBalance and enables the
' submit button. Submit calls TopupCashCard, then inserts an order prepaid top-up row inside a
' serializable MySQL transaction. After the form closes, the caller reads ClickCancel and
' CashCardTopupInfo.
Imports System.Data
Imports FrontUtil
Friend Class frmValueDesignTopupCashCard
    Inherits System.Windows.Forms.Form

    Dim clsVariable As ClassGlobalVariable
    ''' <summary>
    ''' Time the current entry in the card box began, set by the TextChanged handler and checked on
    ''' Enter only when POSLockInputMember is above zero.
    ''' </summary>
    Dim dInputStartTime As Date
    ''' <summary>
    ''' True while the card box is empty, so the next non-empty text restarts dInputStartTime.
    ''' </summary>
    Dim bolZeroLenText As Boolean
    ''' <summary>
    ''' Load and the Close button set this True; only the submit path sets it False.
    ''' </summary>
    Dim _clickCancel As Boolean
    Dim _topupAmount As Decimal
    Dim _salePrice As Decimal
    Dim _dtProductPrepaid As DataTable
    ''' <summary>
    ''' Passed to CheckCardBalance and TopupCashCard; its CardID is what submit compares with the
    ''' text box.
    ''' </summary>
    Dim _cashCardInfo As ValueDesign_CashCard_Data
    Dim _transDetail As POSTypeClass.Data_TransactionDetail
    Dim _orderID As Integer
    Const FORM_WIDTH As Integer = 500
    Const FORM_HEIGHT As Integer = 480

    Public ReadOnly Property ClickCancel() As Boolean
        Get
            Return _clickCancel
        End Get
    End Property

    Public ReadOnly Property CashCardTopupInfo() As ValueDesign_CashCard_Data
        Get
            Return _cashCardInfo
        End Get
    End Property

    Public Sub New(ByVal clsGlobalVariable As ClassGlobalVariable, ByVal dtPrepaidProduct As DataTable, ByVal topupAmount As Decimal, ByVal salePrice As Decimal, _
                   ByVal transDetail As POSTypeClass.Data_TransactionDetail, ByVal orderID As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Applied after InitializeComponent, so these constants override the designer's size.
        Me.Size = New Size(FORM_WIDTH, FORM_HEIGHT)
        'Add any initialization after the InitializeComponent() call.
        clsVariable = clsGlobalVariable
        _topupAmount = topupAmount
        _salePrice = salePrice
        _dtProductPrepaid = dtPrepaidProduct
        _transDetail = transDetail
        _orderID = orderID
        ' Created here so the object exists before any search has run.
        _cashCardInfo = New ValueDesign_CashCard_Data
        ' Labels are localised in the constructor, so they are already set when Load runs.
        Call SetTextInControl()
    End Sub

    Private Sub txtCashCardNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCashCardNo.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Enter)
                ' With the input lock on, CheckLockKeyInputMemberTime judges the entry by
                ' dInputStartTime; a failed check clears the box and skips the search.
                If FrontUtil.clsUtilData.POSLockInputMember > 0 Then
                    If Not POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.CheckLockKeyInputMemberTime(dInputStartTime) Then
                        txtCashCardNo.Text = ""
                        txtCashCardNo.Select()
                        Exit Sub
                    End If
                End If
                ' The box text is replaced with the extracted value before searching, so the
                ' search and later comparisons use that value.
                txtCashCardNo.Text = ExtractTextFromValueCashCardFormat(txtCashCardNo.Text)
                Call SearchCashCardForTopup()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Starts the timer on the first character after an empty box. Typing "1", "12", "123" sets the
    ''' time at "1" only. A ten-character paste into an empty box sets it at once through the
    ''' greater-than-one case.
    ''' </summary>
    Private Sub txtCashCardNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCashCardNo.TextChanged
        If FrontUtil.clsUtilData.POSLockInputMember > 0 Then
            Select Case Len(txtCashCardNo.Text)
                Case 0
                    bolZeroLenText = True
                Case 1
                    dInputStartTime = Now
                    bolZeroLenText = False
                Case Is > 1
                    If bolZeroLenText = True Then
                        dInputStartTime = Now
                        bolZeroLenText = False
                    End If
            End Select
        End If
    End Sub

    Private Function CheckValidTopupCashCard() As Boolean
        If txtCashCardNo.Text = "" Then
            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(POSLanguageFunction.GetLanguageText(73, 5, "กรุณาใส่หมายเลข cash card ก่อน"), _
                                                                                POSLanguageFunction.GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
            txtCashCardNo.Select()
            Return False
        End If
        Return True
    End Function

    Private Function SearchCashCardForTopup() As Boolean
        Dim errorDescription As String

        If Trim(txtCashCardNo.Text) = "" Then
            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog("กรุณาใส่หมายเลขบัตร cash card", POSLanguageFunction.GetLanguageText(73, 3, "Invalid Data"), MessageBoxIcon.Information)
            txtCashCardNo.Select()
            Return False
        End If

        errorDescription = ""
        ' On failure an empty errorDescription shows no dialog; the box is only refocused. The
        ' submit button stays in whatever state it had.
        If Not CheckCardBalance(clsVariable, Trim(txtCashCardNo.Text), _cashCardInfo, errorDescription) Then
            If errorDescription <> "" Then
                POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(errorDescription, POSLanguageFunction.GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
            End If
            txtCashCardNo.Select()
            Return False
        Else
            Call UpdateCashCardInfoInTextBox()
        End If
        Return True
    End Function

    Private Sub UpdateCashCardInfoInTextBox()
        ' The box is overwritten with CardID so the submit check matches exactly. For example, a
        ' balance of 150.00 and a top-up of 100.00 show a total of 250.00.
        txtCashCardNo.Text = _cashCardInfo.CardID
        txtCurrentAmount.Text = Format(_cashCardInfo.TotalBalance, clsUtilData.StringFormat_Price)
        txtTopupAmount.Text = Format(_topupAmount, clsUtilData.StringFormat_Price)
        txtTotalAmount.Text = Format(_cashCardInfo.TotalBalance + _topupAmount, clsUtilData.StringFormat_Price)
        ' This is the only place the submit button is enabled; Load disables it.
        xcmdSubmitTopupPrepaid.Enabled = True
    End Sub

    Private Sub frmValueDesignTopupCashCard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Cancel is assumed until a top-up finishes, so closing the window any other way reports a
        ' cancel.
        _clickCancel = True
        bolZeroLenText = True
        txtCashCardNo.Text = ""
        txtCurrentAmount.Text = ""
        txtTopupAmount.Text = Format(_topupAmount, clsUtilData.StringFormat_Price)
        txtTotalAmount.Text = ""
        txtCashCardNo.Select()
        txtCashCardNo.SelectAll()
        xcmdSubmitTopupPrepaid.Enabled = False
    End Sub

    Private Sub SetTextInControl()
        lblHeader.Text = POSLanguageFunction.GetLanguageText(73, 23, "เติมเงิน Cash Card")
        xcmdSubmitTopupPrepaid.Text = POSLanguageFunction.GetLanguageText(73, 25, "เติมเงิน")
        cmdCancel.Text = POSLanguageFunction.GetLanguageText(73, 10, "Close")
        lblCashCardNo.Text = POSLanguageFunction.GetLanguageText(73, 6, "Card No :")
        lblCurrentAmount.Text = POSLanguageFunction.GetLanguageText(73, 7, "จำนวนเงินปัจจุบัน :")
        lblTopupAmount.Text = POSLanguageFunction.GetLanguageText(73, 16, "จำนวนเงินที่เติม :")
        lblTotalAmount.Text = POSLanguageFunction.GetLanguageText(73, 21, "จำนวนหลังเติม :")
        Me.Text = POSLanguageFunction.GetLanguageText(73, 24, "เติมเงิน Cash Card")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        _clickCancel = True
        Me.Close()
    End Sub

    Private Sub xcmdSubmitTopupPrepaid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles xcmdSubmitTopupPrepaid.Click
        Dim myTrans As MySql.Data.MySqlClient.MySqlTransaction
        Dim errorDescription As String
        Dim ex As Exception

        ' If the number was edited after the last search, submit re-runs the search and returns.
        ' The user must then press submit again.
        If Trim(txtCashCardNo.Text) <> _cashCardInfo.CardID Then
            Call SearchCashCardForTopup()
            Exit Sub
        End If

        errorDescription = ""
        ' If the top-up fails, no order row is inserted and the form stays open for another try.
        If Not TopupCashCard(clsVariable, _transDetail.TransactionID, _transDetail.ComputerID, _orderID, _cashCardInfo.CardID, _transDetail.TransactionDiscountDetail.MemberDiscountID, _topupAmount, _cashCardInfo, errorDescription) Then
            If errorDescription <> "" Then
                POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(errorDescription, POSLanguageFunction.GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
            End If
            txtCashCardNo.Select()
            Exit Sub
        End If

        'ถ้าเติมเงินเข้า buffer สำเร็จ
        myTrans = clsVariable.POSConn.BeginTransaction(IsolationLevel.Serializable)
        Try
            ' Records the card ID, top-up amount and sale price under this transaction, computer
            ' and order ID.
            Call POSDBSQLFront.POSManageTransaction.InsertDataIntoOrderPrepaidTopupInfoFront(clsVariable.POSDBUtil, clsVariable.POSConn, myTrans, _transDetail.TransactionID, _transDetail.ComputerID, _orderID, 0, 0, _
                                                                       _cashCardInfo.CardID, _topupAmount, _salePrice, 0, "NULL", 1)
            myTrans.Commit()
        Catch ex
            ' Rollback undoes the insert, and the full exception text is shown to the user.
            myTrans.Rollback()
            POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage.MessageDialog(ex.ToString, POSLanguageFunction.GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Exclamation)
        End Try

        ' Setting this to False makes ClickCancel report the submit path to the caller once the
        ' form closes.
        _clickCancel = False
        Me.Close()
    End Sub

End Class
