' Shows the wait-for-app-confirmation message with a countdown that goes down by one each second.
Imports FrontUtil.POSLanguageFunction

Friend Class frmBuzzeBeeWaitDialog
    Private _waitTime As Integer

    Public Sub New(ByVal waitTime As Integer)
        InitializeComponent()
        _waitTime = waitTime
    End Sub

    Private Sub frmBuzzeBeeWaitDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.BringToFront()
        lblMessage.Text = GetLanguageText(72, 27, "กรุณาให้ลูกค้ายืนยันชำระเงินบนแอป ")
        tmrWaitTime.Interval = 1000
        tmrWaitTime.Start()
    End Sub

    Private Sub tmrWaitTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrWaitTime.Tick
        lblMessage.Text = GetLanguageText(72, 27, "กรุณาให้ลูกค้ายืนยันชำระเงินบนแอป ") & "( " & _waitTime & " )"
        lblMessage.Refresh()
        ' For waitTime 2, ticks show 2, 1, 0 and then -1. After that the count stays at -1, and
        ' the dialog stays open.
        If _waitTime >= 0 Then _waitTime -= 1
    End Sub
End Class
