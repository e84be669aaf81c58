<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.btnFind = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkCaseSensitive = New System.Windows.Forms.CheckBox
        Me.chkReference = New System.Windows.Forms.CheckBox
        Me.chkDesc = New System.Windows.Forms.CheckBox
        Me.chkSubTitle = New System.Windows.Forms.CheckBox
        Me.chkTitle = New System.Windows.Forms.CheckBox
        Me.cbxFindWhat = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.cbxReplace = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnReplace = New System.Windows.Forms.Button
        Me.btnRepFindNext = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkRepCaseSensitive = New System.Windows.Forms.CheckBox
        Me.chkRepReference = New System.Windows.Forms.CheckBox
        Me.chkRepDesc = New System.Windows.Forms.CheckBox
        Me.chkRepSubtitle = New System.Windows.Forms.CheckBox
        Me.chkRepTitle = New System.Windows.Forms.CheckBox
        Me.cbxRepFindWhat = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkMatchWord = New System.Windows.Forms.CheckBox
        Me.chkRepMatchWord = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(365, 240)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnFind)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.cbxFindWhat)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(357, 214)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Quick Find"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(134, 183)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(75, 23)
        Me.btnFind.TabIndex = 4
        Me.btnFind.Text = "&Find Next"
        Me.btnFind.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkMatchWord)
        Me.GroupBox1.Controls.Add(Me.chkCaseSensitive)
        Me.GroupBox1.Controls.Add(Me.chkReference)
        Me.GroupBox1.Controls.Add(Me.chkDesc)
        Me.GroupBox1.Controls.Add(Me.chkSubTitle)
        Me.GroupBox1.Controls.Add(Me.chkTitle)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 61)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 116)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Find Options"
        '
        'chkCaseSensitive
        '
        Me.chkCaseSensitive.AutoSize = True
        Me.chkCaseSensitive.Location = New System.Drawing.Point(7, 93)
        Me.chkCaseSensitive.Name = "chkCaseSensitive"
        Me.chkCaseSensitive.Size = New System.Drawing.Size(83, 17)
        Me.chkCaseSensitive.TabIndex = 5
        Me.chkCaseSensitive.Text = "Match Case"
        Me.chkCaseSensitive.UseVisualStyleBackColor = True
        '
        'chkReference
        '
        Me.chkReference.AutoSize = True
        Me.chkReference.Location = New System.Drawing.Point(159, 42)
        Me.chkReference.Name = "chkReference"
        Me.chkReference.Size = New System.Drawing.Size(76, 17)
        Me.chkReference.TabIndex = 4
        Me.chkReference.Text = "Reference"
        Me.chkReference.UseVisualStyleBackColor = True
        '
        'chkDesc
        '
        Me.chkDesc.AutoSize = True
        Me.chkDesc.Location = New System.Drawing.Point(159, 19)
        Me.chkDesc.Name = "chkDesc"
        Me.chkDesc.Size = New System.Drawing.Size(79, 17)
        Me.chkDesc.TabIndex = 3
        Me.chkDesc.Text = "Description"
        Me.chkDesc.UseVisualStyleBackColor = True
        '
        'chkSubTitle
        '
        Me.chkSubTitle.AutoSize = True
        Me.chkSubTitle.Location = New System.Drawing.Point(7, 44)
        Me.chkSubTitle.Name = "chkSubTitle"
        Me.chkSubTitle.Size = New System.Drawing.Size(68, 17)
        Me.chkSubTitle.TabIndex = 2
        Me.chkSubTitle.Text = "Sub Title"
        Me.chkSubTitle.UseVisualStyleBackColor = True
        '
        'chkTitle
        '
        Me.chkTitle.AutoSize = True
        Me.chkTitle.Location = New System.Drawing.Point(7, 20)
        Me.chkTitle.Name = "chkTitle"
        Me.chkTitle.Size = New System.Drawing.Size(46, 17)
        Me.chkTitle.TabIndex = 1
        Me.chkTitle.Text = "Title"
        Me.chkTitle.UseVisualStyleBackColor = True
        '
        'cbxFindWhat
        '
        Me.cbxFindWhat.FormattingEnabled = True
        Me.cbxFindWhat.Location = New System.Drawing.Point(5, 34)
        Me.cbxFindWhat.Name = "cbxFindWhat"
        Me.cbxFindWhat.Size = New System.Drawing.Size(350, 21)
        Me.cbxFindWhat.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(2, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Find what:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.cbxReplace)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.btnReplace)
        Me.TabPage2.Controls.Add(Me.btnRepFindNext)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.cbxRepFindWhat)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(357, 214)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Quick Replace"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'cbxReplace
        '
        Me.cbxReplace.FormattingEnabled = True
        Me.cbxReplace.Location = New System.Drawing.Point(5, 58)
        Me.cbxReplace.Name = "cbxReplace"
        Me.cbxReplace.Size = New System.Drawing.Size(350, 21)
        Me.cbxReplace.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Replace with:"
        '
        'btnReplace
        '
        Me.btnReplace.Location = New System.Drawing.Point(188, 183)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(75, 23)
        Me.btnReplace.TabIndex = 6
        Me.btnReplace.Text = "&Replace"
        Me.btnReplace.UseVisualStyleBackColor = True
        '
        'btnRepFindNext
        '
        Me.btnRepFindNext.Location = New System.Drawing.Point(93, 183)
        Me.btnRepFindNext.Name = "btnRepFindNext"
        Me.btnRepFindNext.Size = New System.Drawing.Size(75, 23)
        Me.btnRepFindNext.TabIndex = 5
        Me.btnRepFindNext.Text = "&Find Next"
        Me.btnRepFindNext.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkRepMatchWord)
        Me.GroupBox2.Controls.Add(Me.chkRepCaseSensitive)
        Me.GroupBox2.Controls.Add(Me.chkRepReference)
        Me.GroupBox2.Controls.Add(Me.chkRepDesc)
        Me.GroupBox2.Controls.Add(Me.chkRepSubtitle)
        Me.GroupBox2.Controls.Add(Me.chkRepTitle)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 85)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(350, 92)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Find Options"
        '
        'chkRepCaseSensitive
        '
        Me.chkRepCaseSensitive.AutoSize = True
        Me.chkRepCaseSensitive.Location = New System.Drawing.Point(7, 74)
        Me.chkRepCaseSensitive.Name = "chkRepCaseSensitive"
        Me.chkRepCaseSensitive.Size = New System.Drawing.Size(96, 17)
        Me.chkRepCaseSensitive.TabIndex = 6
        Me.chkRepCaseSensitive.Text = "Case Sensitive"
        Me.chkRepCaseSensitive.UseVisualStyleBackColor = True
        '
        'chkRepReference
        '
        Me.chkRepReference.AutoSize = True
        Me.chkRepReference.Location = New System.Drawing.Point(159, 44)
        Me.chkRepReference.Name = "chkRepReference"
        Me.chkRepReference.Size = New System.Drawing.Size(76, 17)
        Me.chkRepReference.TabIndex = 5
        Me.chkRepReference.Text = "Reference"
        Me.chkRepReference.UseVisualStyleBackColor = True
        '
        'chkRepDesc
        '
        Me.chkRepDesc.AutoSize = True
        Me.chkRepDesc.Location = New System.Drawing.Point(159, 20)
        Me.chkRepDesc.Name = "chkRepDesc"
        Me.chkRepDesc.Size = New System.Drawing.Size(79, 17)
        Me.chkRepDesc.TabIndex = 4
        Me.chkRepDesc.Text = "Description"
        Me.chkRepDesc.UseVisualStyleBackColor = True
        '
        'chkRepSubtitle
        '
        Me.chkRepSubtitle.AutoSize = True
        Me.chkRepSubtitle.Checked = True
        Me.chkRepSubtitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRepSubtitle.Location = New System.Drawing.Point(7, 44)
        Me.chkRepSubtitle.Name = "chkRepSubtitle"
        Me.chkRepSubtitle.Size = New System.Drawing.Size(68, 17)
        Me.chkRepSubtitle.TabIndex = 3
        Me.chkRepSubtitle.Text = "Sub Title"
        Me.chkRepSubtitle.UseVisualStyleBackColor = True
        '
        'chkRepTitle
        '
        Me.chkRepTitle.AutoSize = True
        Me.chkRepTitle.Checked = True
        Me.chkRepTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRepTitle.Location = New System.Drawing.Point(7, 20)
        Me.chkRepTitle.Name = "chkRepTitle"
        Me.chkRepTitle.Size = New System.Drawing.Size(46, 17)
        Me.chkRepTitle.TabIndex = 2
        Me.chkRepTitle.Text = "Title"
        Me.chkRepTitle.UseVisualStyleBackColor = True
        '
        'cbxRepFindWhat
        '
        Me.cbxRepFindWhat.FormattingEnabled = True
        Me.cbxRepFindWhat.Location = New System.Drawing.Point(5, 20)
        Me.cbxRepFindWhat.Name = "cbxRepFindWhat"
        Me.cbxRepFindWhat.Size = New System.Drawing.Size(350, 21)
        Me.cbxRepFindWhat.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Find what:"
        '
        'chkMatchWord
        '
        Me.chkMatchWord.AutoSize = True
        Me.chkMatchWord.Location = New System.Drawing.Point(159, 93)
        Me.chkMatchWord.Name = "chkMatchWord"
        Me.chkMatchWord.Size = New System.Drawing.Size(119, 17)
        Me.chkMatchWord.TabIndex = 6
        Me.chkMatchWord.Text = "Match Whole Word"
        Me.chkMatchWord.UseVisualStyleBackColor = True
        '
        'chkRepMatchWord
        '
        Me.chkRepMatchWord.AutoSize = True
        Me.chkRepMatchWord.Location = New System.Drawing.Point(159, 74)
        Me.chkRepMatchWord.Name = "chkRepMatchWord"
        Me.chkRepMatchWord.Size = New System.Drawing.Size(119, 17)
        Me.chkRepMatchWord.TabIndex = 7
        Me.chkRepMatchWord.Text = "Match Whole Word"
        Me.chkRepMatchWord.UseVisualStyleBackColor = True
        '
        'frmSearch
        '
        Me.AcceptButton = Me.btnFind
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(365, 240)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Find and Replace"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDesc As System.Windows.Forms.CheckBox
    Friend WithEvents chkSubTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkTitle As System.Windows.Forms.CheckBox
    Friend WithEvents cbxFindWhat As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cbxReplace As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnReplace As System.Windows.Forms.Button
    Friend WithEvents btnRepFindNext As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkRepDesc As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepSubtitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepTitle As System.Windows.Forms.CheckBox
    Friend WithEvents cbxRepFindWhat As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkReference As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepReference As System.Windows.Forms.CheckBox
    Friend WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents chkMatchWord As System.Windows.Forms.CheckBox
    Friend WithEvents chkRepMatchWord As System.Windows.Forms.CheckBox
End Class
