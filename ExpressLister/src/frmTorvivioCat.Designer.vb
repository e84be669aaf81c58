<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTorvivioCat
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
        Me.lblEbayCat = New System.Windows.Forms.Label
        Me.lblTorvivioCat = New System.Windows.Forms.Label
        Me.tvCat = New System.Windows.Forms.TreeView
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblEbayCat
        '
        Me.lblEbayCat.AutoEllipsis = True
        Me.lblEbayCat.Location = New System.Drawing.Point(12, 9)
        Me.lblEbayCat.Name = "lblEbayCat"
        Me.lblEbayCat.Size = New System.Drawing.Size(468, 17)
        Me.lblEbayCat.TabIndex = 0
        '
        'lblTorvivioCat
        '
        Me.lblTorvivioCat.AutoEllipsis = True
        Me.lblTorvivioCat.Location = New System.Drawing.Point(12, 30)
        Me.lblTorvivioCat.Name = "lblTorvivioCat"
        Me.lblTorvivioCat.Size = New System.Drawing.Size(468, 17)
        Me.lblTorvivioCat.TabIndex = 1
        '
        'tvCat
        '
        Me.tvCat.HideSelection = False
        Me.tvCat.Location = New System.Drawing.Point(12, 53)
        Me.tvCat.Name = "tvCat"
        Me.tvCat.Size = New System.Drawing.Size(468, 385)
        Me.tvCat.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(324, 450)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "Select"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(405, 450)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmTorvivioCat
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(492, 485)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tvCat)
        Me.Controls.Add(Me.lblTorvivioCat)
        Me.Controls.Add(Me.lblEbayCat)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTorvivioCat"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Category"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblEbayCat As System.Windows.Forms.Label
    Friend WithEvents lblTorvivioCat As System.Windows.Forms.Label
    Friend WithEvents tvCat As System.Windows.Forms.TreeView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
