<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPayByBuzzeBeePayment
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
    Friend WithEvents txtReadCode As System.Windows.Forms.TextBox
    Friend WithEvents pnlHeader As ExtendedDotNET.Controls.Panels.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents picHeader As System.Windows.Forms.PictureBox
    Friend WithEvents cmdSubmitPayment As MyXPButton.MyXPButton
    Friend WithEvents picQRCode As System.Windows.Forms.PictureBox
    Friend WithEvents txtTotalPayPrice As System.Windows.Forms.Label
    Friend WithEvents lblTotalPayPrice As System.Windows.Forms.Label
    Private WithEvents xcmdCancel As MyXPButton.MyXPButton
    Friend WithEvents lblScanCode As System.Windows.Forms.Label
    Friend WithEvents txtPayAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblPayAmount As System.Windows.Forms.Label
    Friend WithEvents picBarCode As System.Windows.Forms.PictureBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPayByBuzzeBeePayment))
        Me.txtReadCode = New System.Windows.Forms.TextBox
        Me.pnlHeader = New ExtendedDotNET.Controls.Panels.Panel
        Me.xcmdCancel = New MyXPButton.MyXPButton
        Me.picHeader = New System.Windows.Forms.PictureBox
        Me.lblHeader = New System.Windows.Forms.Label
        Me.cmdSubmitPayment = New MyXPButton.MyXPButton
        Me.txtTotalPayPrice = New System.Windows.Forms.Label
        Me.lblTotalPayPrice = New System.Windows.Forms.Label
        Me.picQRCode = New System.Windows.Forms.PictureBox
        Me.lblScanCode = New System.Windows.Forms.Label
        Me.txtPayAmount = New System.Windows.Forms.TextBox
        Me.lblPayAmount = New System.Windows.Forms.Label
        Me.picBarCode = New System.Windows.Forms.PictureBox
        Me.pnlHeader.SuspendLayout()
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picQRCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtReadCode
        '
        Me.txtReadCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtReadCode.Location = New System.Drawing.Point(207, 269)
        Me.txtReadCode.Name = "txtReadCode"
        Me.txtReadCode.Size = New System.Drawing.Size(425, 26)
        Me.txtReadCode.TabIndex = 0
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
        Me.pnlHeader.Controls.Add(Me.xcmdCancel)
        Me.pnlHeader.Controls.Add(Me.picHeader)
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Font = CType(New System.Drawing.Font("Arial", 14.0!), System.Drawing.Font)
        Me.pnlHeader.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Horizontal
        Me.pnlHeader.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(175, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlHeader.GradientStart = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlHeader.IconVisible = False
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.PanelIcon = Nothing
        Me.pnlHeader.Size = New System.Drawing.Size(658, 67)
        Me.pnlHeader.Style = ExtendedDotNET.Controls.BorderStyle.Standard
        Me.pnlHeader.TabIndex = 0
        Me.pnlHeader.TextAntialias = True
        '
        'xcmdCancel
        '
        Me.xcmdCancel.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdCancel.BackColor = System.Drawing.Color.Transparent
        Me.xcmdCancel.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdCancel.BtnStyle = MyXPButton.emunType.XPStyle.DefaultStyle
        Me.xcmdCancel.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdCancel.ButtonColorB = System.Drawing.Color.LightSteelBlue
        Me.xcmdCancel.Font = New System.Drawing.Font("Tahoma", 14.25!)
        Me.xcmdCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.xcmdCancel.Location = New System.Drawing.Point(516, 9)
        Me.xcmdCancel.Name = "xcmdCancel"
        Me.xcmdCancel.Size = New System.Drawing.Size(116, 45)
        Me.xcmdCancel.TabIndex = 49
        Me.xcmdCancel.Text = "ยกเลิก"
        Me.xcmdCancel.UseVisualStyleBackColor = False
        '
        'picHeader
        '
        Me.picHeader.BackColor = System.Drawing.Color.Transparent
        Me.picHeader.Image = CType(resources.GetObject("picHeader.Image"), System.Drawing.Image)
        Me.picHeader.Location = New System.Drawing.Point(18, 8)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.Size = New System.Drawing.Size(54, 55)
        Me.picHeader.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picHeader.TabIndex = 48
        Me.picHeader.TabStop = False
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Browallia New", 21.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Navy
        Me.lblHeader.Location = New System.Drawing.Point(71, 14)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(219, 38)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Text = "การจ่ายเงินด้วย Wallet"
        '
        'cmdSubmitPayment
        '
        Me.cmdSubmitPayment.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdSubmitPayment.BackColor = System.Drawing.Color.Transparent
        Me.cmdSubmitPayment.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdSubmitPayment.BtnStyle = MyXPButton.emunType.XPStyle.DefaultStyle
        Me.cmdSubmitPayment.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdSubmitPayment.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdSubmitPayment.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubmitPayment.ForeColor = System.Drawing.Color.Navy
        Me.cmdSubmitPayment.Image = CType(resources.GetObject("cmdSubmitPayment.Image"), System.Drawing.Image)
        Me.cmdSubmitPayment.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSubmitPayment.Location = New System.Drawing.Point(437, 330)
        Me.cmdSubmitPayment.Name = "cmdSubmitPayment"
        Me.cmdSubmitPayment.Size = New System.Drawing.Size(183, 54)
        Me.cmdSubmitPayment.TabIndex = 3
        Me.cmdSubmitPayment.Text = "Submit"
        Me.cmdSubmitPayment.UseVisualStyleBackColor = False
        '
        'txtTotalPayPrice
        '
        Me.txtTotalPayPrice.BackColor = System.Drawing.Color.AliceBlue
        Me.txtTotalPayPrice.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalPayPrice.ForeColor = System.Drawing.Color.Navy
        Me.txtTotalPayPrice.Location = New System.Drawing.Point(453, 102)
        Me.txtTotalPayPrice.Name = "txtTotalPayPrice"
        Me.txtTotalPayPrice.Size = New System.Drawing.Size(179, 36)
        Me.txtTotalPayPrice.TabIndex = 102
        Me.txtTotalPayPrice.Text = "0.00"
        Me.txtTotalPayPrice.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalPayPrice
        '
        Me.lblTotalPayPrice.AutoSize = True
        Me.lblTotalPayPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalPayPrice.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPayPrice.ForeColor = System.Drawing.Color.Navy
        Me.lblTotalPayPrice.Location = New System.Drawing.Point(245, 110)
        Me.lblTotalPayPrice.Name = "lblTotalPayPrice"
        Me.lblTotalPayPrice.Size = New System.Drawing.Size(175, 23)
        Me.lblTotalPayPrice.TabIndex = 101
        Me.lblTotalPayPrice.Text = "ยอดเงินที่ต้องจ่าย :"
        '
        'picQRCode
        '
        Me.picQRCode.BackColor = System.Drawing.Color.Transparent
        Me.picQRCode.Image = CType(resources.GetObject("picQRCode.Image"), System.Drawing.Image)
        Me.picQRCode.Location = New System.Drawing.Point(54, 191)
        Me.picQRCode.Name = "picQRCode"
        Me.picQRCode.Size = New System.Drawing.Size(128, 113)
        Me.picQRCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picQRCode.TabIndex = 103
        Me.picQRCode.TabStop = False
        '
        'lblScanCode
        '
        Me.lblScanCode.AutoSize = True
        Me.lblScanCode.BackColor = System.Drawing.Color.Transparent
        Me.lblScanCode.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScanCode.ForeColor = System.Drawing.Color.Navy
        Me.lblScanCode.Location = New System.Drawing.Point(203, 226)
        Me.lblScanCode.Name = "lblScanCode"
        Me.lblScanCode.Size = New System.Drawing.Size(348, 23)
        Me.lblScanCode.TabIndex = 104
        Me.lblScanCode.Text = "กรุณาสแกน Bar Code หรือ QR Code :"
        '
        'txtPayAmount
        '
        Me.txtPayAmount.BackColor = System.Drawing.Color.White
        Me.txtPayAmount.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPayAmount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPayAmount.Location = New System.Drawing.Point(437, 159)
        Me.txtPayAmount.Name = "txtPayAmount"
        Me.txtPayAmount.Size = New System.Drawing.Size(195, 35)
        Me.txtPayAmount.TabIndex = 105
        Me.txtPayAmount.Text = "100.00"
        Me.txtPayAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPayAmount
        '
        Me.lblPayAmount.AutoSize = True
        Me.lblPayAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblPayAmount.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayAmount.ForeColor = System.Drawing.Color.Navy
        Me.lblPayAmount.Location = New System.Drawing.Point(245, 171)
        Me.lblPayAmount.Name = "lblPayAmount"
        Me.lblPayAmount.Size = New System.Drawing.Size(146, 23)
        Me.lblPayAmount.TabIndex = 106
        Me.lblPayAmount.Text = "จำนวนเงินจ่าย :"
        '
        'picBarCode
        '
        Me.picBarCode.Image = CType(resources.GetObject("picBarCode.Image"), System.Drawing.Image)
        Me.picBarCode.Location = New System.Drawing.Point(12, 82)
        Me.picBarCode.Name = "picBarCode"
        Me.picBarCode.Size = New System.Drawing.Size(219, 88)
        Me.picBarCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBarCode.TabIndex = 107
        Me.picBarCode.TabStop = False
        '
        'frmPayByBuzzeBeePayment
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(7, 19)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(658, 396)
        Me.Controls.Add(Me.picBarCode)
        Me.Controls.Add(Me.txtPayAmount)
        Me.Controls.Add(Me.lblPayAmount)
        Me.Controls.Add(Me.lblScanCode)
        Me.Controls.Add(Me.picQRCode)
        Me.Controls.Add(Me.cmdSubmitPayment)
        Me.Controls.Add(Me.txtTotalPayPrice)
        Me.Controls.Add(Me.lblTotalPayPrice)
        Me.Controls.Add(Me.txtReadCode)
        Me.Controls.Add(Me.pnlHeader)
        Me.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPayByBuzzeBeePayment"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wallet Payment"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picQRCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBarCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
