<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValueDesignTopupCashCard
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtCashCardNo As System.Windows.Forms.TextBox
    Friend WithEvents xcmdSubmitTopupPrepaid As MyXPButton.MyXPButton
    Friend WithEvents txtTopupAmount As System.Windows.Forms.Label
    Friend WithEvents lblTopupAmount As System.Windows.Forms.Label
    Friend WithEvents lblCashCardNo As System.Windows.Forms.Label
    Friend WithEvents pnlHeader As ExtendedDotNET.Controls.Panels.Panel
    Friend WithEvents cmdCancel As MyXPButton.MyXPButton
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents txtTotalAmount As System.Windows.Forms.Label
    Friend WithEvents lblTotalAmount As System.Windows.Forms.Label
    Friend WithEvents txtCurrentAmount As System.Windows.Forms.Label
    Friend WithEvents lblCurrentAmount As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtCashCardNo = New System.Windows.Forms.TextBox
        Me.xcmdSubmitTopupPrepaid = New MyXPButton.MyXPButton
        Me.txtTopupAmount = New System.Windows.Forms.Label
        Me.lblTopupAmount = New System.Windows.Forms.Label
        Me.lblCashCardNo = New System.Windows.Forms.Label
        Me.pnlHeader = New ExtendedDotNET.Controls.Panels.Panel
        Me.cmdCancel = New MyXPButton.MyXPButton
        Me.lblHeader = New System.Windows.Forms.Label
        Me.txtTotalAmount = New System.Windows.Forms.Label
        Me.lblTotalAmount = New System.Windows.Forms.Label
        Me.txtCurrentAmount = New System.Windows.Forms.Label
        Me.lblCurrentAmount = New System.Windows.Forms.Label
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCashCardNo
        '
        Me.txtCashCardNo.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtCashCardNo.Location = New System.Drawing.Point(186, 99)
        Me.txtCashCardNo.Name = "txtCashCardNo"
        Me.txtCashCardNo.Size = New System.Drawing.Size(265, 30)
        Me.txtCashCardNo.TabIndex = 1
        '
        'xcmdSubmitTopupPrepaid
        '
        Me.xcmdSubmitTopupPrepaid.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSubmitTopupPrepaid.BackColor = System.Drawing.Color.Transparent
        Me.xcmdSubmitTopupPrepaid.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSubmitTopupPrepaid.BtnStyle = MyXPButton.emunType.XPStyle.VS2005
        Me.xcmdSubmitTopupPrepaid.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdSubmitTopupPrepaid.ButtonColorB = System.Drawing.Color.Silver
        Me.xcmdSubmitTopupPrepaid.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xcmdSubmitTopupPrepaid.ForeColor = System.Drawing.Color.Navy
        Me.xcmdSubmitTopupPrepaid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdSubmitTopupPrepaid.Location = New System.Drawing.Point(126, 350)
        Me.xcmdSubmitTopupPrepaid.Name = "xcmdSubmitTopupPrepaid"
        Me.xcmdSubmitTopupPrepaid.Size = New System.Drawing.Size(231, 61)
        Me.xcmdSubmitTopupPrepaid.TabIndex = 3
        Me.xcmdSubmitTopupPrepaid.Text = "เติมเงิน"
        Me.xcmdSubmitTopupPrepaid.UseVisualStyleBackColor = False
        '
        'txtTopupAmount
        '
        Me.txtTopupAmount.BackColor = System.Drawing.Color.AliceBlue
        Me.txtTopupAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTopupAmount.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtTopupAmount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtTopupAmount.Location = New System.Drawing.Point(186, 207)
        Me.txtTopupAmount.Name = "txtTopupAmount"
        Me.txtTopupAmount.Size = New System.Drawing.Size(267, 38)
        Me.txtTopupAmount.TabIndex = 108
        Me.txtTopupAmount.Text = "1,000,150.00"
        Me.txtTopupAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTopupAmount
        '
        Me.lblTopupAmount.AutoSize = True
        Me.lblTopupAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblTopupAmount.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblTopupAmount.ForeColor = System.Drawing.Color.Navy
        Me.lblTopupAmount.Location = New System.Drawing.Point(27, 221)
        Me.lblTopupAmount.Name = "lblTopupAmount"
        Me.lblTopupAmount.Size = New System.Drawing.Size(134, 19)
        Me.lblTopupAmount.TabIndex = 105
        Me.lblTopupAmount.Text = "จำนวนเงินที่เติม :"
        Me.lblTopupAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCashCardNo
        '
        Me.lblCashCardNo.AutoSize = True
        Me.lblCashCardNo.BackColor = System.Drawing.Color.Transparent
        Me.lblCashCardNo.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblCashCardNo.ForeColor = System.Drawing.Color.Navy
        Me.lblCashCardNo.Location = New System.Drawing.Point(25, 105)
        Me.lblCashCardNo.Name = "lblCashCardNo"
        Me.lblCashCardNo.Size = New System.Drawing.Size(85, 19)
        Me.lblCashCardNo.TabIndex = 111
        Me.lblCashCardNo.Text = "Card No :"
        Me.lblCashCardNo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlHeader
        '
        Me.pnlHeader.Border = True
        Me.pnlHeader.BorderColor = System.Drawing.Color.Gray
        Me.pnlHeader.BorderWidth = 1
        Me.pnlHeader.Caption = False
        Me.pnlHeader.CaptionBeginColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(155, Byte), Integer))
        Me.pnlHeader.CaptionEndColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(78, Byte), Integer))
        Me.pnlHeader.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.pnlHeader.CaptionHeight = 24
        Me.pnlHeader.CaptionText = "Panel"
        Me.pnlHeader.CaptionTextAlignment = System.Drawing.StringAlignment.Near
        Me.pnlHeader.CaptionTextColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pnlHeader.Controls.Add(Me.cmdCancel)
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.pnlHeader.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.pnlHeader.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlHeader.GradientStart = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlHeader.IconVisible = False
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.PanelIcon = Nothing
        Me.pnlHeader.Size = New System.Drawing.Size(483, 67)
        Me.pnlHeader.Style = ExtendedDotNET.Controls.BorderStyle.Rectangle
        Me.pnlHeader.TabIndex = 0
        Me.pnlHeader.TextAntialias = True
        '
        'cmdCancel
        '
        Me.cmdCancel.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.cmdCancel.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdCancel.BtnStyle = MyXPButton.emunType.XPStyle.Silver
        Me.cmdCancel.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdCancel.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.Maroon
        Me.cmdCancel.Location = New System.Drawing.Point(346, 8)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(122, 50)
        Me.cmdCancel.TabIndex = 0
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Browallia New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Navy
        Me.lblHeader.Location = New System.Drawing.Point(22, 20)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(185, 38)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Text = "เติมเงิน Cash Card"
        '
        'txtTotalAmount
        '
        Me.txtTotalAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTotalAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTotalAmount.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtTotalAmount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTotalAmount.Location = New System.Drawing.Point(186, 261)
        Me.txtTotalAmount.Name = "txtTotalAmount"
        Me.txtTotalAmount.Size = New System.Drawing.Size(267, 29)
        Me.txtTotalAmount.TabIndex = 115
        Me.txtTotalAmount.Text = "150.00"
        Me.txtTotalAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalAmount
        '
        Me.lblTotalAmount.AutoSize = True
        Me.lblTotalAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalAmount.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblTotalAmount.ForeColor = System.Drawing.Color.Navy
        Me.lblTotalAmount.Location = New System.Drawing.Point(29, 268)
        Me.lblTotalAmount.Name = "lblTotalAmount"
        Me.lblTotalAmount.Size = New System.Drawing.Size(127, 19)
        Me.lblTotalAmount.TabIndex = 114
        Me.lblTotalAmount.Text = "จำนวนหลังเติม :"
        Me.lblTotalAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCurrentAmount
        '
        Me.txtCurrentAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCurrentAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurrentAmount.Font = New System.Drawing.Font("Tahoma", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtCurrentAmount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCurrentAmount.Location = New System.Drawing.Point(186, 162)
        Me.txtCurrentAmount.Name = "txtCurrentAmount"
        Me.txtCurrentAmount.Size = New System.Drawing.Size(267, 29)
        Me.txtCurrentAmount.TabIndex = 120
        Me.txtCurrentAmount.Text = "150.00"
        Me.txtCurrentAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCurrentAmount
        '
        Me.lblCurrentAmount.AutoSize = True
        Me.lblCurrentAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentAmount.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblCurrentAmount.ForeColor = System.Drawing.Color.Navy
        Me.lblCurrentAmount.Location = New System.Drawing.Point(27, 169)
        Me.lblCurrentAmount.Name = "lblCurrentAmount"
        Me.lblCurrentAmount.Size = New System.Drawing.Size(148, 19)
        Me.lblCurrentAmount.TabIndex = 119
        Me.lblCurrentAmount.Text = "จำนวนเงินปัจจุบัน :"
        Me.lblCurrentAmount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmValueDesignTopupCashCard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(483, 441)
        Me.Controls.Add(Me.txtCurrentAmount)
        Me.Controls.Add(Me.lblCurrentAmount)
        Me.Controls.Add(Me.txtTotalAmount)
        Me.Controls.Add(Me.lblTotalAmount)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.lblCashCardNo)
        Me.Controls.Add(Me.xcmdSubmitTopupPrepaid)
        Me.Controls.Add(Me.txtTopupAmount)
        Me.Controls.Add(Me.lblTopupAmount)
        Me.Controls.Add(Me.txtCashCardNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmValueDesignTopupCashCard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "เติมเงิน Cash Card"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
