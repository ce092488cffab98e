<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPayByValueDesignCashCard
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPayByValueDesignCashCard))
        Me.pnlHeader = New ExtendedDotNET.Controls.Panels.Panel
        Me.picHeader = New System.Windows.Forms.PictureBox
        Me.xcmdClose = New MyXPButton.MyXPButton
        Me.lblHeader = New System.Windows.Forms.Label
        Me.grbCashCardDetail = New System.Windows.Forms.GroupBox
        Me.txtExpireDate = New System.Windows.Forms.Label
        Me.lblExpireDate = New System.Windows.Forms.Label
        Me.txtAmountLeft = New System.Windows.Forms.Label
        Me.lblAmountLeft = New System.Windows.Forms.Label
        Me.pnlKeyPad = New System.Windows.Forms.Panel
        Me.cmdKeyPadSeven = New MyXPButton.MyXPButton
        Me.cmdKeyPadSix = New MyXPButton.MyXPButton
        Me.cmdKeyPadEight = New MyXPButton.MyXPButton
        Me.cmdKeyPadOne = New MyXPButton.MyXPButton
        Me.cmdKeyPadClear = New MyXPButton.MyXPButton
        Me.cmdKeyPadNine = New MyXPButton.MyXPButton
        Me.cmdKeyPadBack = New MyXPButton.MyXPButton
        Me.cmdKeyPadOk = New MyXPButton.MyXPButton
        Me.cmdKeyPadTwo = New MyXPButton.MyXPButton
        Me.cmdKeyPadZero = New MyXPButton.MyXPButton
        Me.cmdKeyPadFour = New MyXPButton.MyXPButton
        Me.cmdKeyPadFive = New MyXPButton.MyXPButton
        Me.cmdKeyPadThree = New MyXPButton.MyXPButton
        Me.lblCashCardNo = New System.Windows.Forms.Label
        Me.txtCurrentAmount = New System.Windows.Forms.Label
        Me.txtCashCardNo = New System.Windows.Forms.TextBox
        Me.lblCurrentAmount = New System.Windows.Forms.Label
        Me.lblPayAmount = New System.Windows.Forms.Label
        Me.txtPayAmount = New System.Windows.Forms.TextBox
        Me.xcmdSubmitPayment = New MyXPButton.MyXPButton
        Me.txtTotalPayPriceLeft = New System.Windows.Forms.Label
        Me.lblTotalPayPrice = New System.Windows.Forms.Label
        Me.grbPayPrice = New System.Windows.Forms.GroupBox
        Me.txtPaymentLeft = New System.Windows.Forms.TextBox
        Me.lblPaymentLeft = New System.Windows.Forms.Label
        Me.pnlHeader.SuspendLayout()
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbCashCardDetail.SuspendLayout()
        Me.pnlKeyPad.SuspendLayout()
        Me.grbPayPrice.SuspendLayout()
        Me.SuspendLayout()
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
        Me.pnlHeader.Controls.Add(Me.picHeader)
        Me.pnlHeader.Controls.Add(Me.xcmdClose)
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
        Me.pnlHeader.Size = New System.Drawing.Size(724, 67)
        Me.pnlHeader.Style = ExtendedDotNET.Controls.BorderStyle.Normal
        Me.pnlHeader.TabIndex = 0
        Me.pnlHeader.TextAntialias = True
        '
        'picHeader
        '
        Me.picHeader.BackColor = System.Drawing.Color.Transparent
        Me.picHeader.Image = CType(resources.GetObject("picHeader.Image"), System.Drawing.Image)
        Me.picHeader.Location = New System.Drawing.Point(17, 8)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.Size = New System.Drawing.Size(51, 50)
        Me.picHeader.TabIndex = 47
        Me.picHeader.TabStop = False
        '
        'xcmdClose
        '
        Me.xcmdClose.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdClose.BackColor = System.Drawing.Color.Transparent
        Me.xcmdClose.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdClose.BtnStyle = MyXPButton.emunType.XPStyle.SilverRegular
        Me.xcmdClose.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdClose.ButtonColorB = System.Drawing.Color.LightSteelBlue
        Me.xcmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.xcmdClose.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xcmdClose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.xcmdClose.Location = New System.Drawing.Point(584, 8)
        Me.xcmdClose.Name = "xcmdClose"
        Me.xcmdClose.Size = New System.Drawing.Size(116, 49)
        Me.xcmdClose.TabIndex = 0
        Me.xcmdClose.Text = "ยกเลิก"
        Me.xcmdClose.UseVisualStyleBackColor = False
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Browallia New", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Navy
        Me.lblHeader.Location = New System.Drawing.Point(74, 12)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(262, 46)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Text = "จ่ายเงินจาก Cash Card"
        '
        'grbCashCardDetail
        '
        Me.grbCashCardDetail.BackColor = System.Drawing.Color.Transparent
        Me.grbCashCardDetail.Controls.Add(Me.txtExpireDate)
        Me.grbCashCardDetail.Controls.Add(Me.lblExpireDate)
        Me.grbCashCardDetail.Controls.Add(Me.txtAmountLeft)
        Me.grbCashCardDetail.Controls.Add(Me.lblAmountLeft)
        Me.grbCashCardDetail.Controls.Add(Me.pnlKeyPad)
        Me.grbCashCardDetail.Controls.Add(Me.lblCashCardNo)
        Me.grbCashCardDetail.Controls.Add(Me.txtCurrentAmount)
        Me.grbCashCardDetail.Controls.Add(Me.txtCashCardNo)
        Me.grbCashCardDetail.Controls.Add(Me.lblCurrentAmount)
        Me.grbCashCardDetail.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbCashCardDetail.ForeColor = System.Drawing.Color.Navy
        Me.grbCashCardDetail.Location = New System.Drawing.Point(0, 75)
        Me.grbCashCardDetail.Name = "grbCashCardDetail"
        Me.grbCashCardDetail.Size = New System.Drawing.Size(463, 305)
        Me.grbCashCardDetail.TabIndex = 2
        Me.grbCashCardDetail.TabStop = False
        Me.grbCashCardDetail.Text = "ข้อมูล Cash Card"
        '
        'txtExpireDate
        '
        Me.txtExpireDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtExpireDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtExpireDate.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExpireDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtExpireDate.Location = New System.Drawing.Point(40, 251)
        Me.txtExpireDate.Name = "txtExpireDate"
        Me.txtExpireDate.Size = New System.Drawing.Size(214, 35)
        Me.txtExpireDate.TabIndex = 111
        Me.txtExpireDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExpireDate
        '
        Me.lblExpireDate.BackColor = System.Drawing.Color.Transparent
        Me.lblExpireDate.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblExpireDate.ForeColor = System.Drawing.Color.Navy
        Me.lblExpireDate.Location = New System.Drawing.Point(21, 222)
        Me.lblExpireDate.Name = "lblExpireDate"
        Me.lblExpireDate.Size = New System.Drawing.Size(194, 25)
        Me.lblExpireDate.TabIndex = 112
        Me.lblExpireDate.Text = "วันหมดอายุ :"
        Me.lblExpireDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAmountLeft
        '
        Me.txtAmountLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtAmountLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmountLeft.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.txtAmountLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtAmountLeft.Location = New System.Drawing.Point(40, 176)
        Me.txtAmountLeft.Name = "txtAmountLeft"
        Me.txtAmountLeft.Size = New System.Drawing.Size(214, 35)
        Me.txtAmountLeft.TabIndex = 109
        Me.txtAmountLeft.Text = "100"
        Me.txtAmountLeft.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAmountLeft
        '
        Me.lblAmountLeft.BackColor = System.Drawing.Color.Transparent
        Me.lblAmountLeft.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblAmountLeft.ForeColor = System.Drawing.Color.Navy
        Me.lblAmountLeft.Location = New System.Drawing.Point(21, 141)
        Me.lblAmountLeft.Name = "lblAmountLeft"
        Me.lblAmountLeft.Size = New System.Drawing.Size(239, 25)
        Me.lblAmountLeft.TabIndex = 110
        Me.lblAmountLeft.Text = "ยอดเงินคงเหลือหลังจ่าย :"
        Me.lblAmountLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlKeyPad
        '
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadSeven)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadSix)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadEight)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadOne)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadClear)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadNine)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadBack)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadOk)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadTwo)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadZero)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadFour)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadFive)
        Me.pnlKeyPad.Controls.Add(Me.cmdKeyPadThree)
        Me.pnlKeyPad.Location = New System.Drawing.Point(292, 26)
        Me.pnlKeyPad.Name = "pnlKeyPad"
        Me.pnlKeyPad.Size = New System.Drawing.Size(171, 262)
        Me.pnlKeyPad.TabIndex = 2
        '
        'cmdKeyPadSeven
        '
        Me.cmdKeyPadSeven.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadSeven.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadSeven.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadSeven.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadSeven.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadSeven.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadSeven.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadSeven.Location = New System.Drawing.Point(8, 5)
        Me.cmdKeyPadSeven.Name = "cmdKeyPadSeven"
        Me.cmdKeyPadSeven.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadSeven.TabIndex = 7
        Me.cmdKeyPadSeven.Text = "7"
        Me.cmdKeyPadSeven.UseVisualStyleBackColor = True
        '
        'cmdKeyPadSix
        '
        Me.cmdKeyPadSix.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadSix.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadSix.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadSix.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadSix.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadSix.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadSix.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadSix.Location = New System.Drawing.Point(110, 56)
        Me.cmdKeyPadSix.Name = "cmdKeyPadSix"
        Me.cmdKeyPadSix.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadSix.TabIndex = 6
        Me.cmdKeyPadSix.Text = "6"
        Me.cmdKeyPadSix.UseVisualStyleBackColor = True
        '
        'cmdKeyPadEight
        '
        Me.cmdKeyPadEight.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadEight.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadEight.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadEight.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadEight.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadEight.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadEight.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadEight.Location = New System.Drawing.Point(59, 5)
        Me.cmdKeyPadEight.Name = "cmdKeyPadEight"
        Me.cmdKeyPadEight.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadEight.TabIndex = 8
        Me.cmdKeyPadEight.Text = "8"
        Me.cmdKeyPadEight.UseVisualStyleBackColor = True
        '
        'cmdKeyPadOne
        '
        Me.cmdKeyPadOne.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadOne.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadOne.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadOne.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadOne.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadOne.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadOne.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadOne.Location = New System.Drawing.Point(8, 107)
        Me.cmdKeyPadOne.Name = "cmdKeyPadOne"
        Me.cmdKeyPadOne.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadOne.TabIndex = 1
        Me.cmdKeyPadOne.Text = "1"
        Me.cmdKeyPadOne.UseVisualStyleBackColor = True
        '
        'cmdKeyPadClear
        '
        Me.cmdKeyPadClear.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadClear.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadClear.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadClear.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadClear.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadClear.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadClear.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadClear.Location = New System.Drawing.Point(110, 158)
        Me.cmdKeyPadClear.Name = "cmdKeyPadClear"
        Me.cmdKeyPadClear.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadClear.TabIndex = 11
        Me.cmdKeyPadClear.Text = "C"
        Me.cmdKeyPadClear.UseVisualStyleBackColor = True
        '
        'cmdKeyPadNine
        '
        Me.cmdKeyPadNine.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadNine.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadNine.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadNine.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadNine.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadNine.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadNine.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadNine.Location = New System.Drawing.Point(110, 5)
        Me.cmdKeyPadNine.Name = "cmdKeyPadNine"
        Me.cmdKeyPadNine.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadNine.TabIndex = 9
        Me.cmdKeyPadNine.Text = "9"
        Me.cmdKeyPadNine.UseVisualStyleBackColor = True
        '
        'cmdKeyPadBack
        '
        Me.cmdKeyPadBack.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadBack.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadBack.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadBack.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadBack.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadBack.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadBack.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadBack.Location = New System.Drawing.Point(59, 158)
        Me.cmdKeyPadBack.Name = "cmdKeyPadBack"
        Me.cmdKeyPadBack.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadBack.TabIndex = 10
        Me.cmdKeyPadBack.Text = "<<"
        Me.cmdKeyPadBack.UseVisualStyleBackColor = True
        '
        'cmdKeyPadOk
        '
        Me.cmdKeyPadOk.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadOk.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadOk.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadOk.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadOk.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadOk.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadOk.ForeColor = System.Drawing.Color.Navy
        Me.cmdKeyPadOk.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdKeyPadOk.Location = New System.Drawing.Point(8, 209)
        Me.cmdKeyPadOk.Name = "cmdKeyPadOk"
        Me.cmdKeyPadOk.Size = New System.Drawing.Size(154, 49)
        Me.cmdKeyPadOk.TabIndex = 0
        Me.cmdKeyPadOk.Text = "Enter"
        Me.cmdKeyPadOk.UseVisualStyleBackColor = True
        '
        'cmdKeyPadTwo
        '
        Me.cmdKeyPadTwo.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadTwo.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadTwo.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadTwo.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadTwo.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadTwo.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadTwo.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadTwo.Location = New System.Drawing.Point(59, 107)
        Me.cmdKeyPadTwo.Name = "cmdKeyPadTwo"
        Me.cmdKeyPadTwo.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadTwo.TabIndex = 2
        Me.cmdKeyPadTwo.Text = "2"
        Me.cmdKeyPadTwo.UseVisualStyleBackColor = True
        '
        'cmdKeyPadZero
        '
        Me.cmdKeyPadZero.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadZero.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadZero.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadZero.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadZero.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadZero.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadZero.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadZero.Location = New System.Drawing.Point(8, 158)
        Me.cmdKeyPadZero.Name = "cmdKeyPadZero"
        Me.cmdKeyPadZero.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadZero.TabIndex = 0
        Me.cmdKeyPadZero.Text = "0"
        Me.cmdKeyPadZero.UseVisualStyleBackColor = True
        '
        'cmdKeyPadFour
        '
        Me.cmdKeyPadFour.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadFour.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadFour.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadFour.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadFour.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadFour.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadFour.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadFour.Location = New System.Drawing.Point(8, 56)
        Me.cmdKeyPadFour.Name = "cmdKeyPadFour"
        Me.cmdKeyPadFour.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadFour.TabIndex = 4
        Me.cmdKeyPadFour.Text = "4"
        Me.cmdKeyPadFour.UseVisualStyleBackColor = True
        '
        'cmdKeyPadFive
        '
        Me.cmdKeyPadFive.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadFive.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadFive.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadFive.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadFive.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadFive.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadFive.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadFive.Location = New System.Drawing.Point(59, 56)
        Me.cmdKeyPadFive.Name = "cmdKeyPadFive"
        Me.cmdKeyPadFive.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadFive.TabIndex = 5
        Me.cmdKeyPadFive.Text = "5"
        Me.cmdKeyPadFive.UseVisualStyleBackColor = True
        '
        'cmdKeyPadThree
        '
        Me.cmdKeyPadThree.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.cmdKeyPadThree.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.cmdKeyPadThree.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.cmdKeyPadThree.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.cmdKeyPadThree.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.cmdKeyPadThree.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdKeyPadThree.ForeColor = System.Drawing.Color.Black
        Me.cmdKeyPadThree.Location = New System.Drawing.Point(110, 107)
        Me.cmdKeyPadThree.Name = "cmdKeyPadThree"
        Me.cmdKeyPadThree.Size = New System.Drawing.Size(52, 52)
        Me.cmdKeyPadThree.TabIndex = 3
        Me.cmdKeyPadThree.Text = "3"
        Me.cmdKeyPadThree.UseVisualStyleBackColor = True
        '
        'lblCashCardNo
        '
        Me.lblCashCardNo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblCashCardNo.ForeColor = System.Drawing.Color.Navy
        Me.lblCashCardNo.Location = New System.Drawing.Point(7, 37)
        Me.lblCashCardNo.Name = "lblCashCardNo"
        Me.lblCashCardNo.Size = New System.Drawing.Size(95, 18)
        Me.lblCashCardNo.TabIndex = 8
        Me.lblCashCardNo.Text = "Card No. :"
        Me.lblCashCardNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCurrentAmount
        '
        Me.txtCurrentAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCurrentAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurrentAmount.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.txtCurrentAmount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtCurrentAmount.Location = New System.Drawing.Point(40, 98)
        Me.txtCurrentAmount.Name = "txtCurrentAmount"
        Me.txtCurrentAmount.Size = New System.Drawing.Size(214, 35)
        Me.txtCurrentAmount.TabIndex = 5
        Me.txtCurrentAmount.Text = "100"
        Me.txtCurrentAmount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCashCardNo
        '
        Me.txtCashCardNo.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtCashCardNo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtCashCardNo.Location = New System.Drawing.Point(108, 33)
        Me.txtCashCardNo.MaxLength = 50
        Me.txtCashCardNo.Name = "txtCashCardNo"
        Me.txtCashCardNo.Size = New System.Drawing.Size(178, 26)
        Me.txtCashCardNo.TabIndex = 0
        Me.txtCashCardNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblCurrentAmount
        '
        Me.lblCurrentAmount.BackColor = System.Drawing.Color.Transparent
        Me.lblCurrentAmount.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblCurrentAmount.ForeColor = System.Drawing.Color.Navy
        Me.lblCurrentAmount.Location = New System.Drawing.Point(21, 69)
        Me.lblCurrentAmount.Name = "lblCurrentAmount"
        Me.lblCurrentAmount.Size = New System.Drawing.Size(207, 25)
        Me.lblCurrentAmount.TabIndex = 108
        Me.lblCurrentAmount.Text = "ยอดเงินปัจจุบัน :"
        Me.lblCurrentAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPayAmount
        '
        Me.lblPayAmount.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblPayAmount.ForeColor = System.Drawing.Color.Navy
        Me.lblPayAmount.Location = New System.Drawing.Point(14, 90)
        Me.lblPayAmount.Name = "lblPayAmount"
        Me.lblPayAmount.Size = New System.Drawing.Size(203, 26)
        Me.lblPayAmount.TabIndex = 113
        Me.lblPayAmount.Text = "จำนวนเงินที่จ่าย :"
        Me.lblPayAmount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPayAmount
        '
        Me.txtPayAmount.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtPayAmount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPayAmount.Location = New System.Drawing.Point(18, 119)
        Me.txtPayAmount.MaxLength = 50
        Me.txtPayAmount.Name = "txtPayAmount"
        Me.txtPayAmount.Size = New System.Drawing.Size(195, 30)
        Me.txtPayAmount.TabIndex = 3
        Me.txtPayAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'xcmdSubmitPayment
        '
        Me.xcmdSubmitPayment.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdSubmitPayment.BackColor = System.Drawing.Color.Transparent
        Me.xcmdSubmitPayment.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdSubmitPayment.BtnStyle = MyXPButton.emunType.XPStyle.Default
        Me.xcmdSubmitPayment.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdSubmitPayment.ButtonColorB = System.Drawing.Color.LightSteelBlue
        Me.xcmdSubmitPayment.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.xcmdSubmitPayment.ForeColor = System.Drawing.Color.Navy
        Me.xcmdSubmitPayment.Location = New System.Drawing.Point(47, 226)
        Me.xcmdSubmitPayment.Name = "xcmdSubmitPayment"
        Me.xcmdSubmitPayment.Size = New System.Drawing.Size(151, 52)
        Me.xcmdSubmitPayment.TabIndex = 0
        Me.xcmdSubmitPayment.Text = "ตกลง"
        Me.xcmdSubmitPayment.UseVisualStyleBackColor = False
        '
        'txtTotalPayPriceLeft
        '
        Me.txtTotalPayPriceLeft.BackColor = System.Drawing.Color.AliceBlue
        Me.txtTotalPayPriceLeft.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold)
        Me.txtTotalPayPriceLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtTotalPayPriceLeft.Location = New System.Drawing.Point(18, 46)
        Me.txtTotalPayPriceLeft.Name = "txtTotalPayPriceLeft"
        Me.txtTotalPayPriceLeft.Size = New System.Drawing.Size(195, 36)
        Me.txtTotalPayPriceLeft.TabIndex = 122
        Me.txtTotalPayPriceLeft.Text = "0.00"
        Me.txtTotalPayPriceLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalPayPrice
        '
        Me.lblTotalPayPrice.AutoSize = True
        Me.lblTotalPayPrice.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalPayPrice.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblTotalPayPrice.ForeColor = System.Drawing.Color.Navy
        Me.lblTotalPayPrice.Location = New System.Drawing.Point(14, 16)
        Me.lblTotalPayPrice.Name = "lblTotalPayPrice"
        Me.lblTotalPayPrice.Size = New System.Drawing.Size(182, 23)
        Me.lblTotalPayPrice.TabIndex = 121
        Me.lblTotalPayPrice.Text = "จำนวนเงินที่ต้องจ่าย"
        '
        'grbPayPrice
        '
        Me.grbPayPrice.Controls.Add(Me.txtPaymentLeft)
        Me.grbPayPrice.Controls.Add(Me.lblPaymentLeft)
        Me.grbPayPrice.Controls.Add(Me.lblTotalPayPrice)
        Me.grbPayPrice.Controls.Add(Me.txtPayAmount)
        Me.grbPayPrice.Controls.Add(Me.txtTotalPayPriceLeft)
        Me.grbPayPrice.Controls.Add(Me.xcmdSubmitPayment)
        Me.grbPayPrice.Controls.Add(Me.lblPayAmount)
        Me.grbPayPrice.Location = New System.Drawing.Point(469, 80)
        Me.grbPayPrice.Name = "grbPayPrice"
        Me.grbPayPrice.Size = New System.Drawing.Size(231, 300)
        Me.grbPayPrice.TabIndex = 4
        Me.grbPayPrice.TabStop = False
        '
        'txtPaymentLeft
        '
        Me.txtPaymentLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPaymentLeft.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtPaymentLeft.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPaymentLeft.Location = New System.Drawing.Point(18, 185)
        Me.txtPaymentLeft.MaxLength = 50
        Me.txtPaymentLeft.Name = "txtPaymentLeft"
        Me.txtPaymentLeft.ReadOnly = True
        Me.txtPaymentLeft.Size = New System.Drawing.Size(195, 29)
        Me.txtPaymentLeft.TabIndex = 123
        Me.txtPaymentLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPaymentLeft
        '
        Me.lblPaymentLeft.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblPaymentLeft.ForeColor = System.Drawing.Color.Navy
        Me.lblPaymentLeft.Location = New System.Drawing.Point(14, 157)
        Me.lblPaymentLeft.Name = "lblPaymentLeft"
        Me.lblPaymentLeft.Size = New System.Drawing.Size(203, 26)
        Me.lblPaymentLeft.TabIndex = 124
        Me.lblPaymentLeft.Text = "เหลือที่ต้องจ่าย :"
        Me.lblPaymentLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmPayByValueDesignCashCard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(724, 390)
        Me.Controls.Add(Me.grbPayPrice)
        Me.Controls.Add(Me.grbCashCardDetail)
        Me.Controls.Add(Me.pnlHeader)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPayByValueDesignCashCard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Payment By Value Design - Cash Card"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbCashCardDetail.ResumeLayout(False)
        Me.grbCashCardDetail.PerformLayout()
        Me.pnlKeyPad.ResumeLayout(False)
        Me.grbPayPrice.ResumeLayout(False)
        Me.grbPayPrice.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pnlHeader As ExtendedDotNET.Controls.Panels.Panel
    Private WithEvents picHeader As System.Windows.Forms.PictureBox
    Private WithEvents xcmdClose As MyXPButton.MyXPButton
    Private WithEvents txtAmountLeft As System.Windows.Forms.Label
    Private WithEvents lblAmountLeft As System.Windows.Forms.Label
    Private WithEvents lblHeader As System.Windows.Forms.Label
    Private WithEvents grbCashCardDetail As System.Windows.Forms.GroupBox
    Private WithEvents pnlKeyPad As System.Windows.Forms.Panel
    Private WithEvents cmdKeyPadSeven As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadSix As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadEight As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadOne As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadClear As MyXPButton.MyXPButton
    Private WithEvents txtExpireDate As System.Windows.Forms.Label
    Private WithEvents lblExpireDate As System.Windows.Forms.Label
    Private WithEvents cmdKeyPadNine As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadBack As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadOk As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadTwo As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadZero As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadFour As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadFive As MyXPButton.MyXPButton
    Private WithEvents cmdKeyPadThree As MyXPButton.MyXPButton
    Private WithEvents lblCashCardNo As System.Windows.Forms.Label
    Private WithEvents txtCashCardNo As System.Windows.Forms.TextBox
    Private WithEvents txtCurrentAmount As System.Windows.Forms.Label
    Private WithEvents lblCurrentAmount As System.Windows.Forms.Label
    Private WithEvents lblPayAmount As System.Windows.Forms.Label
    Private WithEvents txtPayAmount As System.Windows.Forms.TextBox
    Private WithEvents xcmdSubmitPayment As MyXPButton.MyXPButton
    Friend WithEvents txtTotalPayPriceLeft As System.Windows.Forms.Label
    Friend WithEvents lblTotalPayPrice As System.Windows.Forms.Label
    Friend WithEvents grbPayPrice As System.Windows.Forms.GroupBox
    Private WithEvents txtPaymentLeft As System.Windows.Forms.TextBox
    Private WithEvents lblPaymentLeft As System.Windows.Forms.Label
End Class
