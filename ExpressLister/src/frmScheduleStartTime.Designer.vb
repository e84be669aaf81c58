<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScheduleStartTime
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.rdoASAP = New System.Windows.Forms.RadioButton
        Me.rdoSchedule = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbxMin = New System.Windows.Forms.ComboBox
        Me.cbxHour = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblToday = New System.Windows.Forms.Label
        Me.chkApplyAllItems = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(54, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Schedule Start Time"
        '
        'rdoASAP
        '
        Me.rdoASAP.AutoSize = True
        Me.rdoASAP.Location = New System.Drawing.Point(25, 57)
        Me.rdoASAP.Name = "rdoASAP"
        Me.rdoASAP.Size = New System.Drawing.Size(165, 17)
        Me.rdoASAP.TabIndex = 1
        Me.rdoASAP.TabStop = True
        Me.rdoASAP.Text = "As Soon As Possible (Default)"
        Me.rdoASAP.UseVisualStyleBackColor = True
        '
        'rdoSchedule
        '
        Me.rdoSchedule.AutoSize = True
        Me.rdoSchedule.Location = New System.Drawing.Point(25, 81)
        Me.rdoSchedule.Name = "rdoSchedule"
        Me.rdoSchedule.Size = New System.Drawing.Size(140, 17)
        Me.rdoSchedule.TabIndex = 2
        Me.rdoSchedule.TabStop = True
        Me.rdoSchedule.Text = "Start At Scheduled Time"
        Me.rdoSchedule.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cbxMin)
        Me.GroupBox1.Controls.Add(Me.cbxHour)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(25, 100)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 72)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(188, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 13)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "mm"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(99, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(22, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "hh:"
        '
        'cbxMin
        '
        Me.cbxMin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxMin.FormattingEnabled = True
        Me.cbxMin.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31", "32", "33", "34", "35", "36", "37", "38", "39", "40", "41", "42", "43", "44", "45", "46", "47", "48", "49", "50", "51", "52", "53", "54", "55", "56", "57", "58", "59"})
        Me.cbxMin.Location = New System.Drawing.Point(128, 43)
        Me.cbxMin.Name = "cbxMin"
        Me.cbxMin.Size = New System.Drawing.Size(54, 21)
        Me.cbxMin.TabIndex = 4
        '
        'cbxHour
        '
        Me.cbxHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxHour.FormattingEnabled = True
        Me.cbxHour.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23"})
        Me.cbxHour.Location = New System.Drawing.Point(38, 43)
        Me.cbxHour.Name = "cbxHour"
        Me.cbxHour.Size = New System.Drawing.Size(54, 21)
        Me.cbxHour.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Time"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(38, 16)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(192, 20)
        Me.DateTimePicker1.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(2, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Date"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(65, 203)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(149, 203)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblToday
        '
        Me.lblToday.AutoSize = True
        Me.lblToday.Location = New System.Drawing.Point(41, 38)
        Me.lblToday.Name = "lblToday"
        Me.lblToday.Size = New System.Drawing.Size(0, 13)
        Me.lblToday.TabIndex = 6
        '
        'chkApplyAllItems
        '
        Me.chkApplyAllItems.AutoSize = True
        Me.chkApplyAllItems.Location = New System.Drawing.Point(25, 179)
        Me.chkApplyAllItems.Name = "chkApplyAllItems"
        Me.chkApplyAllItems.Size = New System.Drawing.Size(104, 17)
        Me.chkApplyAllItems.TabIndex = 7
        Me.chkApplyAllItems.Text = "Apply to all items"
        Me.chkApplyAllItems.UseVisualStyleBackColor = True
        '
        'frmScheduleStartTime
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(288, 232)
        Me.Controls.Add(Me.chkApplyAllItems)
        Me.Controls.Add(Me.lblToday)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.rdoSchedule)
        Me.Controls.Add(Me.rdoASAP)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmScheduleStartTime"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Schedule Start Time"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rdoASAP As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSchedule As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxMin As System.Windows.Forms.ComboBox
    Friend WithEvents cbxHour As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblToday As System.Windows.Forms.Label
    Friend WithEvents chkApplyAllItems As System.Windows.Forms.CheckBox
End Class
