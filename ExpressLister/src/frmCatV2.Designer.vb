<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCatV2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCatV2))
        Me.tvCatV2 = New System.Windows.Forms.TreeView()
        Me.txtCat = New System.Windows.Forms.TextBox()
        Me.lblCat = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnDone = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSaveCat = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'tvCatV2
        '
        Me.tvCatV2.Location = New System.Drawing.Point(12, 69)
        Me.tvCatV2.Name = "tvCatV2"
        Me.tvCatV2.Size = New System.Drawing.Size(468, 369)
        Me.tvCatV2.TabIndex = 0
        '
        'txtCat
        '
        Me.txtCat.BackColor = System.Drawing.Color.BlanchedAlmond
        Me.txtCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCat.Location = New System.Drawing.Point(12, 12)
        Me.txtCat.Name = "txtCat"
        Me.txtCat.ReadOnly = True
        Me.txtCat.Size = New System.Drawing.Size(468, 20)
        Me.txtCat.TabIndex = 1
        Me.txtCat.Text = "Select a category for your item"
        '
        'lblCat
        '
        Me.lblCat.AutoSize = True
        Me.lblCat.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCat.Location = New System.Drawing.Point(12, 40)
        Me.lblCat.Name = "lblCat"
        Me.lblCat.Size = New System.Drawing.Size(0, 20)
        Me.lblCat.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(399, 467)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDone
        '
        Me.btnDone.Enabled = False
        Me.btnDone.Location = New System.Drawing.Point(318, 467)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(75, 23)
        Me.btnDone.TabIndex = 4
        Me.btnDone.Text = "Select"
        Me.btnDone.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Green
        Me.Label1.Location = New System.Drawing.Point(9, 464)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "You have selected a category"
        Me.Label1.Visible = False
        '
        'chkSaveCat
        '
        Me.chkSaveCat.AutoSize = True
        Me.chkSaveCat.Location = New System.Drawing.Point(13, 445)
        Me.chkSaveCat.Name = "chkSaveCat"
        Me.chkSaveCat.Size = New System.Drawing.Size(114, 17)
        Me.chkSaveCat.TabIndex = 5
        Me.chkSaveCat.Text = "Save this category"
        Me.chkSaveCat.UseVisualStyleBackColor = True
        '
        'frmCatV2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(492, 499)
        Me.Controls.Add(Me.chkSaveCat)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblCat)
        Me.Controls.Add(Me.txtCat)
        Me.Controls.Add(Me.tvCatV2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCatV2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Category"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tvCatV2 As System.Windows.Forms.TreeView
    Friend WithEvents txtCat As System.Windows.Forms.TextBox
    Friend WithEvents lblCat As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkSaveCat As System.Windows.Forms.CheckBox
End Class
