<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddNewItem2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tabMyTabs = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.pnlStep1 = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.lblSubTitle = New System.Windows.Forms.Label
        Me.txtSubTitle = New System.Windows.Forms.TextBox
        Me.lblCat = New System.Windows.Forms.Label
        Me.cbxCat = New System.Windows.Forms.ComboBox
        Me.btnSelect = New System.Windows.Forms.Button
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.lblCatClassified = New System.Windows.Forms.Label
        Me.chkBrandNew = New System.Windows.Forms.CheckBox
        Me.lblStartPrice = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtStartPrice = New System.Windows.Forms.TextBox
        Me.lblBidIncre = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtBidIncre = New System.Windows.Forms.TextBox
        Me.lblBuyNow = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtBuyNow = New System.Windows.Forms.TextBox
        Me.lblQty = New System.Windows.Forms.Label
        Me.txtQty = New System.Windows.Forms.TextBox
        Me.lblDuration = New System.Windows.Forms.Label
        Me.cbxDuration = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtReference = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lblPostage = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtPostage = New System.Windows.Forms.TextBox
        Me.chkFreePostage = New System.Windows.Forms.CheckBox
        Me.tvCatV2 = New System.Windows.Forms.TreeView
        Me.Label9 = New System.Windows.Forms.Label
        Me.cboPostageType = New System.Windows.Forms.ComboBox
        Me.gboPostToLoc = New System.Windows.Forms.GroupBox
        Me.chkWorldwide = New System.Windows.Forms.CheckBox
        Me.chkNational = New System.Windows.Forms.CheckBox
        Me.chkStatewide = New System.Windows.Forms.CheckBox
        Me.chkLocal = New System.Windows.Forms.CheckBox
        Me.gboFixedPostage = New System.Windows.Forms.GroupBox
        Me.lblFixedPostage = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtFixedPostage = New System.Windows.Forms.TextBox
        Me.gboPostageByLoc = New System.Windows.Forms.GroupBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtPostByLocACT = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtPostByLocNSW = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtPostByLocNT = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtPostByLocQLD = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtPostByLocSA = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtPostByLocTAS = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtPostByLocVIC = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtPostByLocWA = New System.Windows.Forms.TextBox
        Me.gboWeightAndDimension = New System.Windows.Forms.GroupBox
        Me.lblWeight = New System.Windows.Forms.Label
        Me.cboWeight = New System.Windows.Forms.ComboBox
        Me.lblLength = New System.Windows.Forms.Label
        Me.txtLength = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.lblHeight = New System.Windows.Forms.Label
        Me.txtHeight = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.lblWidth = New System.Windows.Forms.Label
        Me.txtWidth = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.gboServices = New System.Windows.Forms.GroupBox
        Me.chkAPRegular = New System.Windows.Forms.CheckBox
        Me.chkAPExpress = New System.Windows.Forms.CheckBox
        Me.lblPostIns = New System.Windows.Forms.Label
        Me.txtPostIns = New System.Windows.Forms.TextBox
        Me.gboPayMethods = New System.Windows.Forms.GroupBox
        Me.chkBankDep = New System.Windows.Forms.CheckBox
        Me.chkBankChe = New System.Windows.Forms.CheckBox
        Me.chkPersonalChe = New System.Windows.Forms.CheckBox
        Me.chkMoneyOrder = New System.Windows.Forms.CheckBox
        Me.chkPaypal = New System.Windows.Forms.CheckBox
        Me.chkPaymate = New System.Windows.Forms.CheckBox
        Me.chkCredit = New System.Windows.Forms.CheckBox
        Me.chkEscrow = New System.Windows.Forms.CheckBox
        Me.chkCash = New System.Windows.Forms.CheckBox
        Me.chkCOD = New System.Windows.Forms.CheckBox
        Me.chkOther = New System.Windows.Forms.CheckBox
        Me.lblPaymentIns = New System.Windows.Forms.Label
        Me.txtPaymentIns = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnLoadTemplate = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnQuickFinish = New System.Windows.Forms.Button
        Me.linkPrevious = New System.Windows.Forms.LinkLabel
        Me.linkNextItem = New System.Windows.Forms.LinkLabel
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.btnDescBuilder = New System.Windows.Forms.Button
        Me.txtDesc = New System.Windows.Forms.TextBox
        Me.chkSaveTemplate = New System.Windows.Forms.CheckBox
        Me.btnSaveTemplate = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkFrontPage = New System.Windows.Forms.CheckBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.chkCatSpecial = New System.Windows.Forms.CheckBox
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.chkHighlight = New System.Windows.Forms.CheckBox
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel
        Me.chkBold = New System.Windows.Forms.CheckBox
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel
        Me.Label15 = New System.Windows.Forms.Label
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chkBidNow = New System.Windows.Forms.CheckBox
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel
        Me.chkAuto1Min = New System.Windows.Forms.CheckBox
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel
        Me.chkAutoRelist = New System.Windows.Forms.CheckBox
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoAutoRelist = New System.Windows.Forms.RadioButton
        Me.LinkLabel11 = New System.Windows.Forms.LinkLabel
        Me.rdoListTillSold = New System.Windows.Forms.RadioButton
        Me.LinkLabel10 = New System.Windows.Forms.LinkLabel
        Me.rdoNoAutoRelist = New System.Windows.Forms.RadioButton
        Me.LinkLabel12 = New System.Windows.Forms.LinkLabel
        Me.chkListTillSold = New System.Windows.Forms.CheckBox
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lblPic1 = New System.Windows.Forms.Label
        Me.BitmapViewer1 = New Aurigma.GraphicsMill.WinControls.BitmapViewer
        Me.lblDelPic1 = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.btnLoadURL = New System.Windows.Forms.Button
        Me.lblPic2 = New System.Windows.Forms.Label
        Me.BitmapViewer2 = New Aurigma.GraphicsMill.WinControls.BitmapViewer
        Me.lblDelPic2 = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtURL2 = New System.Windows.Forms.TextBox
        Me.btnLoadURL2 = New System.Windows.Forms.Button
        Me.lblPic3 = New System.Windows.Forms.Label
        Me.BitmapViewer3 = New Aurigma.GraphicsMill.WinControls.BitmapViewer
        Me.lblDelPic3 = New System.Windows.Forms.LinkLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtURL3 = New System.Windows.Forms.TextBox
        Me.btnLoadURL3 = New System.Windows.Forms.Button
        Me.BitmapViewer1b = New Aurigma.GraphicsMill.WinControls.BitmapViewer
        Me.BitmapViewer2b = New Aurigma.GraphicsMill.WinControls.BitmapViewer
        Me.BitmapViewer3b = New Aurigma.GraphicsMill.WinControls.BitmapViewer
        Me.btnCancel2 = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnOKNew = New System.Windows.Forms.Button
        Me.btnFinish = New System.Windows.Forms.Button
        Me.linkPrevious2 = New System.Windows.Forms.LinkLabel
        Me.linkNext2 = New System.Windows.Forms.LinkLabel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.pbDownloadImg = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.tabMyTabs.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlStep1.SuspendLayout()
        Me.gboPostToLoc.SuspendLayout()
        Me.gboFixedPostage.SuspendLayout()
        Me.gboPostageByLoc.SuspendLayout()
        Me.gboWeightAndDimension.SuspendLayout()
        Me.gboServices.SuspendLayout()
        Me.gboPayMethods.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabMyTabs
        '
        Me.tabMyTabs.Controls.Add(Me.TabPage1)
        Me.tabMyTabs.Controls.Add(Me.TabPage2)
        Me.tabMyTabs.Location = New System.Drawing.Point(0, 0)
        Me.tabMyTabs.Name = "tabMyTabs"
        Me.tabMyTabs.SelectedIndex = 0
        Me.tabMyTabs.Size = New System.Drawing.Size(600, 546)
        Me.tabMyTabs.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlStep1)
        Me.TabPage1.Controls.Add(Me.btnCancel)
        Me.TabPage1.Controls.Add(Me.btnLoadTemplate)
        Me.TabPage1.Controls.Add(Me.btnNext)
        Me.TabPage1.Controls.Add(Me.btnQuickFinish)
        Me.TabPage1.Controls.Add(Me.linkPrevious)
        Me.TabPage1.Controls.Add(Me.linkNextItem)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(592, 520)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Step 1: Item Details"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'pnlStep1
        '
        Me.pnlStep1.Controls.Add(Me.lblTitle)
        Me.pnlStep1.Controls.Add(Me.txtTitle)
        Me.pnlStep1.Controls.Add(Me.lblSubTitle)
        Me.pnlStep1.Controls.Add(Me.txtSubTitle)
        Me.pnlStep1.Controls.Add(Me.lblCat)
        Me.pnlStep1.Controls.Add(Me.cbxCat)
        Me.pnlStep1.Controls.Add(Me.btnSelect)
        Me.pnlStep1.Controls.Add(Me.PictureBox4)
        Me.pnlStep1.Controls.Add(Me.lblCatClassified)
        Me.pnlStep1.Controls.Add(Me.chkBrandNew)
        Me.pnlStep1.Controls.Add(Me.lblStartPrice)
        Me.pnlStep1.Controls.Add(Me.Label4)
        Me.pnlStep1.Controls.Add(Me.txtStartPrice)
        Me.pnlStep1.Controls.Add(Me.lblBidIncre)
        Me.pnlStep1.Controls.Add(Me.Label8)
        Me.pnlStep1.Controls.Add(Me.txtBidIncre)
        Me.pnlStep1.Controls.Add(Me.lblBuyNow)
        Me.pnlStep1.Controls.Add(Me.Label5)
        Me.pnlStep1.Controls.Add(Me.txtBuyNow)
        Me.pnlStep1.Controls.Add(Me.lblQty)
        Me.pnlStep1.Controls.Add(Me.txtQty)
        Me.pnlStep1.Controls.Add(Me.lblDuration)
        Me.pnlStep1.Controls.Add(Me.cbxDuration)
        Me.pnlStep1.Controls.Add(Me.Label10)
        Me.pnlStep1.Controls.Add(Me.txtReference)
        Me.pnlStep1.Controls.Add(Me.Label7)
        Me.pnlStep1.Controls.Add(Me.lblPostage)
        Me.pnlStep1.Controls.Add(Me.Label6)
        Me.pnlStep1.Controls.Add(Me.txtPostage)
        Me.pnlStep1.Controls.Add(Me.chkFreePostage)
        Me.pnlStep1.Controls.Add(Me.tvCatV2)
        Me.pnlStep1.Controls.Add(Me.Label9)
        Me.pnlStep1.Controls.Add(Me.cboPostageType)
        Me.pnlStep1.Controls.Add(Me.gboPostToLoc)
        Me.pnlStep1.Controls.Add(Me.gboFixedPostage)
        Me.pnlStep1.Controls.Add(Me.gboPostageByLoc)
        Me.pnlStep1.Controls.Add(Me.gboWeightAndDimension)
        Me.pnlStep1.Controls.Add(Me.gboServices)
        Me.pnlStep1.Controls.Add(Me.lblPostIns)
        Me.pnlStep1.Controls.Add(Me.txtPostIns)
        Me.pnlStep1.Controls.Add(Me.gboPayMethods)
        Me.pnlStep1.Controls.Add(Me.lblPaymentIns)
        Me.pnlStep1.Controls.Add(Me.txtPaymentIns)
        Me.pnlStep1.Location = New System.Drawing.Point(0, 0)
        Me.pnlStep1.Name = "pnlStep1"
        Me.pnlStep1.Size = New System.Drawing.Size(592, 480)
        Me.pnlStep1.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Location = New System.Drawing.Point(8, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(28, 13)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(95, 9)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(175, 20)
        Me.txtTitle.TabIndex = 1
        '
        'lblSubTitle
        '
        Me.lblSubTitle.AutoSize = True
        Me.lblSubTitle.Location = New System.Drawing.Point(8, 38)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(43, 13)
        Me.lblSubTitle.TabIndex = 2
        Me.lblSubTitle.Text = "Subtitle:"
        '
        'txtSubTitle
        '
        Me.txtSubTitle.Location = New System.Drawing.Point(95, 35)
        Me.txtSubTitle.Name = "txtSubTitle"
        Me.txtSubTitle.Size = New System.Drawing.Size(175, 20)
        Me.txtSubTitle.TabIndex = 3
        '
        'lblCat
        '
        Me.lblCat.AutoSize = True
        Me.lblCat.Location = New System.Drawing.Point(8, 64)
        Me.lblCat.Name = "lblCat"
        Me.lblCat.Size = New System.Drawing.Size(49, 13)
        Me.lblCat.TabIndex = 4
        Me.lblCat.Text = "Category:"
        '
        'cbxCat
        '
        Me.cbxCat.FormattingEnabled = True
        Me.cbxCat.Location = New System.Drawing.Point(95, 61)
        Me.cbxCat.Name = "cbxCat"
        Me.cbxCat.Size = New System.Drawing.Size(175, 21)
        Me.cbxCat.TabIndex = 5
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(95, 87)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(110, 23)
        Me.btnSelect.TabIndex = 6
        Me.btnSelect.Text = "Select Category..."
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(211, 90)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox4.TabIndex = 7
        Me.PictureBox4.TabStop = False
        '
        'lblCatClassified
        '
        Me.lblCatClassified.AutoSize = True
        Me.lblCatClassified.Location = New System.Drawing.Point(229, 92)
        Me.lblCatClassified.Name = "lblCatClassified"
        Me.lblCatClassified.Size = New System.Drawing.Size(52, 13)
        Me.lblCatClassified.TabIndex = 8
        Me.lblCatClassified.Text = "Classified"
        Me.lblCatClassified.Visible = False
        '
        'chkBrandNew
        '
        Me.chkBrandNew.AutoSize = True
        Me.chkBrandNew.Location = New System.Drawing.Point(95, 116)
        Me.chkBrandNew.Name = "chkBrandNew"
        Me.chkBrandNew.Size = New System.Drawing.Size(74, 17)
        Me.chkBrandNew.TabIndex = 9
        Me.chkBrandNew.Text = "Brand New"
        Me.chkBrandNew.UseVisualStyleBackColor = True
        '
        'lblStartPrice
        '
        Me.lblStartPrice.AutoSize = True
        Me.lblStartPrice.Location = New System.Drawing.Point(8, 144)
        Me.lblStartPrice.Name = "lblStartPrice"
        Me.lblStartPrice.Size = New System.Drawing.Size(56, 13)
        Me.lblStartPrice.TabIndex = 10
        Me.lblStartPrice.Text = "Start Price:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(84, 144)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(9, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "$"
        '
        'txtStartPrice
        '
        Me.txtStartPrice.Location = New System.Drawing.Point(95, 141)
        Me.txtStartPrice.MaxLength = 7
        Me.txtStartPrice.Name = "txtStartPrice"
        Me.txtStartPrice.Size = New System.Drawing.Size(80, 20)
        Me.txtStartPrice.TabIndex = 12
        '
        'lblBidIncre
        '
        Me.lblBidIncre.AutoSize = True
        Me.lblBidIncre.Location = New System.Drawing.Point(8, 170)
        Me.lblBidIncre.Name = "lblBidIncre"
        Me.lblBidIncre.Size = New System.Drawing.Size(73, 13)
        Me.lblBidIncre.TabIndex = 13
        Me.lblBidIncre.Text = "Bid Increment:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(84, 170)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(9, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "$"
        '
        'txtBidIncre
        '
        Me.txtBidIncre.Location = New System.Drawing.Point(95, 167)
        Me.txtBidIncre.MaxLength = 7
        Me.txtBidIncre.Name = "txtBidIncre"
        Me.txtBidIncre.Size = New System.Drawing.Size(80, 20)
        Me.txtBidIncre.TabIndex = 15
        '
        'lblBuyNow
        '
        Me.lblBuyNow.AutoSize = True
        Me.lblBuyNow.Location = New System.Drawing.Point(8, 196)
        Me.lblBuyNow.Name = "lblBuyNow"
        Me.lblBuyNow.Size = New System.Drawing.Size(50, 13)
        Me.lblBuyNow.TabIndex = 16
        Me.lblBuyNow.Text = "Buy Now:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(84, 196)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(9, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "$"
        '
        'txtBuyNow
        '
        Me.txtBuyNow.Location = New System.Drawing.Point(95, 193)
        Me.txtBuyNow.MaxLength = 7
        Me.txtBuyNow.Name = "txtBuyNow"
        Me.txtBuyNow.Size = New System.Drawing.Size(80, 20)
        Me.txtBuyNow.TabIndex = 18
        '
        'lblQty
        '
        Me.lblQty.AutoSize = True
        Me.lblQty.Location = New System.Drawing.Point(8, 222)
        Me.lblQty.Name = "lblQty"
        Me.lblQty.Size = New System.Drawing.Size(46, 13)
        Me.lblQty.TabIndex = 19
        Me.lblQty.Text = "Quantity:"
        '
        'txtQty
        '
        Me.txtQty.Location = New System.Drawing.Point(95, 219)
        Me.txtQty.MaxLength = 3
        Me.txtQty.Name = "txtQty"
        Me.txtQty.Size = New System.Drawing.Size(50, 20)
        Me.txtQty.TabIndex = 20
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.Location = New System.Drawing.Point(8, 248)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(46, 13)
        Me.lblDuration.TabIndex = 21
        Me.lblDuration.Text = "Duration:"
        '
        'cbxDuration
        '
        Me.cbxDuration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDuration.FormattingEnabled = True
        Me.cbxDuration.Items.AddRange(New Object() {"3 Days", "5 Days", "7 Days", "10 Days", "14 Days", "45 Days (Classified Only)", "60 Days (BuyNow Only)"})
        Me.cbxDuration.Location = New System.Drawing.Point(95, 245)
        Me.cbxDuration.Name = "cbxDuration"
        Me.cbxDuration.Size = New System.Drawing.Size(175, 21)
        Me.cbxDuration.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 274)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 13)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Reference:"
        '
        'txtReference
        '
        Me.txtReference.Location = New System.Drawing.Point(95, 271)
        Me.txtReference.Name = "txtReference"
        Me.txtReference.Size = New System.Drawing.Size(175, 20)
        Me.txtReference.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(95, 294)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "(optional)"
        '
        'lblPostage
        '
        Me.lblPostage.AutoSize = True
        Me.lblPostage.Location = New System.Drawing.Point(8, 320)
        Me.lblPostage.Name = "lblPostage"
        Me.lblPostage.Size = New System.Drawing.Size(46, 13)
        Me.lblPostage.TabIndex = 26
        Me.lblPostage.Text = "Postage:"
        Me.lblPostage.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(84, 320)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(9, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "$"
        Me.Label6.Visible = False
        '
        'txtPostage
        '
        Me.txtPostage.Location = New System.Drawing.Point(95, 317)
        Me.txtPostage.MaxLength = 5
        Me.txtPostage.Name = "txtPostage"
        Me.txtPostage.Size = New System.Drawing.Size(80, 20)
        Me.txtPostage.TabIndex = 28
        Me.txtPostage.Visible = False
        '
        'chkFreePostage
        '
        Me.chkFreePostage.AutoSize = True
        Me.chkFreePostage.Location = New System.Drawing.Point(181, 319)
        Me.chkFreePostage.Name = "chkFreePostage"
        Me.chkFreePostage.Size = New System.Drawing.Size(86, 17)
        Me.chkFreePostage.TabIndex = 29
        Me.chkFreePostage.Text = "Free Postage"
        Me.chkFreePostage.UseVisualStyleBackColor = True
        Me.chkFreePostage.Visible = False
        '
        'tvCatV2
        '
        Me.tvCatV2.Location = New System.Drawing.Point(8, 345)
        Me.tvCatV2.Name = "tvCatV2"
        Me.tvCatV2.Size = New System.Drawing.Size(262, 120)
        Me.tvCatV2.TabIndex = 30
        Me.tvCatV2.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(282, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 13)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Postage Type:"
        '
        'cboPostageType
        '
        Me.cboPostageType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPostageType.FormattingEnabled = True
        Me.cboPostageType.Items.AddRange(New Object() {"Free Postage", "Fixed Postage", "Postage by Location", "Postage by Weight or Dimension", "Free Domestic Postage", "No Postage"})
        Me.cboPostageType.Location = New System.Drawing.Point(362, 9)
        Me.cboPostageType.Name = "cboPostageType"
        Me.cboPostageType.Size = New System.Drawing.Size(222, 21)
        Me.cboPostageType.TabIndex = 32
        '
        'gboPostToLoc
        '
        Me.gboPostToLoc.Controls.Add(Me.chkWorldwide)
        Me.gboPostToLoc.Controls.Add(Me.chkNational)
        Me.gboPostToLoc.Controls.Add(Me.chkStatewide)
        Me.gboPostToLoc.Controls.Add(Me.chkLocal)
        Me.gboPostToLoc.Location = New System.Drawing.Point(282, 36)
        Me.gboPostToLoc.Name = "gboPostToLoc"
        Me.gboPostToLoc.Size = New System.Drawing.Size(302, 62)
        Me.gboPostToLoc.TabIndex = 33
        Me.gboPostToLoc.TabStop = False
        Me.gboPostToLoc.Text = "Post To"
        '
        'chkWorldwide
        '
        Me.chkWorldwide.AutoSize = True
        Me.chkWorldwide.Location = New System.Drawing.Point(10, 18)
        Me.chkWorldwide.Name = "chkWorldwide"
        Me.chkWorldwide.Size = New System.Drawing.Size(72, 17)
        Me.chkWorldwide.TabIndex = 0
        Me.chkWorldwide.Text = "Worldwide"
        Me.chkWorldwide.UseVisualStyleBackColor = True
        '
        'chkNational
        '
        Me.chkNational.AutoSize = True
        Me.chkNational.Location = New System.Drawing.Point(150, 18)
        Me.chkNational.Name = "chkNational"
        Me.chkNational.Size = New System.Drawing.Size(61, 17)
        Me.chkNational.TabIndex = 1
        Me.chkNational.Text = "National"
        Me.chkNational.UseVisualStyleBackColor = True
        '
        'chkStatewide
        '
        Me.chkStatewide.AutoSize = True
        Me.chkStatewide.Location = New System.Drawing.Point(10, 40)
        Me.chkStatewide.Name = "chkStatewide"
        Me.chkStatewide.Size = New System.Drawing.Size(70, 17)
        Me.chkStatewide.TabIndex = 2
        Me.chkStatewide.Text = "Statewide"
        Me.chkStatewide.UseVisualStyleBackColor = True
        '
        'chkLocal
        '
        Me.chkLocal.AutoSize = True
        Me.chkLocal.Location = New System.Drawing.Point(150, 40)
        Me.chkLocal.Name = "chkLocal"
        Me.chkLocal.Size = New System.Drawing.Size(89, 17)
        Me.chkLocal.TabIndex = 3
        Me.chkLocal.Text = "Local Pick-up"
        Me.chkLocal.UseVisualStyleBackColor = True
        '
        'gboFixedPostage
        '
        Me.gboFixedPostage.Controls.Add(Me.lblFixedPostage)
        Me.gboFixedPostage.Controls.Add(Me.Label37)
        Me.gboFixedPostage.Controls.Add(Me.txtFixedPostage)
        Me.gboFixedPostage.Location = New System.Drawing.Point(282, 101)
        Me.gboFixedPostage.Name = "gboFixedPostage"
        Me.gboFixedPostage.Size = New System.Drawing.Size(302, 46)
        Me.gboFixedPostage.TabIndex = 34
        Me.gboFixedPostage.TabStop = False
        Me.gboFixedPostage.Text = "Fixed Postage"
        Me.gboFixedPostage.Visible = False
        '
        'lblFixedPostage
        '
        Me.lblFixedPostage.AutoSize = True
        Me.lblFixedPostage.Location = New System.Drawing.Point(10, 20)
        Me.lblFixedPostage.Name = "lblFixedPostage"
        Me.lblFixedPostage.Size = New System.Drawing.Size(46, 13)
        Me.lblFixedPostage.TabIndex = 0
        Me.lblFixedPostage.Text = "Postage:"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(62, 20)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(9, 13)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "$"
        '
        'txtFixedPostage
        '
        Me.txtFixedPostage.Location = New System.Drawing.Point(75, 17)
        Me.txtFixedPostage.MaxLength = 5
        Me.txtFixedPostage.Name = "txtFixedPostage"
        Me.txtFixedPostage.Size = New System.Drawing.Size(80, 20)
        Me.txtFixedPostage.TabIndex = 2
        '
        'gboPostageByLoc
        '
        Me.gboPostageByLoc.Controls.Add(Me.Label28)
        Me.gboPostageByLoc.Controls.Add(Me.Label11)
        Me.gboPostageByLoc.Controls.Add(Me.Label20)
        Me.gboPostageByLoc.Controls.Add(Me.txtPostByLocACT)
        Me.gboPostageByLoc.Controls.Add(Me.Label12)
        Me.gboPostageByLoc.Controls.Add(Me.Label21)
        Me.gboPostageByLoc.Controls.Add(Me.txtPostByLocNSW)
        Me.gboPostageByLoc.Controls.Add(Me.Label13)
        Me.gboPostageByLoc.Controls.Add(Me.Label22)
        Me.gboPostageByLoc.Controls.Add(Me.txtPostByLocNT)
        Me.gboPostageByLoc.Controls.Add(Me.Label14)
        Me.gboPostageByLoc.Controls.Add(Me.Label23)
        Me.gboPostageByLoc.Controls.Add(Me.txtPostByLocQLD)
        Me.gboPostageByLoc.Controls.Add(Me.Label16)
        Me.gboPostageByLoc.Controls.Add(Me.Label24)
        Me.gboPostageByLoc.Controls.Add(Me.txtPostByLocSA)
        Me.gboPostageByLoc.Controls.Add(Me.Label17)
        Me.gboPostageByLoc.Controls.Add(Me.Label25)
        Me.gboPostageByLoc.Controls.Add(Me.txtPostByLocTAS)
        Me.gboPostageByLoc.Controls.Add(Me.Label18)
        Me.gboPostageByLoc.Controls.Add(Me.Label26)
        Me.gboPostageByLoc.Controls.Add(Me.txtPostByLocVIC)
        Me.gboPostageByLoc.Controls.Add(Me.Label19)
        Me.gboPostageByLoc.Controls.Add(Me.Label27)
        Me.gboPostageByLoc.Controls.Add(Me.txtPostByLocWA)
        Me.gboPostageByLoc.Location = New System.Drawing.Point(282, 101)
        Me.gboPostageByLoc.Name = "gboPostageByLoc"
        Me.gboPostageByLoc.Size = New System.Drawing.Size(302, 130)
        Me.gboPostageByLoc.TabIndex = 35
        Me.gboPostageByLoc.TabStop = False
        Me.gboPostageByLoc.Text = "Postage by Location"
        Me.gboPostageByLoc.Visible = False
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(163, 13)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Postage to each state or territory:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 13)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "ACT"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(46, 38)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(9, 13)
        Me.Label20.TabIndex = 2
        Me.Label20.Text = "$"
        '
        'txtPostByLocACT
        '
        Me.txtPostByLocACT.Location = New System.Drawing.Point(58, 35)
        Me.txtPostByLocACT.MaxLength = 5
        Me.txtPostByLocACT.Name = "txtPostByLocACT"
        Me.txtPostByLocACT.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocACT.TabIndex = 3
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 61)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 13)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "NSW"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(46, 61)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(9, 13)
        Me.Label21.TabIndex = 5
        Me.Label21.Text = "$"
        '
        'txtPostByLocNSW
        '
        Me.txtPostByLocNSW.Location = New System.Drawing.Point(58, 58)
        Me.txtPostByLocNSW.MaxLength = 5
        Me.txtPostByLocNSW.Name = "txtPostByLocNSW"
        Me.txtPostByLocNSW.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocNSW.TabIndex = 6
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 84)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(17, 13)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "NT"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(46, 84)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(9, 13)
        Me.Label22.TabIndex = 8
        Me.Label22.Text = "$"
        '
        'txtPostByLocNT
        '
        Me.txtPostByLocNT.Location = New System.Drawing.Point(58, 81)
        Me.txtPostByLocNT.MaxLength = 5
        Me.txtPostByLocNT.Name = "txtPostByLocNT"
        Me.txtPostByLocNT.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocNT.TabIndex = 9
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 107)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "QLD"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(46, 107)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(9, 13)
        Me.Label23.TabIndex = 11
        Me.Label23.Text = "$"
        '
        'txtPostByLocQLD
        '
        Me.txtPostByLocQLD.Location = New System.Drawing.Point(58, 104)
        Me.txtPostByLocQLD.MaxLength = 5
        Me.txtPostByLocQLD.Name = "txtPostByLocQLD"
        Me.txtPostByLocQLD.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocQLD.TabIndex = 12
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(155, 38)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 13)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "SA"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(191, 38)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(9, 13)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "$"
        '
        'txtPostByLocSA
        '
        Me.txtPostByLocSA.Location = New System.Drawing.Point(203, 35)
        Me.txtPostByLocSA.MaxLength = 5
        Me.txtPostByLocSA.Name = "txtPostByLocSA"
        Me.txtPostByLocSA.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocSA.TabIndex = 15
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(155, 61)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(24, 13)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "TAS"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(191, 61)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(9, 13)
        Me.Label25.TabIndex = 17
        Me.Label25.Text = "$"
        '
        'txtPostByLocTAS
        '
        Me.txtPostByLocTAS.Location = New System.Drawing.Point(203, 58)
        Me.txtPostByLocTAS.MaxLength = 5
        Me.txtPostByLocTAS.Name = "txtPostByLocTAS"
        Me.txtPostByLocTAS.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocTAS.TabIndex = 18
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(155, 84)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(20, 13)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "VIC"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(191, 84)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(9, 13)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "$"
        '
        'txtPostByLocVIC
        '
        Me.txtPostByLocVIC.Location = New System.Drawing.Point(203, 81)
        Me.txtPostByLocVIC.MaxLength = 5
        Me.txtPostByLocVIC.Name = "txtPostByLocVIC"
        Me.txtPostByLocVIC.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocVIC.TabIndex = 21
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(155, 107)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(19, 13)
        Me.Label19.TabIndex = 22
        Me.Label19.Text = "WA"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(191, 107)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(9, 13)
        Me.Label27.TabIndex = 23
        Me.Label27.Text = "$"
        '
        'txtPostByLocWA
        '
        Me.txtPostByLocWA.Location = New System.Drawing.Point(203, 104)
        Me.txtPostByLocWA.MaxLength = 5
        Me.txtPostByLocWA.Name = "txtPostByLocWA"
        Me.txtPostByLocWA.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocWA.TabIndex = 24
        '
        'gboWeightAndDimension
        '
        Me.gboWeightAndDimension.Controls.Add(Me.lblWeight)
        Me.gboWeightAndDimension.Controls.Add(Me.cboWeight)
        Me.gboWeightAndDimension.Controls.Add(Me.lblLength)
        Me.gboWeightAndDimension.Controls.Add(Me.txtLength)
        Me.gboWeightAndDimension.Controls.Add(Me.Label33)
        Me.gboWeightAndDimension.Controls.Add(Me.lblHeight)
        Me.gboWeightAndDimension.Controls.Add(Me.txtHeight)
        Me.gboWeightAndDimension.Controls.Add(Me.Label34)
        Me.gboWeightAndDimension.Controls.Add(Me.lblWidth)
        Me.gboWeightAndDimension.Controls.Add(Me.txtWidth)
        Me.gboWeightAndDimension.Controls.Add(Me.Label35)
        Me.gboWeightAndDimension.Location = New System.Drawing.Point(282, 101)
        Me.gboWeightAndDimension.Name = "gboWeightAndDimension"
        Me.gboWeightAndDimension.Size = New System.Drawing.Size(180, 122)
        Me.gboWeightAndDimension.TabIndex = 36
        Me.gboWeightAndDimension.TabStop = False
        Me.gboWeightAndDimension.Text = "Weight and Dimensions"
        Me.gboWeightAndDimension.Visible = False
        '
        'lblWeight
        '
        Me.lblWeight.AutoSize = True
        Me.lblWeight.Location = New System.Drawing.Point(10, 20)
        Me.lblWeight.Name = "lblWeight"
        Me.lblWeight.Size = New System.Drawing.Size(39, 13)
        Me.lblWeight.TabIndex = 0
        Me.lblWeight.Text = "Weight:"
        '
        'cboWeight
        '
        Me.cboWeight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWeight.FormattingEnabled = True
        Me.cboWeight.Items.AddRange(New Object() {"250 g", "500 g", "1 kg", "2 kg", "3 kg", "4 kg", "5 kg", "6 kg", "7 kg", "8 kg", "9 kg", "10 kg", "11 kg", "12 kg", "13 kg", "14 kg", "15 kg", "16 kg", "17 kg", "18 kg", "19 kg", "20 kg"})
        Me.cboWeight.Location = New System.Drawing.Point(62, 17)
        Me.cboWeight.Name = "cboWeight"
        Me.cboWeight.Size = New System.Drawing.Size(105, 21)
        Me.cboWeight.TabIndex = 1
        '
        'lblLength
        '
        Me.lblLength.AutoSize = True
        Me.lblLength.Location = New System.Drawing.Point(10, 47)
        Me.lblLength.Name = "lblLength"
        Me.lblLength.Size = New System.Drawing.Size(40, 13)
        Me.lblLength.TabIndex = 2
        Me.lblLength.Text = "Length:"
        '
        'txtLength
        '
        Me.txtLength.Location = New System.Drawing.Point(62, 44)
        Me.txtLength.Name = "txtLength"
        Me.txtLength.Size = New System.Drawing.Size(60, 20)
        Me.txtLength.TabIndex = 3
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(126, 47)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(18, 13)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "cm"
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(10, 73)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(37, 13)
        Me.lblHeight.TabIndex = 5
        Me.lblHeight.Text = "Height:"
        '
        'txtHeight
        '
        Me.txtHeight.Location = New System.Drawing.Point(62, 70)
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(60, 20)
        Me.txtHeight.TabIndex = 6
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(126, 73)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(18, 13)
        Me.Label34.TabIndex = 7
        Me.Label34.Text = "cm"
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(10, 99)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(33, 13)
        Me.lblWidth.TabIndex = 8
        Me.lblWidth.Text = "Width:"
        '
        'txtWidth
        '
        Me.txtWidth.Location = New System.Drawing.Point(62, 96)
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(60, 20)
        Me.txtWidth.TabIndex = 9
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(126, 99)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(18, 13)
        Me.Label35.TabIndex = 10
        Me.Label35.Text = "cm"
        '
        'gboServices
        '
        Me.gboServices.Controls.Add(Me.chkAPRegular)
        Me.gboServices.Controls.Add(Me.chkAPExpress)
        Me.gboServices.Location = New System.Drawing.Point(466, 101)
        Me.gboServices.Name = "gboServices"
        Me.gboServices.Size = New System.Drawing.Size(118, 122)
        Me.gboServices.TabIndex = 37
        Me.gboServices.TabStop = False
        Me.gboServices.Text = "Australia Post"
        Me.gboServices.Visible = False
        '
        'chkAPRegular
        '
        Me.chkAPRegular.AutoSize = True
        Me.chkAPRegular.Location = New System.Drawing.Point(10, 20)
        Me.chkAPRegular.Name = "chkAPRegular"
        Me.chkAPRegular.Size = New System.Drawing.Size(92, 17)
        Me.chkAPRegular.TabIndex = 0
        Me.chkAPRegular.Text = "Regular Parcel"
        Me.chkAPRegular.UseVisualStyleBackColor = True
        '
        'chkAPExpress
        '
        Me.chkAPExpress.AutoSize = True
        Me.chkAPExpress.Location = New System.Drawing.Point(10, 43)
        Me.chkAPExpress.Name = "chkAPExpress"
        Me.chkAPExpress.Size = New System.Drawing.Size(95, 17)
        Me.chkAPExpress.TabIndex = 1
        Me.chkAPExpress.Text = "Express Parcel"
        Me.chkAPExpress.UseVisualStyleBackColor = True
        '
        'lblPostIns
        '
        Me.lblPostIns.AutoSize = True
        Me.lblPostIns.Location = New System.Drawing.Point(282, 120)
        Me.lblPostIns.Name = "lblPostIns"
        Me.lblPostIns.Size = New System.Drawing.Size(106, 13)
        Me.lblPostIns.TabIndex = 38
        Me.lblPostIns.Text = "Postage Instructions:"
        '
        'txtPostIns
        '
        Me.txtPostIns.Location = New System.Drawing.Point(282, 136)
        Me.txtPostIns.Multiline = True
        Me.txtPostIns.Name = "txtPostIns"
        Me.txtPostIns.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPostIns.Size = New System.Drawing.Size(302, 48)
        Me.txtPostIns.TabIndex = 39
        '
        'gboPayMethods
        '
        Me.gboPayMethods.Controls.Add(Me.chkBankDep)
        Me.gboPayMethods.Controls.Add(Me.chkBankChe)
        Me.gboPayMethods.Controls.Add(Me.chkPersonalChe)
        Me.gboPayMethods.Controls.Add(Me.chkMoneyOrder)
        Me.gboPayMethods.Controls.Add(Me.chkPaypal)
        Me.gboPayMethods.Controls.Add(Me.chkPaymate)
        Me.gboPayMethods.Controls.Add(Me.chkCredit)
        Me.gboPayMethods.Controls.Add(Me.chkEscrow)
        Me.gboPayMethods.Controls.Add(Me.chkCash)
        Me.gboPayMethods.Controls.Add(Me.chkCOD)
        Me.gboPayMethods.Controls.Add(Me.chkOther)
        Me.gboPayMethods.Location = New System.Drawing.Point(282, 187)
        Me.gboPayMethods.Name = "gboPayMethods"
        Me.gboPayMethods.Size = New System.Drawing.Size(302, 98)
        Me.gboPayMethods.TabIndex = 40
        Me.gboPayMethods.TabStop = False
        Me.gboPayMethods.Text = "Payment Methods"
        '
        'chkBankDep
        '
        Me.chkBankDep.AutoSize = True
        Me.chkBankDep.Location = New System.Drawing.Point(8, 18)
        Me.chkBankDep.Name = "chkBankDep"
        Me.chkBankDep.Size = New System.Drawing.Size(86, 17)
        Me.chkBankDep.TabIndex = 0
        Me.chkBankDep.Text = "Bank Deposit"
        Me.chkBankDep.UseVisualStyleBackColor = True
        '
        'chkBankChe
        '
        Me.chkBankChe.AutoSize = True
        Me.chkBankChe.Location = New System.Drawing.Point(8, 37)
        Me.chkBankChe.Name = "chkBankChe"
        Me.chkBankChe.Size = New System.Drawing.Size(86, 17)
        Me.chkBankChe.TabIndex = 1
        Me.chkBankChe.Text = "Bank Cheque"
        Me.chkBankChe.UseVisualStyleBackColor = True
        '
        'chkPersonalChe
        '
        Me.chkPersonalChe.AutoSize = True
        Me.chkPersonalChe.Location = New System.Drawing.Point(8, 56)
        Me.chkPersonalChe.Name = "chkPersonalChe"
        Me.chkPersonalChe.Size = New System.Drawing.Size(104, 17)
        Me.chkPersonalChe.TabIndex = 2
        Me.chkPersonalChe.Text = "Personal Cheque"
        Me.chkPersonalChe.UseVisualStyleBackColor = True
        '
        'chkMoneyOrder
        '
        Me.chkMoneyOrder.AutoSize = True
        Me.chkMoneyOrder.Location = New System.Drawing.Point(8, 75)
        Me.chkMoneyOrder.Name = "chkMoneyOrder"
        Me.chkMoneyOrder.Size = New System.Drawing.Size(82, 17)
        Me.chkMoneyOrder.TabIndex = 3
        Me.chkMoneyOrder.Text = "Money Order"
        Me.chkMoneyOrder.UseVisualStyleBackColor = True
        '
        'chkPaypal
        '
        Me.chkPaypal.AutoSize = True
        Me.chkPaypal.Location = New System.Drawing.Point(118, 18)
        Me.chkPaypal.Name = "chkPaypal"
        Me.chkPaypal.Size = New System.Drawing.Size(56, 17)
        Me.chkPaypal.TabIndex = 4
        Me.chkPaypal.Text = "PayPal"
        Me.chkPaypal.UseVisualStyleBackColor = True
        '
        'chkPaymate
        '
        Me.chkPaymate.AutoSize = True
        Me.chkPaymate.Location = New System.Drawing.Point(118, 37)
        Me.chkPaymate.Name = "chkPaymate"
        Me.chkPaymate.Size = New System.Drawing.Size(64, 17)
        Me.chkPaymate.TabIndex = 5
        Me.chkPaymate.Text = "Paymate"
        Me.chkPaymate.UseVisualStyleBackColor = True
        '
        'chkCredit
        '
        Me.chkCredit.AutoSize = True
        Me.chkCredit.Location = New System.Drawing.Point(118, 56)
        Me.chkCredit.Name = "chkCredit"
        Me.chkCredit.Size = New System.Drawing.Size(74, 17)
        Me.chkCredit.TabIndex = 6
        Me.chkCredit.Text = "Credit Card"
        Me.chkCredit.UseVisualStyleBackColor = True
        '
        'chkEscrow
        '
        Me.chkEscrow.AutoSize = True
        Me.chkEscrow.Location = New System.Drawing.Point(118, 75)
        Me.chkEscrow.Name = "chkEscrow"
        Me.chkEscrow.Size = New System.Drawing.Size(58, 17)
        Me.chkEscrow.TabIndex = 7
        Me.chkEscrow.Text = "Escrow"
        Me.chkEscrow.UseVisualStyleBackColor = True
        '
        'chkCash
        '
        Me.chkCash.AutoSize = True
        Me.chkCash.Location = New System.Drawing.Point(214, 18)
        Me.chkCash.Name = "chkCash"
        Me.chkCash.Size = New System.Drawing.Size(46, 17)
        Me.chkCash.TabIndex = 8
        Me.chkCash.Text = "Cash"
        Me.chkCash.UseVisualStyleBackColor = True
        '
        'chkCOD
        '
        Me.chkCOD.AutoSize = True
        Me.chkCOD.Location = New System.Drawing.Point(214, 37)
        Me.chkCOD.Name = "chkCOD"
        Me.chkCOD.Size = New System.Drawing.Size(42, 17)
        Me.chkCOD.TabIndex = 9
        Me.chkCOD.Text = "COD"
        Me.chkCOD.UseVisualStyleBackColor = True
        '
        'chkOther
        '
        Me.chkOther.AutoSize = True
        Me.chkOther.Location = New System.Drawing.Point(214, 56)
        Me.chkOther.Name = "chkOther"
        Me.chkOther.Size = New System.Drawing.Size(46, 17)
        Me.chkOther.TabIndex = 10
        Me.chkOther.Text = "Other"
        Me.chkOther.UseVisualStyleBackColor = True
        '
        'lblPaymentIns
        '
        Me.lblPaymentIns.AutoSize = True
        Me.lblPaymentIns.Location = New System.Drawing.Point(282, 288)
        Me.lblPaymentIns.Name = "lblPaymentIns"
        Me.lblPaymentIns.Size = New System.Drawing.Size(109, 13)
        Me.lblPaymentIns.TabIndex = 41
        Me.lblPaymentIns.Text = "Payment Instructions:"
        '
        'txtPaymentIns
        '
        Me.txtPaymentIns.Location = New System.Drawing.Point(282, 304)
        Me.txtPaymentIns.Multiline = True
        Me.txtPaymentIns.Name = "txtPaymentIns"
        Me.txtPaymentIns.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPaymentIns.Size = New System.Drawing.Size(302, 48)
        Me.txtPaymentIns.TabIndex = 42
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(166, 487)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnLoadTemplate
        '
        Me.btnLoadTemplate.Location = New System.Drawing.Point(257, 487)
        Me.btnLoadTemplate.Name = "btnLoadTemplate"
        Me.btnLoadTemplate.Size = New System.Drawing.Size(85, 23)
        Me.btnLoadTemplate.TabIndex = 2
        Me.btnLoadTemplate.Text = "Load Template"
        Me.btnLoadTemplate.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(348, 487)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(85, 23)
        Me.btnNext.TabIndex = 3
        Me.btnNext.Text = "Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnQuickFinish
        '
        Me.btnQuickFinish.Location = New System.Drawing.Point(393, 487)
        Me.btnQuickFinish.Name = "btnQuickFinish"
        Me.btnQuickFinish.Size = New System.Drawing.Size(85, 23)
        Me.btnQuickFinish.TabIndex = 4
        Me.btnQuickFinish.Text = "Finish"
        Me.btnQuickFinish.UseVisualStyleBackColor = True
        Me.btnQuickFinish.Visible = False
        '
        'linkPrevious
        '
        Me.linkPrevious.AutoSize = True
        Me.linkPrevious.Location = New System.Drawing.Point(8, 492)
        Me.linkPrevious.Name = "linkPrevious"
        Me.linkPrevious.Size = New System.Drawing.Size(85, 13)
        Me.linkPrevious.TabIndex = 5
        Me.linkPrevious.TabStop = True
        Me.linkPrevious.Text = "<< Previous Item"
        '
        'linkNextItem
        '
        Me.linkNextItem.AutoSize = True
        Me.linkNextItem.Location = New System.Drawing.Point(510, 492)
        Me.linkNextItem.Name = "linkNextItem"
        Me.linkNextItem.Size = New System.Drawing.Size(64, 13)
        Me.linkNextItem.TabIndex = 6
        Me.linkNextItem.TabStop = True
        Me.linkNextItem.Text = "Next Item >>"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnDescBuilder)
        Me.TabPage2.Controls.Add(Me.txtDesc)
        Me.TabPage2.Controls.Add(Me.chkSaveTemplate)
        Me.TabPage2.Controls.Add(Me.btnSaveTemplate)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.BitmapViewer1b)
        Me.TabPage2.Controls.Add(Me.BitmapViewer2b)
        Me.TabPage2.Controls.Add(Me.BitmapViewer3b)
        Me.TabPage2.Controls.Add(Me.btnCancel2)
        Me.TabPage2.Controls.Add(Me.btnBack)
        Me.TabPage2.Controls.Add(Me.btnOKNew)
        Me.TabPage2.Controls.Add(Me.btnFinish)
        Me.TabPage2.Controls.Add(Me.linkPrevious2)
        Me.TabPage2.Controls.Add(Me.linkNext2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(592, 520)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Step 2: Description and Pictures"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnDescBuilder
        '
        Me.btnDescBuilder.Location = New System.Drawing.Point(8, 6)
        Me.btnDescBuilder.Name = "btnDescBuilder"
        Me.btnDescBuilder.Size = New System.Drawing.Size(140, 23)
        Me.btnDescBuilder.TabIndex = 0
        Me.btnDescBuilder.Text = "Description Builder..."
        Me.btnDescBuilder.UseVisualStyleBackColor = True
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(8, 34)
        Me.txtDesc.Multiline = True
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDesc.Size = New System.Drawing.Size(292, 196)
        Me.txtDesc.TabIndex = 1
        '
        'chkSaveTemplate
        '
        Me.chkSaveTemplate.AutoSize = True
        Me.chkSaveTemplate.Location = New System.Drawing.Point(8, 240)
        Me.chkSaveTemplate.Name = "chkSaveTemplate"
        Me.chkSaveTemplate.Size = New System.Drawing.Size(110, 17)
        Me.chkSaveTemplate.TabIndex = 2
        Me.chkSaveTemplate.Text = "Save as Template"
        Me.chkSaveTemplate.UseVisualStyleBackColor = True
        '
        'btnSaveTemplate
        '
        Me.btnSaveTemplate.Location = New System.Drawing.Point(150, 236)
        Me.btnSaveTemplate.Name = "btnSaveTemplate"
        Me.btnSaveTemplate.Size = New System.Drawing.Size(120, 23)
        Me.btnSaveTemplate.TabIndex = 3
        Me.btnSaveTemplate.Text = "Save Template..."
        Me.btnSaveTemplate.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkFrontPage)
        Me.GroupBox3.Controls.Add(Me.LinkLabel1)
        Me.GroupBox3.Controls.Add(Me.chkCatSpecial)
        Me.GroupBox3.Controls.Add(Me.LinkLabel2)
        Me.GroupBox3.Controls.Add(Me.chkHighlight)
        Me.GroupBox3.Controls.Add(Me.LinkLabel3)
        Me.GroupBox3.Controls.Add(Me.chkBold)
        Me.GroupBox3.Controls.Add(Me.LinkLabel4)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.LinkLabel8)
        Me.GroupBox3.Location = New System.Drawing.Point(308, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(276, 120)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Listing Upgrades"
        '
        'chkFrontPage
        '
        Me.chkFrontPage.AutoSize = True
        Me.chkFrontPage.Location = New System.Drawing.Point(10, 18)
        Me.chkFrontPage.Name = "chkFrontPage"
        Me.chkFrontPage.Size = New System.Drawing.Size(74, 17)
        Me.chkFrontPage.TabIndex = 0
        Me.chkFrontPage.Text = "Front Page"
        Me.chkFrontPage.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(160, 19)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "(?)"
        '
        'chkCatSpecial
        '
        Me.chkCatSpecial.AutoSize = True
        Me.chkCatSpecial.Location = New System.Drawing.Point(10, 39)
        Me.chkCatSpecial.Name = "chkCatSpecial"
        Me.chkCatSpecial.Size = New System.Drawing.Size(104, 17)
        Me.chkCatSpecial.TabIndex = 2
        Me.chkCatSpecial.Text = "Category Special"
        Me.chkCatSpecial.UseVisualStyleBackColor = True
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(160, 40)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel2.TabIndex = 3
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "(?)"
        '
        'chkHighlight
        '
        Me.chkHighlight.AutoSize = True
        Me.chkHighlight.Location = New System.Drawing.Point(10, 60)
        Me.chkHighlight.Name = "chkHighlight"
        Me.chkHighlight.Size = New System.Drawing.Size(64, 17)
        Me.chkHighlight.TabIndex = 4
        Me.chkHighlight.Text = "Highlight"
        Me.chkHighlight.UseVisualStyleBackColor = True
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.Location = New System.Drawing.Point(160, 61)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel3.TabIndex = 5
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "(?)"
        '
        'chkBold
        '
        Me.chkBold.AutoSize = True
        Me.chkBold.Location = New System.Drawing.Point(10, 81)
        Me.chkBold.Name = "chkBold"
        Me.chkBold.Size = New System.Drawing.Size(43, 17)
        Me.chkBold.TabIndex = 6
        Me.chkBold.Text = "Bold"
        Me.chkBold.UseVisualStyleBackColor = True
        '
        'LinkLabel4
        '
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.Location = New System.Drawing.Point(160, 82)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel4.TabIndex = 7
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "(?)"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 101)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(85, 13)
        Me.Label15.TabIndex = 8
        Me.Label15.Text = "Extra fees apply."
        '
        'LinkLabel8
        '
        Me.LinkLabel8.AutoSize = True
        Me.LinkLabel8.Location = New System.Drawing.Point(110, 101)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(85, 13)
        Me.LinkLabel8.TabIndex = 9
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Text = "View listing fees"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkBidNow)
        Me.GroupBox4.Controls.Add(Me.LinkLabel6)
        Me.GroupBox4.Controls.Add(Me.chkAuto1Min)
        Me.GroupBox4.Controls.Add(Me.LinkLabel7)
        Me.GroupBox4.Controls.Add(Me.chkAutoRelist)
        Me.GroupBox4.Controls.Add(Me.LinkLabel5)
        Me.GroupBox4.Location = New System.Drawing.Point(308, 130)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(276, 64)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Listing Options"
        '
        'chkBidNow
        '
        Me.chkBidNow.AutoSize = True
        Me.chkBidNow.Location = New System.Drawing.Point(10, 18)
        Me.chkBidNow.Name = "chkBidNow"
        Me.chkBidNow.Size = New System.Drawing.Size(137, 17)
        Me.chkBidNow.TabIndex = 0
        Me.chkBidNow.Text = "Bid Now (hide end time)"
        Me.chkBidNow.UseVisualStyleBackColor = True
        '
        'LinkLabel6
        '
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.Location = New System.Drawing.Point(200, 19)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel6.TabIndex = 1
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "(?)"
        '
        'chkAuto1Min
        '
        Me.chkAuto1Min.AutoSize = True
        Me.chkAuto1Min.Location = New System.Drawing.Point(10, 39)
        Me.chkAuto1Min.Name = "chkAuto1Min"
        Me.chkAuto1Min.Size = New System.Drawing.Size(73, 17)
        Me.chkAuto1Min.TabIndex = 2
        Me.chkAuto1Min.Text = "Auto-1-Min"
        Me.chkAuto1Min.UseVisualStyleBackColor = True
        '
        'LinkLabel7
        '
        Me.LinkLabel7.AutoSize = True
        Me.LinkLabel7.Location = New System.Drawing.Point(200, 40)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel7.TabIndex = 3
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "(?)"
        '
        'chkAutoRelist
        '
        Me.chkAutoRelist.AutoSize = True
        Me.chkAutoRelist.Location = New System.Drawing.Point(10, 60)
        Me.chkAutoRelist.Name = "chkAutoRelist"
        Me.chkAutoRelist.Size = New System.Drawing.Size(74, 17)
        Me.chkAutoRelist.TabIndex = 4
        Me.chkAutoRelist.Text = "Auto-Relist"
        Me.chkAutoRelist.UseVisualStyleBackColor = True
        Me.chkAutoRelist.Visible = False
        '
        'LinkLabel5
        '
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.Location = New System.Drawing.Point(200, 61)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel5.TabIndex = 5
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Text = "(?)"
        Me.LinkLabel5.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoAutoRelist)
        Me.GroupBox1.Controls.Add(Me.LinkLabel11)
        Me.GroupBox1.Controls.Add(Me.rdoListTillSold)
        Me.GroupBox1.Controls.Add(Me.LinkLabel10)
        Me.GroupBox1.Controls.Add(Me.rdoNoAutoRelist)
        Me.GroupBox1.Controls.Add(Me.LinkLabel12)
        Me.GroupBox1.Controls.Add(Me.chkListTillSold)
        Me.GroupBox1.Controls.Add(Me.LinkLabel9)
        Me.GroupBox1.Location = New System.Drawing.Point(308, 198)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(276, 84)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Relist"
        '
        'rdoAutoRelist
        '
        Me.rdoAutoRelist.AutoSize = True
        Me.rdoAutoRelist.Location = New System.Drawing.Point(10, 18)
        Me.rdoAutoRelist.Name = "rdoAutoRelist"
        Me.rdoAutoRelist.Size = New System.Drawing.Size(194, 17)
        Me.rdoAutoRelist.TabIndex = 0
        Me.rdoAutoRelist.TabStop = True
        Me.rdoAutoRelist.Text = "Auto-Relist during free listing period"
        Me.rdoAutoRelist.UseVisualStyleBackColor = True
        '
        'LinkLabel11
        '
        Me.LinkLabel11.AutoSize = True
        Me.LinkLabel11.Location = New System.Drawing.Point(240, 19)
        Me.LinkLabel11.Name = "LinkLabel11"
        Me.LinkLabel11.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel11.TabIndex = 1
        Me.LinkLabel11.TabStop = True
        Me.LinkLabel11.Text = "(?)"
        '
        'rdoListTillSold
        '
        Me.rdoListTillSold.AutoSize = True
        Me.rdoListTillSold.Location = New System.Drawing.Point(10, 39)
        Me.rdoListTillSold.Name = "rdoListTillSold"
        Me.rdoListTillSold.Size = New System.Drawing.Size(122, 17)
        Me.rdoListTillSold.TabIndex = 2
        Me.rdoListTillSold.TabStop = True
        Me.rdoListTillSold.Text = "Auto-Relist until sold"
        Me.rdoListTillSold.UseVisualStyleBackColor = True
        '
        'LinkLabel10
        '
        Me.LinkLabel10.AutoSize = True
        Me.LinkLabel10.Location = New System.Drawing.Point(240, 40)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel10.TabIndex = 3
        Me.LinkLabel10.TabStop = True
        Me.LinkLabel10.Text = "(?)"
        '
        'rdoNoAutoRelist
        '
        Me.rdoNoAutoRelist.AutoSize = True
        Me.rdoNoAutoRelist.Location = New System.Drawing.Point(10, 60)
        Me.rdoNoAutoRelist.Name = "rdoNoAutoRelist"
        Me.rdoNoAutoRelist.Size = New System.Drawing.Size(108, 17)
        Me.rdoNoAutoRelist.TabIndex = 4
        Me.rdoNoAutoRelist.TabStop = True
        Me.rdoNoAutoRelist.Text = "Do not Auto-Relist"
        Me.rdoNoAutoRelist.UseVisualStyleBackColor = True
        '
        'LinkLabel12
        '
        Me.LinkLabel12.AutoSize = True
        Me.LinkLabel12.Location = New System.Drawing.Point(240, 61)
        Me.LinkLabel12.Name = "LinkLabel12"
        Me.LinkLabel12.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel12.TabIndex = 5
        Me.LinkLabel12.TabStop = True
        Me.LinkLabel12.Text = "(?)"
        '
        'chkListTillSold
        '
        Me.chkListTillSold.AutoSize = True
        Me.chkListTillSold.Location = New System.Drawing.Point(10, 81)
        Me.chkListTillSold.Name = "chkListTillSold"
        Me.chkListTillSold.Size = New System.Drawing.Size(84, 17)
        Me.chkListTillSold.TabIndex = 6
        Me.chkListTillSold.Text = "List Till Sold"
        Me.chkListTillSold.UseVisualStyleBackColor = True
        Me.chkListTillSold.Visible = False
        '
        'LinkLabel9
        '
        Me.LinkLabel9.AutoSize = True
        Me.LinkLabel9.Location = New System.Drawing.Point(240, 82)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(15, 13)
        Me.LinkLabel9.TabIndex = 7
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Text = "(?)"
        Me.LinkLabel9.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblPic1)
        Me.GroupBox6.Controls.Add(Me.BitmapViewer1)
        Me.GroupBox6.Controls.Add(Me.lblDelPic1)
        Me.GroupBox6.Controls.Add(Me.Label1)
        Me.GroupBox6.Controls.Add(Me.txtURL)
        Me.GroupBox6.Controls.Add(Me.btnLoadURL)
        Me.GroupBox6.Controls.Add(Me.lblPic2)
        Me.GroupBox6.Controls.Add(Me.BitmapViewer2)
        Me.GroupBox6.Controls.Add(Me.lblDelPic2)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.txtURL2)
        Me.GroupBox6.Controls.Add(Me.btnLoadURL2)
        Me.GroupBox6.Controls.Add(Me.lblPic3)
        Me.GroupBox6.Controls.Add(Me.BitmapViewer3)
        Me.GroupBox6.Controls.Add(Me.lblDelPic3)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.txtURL3)
        Me.GroupBox6.Controls.Add(Me.btnLoadURL3)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 286)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(576, 190)
        Me.GroupBox6.TabIndex = 7
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Pictures"
        '
        'lblPic1
        '
        Me.lblPic1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPic1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPic1.Location = New System.Drawing.Point(10, 20)
        Me.lblPic1.Name = "lblPic1"
        Me.lblPic1.Size = New System.Drawing.Size(120, 90)
        Me.lblPic1.TabIndex = 0
        Me.lblPic1.Text = "Click here to add a picture"
        Me.lblPic1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BitmapViewer1
        '
        Me.BitmapViewer1.Location = New System.Drawing.Point(10, 20)
        Me.BitmapViewer1.Name = "BitmapViewer1"
        Me.BitmapViewer1.Size = New System.Drawing.Size(120, 90)
        Me.BitmapViewer1.TabIndex = 1
        '
        'lblDelPic1
        '
        Me.lblDelPic1.AutoSize = True
        Me.lblDelPic1.Location = New System.Drawing.Point(136, 20)
        Me.lblDelPic1.Name = "lblDelPic1"
        Me.lblDelPic1.Size = New System.Drawing.Size(34, 13)
        Me.lblDelPic1.TabIndex = 2
        Me.lblDelPic1.TabStop = True
        Me.lblDelPic1.Text = "Delete"
        Me.lblDelPic1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Picture 1 from URL:"
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(10, 132)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(180, 20)
        Me.txtURL.TabIndex = 4
        '
        'btnLoadURL
        '
        Me.btnLoadURL.Location = New System.Drawing.Point(10, 156)
        Me.btnLoadURL.Name = "btnLoadURL"
        Me.btnLoadURL.Size = New System.Drawing.Size(75, 23)
        Me.btnLoadURL.TabIndex = 5
        Me.btnLoadURL.Text = "Load"
        Me.btnLoadURL.UseVisualStyleBackColor = True
        '
        'lblPic2
        '
        Me.lblPic2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPic2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPic2.Location = New System.Drawing.Point(198, 20)
        Me.lblPic2.Name = "lblPic2"
        Me.lblPic2.Size = New System.Drawing.Size(120, 90)
        Me.lblPic2.TabIndex = 6
        Me.lblPic2.Text = "Click here to add a picture"
        Me.lblPic2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BitmapViewer2
        '
        Me.BitmapViewer2.Location = New System.Drawing.Point(198, 20)
        Me.BitmapViewer2.Name = "BitmapViewer2"
        Me.BitmapViewer2.Size = New System.Drawing.Size(120, 90)
        Me.BitmapViewer2.TabIndex = 7
        '
        'lblDelPic2
        '
        Me.lblDelPic2.AutoSize = True
        Me.lblDelPic2.Location = New System.Drawing.Point(324, 20)
        Me.lblDelPic2.Name = "lblDelPic2"
        Me.lblDelPic2.Size = New System.Drawing.Size(34, 13)
        Me.lblDelPic2.TabIndex = 8
        Me.lblDelPic2.TabStop = True
        Me.lblDelPic2.Text = "Delete"
        Me.lblDelPic2.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(198, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Picture 2 from URL:"
        '
        'txtURL2
        '
        Me.txtURL2.Location = New System.Drawing.Point(198, 132)
        Me.txtURL2.Name = "txtURL2"
        Me.txtURL2.Size = New System.Drawing.Size(180, 20)
        Me.txtURL2.TabIndex = 10
        '
        'btnLoadURL2
        '
        Me.btnLoadURL2.Location = New System.Drawing.Point(198, 156)
        Me.btnLoadURL2.Name = "btnLoadURL2"
        Me.btnLoadURL2.Size = New System.Drawing.Size(75, 23)
        Me.btnLoadURL2.TabIndex = 11
        Me.btnLoadURL2.Text = "Load"
        Me.btnLoadURL2.UseVisualStyleBackColor = True
        '
        'lblPic3
        '
        Me.lblPic3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPic3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPic3.Location = New System.Drawing.Point(386, 20)
        Me.lblPic3.Name = "lblPic3"
        Me.lblPic3.Size = New System.Drawing.Size(120, 90)
        Me.lblPic3.TabIndex = 12
        Me.lblPic3.Text = "Click here to add a picture"
        Me.lblPic3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BitmapViewer3
        '
        Me.BitmapViewer3.Location = New System.Drawing.Point(386, 20)
        Me.BitmapViewer3.Name = "BitmapViewer3"
        Me.BitmapViewer3.Size = New System.Drawing.Size(120, 90)
        Me.BitmapViewer3.TabIndex = 13
        '
        'lblDelPic3
        '
        Me.lblDelPic3.AutoSize = True
        Me.lblDelPic3.Location = New System.Drawing.Point(512, 20)
        Me.lblDelPic3.Name = "lblDelPic3"
        Me.lblDelPic3.Size = New System.Drawing.Size(34, 13)
        Me.lblDelPic3.TabIndex = 14
        Me.lblDelPic3.TabStop = True
        Me.lblDelPic3.Text = "Delete"
        Me.lblDelPic3.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(386, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Picture 3 from URL:"
        '
        'txtURL3
        '
        Me.txtURL3.Location = New System.Drawing.Point(386, 132)
        Me.txtURL3.Name = "txtURL3"
        Me.txtURL3.Size = New System.Drawing.Size(180, 20)
        Me.txtURL3.TabIndex = 16
        '
        'btnLoadURL3
        '
        Me.btnLoadURL3.Location = New System.Drawing.Point(386, 156)
        Me.btnLoadURL3.Name = "btnLoadURL3"
        Me.btnLoadURL3.Size = New System.Drawing.Size(75, 23)
        Me.btnLoadURL3.TabIndex = 17
        Me.btnLoadURL3.Text = "Load"
        Me.btnLoadURL3.UseVisualStyleBackColor = True
        '
        'BitmapViewer1b
        '
        Me.BitmapViewer1b.Location = New System.Drawing.Point(8, 6)
        Me.BitmapViewer1b.Name = "BitmapViewer1b"
        Me.BitmapViewer1b.Size = New System.Drawing.Size(500, 375)
        Me.BitmapViewer1b.TabIndex = 8
        Me.BitmapViewer1b.Visible = False
        '
        'BitmapViewer2b
        '
        Me.BitmapViewer2b.Location = New System.Drawing.Point(8, 6)
        Me.BitmapViewer2b.Name = "BitmapViewer2b"
        Me.BitmapViewer2b.Size = New System.Drawing.Size(500, 375)
        Me.BitmapViewer2b.TabIndex = 9
        Me.BitmapViewer2b.Visible = False
        '
        'BitmapViewer3b
        '
        Me.BitmapViewer3b.Location = New System.Drawing.Point(8, 6)
        Me.BitmapViewer3b.Name = "BitmapViewer3b"
        Me.BitmapViewer3b.Size = New System.Drawing.Size(500, 375)
        Me.BitmapViewer3b.TabIndex = 10
        Me.BitmapViewer3b.Visible = False
        '
        'btnCancel2
        '
        Me.btnCancel2.Location = New System.Drawing.Point(120, 487)
        Me.btnCancel2.Name = "btnCancel2"
        Me.btnCancel2.Size = New System.Drawing.Size(85, 23)
        Me.btnCancel2.TabIndex = 11
        Me.btnCancel2.Text = "Cancel"
        Me.btnCancel2.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(211, 487)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(85, 23)
        Me.btnBack.TabIndex = 12
        Me.btnBack.Text = "< Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnOKNew
        '
        Me.btnOKNew.Location = New System.Drawing.Point(302, 487)
        Me.btnOKNew.Name = "btnOKNew"
        Me.btnOKNew.Size = New System.Drawing.Size(85, 23)
        Me.btnOKNew.TabIndex = 13
        Me.btnOKNew.Text = "OK && New"
        Me.btnOKNew.UseVisualStyleBackColor = True
        '
        'btnFinish
        '
        Me.btnFinish.Location = New System.Drawing.Point(393, 487)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(85, 23)
        Me.btnFinish.TabIndex = 14
        Me.btnFinish.Text = "Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'linkPrevious2
        '
        Me.linkPrevious2.AutoSize = True
        Me.linkPrevious2.Location = New System.Drawing.Point(8, 492)
        Me.linkPrevious2.Name = "linkPrevious2"
        Me.linkPrevious2.Size = New System.Drawing.Size(85, 13)
        Me.linkPrevious2.TabIndex = 15
        Me.linkPrevious2.TabStop = True
        Me.linkPrevious2.Text = "<< Previous Item"
        '
        'linkNext2
        '
        Me.linkNext2.AutoSize = True
        Me.linkNext2.Location = New System.Drawing.Point(510, 492)
        Me.linkNext2.Name = "linkNext2"
        Me.linkNext2.Size = New System.Drawing.Size(64, 13)
        Me.linkNext2.TabIndex = 16
        Me.linkNext2.TabStop = True
        Me.linkNext2.Text = "Next Item >>"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.pbDownloadImg})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 546)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(600, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(0, 17)
        '
        'pbDownloadImg
        '
        Me.pbDownloadImg.Name = "pbDownloadImg"
        Me.pbDownloadImg.Size = New System.Drawing.Size(100, 16)
        Me.pbDownloadImg.Visible = False
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'frmAddNewItem2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(600, 568)
        Me.Controls.Add(Me.tabMyTabs)
        Me.Controls.Add(Me.StatusStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddNewItem2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Create New Item"
        Me.tabMyTabs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.pnlStep1.ResumeLayout(False)
        Me.pnlStep1.PerformLayout()
        Me.gboPostToLoc.ResumeLayout(False)
        Me.gboPostToLoc.PerformLayout()
        Me.gboFixedPostage.ResumeLayout(False)
        Me.gboFixedPostage.PerformLayout()
        Me.gboPostageByLoc.ResumeLayout(False)
        Me.gboPostageByLoc.PerformLayout()
        Me.gboWeightAndDimension.ResumeLayout(False)
        Me.gboWeightAndDimension.PerformLayout()
        Me.gboServices.ResumeLayout(False)
        Me.gboServices.PerformLayout()
        Me.gboPayMethods.ResumeLayout(False)
        Me.gboPayMethods.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
