<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFindAndReplaceInDescBuilder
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
        Me.btnQuickCancel = New System.Windows.Forms.Button()
        Me.btnQuickFindNext = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkMatchWholeWord = New System.Windows.Forms.CheckBox()
        Me.chkMatchCase = New System.Windows.Forms.CheckBox()
        Me.cbxQuickFind = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbxQuickReplace = New System.Windows.Forms.ComboBox()
        Me.btnReplace = New System.Windows.Forms.Button()
        Me.btnReplaceAll = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnQuickCancel
        '
        Me.btnQuickCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnQuickCancel.Location = New System.Drawing.Point(259, 178)
        Me.btnQuickCancel.Name = "btnQuickCancel"
        Me.btnQuickCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnQuickCancel.TabIndex = 7
        Me.btnQuickCancel.Text = "Cancel"
        Me.btnQuickCancel.UseVisualStyleBackColor = True
        '
        'btnQuickFindNext
        '
        Me.btnQuickFindNext.Location = New System.Drawing.Point(16, 178)
        Me.btnQuickFindNext.Name = "btnQuickFindNext"
        Me.btnQuickFindNext.Size = New System.Drawing.Size(75, 23)
        Me.btnQuickFindNext.TabIndex = 4
        Me.btnQuickFindNext.Text = "Find Next"
        Me.btnQuickFindNext.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkMatchWholeWord)
        Me.GroupBox1.Controls.Add(Me.chkMatchCase)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 101)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(322, 71)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Find Options"
        '
        'chkMatchWholeWord
        '
        Me.chkMatchWholeWord.AutoSize = True
        Me.chkMatchWholeWord.Location = New System.Drawing.Point(7, 44)
        Me.chkMatchWholeWord.Name = "chkMatchWholeWord"
        Me.chkMatchWholeWord.Size = New System.Drawing.Size(113, 17)
        Me.chkMatchWholeWord.TabIndex = 3
        Me.chkMatchWholeWord.Text = "Match whole word"
        Me.chkMatchWholeWord.UseVisualStyleBackColor = True
        '
        'chkMatchCase
        '
        Me.chkMatchCase.AutoSize = True
        Me.chkMatchCase.Location = New System.Drawing.Point(7, 20)
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.Size = New System.Drawing.Size(83, 17)
        Me.chkMatchCase.TabIndex = 2
        Me.chkMatchCase.Text = "Match Case"
        Me.chkMatchCase.UseVisualStyleBackColor = True
        '
        'cbxQuickFind
        '
        Me.cbxQuickFind.FormattingEnabled = True
        Me.cbxQuickFind.Location = New System.Drawing.Point(15, 28)
        Me.cbxQuickFind.Name = "cbxQuickFind"
        Me.cbxQuickFind.Size = New System.Drawing.Size(323, 21)
        Me.cbxQuickFind.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Find what:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Replace with:"
        '
        'cbxQuickReplace
        '
        Me.cbxQuickReplace.FormattingEnabled = True
        Me.cbxQuickReplace.Location = New System.Drawing.Point(15, 73)
        Me.cbxQuickReplace.Name = "cbxQuickReplace"
        Me.cbxQuickReplace.Size = New System.Drawing.Size(323, 21)
        Me.cbxQuickReplace.TabIndex = 1
        '
        'btnReplace
        '
        Me.btnReplace.Location = New System.Drawing.Point(97, 178)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(75, 23)
        Me.btnReplace.TabIndex = 5
        Me.btnReplace.Text = "Replace"
        Me.btnReplace.UseVisualStyleBackColor = True
        '
        'btnReplaceAll
        '
        Me.btnReplaceAll.Location = New System.Drawing.Point(178, 178)
        Me.btnReplaceAll.Name = "btnReplaceAll"
        Me.btnReplaceAll.Size = New System.Drawing.Size(75, 23)
        Me.btnReplaceAll.TabIndex = 6
        Me.btnReplaceAll.Text = "Replace All"
        Me.btnReplaceAll.UseVisualStyleBackColor = True
        '
        'FindAndReplaceInDescBuilder
        '
        Me.AcceptButton = Me.btnQuickFindNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnQuickCancel
        Me.ClientSize = New System.Drawing.Size(350, 212)
        Me.Controls.Add(Me.btnReplaceAll)
        Me.Controls.Add(Me.btnReplace)
        Me.Controls.Add(Me.cbxQuickReplace)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnQuickCancel)
        Me.Controls.Add(Me.btnQuickFindNext)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cbxQuickFind)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(50, 50)
        Me.Name = "FindAndReplaceInDescBuilder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " Find and Replace"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnQuickCancel As System.Windows.Forms.Button
    Friend WithEvents btnQuickFindNext As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMatchWholeWord As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatchCase As System.Windows.Forms.CheckBox
    Friend WithEvents cbxQuickFind As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxQuickReplace As System.Windows.Forms.ComboBox
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents btnReplaceAll As System.Windows.Forms.Button
End Class
