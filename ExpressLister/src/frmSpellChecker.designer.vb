<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSpellChecker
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSpellChecker))
        Me.editor = New winHTMLEditorControl.winHTMLEditorControl
        Me.tsbQuickFind = New System.Windows.Forms.ToolStripButton
        Me.btnURLImage = New System.Windows.Forms.ToolStripButton
        Me.tsbPasteFromOtherSources = New System.Windows.Forms.ToolStripButton
        Me.tsbSpellCheck = New System.Windows.Forms.ToolStripButton
        Me.tsbViewSource = New System.Windows.Forms.ToolStripButton
        Me.tsbTemplate = New System.Windows.Forms.ToolStripComboBox
        Me.tsbClose = New System.Windows.Forms.ToolStripButton
        Me.SpellCheck = New Keyoti.RapidSpell.RapidSpellDialog(Me.components)
        Me.rtbSource = New Keyoti.RapidSpell.AYTRichTextBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.editor.SuspendLayout()
        Me.SuspendLayout()
        '
        'editor
        '
        Me.editor.bodyColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.editor.BodyHtml = "kl"
        Me.editor.BodyText = "kl"
        Me.editor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.editor.ImageInsertButtonVisible = False
        Me.editor.LicenseKey = "YOUR-LICENSE-KEY"
        Me.editor.Location = New System.Drawing.Point(0, 0)
        Me.editor.MyToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbQuickFind, Me.btnURLImage, Me.tsbPasteFromOtherSources, Me.tsbSpellCheck, Me.tsbViewSource, Me.tsbTemplate, Me.tsbClose})
        Me.editor.MyToolStrip.Location = New System.Drawing.Point(0, 29)
        Me.editor.MyToolStrip.Name = "WinHTMLEditorToolStrip2"
        Me.editor.MyToolStrip.Size = New System.Drawing.Size(687, 25)
        Me.editor.MyToolStrip.TabIndex = 3
        Me.editor.MyToolStrip.Text = "toolStrip2"
        Me.editor.MyToolStripMain.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.editor.MyToolStripMain.Location = New System.Drawing.Point(0, 0)
        Me.editor.MyToolStripMain.Name = "WinHTMLEditorToolStrip1"
        Me.editor.MyToolStripMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.editor.MyToolStripMain.Size = New System.Drawing.Size(687, 29)
        Me.editor.MyToolStripMain.TabIndex = 2
        Me.editor.MyToolStripMain.Text = "toolStrip1"
        Me.editor.Name = "editor"
        Me.editor.NewButtonVisible = True
        Me.editor.OpenButtonVisible = True
        Me.editor.ReadOnly = False
        Me.editor.SaveButtonVisible = True
        Me.editor.Size = New System.Drawing.Size(687, 466)
        Me.editor.TabIndex = 0
        '
        'tsbQuickFind
        '
        Me.tsbQuickFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbQuickFind.Image = My.Resources.Resources.search
        Me.tsbQuickFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbQuickFind.Name = "tsbQuickFind"
        Me.tsbQuickFind.Size = New System.Drawing.Size(23, 22)
        Me.tsbQuickFind.ToolTipText = "Quick Find"
        Me.tsbQuickFind.Visible = False
        '
        'btnURLImage
        '
        Me.btnURLImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnURLImage.Image = CType(resources.GetObject("btnURLImage.Image"), System.Drawing.Image)
        Me.btnURLImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnURLImage.Name = "btnURLImage"
        Me.btnURLImage.Size = New System.Drawing.Size(23, 22)
        Me.btnURLImage.ToolTipText = "Insert URL Image"
        '
        'tsbPasteFromOtherSources
        '
        Me.tsbPasteFromOtherSources.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPasteFromOtherSources.Image = My.Resources.Resources.paste
        Me.tsbPasteFromOtherSources.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPasteFromOtherSources.Name = "tsbPasteFromOtherSources"
        Me.tsbPasteFromOtherSources.Size = New System.Drawing.Size(23, 22)
        Me.tsbPasteFromOtherSources.ToolTipText = "Paste From Other Sources"
        '
        'tsbSpellCheck
        '
        Me.tsbSpellCheck.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSpellCheck.Image = My.Resources.Resources.spell1
        Me.tsbSpellCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSpellCheck.Name = "tsbSpellCheck"
        Me.tsbSpellCheck.Size = New System.Drawing.Size(23, 22)
        Me.tsbSpellCheck.ToolTipText = "Spell Check"
        '
        'tsbViewSource
        '
        Me.tsbViewSource.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbViewSource.Image = My.Resources.Resources.html1
        Me.tsbViewSource.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbViewSource.Name = "tsbViewSource"
        Me.tsbViewSource.Size = New System.Drawing.Size(23, 22)
        Me.tsbViewSource.ToolTipText = "View HTML"
        '
        'tsbTemplate
        '
        Me.tsbTemplate.Name = "tsbTemplate"
        Me.tsbTemplate.Size = New System.Drawing.Size(140, 25)
        Me.tsbTemplate.ToolTipText = "Apply template"
        '
        'tsbClose
        '
        Me.tsbClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbClose.Image = My.Resources.Resources.updaterows
        Me.tsbClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbClose.Name = "tsbClose"
        Me.tsbClose.Size = New System.Drawing.Size(23, 22)
        Me.tsbClose.ToolTipText = "Save & Close"
        '
        'SpellCheck
        '
        Me.SpellCheck.AllowAnyCase = False
        Me.SpellCheck.AllowMixedCase = False
        Me.SpellCheck.AlwaysShowDialog = False
        Me.SpellCheck.BackColor = System.Drawing.Color.Empty
        Me.SpellCheck.CheckCompoundWords = False
        Me.SpellCheck.ConsiderationRange = 500
        Me.SpellCheck.ControlBox = True
        Me.SpellCheck.DictFilePath = Nothing
        Me.SpellCheck.FindCapitalizedSuggestions = False
        Me.SpellCheck.ForeColor = System.Drawing.Color.Empty
        Me.SpellCheck.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.SpellCheck.GUILanguage = Keyoti.RapidSpell.LanguageType.ENGLISH
        Me.SpellCheck.Icon = Nothing
        Me.SpellCheck.IgnoreCapitalizedWords = False
        Me.SpellCheck.IgnoreURLsAndEmailAddresses = True
        Me.SpellCheck.IgnoreWordsWithDigits = True
        Me.SpellCheck.IgnoreXML = True
        Me.SpellCheck.IncludeUserDictionaryInSuggestions = True
        Me.SpellCheck.LanguageParser = Keyoti.RapidSpell.LanguageType.ENGLISH
        Me.SpellCheck.Location = New System.Drawing.Point(300, 200)
        Me.SpellCheck.LookIntoHyphenatedText = True
        Me.SpellCheck.MdiParent = Nothing
        Me.SpellCheck.MinimizeBox = True
        Me.SpellCheck.Modal = False
        Me.SpellCheck.ModalAutoDispose = True
        Me.SpellCheck.ModalOwner = Nothing
        Me.SpellCheck.QueryTextBoxMultiline = True
        Me.SpellCheck.SeparateHyphenWords = False
        Me.SpellCheck.ShowFinishedBoxAtEnd = True
        Me.SpellCheck.ShowInTaskbar = False
        Me.SpellCheck.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Auto
        Me.SpellCheck.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.SpellCheck.SuggestionsMethod = Keyoti.RapidSpell.SuggestionsMethodType.HashingSuggestions
        Me.SpellCheck.SuggestSplitWords = True
        Me.SpellCheck.TextBoxBaseToCheck = Me.rtbSource
        Me.SpellCheck.Texts.AddButtonText = "A&dd"
        Me.SpellCheck.Texts.CancelButtonText = "Canc&el"
        Me.SpellCheck.Texts.ChangeAllButtonText = "Chan&ge All"
        Me.SpellCheck.Texts.ChangeButtonText = "&Change"
        Me.SpellCheck.Texts.CheckCompletePopUpText = "The spelling check is complete."
        Me.SpellCheck.Texts.CheckCompletePopUpTitle = "Spelling"
        Me.SpellCheck.Texts.CheckingSpellingText = "Checking Document..."
        Me.SpellCheck.Texts.DialogTitleText = "Spelling"
        Me.SpellCheck.Texts.FindingSuggestionsLabelText = "Finding Suggestions..."
        Me.SpellCheck.Texts.FindSuggestionsLabelText = "Find Suggestions?"
        Me.SpellCheck.Texts.FinishedCheckingSelectionPopUpText = "Finished checking selection, would you like to check the rest of the text?"
        Me.SpellCheck.Texts.FinishedCheckingSelectionPopUpTitle = "Finished Checking Selection"
        Me.SpellCheck.Texts.IgnoreAllButtonText = "Ignore &All"
        Me.SpellCheck.Texts.IgnoreButtonText = "&Ignore"
        Me.SpellCheck.Texts.InDictionaryLabelText = "In Dictionary:"
        Me.SpellCheck.Texts.NoSuggestionsText = "No Suggestions."
        Me.SpellCheck.Texts.NotInDictionaryLabelText = "Not In Dictionary:"
        Me.SpellCheck.Texts.RemoveDuplicateWordText = "Remove duplicate word"
        Me.SpellCheck.Texts.ResumeButtonText = "&Resume"
        Me.SpellCheck.Texts.SuggestionsLabelText = "Suggestions:"
        Me.SpellCheck.ThirdPartyTextComponentToCheck = Nothing
        Me.SpellCheck.TopLevel = True
        Me.SpellCheck.TopMost = True
        Me.SpellCheck.UserDictionaryFile = Nothing
        Me.SpellCheck.V2Parser = True
        Me.SpellCheck.WarnDuplicates = True
        '
        'rtbSource
        '
        Me.rtbSource.BulletIndent = 1
        Me.rtbSource.ContextMenuStripDefault = Nothing
        Me.rtbSource.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.rtbSource.EnableAutoDragDrop = True
        Me.rtbSource.HideSelection = False
        Me.rtbSource.Location = New System.Drawing.Point(0, 53)
        Me.rtbSource.Name = "rtbSource"
        Me.rtbSource.ShowCutCopyPasteContextMenu = True
        Me.rtbSource.ShowSelectionMargin = True
        Me.rtbSource.Size = New System.Drawing.Size(687, 413)
        Me.rtbSource.TabIndex = 1
        Me.rtbSource.Text = ""
        Me.rtbSource.UnderlineYOffset = 0
        Me.rtbSource.UseUndoCompatibleTextAccess = False
        Me.rtbSource.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmSpellChecker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 466)
        Me.Controls.Add(Me.rtbSource)
        Me.Controls.Add(Me.editor)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSpellChecker"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Description Builder"
        Me.editor.ResumeLayout(False)
        Me.editor.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents editor As winHTMLEditorControl.winHTMLEditorControl
    Friend WithEvents SpellCheck As Keyoti.RapidSpell.RapidSpellDialog
    Friend WithEvents rtbSource As Keyoti.RapidSpell.AYTRichTextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tsbQuickFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnURLImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPasteFromOtherSources As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSpellCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbViewSource As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbTemplate As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsbClose As System.Windows.Forms.ToolStripButton
End Class
