' Shows the balance of a cash card whose number is typed or scanned into the card box. Pressing
' Enter runs the optional input-timing check, normalizes the entered text, and asks
' CheckCardBalance to fill a new card-data object. On success the card ID and the formatted total
' balance are shown; otherwise any returned message is displayed and focus goes back to the box.
' While the input lock setting is above zero, the text-changed handler records when typing began,
' and the Enter handler passes that time to the timing check.
Imports POSLinkToOtherSystem.VDLinkModule
Imports FrontUtil
Imports FrontUtil.POSLanguageFunction
Imports POSAuthorizeAndMessageModule
Imports POSAuthorizeAndMessageModule.POSFrontAuthorizeAndMessage
Imports FrontUtil.clsUtilData

Friend Class frmValueDesignCashCardCheckBalance
    Private clsVariable As ClassGlobalVariable
    Private dInputStartTime As Date
    Private _cashCardInfo As ValueDesign_CashCard_Data
    ''' <summary>
    ''' True while the card box is empty, so the next non-empty text restarts the typing timer.
    ''' </summary>
    Private bolZeroLenText As Boolean
    Private Const FORM_WIDTH As Integer = 579
    Private Const FORM_HEIGHT As Integer = 371

    Public Sub New(ByVal clsGlobalVariable As ClassGlobalVariable)
        InitializeComponent()
        Me.Size = New Size(FORM_WIDTH, FORM_HEIGHT)
        clsVariable = clsGlobalVariable
        SetTextInControl()
    End Sub


    Private Sub txtCashCardNo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCashCardNo.KeyPress
        Select Case e.KeyChar
            Case Chr(Keys.Enter)
                ' When the lock setting is on and the timing check fails, the entry is discarded
                ' and the box refocused instead of searching.
                If clsUtilData.POSLockInputMember > 0 Then
                    If POSFrontAuthorizeAndMessage.CheckLockKeyInputMemberTime(dInputStartTime) = False Then
                        txtCashCardNo.Text = "" : txtCashCardNo.Select() : Exit Sub
                    End If
                End If
                txtCashCardNo.Text = ExtractTextFromValueCashCardFormat(txtCashCardNo.Text)
                SearchCashCardInfo()
        End Select
    End Sub

    Private Sub txtCashCardNo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCashCardNo.TextChanged
        If clsUtilData.POSLockInputMember > 0 Then
            Dim iLen As Integer = Len(txtCashCardNo.Text)

            ' Length 1 always restarts the timer. Longer text restarts it only right after the box
            ' was empty, as when a whole number is pasted or scanned into a cleared box.
            Select Case iLen
                Case 0 : bolZeroLenText = True
                Case 1 : dInputStartTime = Now() : bolZeroLenText = False
                Case Is > 1
                    If bolZeroLenText = True Then
                        dInputStartTime = Now()
                        bolZeroLenText = False
                    End If
            End Select
        End If
    End Sub

    Private Sub SearchCashCardInfo()
        If Trim(txtCashCardNo.Text) = "" Then
            MessageDialog(GetLanguageText(73, 5, "กรุณาใส่หมายเลขบัตร cash card"), GetLanguageText(73, 3, "Invalid Data"), MessageBoxIcon.Warning)
            txtCashCardNo.Select()
        Else
            ClearCashCardInControl()

            Dim sErrMsg As String = ""
            ' A new object for each search keeps data from an earlier card out of a failed lookup.
            _cashCardInfo = New ValueDesign_CashCard_Data
            If CheckCardBalance(clsVariable, Trim(txtCashCardNo.Text), _cashCardInfo, sErrMsg) = False Then
                ' A failed lookup with an empty message shows nothing and only refocuses the box.
                If sErrMsg <> "" Then
                    MessageDialog(sErrMsg, GetLanguageText(73, 4, "ไม่สามารถดำเนินการต่อได้"), MessageBoxIcon.Warning)
                End If
                txtCashCardNo.Select()
            Else
                InsertCashCardInfoInControl()
            End If
        End If
    End Sub

    Private Sub InsertCashCardInfoInControl()
        ' Replaces the typed text with the card ID returned by the lookup.
        txtCashCardNo.Text = _cashCardInfo.CardID
        txtCurrentAmount.Text = Format(_cashCardInfo.TotalBalance, StringFormat_Price)
    End Sub

    Private Sub ClearCashCardInControl()
        txtCurrentAmount.Text = ""
    End Sub

    Private Sub frmValueDesignCashCardCheckBalance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Marks the box as empty so the first character typed starts the timer.
        bolZeroLenText = True
        ClearCashCardInControl()
        txtCashCardNo.Text = ""
        txtCashCardNo.Select()
    End Sub

    Private Sub SetTextInControl()
        lblCashCardNo.Text = GetLanguageText(73, 6, "Card No :")
        lblCurrentAmount.Text = GetLanguageText(73, 7, "จำนวนเงินปัจจุบัน :")
        cmdCancel.Text = GetLanguageText(73, 10, "Close")
        lblHeader.Text = GetLanguageText(73, 8, "ตรวจสอบจำนวนเงินปัจจุบัน")
        Me.Text = GetLanguageText(73, 9, "ตรวจสอบจำนวนเงินปัจจุบัน")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
