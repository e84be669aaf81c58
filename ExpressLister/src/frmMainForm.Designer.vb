<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromEBayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromTorviVioToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HowDoIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnAL As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lvItemContainer As System.Windows.Forms.ListView
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents dgOverView As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents lvActLog As System.Windows.Forms.ListView
    Friend WithEvents btnIWU As System.Windows.Forms.Button
    Friend WithEvents tvItemMan As System.Windows.Forms.TreeView
    Friend WithEvents btnIE As System.Windows.Forms.Button
    Friend WithEvents ctxMnuTv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ChangeLoginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnAction As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnAddItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCopyItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPasteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnDeleteItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnCutItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnPreviewItem As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btnInternetExplorer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirefoxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChooseABrowserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnAddToUpload As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TurnOffAutoUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ctxMnuDGV As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewItemToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PreviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AddToUploadListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InternetExplorerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirefoxToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChooseABrowserToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LoadTestDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CutToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupDataToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecoverBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FindToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupReminderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctxMnuActLog As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EmptyActivityLogToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ExportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CtxMnuStripUpload As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EmptyUploadListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CtxMnuStripUploaded As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RenewItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenewAllItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EmptyUploadedListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CtxMnuStripRecycle As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestoreItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestoreAllItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EmptyRecycleBinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ExpressListerV1xxToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpressListerVer20ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PreviewToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InternetExplorerToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FirefoxToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChooseAWebBrowserToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbActivationType As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AllItemsToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SelectedItemsToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbUpload As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SelectedItemsToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllItemsToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents lblMinorVer As System.Windows.Forms.Label
    Friend WithEvents lblMajorVer As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RestoreBackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents ViewLiveItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TorviVioLinksToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpressListerForumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LatestNewsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpressListerFAQsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContactTorvivioToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbScheduleStartTime As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DuplicateItemsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DuplicateItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VShopManagerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromTorviVioOnlineListingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SellingItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SoldItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ByItemIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnsoldItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XMLFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllItemsToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedItemsToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToCSVFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllItemsToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedItemsToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToXMLFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllItemsToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedItemsToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToCSVFileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllItemsToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectedItemsToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ChangePasswordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EntireDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EntireDatabaseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageMissingItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PasteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator38 As System.Windows.Forms.ToolStripSeparator

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Items To Upload")
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Uploaded Items")
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("Recycle Bin")
        Dim ColumnHeader1 As System.Windows.Forms.ColumnHeader = New System.Windows.Forms.ColumnHeader
        Dim ColumnHeader2 As System.Windows.Forms.ColumnHeader = New System.Windows.Forms.ColumnHeader
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FromEBayToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FromTorviVioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HowDoIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnAL = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lvItemContainer = New System.Windows.Forms.ListView
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.dgOverView = New System.Windows.Forms.DataGridView
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip
        Me.lvActLog = New System.Windows.Forms.ListView
        Me.btnIWU = New System.Windows.Forms.Button
        Me.tvItemMan = New System.Windows.Forms.TreeView
        Me.btnIE = New System.Windows.Forms.Button
        Me.ctxMnuTv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ChangeLoginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnAction = New System.Windows.Forms.ToolStripDropDownButton
        Me.btnAddItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnEditItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnCopyItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnPasteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btnDeleteItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnCutItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnPreviewItem = New System.Windows.Forms.ToolStripDropDownButton
        Me.btnInternetExplorer = New System.Windows.Forms.ToolStripMenuItem
        Me.FirefoxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ChooseABrowserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.btnAddToUpload = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.TurnOffAutoUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ctxMnuDGV = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewItemToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.EditItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.PreviewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.AddToUploadListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.InternetExplorerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FirefoxToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.ChooseABrowserToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.LoadTestDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.CutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.BackupDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackupDataToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.RecoverBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.FindToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ReplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.BackupReminderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.ctxMnuActLog = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.EmptyActivityLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ExportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.CtxMnuStripUpload = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.EmptyUploadListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CtxMnuStripUploaded = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RenewItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RenewAllItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.EmptyUploadedListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CtxMnuStripRecycle = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestoreItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RestoreAllItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.EmptyRecycleBinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.QuickViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ExpressListerV1xxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpressListerVer20ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.PreviewToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.InternetExplorerToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.FirefoxToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.ChooseAWebBrowserToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbActivationType = New System.Windows.Forms.ToolStripComboBox
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.AllItemsToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SelectedItemsToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbUpload = New System.Windows.Forms.ToolStripDropDownButton
        Me.SelectedItemsToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.AllItemsToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.lblPath = New System.Windows.Forms.Label
        Me.lblMinorVer = New System.Windows.Forms.Label
        Me.lblMajorVer = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RestoreBackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton
        Me.ViewLiveItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TorviVioLinksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpressListerForumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LatestNewsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExpressListerFAQsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ContactTorvivioToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.EditIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbScheduleStartTime = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DuplicateItemsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DuplicateItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VShopManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FromTorviVioOnlineListingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SellingItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SoldItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.ByItemIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UnsoldItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.XMLFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllItemsToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedItemsToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToCSVFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllItemsToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedItemsToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToXMLFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllItemsToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedItemsToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToCSVFileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.AllItemsToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.SelectedItemsToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator
        Me.ChangePasswordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator
        Me.EntireDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator
        Me.EntireDatabaseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator
        Me.ImageMissingItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator
        Me.CutToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PasteToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.toolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgOverView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.ctxMnuTv.SuspendLayout()
        Me.ctxMnuDGV.SuspendLayout()
        Me.ctxMnuActLog.SuspendLayout()
        Me.CtxMnuStripUpload.SuspendLayout()
        Me.CtxMnuStripUploaded.SuspendLayout()
        Me.CtxMnuStripRecycle.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewItemToolStripMenuItem, Me.ToolStripSeparator1, Me.ImportItemsToolStripMenuItem, Me.ExportToolStripMenuItem, Me.ToolStripSeparator3, Me.BackupDataToolStripMenuItem, Me.RecoverBackupToolStripMenuItem, Me.ToolStripSeparator32, Me.ChangeLoginToolStripMenuItem, Me.ChangePasswordToolStripMenuItem, Me.ToolStripSeparator33, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewItemToolStripMenuItem
        '
        Me.NewItemToolStripMenuItem.Name = "NewItemToolStripMenuItem"
        Me.NewItemToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.NewItemToolStripMenuItem.Text = "&New Item"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(173, 6)
        '
        'ImportItemsToolStripMenuItem
        '
        Me.ImportItemsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FromEBayToolStripMenuItem, Me.FromTorviVioToolStripMenuItem, Me.FromTorviVioOnlineListingsToolStripMenuItem})
        Me.ImportItemsToolStripMenuItem.Name = "ImportItemsToolStripMenuItem"
        Me.ImportItemsToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ImportItemsToolStripMenuItem.Text = "&Import Items"
        '
        'FromEBayToolStripMenuItem
        '
        Me.FromEBayToolStripMenuItem.Name = "FromEBayToolStripMenuItem"
        Me.FromEBayToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.FromEBayToolStripMenuItem.Text = "From eBay"
        '
        'FromTorviVioToolStripMenuItem
        '
        Me.FromTorviVioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpressListerV1xxToolStripMenuItem, Me.ExpressListerVer20ToolStripMenuItem})
        Me.FromTorviVioToolStripMenuItem.Name = "FromTorviVioToolStripMenuItem"
        Me.FromTorviVioToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.FromTorviVioToolStripMenuItem.Text = "From TorviVio"
        '
        'ExpressListerV1xxToolStripMenuItem
        '
        Me.ExpressListerV1xxToolStripMenuItem.Name = "ExpressListerV1xxToolStripMenuItem"
        Me.ExpressListerV1xxToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ExpressListerV1xxToolStripMenuItem.Text = "Express Lister 1.xx"
        '
        'ExpressListerVer20ToolStripMenuItem
        '
        Me.ExpressListerVer20ToolStripMenuItem.Name = "ExpressListerVer20ToolStripMenuItem"
        Me.ExpressListerVer20ToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ExpressListerVer20ToolStripMenuItem.Text = "Express Lister Ver 2.0"
        '
        'FromTorviVioOnlineListingsToolStripMenuItem
        '
        Me.FromTorviVioOnlineListingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SellingItemsToolStripMenuItem, Me.SoldItemsToolStripMenuItem, Me.UnsoldItemsToolStripMenuItem, Me.ToolStripSeparator28, Me.ByItemIDToolStripMenuItem})
        Me.FromTorviVioOnlineListingsToolStripMenuItem.Name = "FromTorviVioOnlineListingsToolStripMenuItem"
        Me.FromTorviVioOnlineListingsToolStripMenuItem.Size = New System.Drawing.Size(253, 22)
        Me.FromTorviVioOnlineListingsToolStripMenuItem.Text = "From TorviVio Online Listings"
        '
        'SellingItemsToolStripMenuItem
        '
        Me.SellingItemsToolStripMenuItem.Name = "SellingItemsToolStripMenuItem"
        Me.SellingItemsToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.SellingItemsToolStripMenuItem.Text = "Selling Items"
        '
        'SoldItemsToolStripMenuItem
        '
        Me.SoldItemsToolStripMenuItem.Name = "SoldItemsToolStripMenuItem"
        Me.SoldItemsToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.SoldItemsToolStripMenuItem.Text = "Sold Items"
        '
        'UnsoldItemsToolStripMenuItem
        '
        Me.UnsoldItemsToolStripMenuItem.Name = "UnsoldItemsToolStripMenuItem"
        Me.UnsoldItemsToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.UnsoldItemsToolStripMenuItem.Text = "Unsold Items"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(138, 6)
        '
        'ByItemIDToolStripMenuItem
        '
        Me.ByItemIDToolStripMenuItem.Name = "ByItemIDToolStripMenuItem"
        Me.ByItemIDToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.ByItemIDToolStripMenuItem.Text = "By Item ID..."
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToXMLFileToolStripMenuItem, Me.ToCSVFileToolStripMenuItem1})
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ExportToolStripMenuItem.Text = "E&xport"
        '
        'ToXMLFileToolStripMenuItem
        '
        Me.ToXMLFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllItemsToolStripMenuItem6, Me.SelectedItemsToolStripMenuItem6})
        Me.ToXMLFileToolStripMenuItem.Name = "ToXMLFileToolStripMenuItem"
        Me.ToXMLFileToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.ToXMLFileToolStripMenuItem.Text = "To XML File"
        '
        'AllItemsToolStripMenuItem6
        '
        Me.AllItemsToolStripMenuItem6.Name = "AllItemsToolStripMenuItem6"
        Me.AllItemsToolStripMenuItem6.Size = New System.Drawing.Size(148, 22)
        Me.AllItemsToolStripMenuItem6.Text = "All Items"
        '
        'SelectedItemsToolStripMenuItem6
        '
        Me.SelectedItemsToolStripMenuItem6.Name = "SelectedItemsToolStripMenuItem6"
        Me.SelectedItemsToolStripMenuItem6.Size = New System.Drawing.Size(148, 22)
        Me.SelectedItemsToolStripMenuItem6.Text = "Selected Items"
        '
        'ToCSVFileToolStripMenuItem1
        '
        Me.ToCSVFileToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllItemsToolStripMenuItem7, Me.SelectedItemsToolStripMenuItem7})
        Me.ToCSVFileToolStripMenuItem1.Name = "ToCSVFileToolStripMenuItem1"
        Me.ToCSVFileToolStripMenuItem1.Size = New System.Drawing.Size(127, 22)
        Me.ToCSVFileToolStripMenuItem1.Text = "To CSV File"
        '
        'AllItemsToolStripMenuItem7
        '
        Me.AllItemsToolStripMenuItem7.Name = "AllItemsToolStripMenuItem7"
        Me.AllItemsToolStripMenuItem7.Size = New System.Drawing.Size(148, 22)
        Me.AllItemsToolStripMenuItem7.Text = "All Items"
        '
        'SelectedItemsToolStripMenuItem7
        '
        Me.SelectedItemsToolStripMenuItem7.Name = "SelectedItemsToolStripMenuItem7"
        Me.SelectedItemsToolStripMenuItem7.Size = New System.Drawing.Size(148, 22)
        Me.SelectedItemsToolStripMenuItem7.Text = "Selected Items"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(173, 6)
        '
        'BackupDataToolStripMenuItem
        '
        Me.BackupDataToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EntireDatabaseToolStripMenuItem})
        Me.BackupDataToolStripMenuItem.Name = "BackupDataToolStripMenuItem"
        Me.BackupDataToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.BackupDataToolStripMenuItem.Text = "&Backup Data"
        '
        'EntireDatabaseToolStripMenuItem
        '
        Me.EntireDatabaseToolStripMenuItem.Name = "EntireDatabaseToolStripMenuItem"
        Me.EntireDatabaseToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.EntireDatabaseToolStripMenuItem.Text = "Entire Database..."
        '
        'RecoverBackupToolStripMenuItem
        '
        Me.RecoverBackupToolStripMenuItem.Name = "RecoverBackupToolStripMenuItem"
        Me.RecoverBackupToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.RecoverBackupToolStripMenuItem.Text = "&Recover Backup..."
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(173, 6)
        '
        'ChangeLoginToolStripMenuItem
        '
        Me.ChangeLoginToolStripMenuItem.Name = "ChangeLoginToolStripMenuItem"
        Me.ChangeLoginToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ChangeLoginToolStripMenuItem.Text = "Change &Login..."
        '
        'ChangePasswordToolStripMenuItem
        '
        Me.ChangePasswordToolStripMenuItem.Name = "ChangePasswordToolStripMenuItem"
        Me.ChangePasswordToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ChangePasswordToolStripMenuItem.Text = "Change &Password..."
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(173, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem1, Me.CopyToolStripMenuItem1, Me.PasteToolStripMenuItem1, Me.ToolStripSeparator14, Me.EditToolStripMenuItem1, Me.DeleteToolStripMenuItem2, Me.ToolStripSeparator17, Me.FindToolStripMenuItem, Me.ReplaceToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'CutToolStripMenuItem1
        '
        Me.CutToolStripMenuItem1.Name = "CutToolStripMenuItem1"
        Me.CutToolStripMenuItem1.Size = New System.Drawing.Size(120, 22)
        Me.CutToolStripMenuItem1.Text = "Cu&t"
        '
        'CopyToolStripMenuItem1
        '
        Me.CopyToolStripMenuItem1.Name = "CopyToolStripMenuItem1"
        Me.CopyToolStripMenuItem1.Size = New System.Drawing.Size(120, 22)
        Me.CopyToolStripMenuItem1.Text = "&Copy"
        '
        'PasteToolStripMenuItem1
        '
        Me.PasteToolStripMenuItem1.Enabled = False
        Me.PasteToolStripMenuItem1.Name = "PasteToolStripMenuItem1"
        Me.PasteToolStripMenuItem1.Size = New System.Drawing.Size(120, 22)
        Me.PasteToolStripMenuItem1.Text = "&Paste"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(117, 6)
        '
        'EditToolStripMenuItem1
        '
        Me.EditToolStripMenuItem1.Name = "EditToolStripMenuItem1"
        Me.EditToolStripMenuItem1.Size = New System.Drawing.Size(120, 22)
        Me.EditToolStripMenuItem1.Text = "&Edit"
        '
        'DeleteToolStripMenuItem2
        '
        Me.DeleteToolStripMenuItem2.Name = "DeleteToolStripMenuItem2"
        Me.DeleteToolStripMenuItem2.Size = New System.Drawing.Size(120, 22)
        Me.DeleteToolStripMenuItem2.Text = "&Delete"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(117, 6)
        '
        'FindToolStripMenuItem
        '
        Me.FindToolStripMenuItem.Name = "FindToolStripMenuItem"
        Me.FindToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.FindToolStripMenuItem.Text = "&Find..."
        '
        'ReplaceToolStripMenuItem
        '
        Me.ReplaceToolStripMenuItem.Name = "ReplaceToolStripMenuItem"
        Me.ReplaceToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.ReplaceToolStripMenuItem.Text = "&Replace..."
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuickViewToolStripMenuItem, Me.ToolStripSeparator34, Me.PreviewToolStripMenuItem2})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.ViewToolStripMenuItem.Text = "&View"
        '
        'QuickViewToolStripMenuItem
        '
        Me.QuickViewToolStripMenuItem.Name = "QuickViewToolStripMenuItem"
        Me.QuickViewToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.QuickViewToolStripMenuItem.Text = "&Quick View"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(117, 6)
        '
        'PreviewToolStripMenuItem2
        '
        Me.PreviewToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InternetExplorerToolStripMenuItem2, Me.FirefoxToolStripMenuItem3, Me.ToolStripSeparator22, Me.ChooseAWebBrowserToolStripMenuItem1})
        Me.PreviewToolStripMenuItem2.Name = "PreviewToolStripMenuItem2"
        Me.PreviewToolStripMenuItem2.Size = New System.Drawing.Size(120, 22)
        Me.PreviewToolStripMenuItem2.Text = "&Preview"
        '
        'InternetExplorerToolStripMenuItem2
        '
        Me.InternetExplorerToolStripMenuItem2.Name = "InternetExplorerToolStripMenuItem2"
        Me.InternetExplorerToolStripMenuItem2.Size = New System.Drawing.Size(211, 22)
        Me.InternetExplorerToolStripMenuItem2.Text = "Internet Explorer"
        '
        'FirefoxToolStripMenuItem3
        '
        Me.FirefoxToolStripMenuItem3.Name = "FirefoxToolStripMenuItem3"
        Me.FirefoxToolStripMenuItem3.Size = New System.Drawing.Size(211, 22)
        Me.FirefoxToolStripMenuItem3.Text = "Firefox"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(208, 6)
        '
        'ChooseAWebBrowserToolStripMenuItem1
        '
        Me.ChooseAWebBrowserToolStripMenuItem1.Name = "ChooseAWebBrowserToolStripMenuItem1"
        Me.ChooseAWebBrowserToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.ChooseAWebBrowserToolStripMenuItem1.Text = "Choose A Web Browser..."
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.ToolStripSeparator29, Me.ToolStripMenuItem1, Me.DuplicateItemsToolStripMenuItem, Me.VShopManagerToolStripMenuItem, Me.ToolStripSeparator30, Me.ReportToolStripMenuItem, Me.ImageMissingItemsToolStripMenuItem, Me.ToolStripSeparator31, Me.BackupDataToolStripMenuItem1, Me.RestoreBackupToolStripMenuItem, Me.ToolStripSeparator13, Me.LoadTestDataToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.ToolsToolStripMenuItem.Text = "&Tools"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TurnOffAutoUpdateToolStripMenuItem, Me.BackupReminderToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.OptionsToolStripMenuItem.Text = "&Options"
        '
        'TurnOffAutoUpdateToolStripMenuItem
        '
        Me.TurnOffAutoUpdateToolStripMenuItem.Name = "TurnOffAutoUpdateToolStripMenuItem"
        Me.TurnOffAutoUpdateToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.TurnOffAutoUpdateToolStripMenuItem.Text = "Turn Off Auto Update"
        '
        'BackupReminderToolStripMenuItem
        '
        Me.BackupReminderToolStripMenuItem.Name = "BackupReminderToolStripMenuItem"
        Me.BackupReminderToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.BackupReminderToolStripMenuItem.Text = "Backup Reminder"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(215, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(218, 22)
        Me.ToolStripMenuItem1.Text = "Match eBay Categories..."
        '
        'DuplicateItemsToolStripMenuItem
        '
        Me.DuplicateItemsToolStripMenuItem.Name = "DuplicateItemsToolStripMenuItem"
        Me.DuplicateItemsToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DuplicateItemsToolStripMenuItem.Text = "Duplicate Items..."
        '
        'VShopManagerToolStripMenuItem
        '
        Me.VShopManagerToolStripMenuItem.Name = "VShopManagerToolStripMenuItem"
        Me.VShopManagerToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.VShopManagerToolStripMenuItem.Text = "vShop Manager..."
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(215, 6)
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ReportToolStripMenuItem.Text = "&Report..."
        '
        'ImageMissingItemsToolStripMenuItem
        '
        Me.ImageMissingItemsToolStripMenuItem.Name = "ImageMissingItemsToolStripMenuItem"
        Me.ImageMissingItemsToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ImageMissingItemsToolStripMenuItem.Text = "Image Missing Items..."
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(215, 6)
        '
        'BackupDataToolStripMenuItem1
        '
        Me.BackupDataToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EntireDatabaseToolStripMenuItem1})
        Me.BackupDataToolStripMenuItem1.Name = "BackupDataToolStripMenuItem1"
        Me.BackupDataToolStripMenuItem1.Size = New System.Drawing.Size(218, 22)
        Me.BackupDataToolStripMenuItem1.Text = "&Backup Data"
        '
        'EntireDatabaseToolStripMenuItem1
        '
        Me.EntireDatabaseToolStripMenuItem1.Name = "EntireDatabaseToolStripMenuItem1"
        Me.EntireDatabaseToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.EntireDatabaseToolStripMenuItem1.Text = "Entire Database..."
        '
        'RestoreBackupToolStripMenuItem
        '
        Me.RestoreBackupToolStripMenuItem.Name = "RestoreBackupToolStripMenuItem"
        Me.RestoreBackupToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.RestoreBackupToolStripMenuItem.Text = "Re&store Backup..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(215, 6)
        '
        'LoadTestDataToolStripMenuItem
        '
        Me.LoadTestDataToolStripMenuItem.Name = "LoadTestDataToolStripMenuItem"
        Me.LoadTestDataToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.LoadTestDataToolStripMenuItem.Text = "Load Test Data"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HowDoIToolStripMenuItem, Me.TorviVioLinksToolStripMenuItem, Me.ToolStripSeparator16, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'HowDoIToolStripMenuItem
        '
        Me.HowDoIToolStripMenuItem.Name = "HowDoIToolStripMenuItem"
        Me.HowDoIToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.HowDoIToolStripMenuItem.Text = "&How Do I..."
        '
        'TorviVioLinksToolStripMenuItem
        '
        Me.TorviVioLinksToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpressListerForumToolStripMenuItem, Me.LatestNewsToolStripMenuItem, Me.ExpressListerFAQsToolStripMenuItem, Me.ContactTorvivioToolStripMenuItem1})
        Me.TorviVioLinksToolStripMenuItem.Name = "TorviVioLinksToolStripMenuItem"
        Me.TorviVioLinksToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.TorviVioLinksToolStripMenuItem.Text = "TorviVio &Links"
        '
        'ExpressListerForumToolStripMenuItem
        '
        Me.ExpressListerForumToolStripMenuItem.Name = "ExpressListerForumToolStripMenuItem"
        Me.ExpressListerForumToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ExpressListerForumToolStripMenuItem.Text = "Express Lister Forum"
        '
        'LatestNewsToolStripMenuItem
        '
        Me.LatestNewsToolStripMenuItem.Name = "LatestNewsToolStripMenuItem"
        Me.LatestNewsToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.LatestNewsToolStripMenuItem.Text = "Latest News"
        '
        'ExpressListerFAQsToolStripMenuItem
        '
        Me.ExpressListerFAQsToolStripMenuItem.Name = "ExpressListerFAQsToolStripMenuItem"
        Me.ExpressListerFAQsToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ExpressListerFAQsToolStripMenuItem.Text = "Express Lister FAQs"
        '
        'ContactTorvivioToolStripMenuItem1
        '
        Me.ContactTorvivioToolStripMenuItem1.Name = "ContactTorvivioToolStripMenuItem1"
        Me.ContactTorvivioToolStripMenuItem1.Size = New System.Drawing.Size(190, 22)
        Me.ContactTorvivioToolStripMenuItem1.Text = "Contact TorviVio"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(145, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.AboutToolStripMenuItem.Text = "&About..."
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.toolStripSeparator37, Me.CutToolStripButton, Me.CopyToolStripButton, Me.PasteToolStripButton, Me.toolStripSeparator38, Me.btnAction, Me.toolStripSeparator, Me.btnPreviewItem, Me.ToolStripSeparator7, Me.btnAddToUpload, Me.ToolStripSeparator27, Me.tsbSearch})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1000, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(28, 22)
        Me.NewToolStripButton.Text = "&New"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(34, 22)
        Me.SaveToolStripButton.Text = "&Save"
        '
        'toolStripSeparator37
        '
        Me.toolStripSeparator37.Name = "toolStripSeparator37"
        Me.toolStripSeparator37.Size = New System.Drawing.Size(6, 25)
        '
        'CutToolStripButton
        '
        Me.CutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CutToolStripButton.Name = "CutToolStripButton"
        Me.CutToolStripButton.Size = New System.Drawing.Size(28, 22)
        Me.CutToolStripButton.Text = "C&ut"
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Size = New System.Drawing.Size(34, 22)
        Me.CopyToolStripButton.Text = "&Copy"
        '
        'PasteToolStripButton
        '
        Me.PasteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.PasteToolStripButton.Name = "PasteToolStripButton"
        Me.PasteToolStripButton.Size = New System.Drawing.Size(40, 22)
        Me.PasteToolStripButton.Text = "&Paste"
        '
        'toolStripSeparator38
        '
        Me.toolStripSeparator38.Name = "toolStripSeparator38"
        Me.toolStripSeparator38.Size = New System.Drawing.Size(6, 25)
        '
        'btnAction
        '
        Me.btnAction.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnAddItem, Me.ToolStripSeparator4, Me.btnEditItem, Me.btnCutItem, Me.btnCopyItem, Me.btnPasteItem, Me.ToolStripSeparator5, Me.btnDeleteItem})
        Me.btnAction.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnAction.Name = "btnAction"
        Me.btnAction.Size = New System.Drawing.Size(59, 22)
        Me.btnAction.Text = "Action"
        '
        'btnAddItem
        '
        Me.btnAddItem.Name = "btnAddItem"
        Me.btnAddItem.Size = New System.Drawing.Size(127, 22)
        Me.btnAddItem.Text = "Add Item"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(124, 6)
        '
        'btnEditItem
        '
        Me.btnEditItem.Name = "btnEditItem"
        Me.btnEditItem.Size = New System.Drawing.Size(127, 22)
        Me.btnEditItem.Text = "Edit Item"
        '
        'btnCutItem
        '
        Me.btnCutItem.Name = "btnCutItem"
        Me.btnCutItem.Size = New System.Drawing.Size(127, 22)
        Me.btnCutItem.Text = "Cut Item"
        '
        'btnCopyItem
        '
        Me.btnCopyItem.Name = "btnCopyItem"
        Me.btnCopyItem.Size = New System.Drawing.Size(127, 22)
        Me.btnCopyItem.Text = "Copy Item"
        '
        'btnPasteItem
        '
        Me.btnPasteItem.Enabled = False
        Me.btnPasteItem.Name = "btnPasteItem"
        Me.btnPasteItem.Size = New System.Drawing.Size(127, 22)
        Me.btnPasteItem.Text = "Paste Item"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(124, 6)
        '
        'btnDeleteItem
        '
        Me.btnDeleteItem.Name = "btnDeleteItem"
        Me.btnDeleteItem.Size = New System.Drawing.Size(127, 22)
        Me.btnDeleteItem.Text = "Delete Item"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'btnPreviewItem
        '
        Me.btnPreviewItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnInternetExplorer, Me.FirefoxToolStripMenuItem, Me.ToolStripSeparator6, Me.ChooseABrowserToolStripMenuItem})
        Me.btnPreviewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnPreviewItem.Name = "btnPreviewItem"
        Me.btnPreviewItem.Size = New System.Drawing.Size(95, 22)
        Me.btnPreviewItem.Text = "Preview Item"
        '
        'btnInternetExplorer
        '
        Me.btnInternetExplorer.Name = "btnInternetExplorer"
        Me.btnInternetExplorer.Size = New System.Drawing.Size(183, 22)
        Me.btnInternetExplorer.Text = "Internet Explorer"
        '
        'FirefoxToolStripMenuItem
        '
        Me.FirefoxToolStripMenuItem.Name = "FirefoxToolStripMenuItem"
        Me.FirefoxToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.FirefoxToolStripMenuItem.Text = "Firefox"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(180, 6)
        '
        'ChooseABrowserToolStripMenuItem
        '
        Me.ChooseABrowserToolStripMenuItem.Name = "ChooseABrowserToolStripMenuItem"
        Me.ChooseABrowserToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ChooseABrowserToolStripMenuItem.Text = "Choose A Browser..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'btnAddToUpload
        '
        Me.btnAddToUpload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnAddToUpload.Name = "btnAddToUpload"
        Me.btnAddToUpload.Size = New System.Drawing.Size(118, 22)
        Me.btnAddToUpload.Text = "Add To Upload List"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(6, 25)
        '
        'tsbSearch
        '
        Me.tsbSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(46, 22)
        Me.tsbSearch.Text = "Search"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 49)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Splitter1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Splitter2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1000, 609)
        Me.SplitContainer1.SplitterDistance = 230
        Me.SplitContainer1.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tvItemMan)
        Me.Panel1.Controls.Add(Me.btnIE)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(230, 353)
        Me.Panel1.TabIndex = 0
        '
        'btnIE
        '
        Me.btnIE.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnIE.Location = New System.Drawing.Point(0, 0)
        Me.btnIE.Name = "btnIE"
        Me.btnIE.Size = New System.Drawing.Size(230, 23)
        Me.btnIE.TabIndex = 0
        Me.btnIE.Text = "Item Explorer"
        Me.btnIE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnIE.UseVisualStyleBackColor = True
        '
        'tvItemMan
        '
        Me.tvItemMan.AllowDrop = True
        Me.tvItemMan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvItemMan.LabelEdit = False
        Me.tvItemMan.Location = New System.Drawing.Point(0, 23)
        Me.tvItemMan.Name = "tvItemMan"
        Me.tvItemMan.Size = New System.Drawing.Size(230, 330)
        Me.tvItemMan.TabIndex = 1
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 353)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(230, 3)
        Me.Splitter1.TabIndex = 1
        Me.Splitter1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lvItemContainer)
        Me.Panel2.Controls.Add(Me.btnIWU)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 356)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(230, 90)
        Me.Panel2.TabIndex = 2
        '
        'btnIWU
        '
        Me.btnIWU.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnIWU.Location = New System.Drawing.Point(0, 0)
        Me.btnIWU.Name = "btnIWU"
        Me.btnIWU.Size = New System.Drawing.Size(230, 23)
        Me.btnIWU.TabIndex = 0
        Me.btnIWU.Text = "Items To Upload"
        Me.btnIWU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnIWU.UseVisualStyleBackColor = True
        '
        'lvItemContainer
        '
        Me.lvItemContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvItemContainer.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3})
        Me.lvItemContainer.Location = New System.Drawing.Point(0, 23)
        Me.lvItemContainer.MultiSelect = False
        Me.lvItemContainer.Name = "lvItemContainer"
        Me.lvItemContainer.Size = New System.Drawing.Size(230, 67)
        Me.lvItemContainer.TabIndex = 1
        Me.lvItemContainer.UseCompatibleStateImageBehavior = False
        Me.lvItemContainer.View = System.Windows.Forms.View.List
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter2.Location = New System.Drawing.Point(0, 446)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(230, 3)
        Me.Splitter2.TabIndex = 3
        Me.Splitter2.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lvActLog)
        Me.Panel3.Controls.Add(Me.btnAL)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 449)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(230, 160)
        Me.Panel3.TabIndex = 4
        '
        'btnAL
        '
        Me.btnAL.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnAL.Location = New System.Drawing.Point(0, 0)
        Me.btnAL.Name = "btnAL"
        Me.btnAL.Size = New System.Drawing.Size(230, 23)
        Me.btnAL.TabIndex = 0
        Me.btnAL.Text = "Activity Log"
        Me.btnAL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAL.UseVisualStyleBackColor = True
        '
        'lvActLog
        '
        Me.lvActLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {ColumnHeader1, ColumnHeader2})
        Me.lvActLog.ContextMenuStrip = Me.ctxMnuActLog
        Me.lvActLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvActLog.FullRowSelect = True
        Me.lvActLog.Location = New System.Drawing.Point(0, 23)
        Me.lvActLog.Name = "lvActLog"
        Me.lvActLog.Size = New System.Drawing.Size(230, 137)
        Me.lvActLog.TabIndex = 1
        Me.lvActLog.UseCompatibleStateImageBehavior = False
        Me.lvActLog.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        ColumnHeader1.Text = "Date"
        ColumnHeader1.Width = 110
        '
        'ColumnHeader2
        '
        ColumnHeader2.Text = "Action"
        ColumnHeader2.Width = 200
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgOverView)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblMajorVer)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblMinorVer)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblPath)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStrip2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.PictureBox1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer2.Panel2.Controls.Add(Me.TextBox1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.TextBox3)
        Me.SplitContainer2.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer2.Panel2.Controls.Add(Me.TextBox4)
        Me.SplitContainer2.Panel2Collapsed = True
        Me.SplitContainer2.Size = New System.Drawing.Size(766, 609)
        Me.SplitContainer2.SplitterDistance = 440
        Me.SplitContainer2.TabIndex = 0
        '
        'dgOverView
        '
        Me.dgOverView.AllowUserToAddRows = False
        Me.dgOverView.AllowUserToDeleteRows = False
        Me.dgOverView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgOverView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgOverView.Location = New System.Drawing.Point(0, 45)
        Me.dgOverView.Name = "dgOverView"
        Me.dgOverView.ReadOnly = True
        Me.dgOverView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgOverView.Size = New System.Drawing.Size(766, 564)
        Me.dgOverView.TabIndex = 2
        '
        'lblMajorVer
        '
        Me.lblMajorVer.AutoSize = True
        Me.lblMajorVer.Location = New System.Drawing.Point(600, 28)
        Me.lblMajorVer.Name = "lblMajorVer"
        Me.lblMajorVer.Size = New System.Drawing.Size(13, 13)
        Me.lblMajorVer.TabIndex = 3
        Me.lblMajorVer.Text = "2"
        Me.lblMajorVer.Visible = False
        '
        'lblMinorVer
        '
        Me.lblMinorVer.AutoSize = True
        Me.lblMinorVer.Location = New System.Drawing.Point(640, 28)
        Me.lblMinorVer.Name = "lblMinorVer"
        Me.lblMinorVer.Size = New System.Drawing.Size(13, 13)
        Me.lblMinorVer.TabIndex = 4
        Me.lblMinorVer.Text = "0"
        Me.lblMinorVer.Visible = False
        '
        'lblPath
        '
        Me.lblPath.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPath.Location = New System.Drawing.Point(0, 25)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(766, 20)
        Me.lblPath.TabIndex = 1
        Me.lblPath.Text = "Current Folder:"
        Me.lblPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbUpload, Me.ToolStripSeparator23, Me.ToolStripDropDownButton1, Me.ToolStripSeparator24, Me.tsbActivationType, Me.ToolStripSeparator25, Me.tsbScheduleStartTime})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(766, 25)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsbUpload
        '
        Me.tsbUpload.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectedItemsToolStripMenuItem3, Me.AllItemsToolStripMenuItem3})
        Me.tsbUpload.Enabled = False
        Me.tsbUpload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbUpload.Name = "tsbUpload"
        Me.tsbUpload.Size = New System.Drawing.Size(59, 22)
        Me.tsbUpload.Text = "Upload"
        '
        'SelectedItemsToolStripMenuItem3
        '
        Me.SelectedItemsToolStripMenuItem3.Name = "SelectedItemsToolStripMenuItem3"
        Me.SelectedItemsToolStripMenuItem3.Size = New System.Drawing.Size(148, 22)
        Me.SelectedItemsToolStripMenuItem3.Text = "Selected Items"
        '
        'AllItemsToolStripMenuItem3
        '
        Me.AllItemsToolStripMenuItem3.Name = "AllItemsToolStripMenuItem3"
        Me.AllItemsToolStripMenuItem3.Size = New System.Drawing.Size(148, 22)
        Me.AllItemsToolStripMenuItem3.Text = "All Items"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectedItemsToolStripMenuItem2, Me.AllItemsToolStripMenuItem2})
        Me.ToolStripDropDownButton1.Enabled = False
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(107, 22)
        Me.ToolStripDropDownButton1.Text = "Calculate Fees"
        '
        'SelectedItemsToolStripMenuItem2
        '
        Me.SelectedItemsToolStripMenuItem2.Name = "SelectedItemsToolStripMenuItem2"
        Me.SelectedItemsToolStripMenuItem2.Size = New System.Drawing.Size(148, 22)
        Me.SelectedItemsToolStripMenuItem2.Text = "Selected Items"
        '
        'AllItemsToolStripMenuItem2
        '
        Me.AllItemsToolStripMenuItem2.Name = "AllItemsToolStripMenuItem2"
        Me.AllItemsToolStripMenuItem2.Size = New System.Drawing.Size(148, 22)
        Me.AllItemsToolStripMenuItem2.Text = "All Items"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(6, 25)
        '
        'tsbActivationType
        '
        Me.tsbActivationType.Enabled = False
        Me.tsbActivationType.Name = "tsbActivationType"
        Me.tsbActivationType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsbActivationType.Items.AddRange(New Object() {"Start As Soon As Possible", "Start At Scheduled Time"})
        Me.tsbActivationType.Size = New System.Drawing.Size(200, 25)
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 25)
        '
        'tsbScheduleStartTime
        '
        Me.tsbScheduleStartTime.Enabled = False
        Me.tsbScheduleStartTime.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbScheduleStartTime.Name = "tsbScheduleStartTime"
        Me.tsbScheduleStartTime.Size = New System.Drawing.Size(124, 22)
        Me.tsbScheduleStartTime.Text = "Schedule Start Time"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(120, 90)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(140, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Label2"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(200, 8)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(300, 20)
        Me.TextBox1.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(140, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Label3"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(200, 34)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(300, 20)
        Me.TextBox3.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(140, 63)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Label4"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(200, 60)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(300, 20)
        Me.TextBox4.TabIndex = 6
        '
        'ctxMnuTv
        '
        Me.ctxMnuTv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewFolderToolStripMenuItem, Me.ToolStripSeparator35, Me.RenameToolStripMenuItem, Me.DeleteToolStripMenuItem})
        Me.ctxMnuTv.Name = "ctxMnuTv"
        Me.ctxMnuTv.Size = New System.Drawing.Size(145, 76)
        '
        'NewFolderToolStripMenuItem
        '
        Me.NewFolderToolStripMenuItem.Name = "NewFolderToolStripMenuItem"
        Me.NewFolderToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.NewFolderToolStripMenuItem.Text = "New Folder..."
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(138, 6)
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ctxMnuDGV
        '
        Me.ctxMnuDGV.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewItemToolStripMenuItem1, Me.EditItemsToolStripMenuItem, Me.ToolStripSeparator8, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.ToolStripSeparator9, Me.DeleteToolStripMenuItem1, Me.ToolStripSeparator10, Me.PreviewToolStripMenuItem, Me.ToolStripSeparator11, Me.AddToUploadListToolStripMenuItem, Me.DuplicateItemsToolStripMenuItem1, Me.ToolStripSeparator26, Me.ExportToolStripMenuItem1})
        Me.ctxMnuDGV.Name = "ctxMnuDGV"
        Me.ctxMnuDGV.Size = New System.Drawing.Size(180, 254)
        '
        'NewItemToolStripMenuItem1
        '
        Me.NewItemToolStripMenuItem1.Name = "NewItemToolStripMenuItem1"
        Me.NewItemToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.NewItemToolStripMenuItem1.Text = "New Item"
        '
        'EditItemsToolStripMenuItem
        '
        Me.EditItemsToolStripMenuItem.Name = "EditItemsToolStripMenuItem"
        Me.EditItemsToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.EditItemsToolStripMenuItem.Text = "Edit Items"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(173, 6)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Enabled = False
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(173, 6)
        '
        'DeleteToolStripMenuItem1
        '
        Me.DeleteToolStripMenuItem1.Name = "DeleteToolStripMenuItem1"
        Me.DeleteToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.DeleteToolStripMenuItem1.Text = "Delete"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(173, 6)
        '
        'PreviewToolStripMenuItem
        '
        Me.PreviewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InternetExplorerToolStripMenuItem, Me.FirefoxToolStripMenuItem1, Me.ToolStripSeparator12, Me.ChooseABrowserToolStripMenuItem1})
        Me.PreviewToolStripMenuItem.Name = "PreviewToolStripMenuItem"
        Me.PreviewToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.PreviewToolStripMenuItem.Text = "Preview"
        '
        'InternetExplorerToolStripMenuItem
        '
        Me.InternetExplorerToolStripMenuItem.Name = "InternetExplorerToolStripMenuItem"
        Me.InternetExplorerToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.InternetExplorerToolStripMenuItem.Text = "Internet Explorer"
        '
        'FirefoxToolStripMenuItem1
        '
        Me.FirefoxToolStripMenuItem1.Name = "FirefoxToolStripMenuItem1"
        Me.FirefoxToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.FirefoxToolStripMenuItem1.Text = "Firefox"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(180, 6)
        '
        'ChooseABrowserToolStripMenuItem1
        '
        Me.ChooseABrowserToolStripMenuItem1.Name = "ChooseABrowserToolStripMenuItem1"
        Me.ChooseABrowserToolStripMenuItem1.Size = New System.Drawing.Size(183, 22)
        Me.ChooseABrowserToolStripMenuItem1.Text = "Choose A Browser..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(173, 6)
        '
        'AddToUploadListToolStripMenuItem
        '
        Me.AddToUploadListToolStripMenuItem.Name = "AddToUploadListToolStripMenuItem"
        Me.AddToUploadListToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.AddToUploadListToolStripMenuItem.Text = "Add To Upload List"
        '
        'DuplicateItemsToolStripMenuItem1
        '
        Me.DuplicateItemsToolStripMenuItem1.Name = "DuplicateItemsToolStripMenuItem1"
        Me.DuplicateItemsToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.DuplicateItemsToolStripMenuItem1.Text = "Duplicate Items..."
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(173, 6)
        '
        'ExportToolStripMenuItem1
        '
        Me.ExportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.XMLFileToolStripMenuItem, Me.ToCSVFileToolStripMenuItem})
        Me.ExportToolStripMenuItem1.Name = "ExportToolStripMenuItem1"
        Me.ExportToolStripMenuItem1.Size = New System.Drawing.Size(176, 22)
        Me.ExportToolStripMenuItem1.Text = "Export"
        '
        'XMLFileToolStripMenuItem
        '
        Me.XMLFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllItemsToolStripMenuItem4, Me.SelectedItemsToolStripMenuItem4})
        Me.XMLFileToolStripMenuItem.Name = "XMLFileToolStripMenuItem"
        Me.XMLFileToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.XMLFileToolStripMenuItem.Text = "XML File"
        '
        'AllItemsToolStripMenuItem4
        '
        Me.AllItemsToolStripMenuItem4.Name = "AllItemsToolStripMenuItem4"
        Me.AllItemsToolStripMenuItem4.Size = New System.Drawing.Size(148, 22)
        Me.AllItemsToolStripMenuItem4.Text = "All Items"
        '
        'SelectedItemsToolStripMenuItem4
        '
        Me.SelectedItemsToolStripMenuItem4.Name = "SelectedItemsToolStripMenuItem4"
        Me.SelectedItemsToolStripMenuItem4.Size = New System.Drawing.Size(148, 22)
        Me.SelectedItemsToolStripMenuItem4.Text = "Selected Items"
        '
        'ToCSVFileToolStripMenuItem
        '
        Me.ToCSVFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllItemsToolStripMenuItem5, Me.SelectedItemsToolStripMenuItem5})
        Me.ToCSVFileToolStripMenuItem.Name = "ToCSVFileToolStripMenuItem"
        Me.ToCSVFileToolStripMenuItem.Size = New System.Drawing.Size(127, 22)
        Me.ToCSVFileToolStripMenuItem.Text = "To CSV File"
        '
        'AllItemsToolStripMenuItem5
        '
        Me.AllItemsToolStripMenuItem5.Name = "AllItemsToolStripMenuItem5"
        Me.AllItemsToolStripMenuItem5.Size = New System.Drawing.Size(148, 22)
        Me.AllItemsToolStripMenuItem5.Text = "All Items"
        '
        'SelectedItemsToolStripMenuItem5
        '
        Me.SelectedItemsToolStripMenuItem5.Name = "SelectedItemsToolStripMenuItem5"
        Me.SelectedItemsToolStripMenuItem5.Size = New System.Drawing.Size(148, 22)
        Me.SelectedItemsToolStripMenuItem5.Text = "Selected Items"
        '
        'ctxMnuActLog
        '
        Me.ctxMnuActLog.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem3, Me.ToolStripSeparator18, Me.EmptyActivityLogToolStripMenuItem})
        Me.ctxMnuActLog.Name = "ctxMnuActLog"
        Me.ctxMnuActLog.Size = New System.Drawing.Size(180, 54)
        '
        'DeleteToolStripMenuItem3
        '
        Me.DeleteToolStripMenuItem3.Name = "DeleteToolStripMenuItem3"
        Me.DeleteToolStripMenuItem3.Size = New System.Drawing.Size(176, 22)
        Me.DeleteToolStripMenuItem3.Text = "Delete"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(173, 6)
        '
        'EmptyActivityLogToolStripMenuItem
        '
        Me.EmptyActivityLogToolStripMenuItem.Name = "EmptyActivityLogToolStripMenuItem"
        Me.EmptyActivityLogToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.EmptyActivityLogToolStripMenuItem.Text = "Empty Activity Log"
        '
        'CtxMnuStripUpload
        '
        Me.CtxMnuStripUpload.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripMenuItem5, Me.ToolStripSeparator19, Me.EmptyUploadListToolStripMenuItem})
        Me.CtxMnuStripUpload.Name = "CtxMnuStripUpload"
        Me.CtxMnuStripUpload.Size = New System.Drawing.Size(173, 54)
        '
        'DeleteToolStripMenuItem5
        '
        Me.DeleteToolStripMenuItem5.Name = "DeleteToolStripMenuItem5"
        Me.DeleteToolStripMenuItem5.Size = New System.Drawing.Size(169, 22)
        Me.DeleteToolStripMenuItem5.Text = "Delete"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(166, 6)
        '
        'EmptyUploadListToolStripMenuItem
        '
        Me.EmptyUploadListToolStripMenuItem.Name = "EmptyUploadListToolStripMenuItem"
        Me.EmptyUploadListToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.EmptyUploadListToolStripMenuItem.Text = "Empty Upload List"
        '
        'CtxMnuStripUploaded
        '
        Me.CtxMnuStripUploaded.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenewItemToolStripMenuItem, Me.RenewAllItemsToolStripMenuItem, Me.ToolStripSeparator20, Me.ViewLiveItemToolStripMenuItem, Me.EditIToolStripMenuItem, Me.ToolStripSeparator36, Me.DeleteToolStripMenuItem4, Me.EmptyUploadedListToolStripMenuItem})
        Me.CtxMnuStripUploaded.Name = "CtxMnuStripUploaded"
        Me.CtxMnuStripUploaded.Size = New System.Drawing.Size(187, 148)
        '
        'RenewItemToolStripMenuItem
        '
        Me.RenewItemToolStripMenuItem.Name = "RenewItemToolStripMenuItem"
        Me.RenewItemToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.RenewItemToolStripMenuItem.Text = "Renew Item"
        '
        'RenewAllItemsToolStripMenuItem
        '
        Me.RenewAllItemsToolStripMenuItem.Name = "RenewAllItemsToolStripMenuItem"
        Me.RenewAllItemsToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.RenewAllItemsToolStripMenuItem.Text = "Renew All Items"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(180, 6)
        '
        'ViewLiveItemToolStripMenuItem
        '
        Me.ViewLiveItemToolStripMenuItem.Name = "ViewLiveItemToolStripMenuItem"
        Me.ViewLiveItemToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ViewLiveItemToolStripMenuItem.Text = "View Live Item"
        '
        'EditIToolStripMenuItem
        '
        Me.EditIToolStripMenuItem.Name = "EditIToolStripMenuItem"
        Me.EditIToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.EditIToolStripMenuItem.Text = "Edit Live Item"
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(180, 6)
        '
        'DeleteToolStripMenuItem4
        '
        Me.DeleteToolStripMenuItem4.Name = "DeleteToolStripMenuItem4"
        Me.DeleteToolStripMenuItem4.Size = New System.Drawing.Size(183, 22)
        Me.DeleteToolStripMenuItem4.Text = "Delete"
        '
        'EmptyUploadedListToolStripMenuItem
        '
        Me.EmptyUploadedListToolStripMenuItem.Name = "EmptyUploadedListToolStripMenuItem"
        Me.EmptyUploadedListToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.EmptyUploadedListToolStripMenuItem.Text = "Empty Uploaded List"
        '
        'CtxMnuStripRecycle
        '
        Me.CtxMnuStripRecycle.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreItemToolStripMenuItem, Me.RestoreAllItemsToolStripMenuItem, Me.ToolStripSeparator21, Me.DeleteToolStripMenuItem6, Me.EmptyRecycleBinToolStripMenuItem})
        Me.CtxMnuStripRecycle.Name = "CtxMnuStripRecycle"
        Me.CtxMnuStripRecycle.Size = New System.Drawing.Size(173, 98)
        '
        'RestoreItemToolStripMenuItem
        '
        Me.RestoreItemToolStripMenuItem.Name = "RestoreItemToolStripMenuItem"
        Me.RestoreItemToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.RestoreItemToolStripMenuItem.Text = "Restore Item"
        '
        'RestoreAllItemsToolStripMenuItem
        '
        Me.RestoreAllItemsToolStripMenuItem.Name = "RestoreAllItemsToolStripMenuItem"
        Me.RestoreAllItemsToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.RestoreAllItemsToolStripMenuItem.Text = "Restore All Items"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(166, 6)
        '
        'DeleteToolStripMenuItem6
        '
        Me.DeleteToolStripMenuItem6.Name = "DeleteToolStripMenuItem6"
        Me.DeleteToolStripMenuItem6.Size = New System.Drawing.Size(169, 22)
        Me.DeleteToolStripMenuItem6.Text = "Delete"
        '
        'EmptyRecycleBinToolStripMenuItem
        '
        Me.EmptyRecycleBinToolStripMenuItem.Name = "EmptyRecycleBinToolStripMenuItem"
        Me.EmptyRecycleBinToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.EmptyRecycleBinToolStripMenuItem.Text = "Empty Recycle Bin"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.ToolStripProgressBar1, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 658)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1000, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(88, 17)
        Me.ToolStripStatusLabel1.Text = "Not logged in"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(500, 17)
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.Text = ""
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(10, 17)
        Me.ToolStripStatusLabel3.Text = ""
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(142, 17)
        Me.ToolStripStatusLabel4.Text = "| Status: Disconnected"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(16, 17)
        Me.ToolStripStatusLabel5.Text = ""
        '
        'frmMainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 680)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Express Lister"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgOverView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ctxMnuTv.ResumeLayout(False)
        Me.ctxMnuDGV.ResumeLayout(False)
        Me.ctxMnuActLog.ResumeLayout(False)
        Me.CtxMnuStripUpload.ResumeLayout(False)
        Me.CtxMnuStripUploaded.ResumeLayout(False)
        Me.CtxMnuStripRecycle.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
