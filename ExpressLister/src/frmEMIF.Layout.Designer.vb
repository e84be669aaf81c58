<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEMIF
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
        Me.Label3 = New System.Windows.Forms.Label
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.btnSelectItem = New System.Windows.Forms.Button
        Me.btnRemoveItem = New System.Windows.Forms.Button
        Me.btnSelectAllItems = New System.Windows.Forms.Button
        Me.btnRemoveAllItems = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.ListView2 = New System.Windows.Forms.ListView
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbxCat = New System.Windows.Forms.ComboBox
        Me.btnSelect = New System.Windows.Forms.Button
        Me.chkBrandNew = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboPostageType = New System.Windows.Forms.ComboBox
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel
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
        Me.lblPostage = New System.Windows.Forms.Label
        Me.txtPostage = New System.Windows.Forms.TextBox
        Me.chkFreePostage = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPostIns = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtPaymentIns = New System.Windows.Forms.TextBox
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnApply = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.gboPostToLoc.SuspendLayout()
        Me.gboFixedPostage.SuspendLayout()
        Me.gboPostageByLoc.SuspendLayout()
        Me.gboWeightAndDimension.SuspendLayout()
        Me.gboServices.SuspendLayout()
        Me.gboPayMethods.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Items:"
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(14, 25)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(320, 150)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Title"
        Me.ColumnHeader1.Width = 296
        '
        'btnSelectItem
        '
        Me.btnSelectItem.Location = New System.Drawing.Point(342, 40)
        Me.btnSelectItem.Name = "btnSelectItem"
        Me.btnSelectItem.Size = New System.Drawing.Size(90, 23)
        Me.btnSelectItem.TabIndex = 2
        Me.btnSelectItem.Text = "Add >"
        Me.btnSelectItem.UseVisualStyleBackColor = True
        '
        'btnRemoveItem
        '
        Me.btnRemoveItem.Location = New System.Drawing.Point(342, 69)
        Me.btnRemoveItem.Name = "btnRemoveItem"
        Me.btnRemoveItem.Size = New System.Drawing.Size(90, 23)
        Me.btnRemoveItem.TabIndex = 3
        Me.btnRemoveItem.Text = "< Remove"
        Me.btnRemoveItem.UseVisualStyleBackColor = True
        '
        'btnSelectAllItems
        '
        Me.btnSelectAllItems.Location = New System.Drawing.Point(342, 110)
        Me.btnSelectAllItems.Name = "btnSelectAllItems"
        Me.btnSelectAllItems.Size = New System.Drawing.Size(90, 23)
        Me.btnSelectAllItems.TabIndex = 4
        Me.btnSelectAllItems.Text = "Select All"
        Me.btnSelectAllItems.UseVisualStyleBackColor = True
        '
        'btnRemoveAllItems
        '
        Me.btnRemoveAllItems.Location = New System.Drawing.Point(342, 139)
        Me.btnRemoveAllItems.Name = "btnRemoveAllItems"
        Me.btnRemoveAllItems.Size = New System.Drawing.Size(90, 23)
        Me.btnRemoveAllItems.TabIndex = 5
        Me.btnRemoveAllItems.Text = "Clear All"
        Me.btnRemoveAllItems.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(440, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Items to edit:"
        '
        'ListView2
        '
        Me.ListView2.HideSelection = False
        Me.ListView2.Location = New System.Drawing.Point(440, 25)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(320, 150)
        Me.ListView2.TabIndex = 7
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.List
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 181)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(307, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Only the fields you set below are changed on the items to edit."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(14, 204)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Category:"
        '
        'cbxCat
        '
        Me.cbxCat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxCat.FormattingEnabled = True
        Me.cbxCat.Location = New System.Drawing.Point(100, 201)
        Me.cbxCat.Name = "cbxCat"
        Me.cbxCat.Size = New System.Drawing.Size(190, 21)
        Me.cbxCat.TabIndex = 10
        '
        'btnSelect
        '
        Me.btnSelect.Location = New System.Drawing.Point(296, 200)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(78, 23)
        Me.btnSelect.TabIndex = 11
        Me.btnSelect.Text = "Select..."
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'chkBrandNew
        '
        Me.chkBrandNew.AutoSize = True
        Me.chkBrandNew.Location = New System.Drawing.Point(100, 228)
        Me.chkBrandNew.Name = "chkBrandNew"
        Me.chkBrandNew.Size = New System.Drawing.Size(74, 17)
        Me.chkBrandNew.TabIndex = 12
        Me.chkBrandNew.Text = "Brand New"
        Me.chkBrandNew.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 253)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Postage Type:"
        '
        'cboPostageType
        '
        Me.cboPostageType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPostageType.FormattingEnabled = True
        Me.cboPostageType.Items.AddRange(New Object() {"Free Postage", "Fixed Postage", "Postage by Location", "Postage by Weight or Dimension", "Free Domestic Postage", "No Postage"})
        Me.cboPostageType.Location = New System.Drawing.Point(100, 250)
        Me.cboPostageType.Name = "cboPostageType"
        Me.cboPostageType.Size = New System.Drawing.Size(220, 21)
        Me.cboPostageType.TabIndex = 14
        '
        'LinkLabel9
        '
        Me.LinkLabel9.AutoSize = True
        Me.LinkLabel9.Location = New System.Drawing.Point(330, 253)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(25, 13)
        Me.LinkLabel9.TabIndex = 15
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Text = "Help"
        '
        'gboPostToLoc
        '
        Me.gboPostToLoc.Controls.Add(Me.chkWorldwide)
        Me.gboPostToLoc.Controls.Add(Me.chkNational)
        Me.gboPostToLoc.Controls.Add(Me.chkStatewide)
        Me.gboPostToLoc.Controls.Add(Me.chkLocal)
        Me.gboPostToLoc.Location = New System.Drawing.Point(14, 276)
        Me.gboPostToLoc.Name = "gboPostToLoc"
        Me.gboPostToLoc.Size = New System.Drawing.Size(360, 62)
        Me.gboPostToLoc.TabIndex = 16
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
        Me.chkNational.Location = New System.Drawing.Point(180, 18)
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
        Me.chkLocal.Location = New System.Drawing.Point(180, 40)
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
        Me.gboFixedPostage.Location = New System.Drawing.Point(14, 343)
        Me.gboFixedPostage.Name = "gboFixedPostage"
        Me.gboFixedPostage.Size = New System.Drawing.Size(360, 46)
        Me.gboFixedPostage.TabIndex = 17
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
        Me.gboPostageByLoc.Location = New System.Drawing.Point(14, 343)
        Me.gboPostageByLoc.Name = "gboPostageByLoc"
        Me.gboPostageByLoc.Size = New System.Drawing.Size(360, 130)
        Me.gboPostageByLoc.TabIndex = 18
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
        Me.Label16.Location = New System.Drawing.Point(185, 38)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(17, 13)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "SA"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(221, 38)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(9, 13)
        Me.Label24.TabIndex = 14
        Me.Label24.Text = "$"
        '
        'txtPostByLocSA
        '
        Me.txtPostByLocSA.Location = New System.Drawing.Point(233, 35)
        Me.txtPostByLocSA.MaxLength = 5
        Me.txtPostByLocSA.Name = "txtPostByLocSA"
        Me.txtPostByLocSA.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocSA.TabIndex = 15
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(185, 61)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(24, 13)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "TAS"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(221, 61)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(9, 13)
        Me.Label25.TabIndex = 17
        Me.Label25.Text = "$"
        '
        'txtPostByLocTAS
        '
        Me.txtPostByLocTAS.Location = New System.Drawing.Point(233, 58)
        Me.txtPostByLocTAS.MaxLength = 5
        Me.txtPostByLocTAS.Name = "txtPostByLocTAS"
        Me.txtPostByLocTAS.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocTAS.TabIndex = 18
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(185, 84)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(20, 13)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "VIC"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(221, 84)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(9, 13)
        Me.Label26.TabIndex = 20
        Me.Label26.Text = "$"
        '
        'txtPostByLocVIC
        '
        Me.txtPostByLocVIC.Location = New System.Drawing.Point(233, 81)
        Me.txtPostByLocVIC.MaxLength = 5
        Me.txtPostByLocVIC.Name = "txtPostByLocVIC"
        Me.txtPostByLocVIC.Size = New System.Drawing.Size(80, 20)
        Me.txtPostByLocVIC.TabIndex = 21
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(185, 107)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(19, 13)
        Me.Label19.TabIndex = 22
        Me.Label19.Text = "WA"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(221, 107)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(9, 13)
        Me.Label27.TabIndex = 23
        Me.Label27.Text = "$"
        '
        'txtPostByLocWA
        '
        Me.txtPostByLocWA.Location = New System.Drawing.Point(233, 104)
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
        Me.gboWeightAndDimension.Location = New System.Drawing.Point(14, 343)
        Me.gboWeightAndDimension.Name = "gboWeightAndDimension"
        Me.gboWeightAndDimension.Size = New System.Drawing.Size(230, 122)
        Me.gboWeightAndDimension.TabIndex = 19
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
        Me.cboWeight.Size = New System.Drawing.Size(150, 21)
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
        Me.gboServices.Location = New System.Drawing.Point(248, 343)
        Me.gboServices.Name = "gboServices"
        Me.gboServices.Size = New System.Drawing.Size(126, 122)
        Me.gboServices.TabIndex = 20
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
        Me.gboPayMethods.Location = New System.Drawing.Point(14, 343)
        Me.gboPayMethods.Name = "gboPayMethods"
        Me.gboPayMethods.Size = New System.Drawing.Size(360, 98)
        Me.gboPayMethods.TabIndex = 21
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
        Me.chkPaypal.Location = New System.Drawing.Point(130, 18)
        Me.chkPaypal.Name = "chkPaypal"
        Me.chkPaypal.Size = New System.Drawing.Size(56, 17)
        Me.chkPaypal.TabIndex = 4
        Me.chkPaypal.Text = "PayPal"
        Me.chkPaypal.UseVisualStyleBackColor = True
        '
        'chkPaymate
        '
        Me.chkPaymate.AutoSize = True
        Me.chkPaymate.Location = New System.Drawing.Point(130, 37)
        Me.chkPaymate.Name = "chkPaymate"
        Me.chkPaymate.Size = New System.Drawing.Size(64, 17)
        Me.chkPaymate.TabIndex = 5
        Me.chkPaymate.Text = "Paymate"
        Me.chkPaymate.UseVisualStyleBackColor = True
        '
        'chkCredit
        '
        Me.chkCredit.AutoSize = True
        Me.chkCredit.Location = New System.Drawing.Point(130, 56)
        Me.chkCredit.Name = "chkCredit"
        Me.chkCredit.Size = New System.Drawing.Size(74, 17)
        Me.chkCredit.TabIndex = 6
        Me.chkCredit.Text = "Credit Card"
        Me.chkCredit.UseVisualStyleBackColor = True
        '
        'chkEscrow
        '
        Me.chkEscrow.AutoSize = True
        Me.chkEscrow.Location = New System.Drawing.Point(130, 75)
        Me.chkEscrow.Name = "chkEscrow"
        Me.chkEscrow.Size = New System.Drawing.Size(58, 17)
        Me.chkEscrow.TabIndex = 7
        Me.chkEscrow.Text = "Escrow"
        Me.chkEscrow.UseVisualStyleBackColor = True
        '
        'chkCash
        '
        Me.chkCash.AutoSize = True
        Me.chkCash.Location = New System.Drawing.Point(250, 18)
        Me.chkCash.Name = "chkCash"
        Me.chkCash.Size = New System.Drawing.Size(46, 17)
        Me.chkCash.TabIndex = 8
        Me.chkCash.Text = "Cash"
        Me.chkCash.UseVisualStyleBackColor = True
        '
        'chkCOD
        '
        Me.chkCOD.AutoSize = True
        Me.chkCOD.Location = New System.Drawing.Point(250, 37)
        Me.chkCOD.Name = "chkCOD"
        Me.chkCOD.Size = New System.Drawing.Size(42, 17)
        Me.chkCOD.TabIndex = 9
        Me.chkCOD.Text = "COD"
        Me.chkCOD.UseVisualStyleBackColor = True
        '
        'chkOther
        '
        Me.chkOther.AutoSize = True
        Me.chkOther.Location = New System.Drawing.Point(250, 56)
        Me.chkOther.Name = "chkOther"
        Me.chkOther.Size = New System.Drawing.Size(46, 17)
        Me.chkOther.TabIndex = 10
        Me.chkOther.Text = "Other"
        Me.chkOther.UseVisualStyleBackColor = True
        '
        'lblPostage
        '
        Me.lblPostage.AutoSize = True
        Me.lblPostage.Location = New System.Drawing.Point(14, 620)
        Me.lblPostage.Name = "lblPostage"
        Me.lblPostage.Size = New System.Drawing.Size(46, 13)
        Me.lblPostage.TabIndex = 22
        Me.lblPostage.Text = "Postage:"
        Me.lblPostage.Visible = False
        '
        'txtPostage
        '
        Me.txtPostage.Location = New System.Drawing.Point(100, 617)
        Me.txtPostage.MaxLength = 5
        Me.txtPostage.Name = "txtPostage"
        Me.txtPostage.Size = New System.Drawing.Size(80, 20)
        Me.txtPostage.TabIndex = 23
        Me.txtPostage.Visible = False
        '
        'chkFreePostage
        '
        Me.chkFreePostage.AutoSize = True
        Me.chkFreePostage.Location = New System.Drawing.Point(186, 619)
        Me.chkFreePostage.Name = "chkFreePostage"
        Me.chkFreePostage.Size = New System.Drawing.Size(86, 17)
        Me.chkFreePostage.TabIndex = 24
        Me.chkFreePostage.Text = "Free Postage"
        Me.chkFreePostage.UseVisualStyleBackColor = True
        Me.chkFreePostage.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(390, 204)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Postage Instructions:"
        '
        'txtPostIns
        '
        Me.txtPostIns.Location = New System.Drawing.Point(390, 220)
        Me.txtPostIns.Multiline = True
        Me.txtPostIns.Name = "txtPostIns"
        Me.txtPostIns.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPostIns.Size = New System.Drawing.Size(370, 50)
        Me.txtPostIns.TabIndex = 26
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(390, 276)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Payment Instructions:"
        '
        'txtPaymentIns
        '
        Me.txtPaymentIns.Location = New System.Drawing.Point(390, 292)
        Me.txtPaymentIns.Multiline = True
        Me.txtPaymentIns.Name = "txtPaymentIns"
        Me.txtPaymentIns.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPaymentIns.Size = New System.Drawing.Size(370, 50)
        Me.txtPaymentIns.TabIndex = 28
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
        Me.GroupBox3.Location = New System.Drawing.Point(390, 348)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(370, 120)
        Me.GroupBox3.TabIndex = 29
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
        Me.LinkLabel1.Location = New System.Drawing.Point(200, 19)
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
        Me.LinkLabel2.Location = New System.Drawing.Point(200, 40)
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
        Me.LinkLabel3.Location = New System.Drawing.Point(200, 61)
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
        Me.LinkLabel4.Location = New System.Drawing.Point(200, 82)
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
        Me.GroupBox4.Location = New System.Drawing.Point(390, 472)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(370, 64)
        Me.GroupBox4.TabIndex = 30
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
        Me.LinkLabel6.Location = New System.Drawing.Point(240, 19)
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
        Me.LinkLabel7.Location = New System.Drawing.Point(240, 40)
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
        Me.LinkLabel5.Location = New System.Drawing.Point(240, 61)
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
        Me.GroupBox1.Location = New System.Drawing.Point(390, 540)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(370, 84)
        Me.GroupBox1.TabIndex = 31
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
        'btnOK
        '
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(524, 640)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 32
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnApply
        '
        Me.btnApply.Enabled = False
        Me.btnApply.Location = New System.Drawing.Point(605, 640)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(75, 23)
        Me.btnApply.TabIndex = 33
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(686, 640)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 34
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'frmEMIF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(775, 675)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.btnSelectItem)
        Me.Controls.Add(Me.btnRemoveItem)
        Me.Controls.Add(Me.btnSelectAllItems)
        Me.Controls.Add(Me.btnRemoveAllItems)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ListView2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cbxCat)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.chkBrandNew)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboPostageType)
        Me.Controls.Add(Me.LinkLabel9)
        Me.Controls.Add(Me.gboPostToLoc)
        Me.Controls.Add(Me.gboFixedPostage)
        Me.Controls.Add(Me.gboPostageByLoc)
        Me.Controls.Add(Me.gboWeightAndDimension)
        Me.Controls.Add(Me.gboServices)
        Me.Controls.Add(Me.gboPayMethods)
        Me.Controls.Add(Me.lblPostage)
        Me.Controls.Add(Me.txtPostage)
        Me.Controls.Add(Me.chkFreePostage)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPostIns)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPaymentIns)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEMIF"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Multiple Items"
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
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
