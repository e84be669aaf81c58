<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectDownloadItemIDs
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectDownloadItemIDs))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDownload = New System.Windows.Forms.Button
        Me.lvSoldList = New System.Windows.Forms.ListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.lblSoldSell = New System.Windows.Forms.Label
        Me.cboPeriod = New System.Windows.Forms.ComboBox
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tsslNumberOfItem = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsslProgress = New System.Windows.Forms.ToolStripStatusLabel
        Me.tspbProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.tsslStopload = New System.Windows.Forms.ToolStripStatusLabel
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.picSold = New System.Windows.Forms.PictureBox
        Me.picSelling = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.cboDownloaded = New System.Windows.Forms.ComboBox
        Me.picUnsold = New System.Windows.Forms.PictureBox
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.StatusStrip1.SuspendLayout()
        CType(Me.picSold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSelling, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.picUnsold, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Enabled = False
        Me.btnCancel.Location = New System.Drawing.Point(120, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnDownload
        '
        Me.btnDownload.Enabled = False
        Me.btnDownload.Location = New System.Drawing.Point(39, 7)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(75, 23)
        Me.btnDownload.TabIndex = 2
        Me.btnDownload.Text = "Download"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'lvSoldList
        '
        Me.lvSoldList.AllowColumnReorder = True
        Me.lvSoldList.CheckBoxes = True
        Me.lvSoldList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvSoldList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvSoldList.FullRowSelect = True
        Me.lvSoldList.Location = New System.Drawing.Point(0, 0)
        Me.lvSoldList.Name = "lvSoldList"
        Me.lvSoldList.Size = New System.Drawing.Size(765, 369)
        Me.lvSoldList.TabIndex = 3
        Me.lvSoldList.UseCompatibleStateImageBehavior = False
        Me.lvSoldList.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Item ID"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Title"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Category"
        '
        'lblSoldSell
        '
        Me.lblSoldSell.AutoSize = True
        Me.lblSoldSell.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSoldSell.Location = New System.Drawing.Point(69, 31)
        Me.lblSoldSell.Name = "lblSoldSell"
        Me.lblSoldSell.Size = New System.Drawing.Size(120, 20)
        Me.lblSoldSell.TabIndex = 5
        Me.lblSoldSell.Text = "Sold Item List"
        '
        'cboPeriod
        '
        Me.cboPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPeriod.Enabled = False
        Me.cboPeriod.FormattingEnabled = True
        Me.cboPeriod.Location = New System.Drawing.Point(635, 33)
        Me.cboPeriod.Name = "cboPeriod"
        Me.cboPeriod.Size = New System.Drawing.Size(121, 21)
        Me.cboPeriod.TabIndex = 7
        '
        'lblPeriod
        '
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Location = New System.Drawing.Point(586, 36)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.Size = New System.Drawing.Size(43, 13)
        Me.lblPeriod.TabIndex = 8
        Me.lblPeriod.Text = "Period: "
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslNumberOfItem, Me.ToolStripStatusLabel1, Me.tsslProgress, Me.tspbProgress, Me.tsslStopload})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 471)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(765, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsslNumberOfItem
        '
        Me.tsslNumberOfItem.AutoSize = False
        Me.tsslNumberOfItem.Name = "tsslNumberOfItem"
        Me.tsslNumberOfItem.Size = New System.Drawing.Size(150, 17)
        Me.tsslNumberOfItem.Text = "Selected Items"
        Me.tsslNumberOfItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(14, 17)
        Me.ToolStripStatusLabel1.Text = "| "
        '
        'tsslProgress
        '
        Me.tsslProgress.Name = "tsslProgress"
        Me.tsslProgress.Size = New System.Drawing.Size(72, 17)
        Me.tsslProgress.Text = "Loading items"
        '
        'tspbProgress
        '
        Me.tspbProgress.Name = "tspbProgress"
        Me.tspbProgress.Size = New System.Drawing.Size(200, 16)
        '
        'tsslStopload
        '
        Me.tsslStopload.IsLink = True
        Me.tsslStopload.Name = "tsslStopload"
        Me.tsslStopload.Size = New System.Drawing.Size(66, 17)
        Me.tsslStopload.Text = "Stop loading"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(10, 11)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(70, 17)
        Me.CheckBox1.TabIndex = 10
        Me.CheckBox1.Text = "Select All"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'picSold
        '
        Me.picSold.Image = CType(resources.GetObject("picSold.Image"), System.Drawing.Image)
        Me.picSold.Location = New System.Drawing.Point(11, 6)
        Me.picSold.Name = "picSold"
        Me.picSold.Size = New System.Drawing.Size(52, 45)
        Me.picSold.TabIndex = 11
        Me.picSold.TabStop = False
        '
        'picSelling
        '
        Me.picSelling.Image = CType(resources.GetObject("picSelling.Image"), System.Drawing.Image)
        Me.picSelling.Location = New System.Drawing.Point(11, 6)
        Me.picSelling.Name = "picSelling"
        Me.picSelling.Size = New System.Drawing.Size(52, 45)
        Me.picSelling.TabIndex = 12
        Me.picSelling.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.CheckBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(765, 34)
        Me.Panel2.TabIndex = 14
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnDownload)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(565, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 34)
        Me.Panel1.TabIndex = 11
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboDownloaded)
        Me.SplitContainer1.Panel1.Controls.Add(Me.picUnsold)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPeriod)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblSoldSell)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cboPeriod)
        Me.SplitContainer1.Panel1.Controls.Add(Me.picSold)
        Me.SplitContainer1.Panel1.Controls.Add(Me.picSelling)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(765, 471)
        Me.SplitContainer1.SplitterDistance = 60
        Me.SplitContainer1.TabIndex = 15
        '
        'cboDownloaded
        '
        Me.cboDownloaded.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDownloaded.FormattingEnabled = True
        Me.cboDownloaded.Items.AddRange(New Object() {"View downloaded items only", "View NOT downloaded items only"})
        Me.cboDownloaded.Location = New System.Drawing.Point(377, 33)
        Me.cboDownloaded.Name = "cboDownloaded"
        Me.cboDownloaded.Size = New System.Drawing.Size(188, 21)
        Me.cboDownloaded.TabIndex = 15
        '
        'picUnsold
        '
        Me.picUnsold.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picUnsold.Image = CType(resources.GetObject("picUnsold.Image"), System.Drawing.Image)
        Me.picUnsold.Location = New System.Drawing.Point(11, 6)
        Me.picUnsold.Name = "picUnsold"
        Me.picUnsold.Size = New System.Drawing.Size(52, 45)
        Me.picUnsold.TabIndex = 13
        Me.picUnsold.TabStop = False
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.IsSplitterFixed = True
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.lvSoldList)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer2.Size = New System.Drawing.Size(765, 407)
        Me.SplitContainer2.SplitterDistance = 369
        Me.SplitContainer2.TabIndex = 15
        '
        'frmSelectDownloadItemIDs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(765, 493)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectDownloadItemIDs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Download TorviVio Listings"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.picSold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSelling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.picUnsold, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDownload As System.Windows.Forms.Button
    Friend WithEvents lvSoldList As System.Windows.Forms.ListView
    Friend WithEvents lblSoldSell As System.Windows.Forms.Label
    Friend WithEvents cboPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslNumberOfItem As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents tsslProgress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspbProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents picSold As System.Windows.Forms.PictureBox
    Friend WithEvents tsslStopload As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents picSelling As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents picUnsold As System.Windows.Forms.PictureBox
    Friend WithEvents cboDownloaded As System.Windows.Forms.ComboBox
End Class
