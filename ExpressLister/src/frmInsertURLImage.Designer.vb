<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInsertURLImage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInsertURLImage))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtURLPic = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnInsert = New System.Windows.Forms.Button()
        Me.btnPreview = New System.Windows.Forms.Button()
        Me.BitmapViewer1 = New Aurigma.GraphicsMill.WinControls.BitmapViewer()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.pbDownloadImg = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(309, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please enter the URL for your image" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(For example: http://www.torvivio." & _
            "com.au/pic/logo/torvivio_au.gif)"
        '
        'txtURLPic
        '
        Me.txtURLPic.Location = New System.Drawing.Point(12, 50)
        Me.txtURLPic.Name = "txtURLPic"
        Me.txtURLPic.Size = New System.Drawing.Size(333, 20)
        Me.txtURLPic.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(141, 81)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnInsert
        '
        Me.btnInsert.Location = New System.Drawing.Point(222, 81)
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Size = New System.Drawing.Size(75, 23)
        Me.btnInsert.TabIndex = 3
        Me.btnInsert.Text = "Insert"
        Me.btnInsert.UseVisualStyleBackColor = True
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(60, 81)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(75, 23)
        Me.btnPreview.TabIndex = 4
        Me.btnPreview.Text = "Preview"
        Me.btnPreview.UseVisualStyleBackColor = True
        '
        'BitmapViewer1
        '
        Me.BitmapViewer1.BackColor = System.Drawing.Color.White
        Me.BitmapViewer1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BitmapViewer1.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.BitmapViewer1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BitmapViewer1.Location = New System.Drawing.Point(0, 110)
        Me.BitmapViewer1.Name = "BitmapViewer1"
        Me.BitmapViewer1.ScrollingPosition = New System.Drawing.Point(0, 0)
        Me.BitmapViewer1.Size = New System.Drawing.Size(357, 251)
        Me.BitmapViewer1.TabIndex = 10
        Me.BitmapViewer1.ZoomMode = Aurigma.GraphicsMill.WinControls.ZoomMode.FitBoth
        Me.BitmapViewer1.ZoomQuality = Aurigma.GraphicsMill.WinControls.ZoomQuality.High
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pbDownloadImg})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 364)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(357, 22)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'pbDownloadImg
        '
        Me.pbDownloadImg.Name = "pbDownloadImg"
        Me.pbDownloadImg.Size = New System.Drawing.Size(100, 16)
        Me.pbDownloadImg.Step = 1
        Me.pbDownloadImg.Visible = False
        '
        'frmInsertURLImage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(357, 386)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.BitmapViewer1)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnInsert)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtURLPic)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInsertURLImage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Insert URL Image"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtURLPic As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnInsert As System.Windows.Forms.Button
    Friend WithEvents btnPreview As System.Windows.Forms.Button
    Friend WithEvents BitmapViewer1 As Aurigma.GraphicsMill.WinControls.BitmapViewer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents pbDownloadImg As System.Windows.Forms.ToolStripProgressBar
End Class
