<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuickView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblSubTitle = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblStartPrice = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblBuyNow = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblQuantity = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblCategory = New System.Windows.Forms.Label
        Me.pbPic1 = New System.Windows.Forms.PictureBox
        Me.pbPic2 = New System.Windows.Forms.PictureBox
        Me.pbPic3 = New System.Windows.Forms.PictureBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.lblCount = New System.Windows.Forms.Label
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        CType(Me.pbPic1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPic3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(530, 20)
        Me.lblTitle.TabIndex = 0
        '
        'lblSubTitle
        '
        Me.lblSubTitle.Location = New System.Drawing.Point(12, 32)
        Me.lblSubTitle.Name = "lblSubTitle"
        Me.lblSubTitle.Size = New System.Drawing.Size(530, 16)
        Me.lblSubTitle.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Start Price:"
        '
        'lblStartPrice
        '
        Me.lblStartPrice.Location = New System.Drawing.Point(100, 56)
        Me.lblStartPrice.Name = "lblStartPrice"
        Me.lblStartPrice.Size = New System.Drawing.Size(150, 16)
        Me.lblStartPrice.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 76)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "BuyNow Price:"
        '
        'lblBuyNow
        '
        Me.lblBuyNow.Location = New System.Drawing.Point(100, 76)
        Me.lblBuyNow.Name = "lblBuyNow"
        Me.lblBuyNow.Size = New System.Drawing.Size(150, 16)
        Me.lblBuyNow.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Quantity:"
        '
        'lblQuantity
        '
        Me.lblQuantity.Location = New System.Drawing.Point(100, 96)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(150, 16)
        Me.lblQuantity.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Category:"
        '
        'lblCategory
        '
        Me.lblCategory.Location = New System.Drawing.Point(100, 116)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(442, 16)
        Me.lblCategory.TabIndex = 9
        '
        'pbPic1
        '
        Me.pbPic1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPic1.Location = New System.Drawing.Point(12, 140)
        Me.pbPic1.Name = "pbPic1"
        Me.pbPic1.Size = New System.Drawing.Size(170, 128)
        Me.pbPic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPic1.TabIndex = 10
        Me.pbPic1.TabStop = False
        '
        'pbPic2
        '
        Me.pbPic2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPic2.Location = New System.Drawing.Point(192, 140)
        Me.pbPic2.Name = "pbPic2"
        Me.pbPic2.Size = New System.Drawing.Size(170, 128)
        Me.pbPic2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPic2.TabIndex = 11
        Me.pbPic2.TabStop = False
        '
        'pbPic3
        '
        Me.pbPic3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbPic3.Location = New System.Drawing.Point(372, 140)
        Me.pbPic3.Name = "pbPic3"
        Me.pbPic3.Size = New System.Drawing.Size(170, 128)
        Me.pbPic3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbPic3.TabIndex = 12
        Me.pbPic3.TabStop = False
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.txtDescription.Location = New System.Drawing.Point(12, 278)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(530, 170)
        Me.txtDescription.TabIndex = 13
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(12, 458)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(75, 23)
        Me.btnPrevious.TabIndex = 14
        Me.btnPrevious.Text = "< &Previous"
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'lblCount
        '
        Me.lblCount.Location = New System.Drawing.Point(93, 463)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(100, 16)
        Me.lblCount.TabIndex = 15
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(199, 458)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(75, 23)
        Me.btnNext.TabIndex = 16
        Me.btnNext.Text = "&Next >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(467, 458)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmQuickView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(554, 493)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.pbPic3)
        Me.Controls.Add(Me.pbPic2)
        Me.Controls.Add(Me.pbPic1)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblQuantity)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblBuyNow)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblStartPrice)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSubTitle)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmQuickView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Quick View"
        CType(Me.pbPic1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPic3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblSubTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblStartPrice As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblBuyNow As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents pbPic1 As System.Windows.Forms.PictureBox
    Friend WithEvents pbPic2 As System.Windows.Forms.PictureBox
    Friend WithEvents pbPic3 As System.Windows.Forms.PictureBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
