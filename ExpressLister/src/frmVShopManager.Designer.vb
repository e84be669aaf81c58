<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVShopManager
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
        Me.tvCustomCat = New System.Windows.Forms.TreeView
        Me.dgvItems = New System.Windows.Forms.DataGridView
        Me.btnNewCat = New System.Windows.Forms.Button
        Me.btnRenameCat = New System.Windows.Forms.Button
        Me.btnDeleteCat = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboMoveTo = New System.Windows.Forms.ComboBox
        Me.btnMove = New System.Windows.Forms.Button
        Me.pbLoadingItems = New System.Windows.Forms.ProgressBar
        Me.btnClose = New System.Windows.Forms.Button
        CType(Me.dgvItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvCustomCat
        '
        Me.tvCustomCat.HideSelection = False
        Me.tvCustomCat.Location = New System.Drawing.Point(12, 12)
        Me.tvCustomCat.Name = "tvCustomCat"
        Me.tvCustomCat.Size = New System.Drawing.Size(200, 330)
        Me.tvCustomCat.TabIndex = 0
        '
        'dgvItems
        '
        Me.dgvItems.AllowUserToAddRows = False
        Me.dgvItems.AllowUserToDeleteRows = False
        Me.dgvItems.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvItems.Location = New System.Drawing.Point(224, 12)
        Me.dgvItems.Name = "dgvItems"
        Me.dgvItems.ReadOnly = True
        Me.dgvItems.RowHeadersVisible = False
        Me.dgvItems.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvItems.Size = New System.Drawing.Size(404, 330)
        Me.dgvItems.TabIndex = 1
        '
        'btnNewCat
        '
        Me.btnNewCat.Location = New System.Drawing.Point(12, 350)
        Me.btnNewCat.Name = "btnNewCat"
        Me.btnNewCat.Size = New System.Drawing.Size(64, 23)
        Me.btnNewCat.TabIndex = 2
        Me.btnNewCat.Text = "&New"
        Me.btnNewCat.UseVisualStyleBackColor = True
        '
        'btnRenameCat
        '
        Me.btnRenameCat.Location = New System.Drawing.Point(80, 350)
        Me.btnRenameCat.Name = "btnRenameCat"
        Me.btnRenameCat.Size = New System.Drawing.Size(64, 23)
        Me.btnRenameCat.TabIndex = 3
        Me.btnRenameCat.Text = "&Rename"
        Me.btnRenameCat.UseVisualStyleBackColor = True
        '
        'btnDeleteCat
        '
        Me.btnDeleteCat.Location = New System.Drawing.Point(148, 350)
        Me.btnDeleteCat.Name = "btnDeleteCat"
        Me.btnDeleteCat.Size = New System.Drawing.Size(64, 23)
        Me.btnDeleteCat.TabIndex = 4
        Me.btnDeleteCat.Text = "&Delete"
        Me.btnDeleteCat.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(224, 355)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Move selected items to:"
        '
        'cboMoveTo
        '
        Me.cboMoveTo.DisplayMember = "FullPath"
        Me.cboMoveTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMoveTo.FormattingEnabled = True
        Me.cboMoveTo.Location = New System.Drawing.Point(355, 351)
        Me.cboMoveTo.Name = "cboMoveTo"
        Me.cboMoveTo.Size = New System.Drawing.Size(190, 21)
        Me.cboMoveTo.TabIndex = 6
        '
        'btnMove
        '
        Me.btnMove.Location = New System.Drawing.Point(553, 350)
        Me.btnMove.Name = "btnMove"
        Me.btnMove.Size = New System.Drawing.Size(75, 23)
        Me.btnMove.TabIndex = 7
        Me.btnMove.Text = "&Move"
        Me.btnMove.UseVisualStyleBackColor = True
        '
        'pbLoadingItems
        '
        Me.pbLoadingItems.Location = New System.Drawing.Point(12, 388)
        Me.pbLoadingItems.Name = "pbLoadingItems"
        Me.pbLoadingItems.Size = New System.Drawing.Size(520, 20)
        Me.pbLoadingItems.TabIndex = 8
        Me.pbLoadingItems.Visible = False
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(553, 386)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmVShopManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(640, 420)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pbLoadingItems)
        Me.Controls.Add(Me.btnMove)
        Me.Controls.Add(Me.cboMoveTo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnDeleteCat)
        Me.Controls.Add(Me.btnRenameCat)
        Me.Controls.Add(Me.btnNewCat)
        Me.Controls.Add(Me.dgvItems)
        Me.Controls.Add(Me.tvCustomCat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVShopManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "vShop Manager"
        CType(Me.dgvItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tvCustomCat As System.Windows.Forms.TreeView
    Friend WithEvents dgvItems As System.Windows.Forms.DataGridView
    Friend WithEvents btnNewCat As System.Windows.Forms.Button
    Friend WithEvents btnRenameCat As System.Windows.Forms.Button
    Friend WithEvents btnDeleteCat As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboMoveTo As System.Windows.Forms.ComboBox
    Friend WithEvents btnMove As System.Windows.Forms.Button
    Friend WithEvents pbLoadingItems As System.Windows.Forms.ProgressBar
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
