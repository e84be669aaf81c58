Imports System.Reflection
Imports System.Windows.Forms
Imports ExpressLister

' The item jobs run from the main window as a user runs them: the item wizard (new, OK and new,
' edit, previous/next), the category picker, the description builder, the bulk editor, templates,
' preview, quick view and delete. Each leaves its rows in sys.bin, its description in
' UserDat\demo\Details.xml and its pictures under UserDat\demo\Pics\<ItemID>.
Public Class ItemTests
    Implements IClassFixture(Of ServiceFixture)
    Private ReadOnly fx As ServiceFixture

    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub ANewItemFromTheFileMenuIsSavedValidAndCategorised()
        ' Every test calls App.Reset before starting. The checks below address the first item made
        ' as ItemID 1 and read sys.bin, Details.xml and the Pics folders, so they rely on each
        ' test starting from this reset state.
        App.Reset()
        ' The picture is copied into the fixture's data folder before the window starts. The
        ' address it returns is what the wizard's second URL box loads.
        Dim sPicUrl As String = ItemSteps.ServedPicture(fx, "chair.jpg")
        ' Ui.Run holds all the window work. The asserts after it read what the program left on
        ' disk once the main window has gone.
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim id As Integer = CInt(main.GetItemID)
                   ' The handler is registered before the menu click that shows the wizard,
                   ' because that click does not come back until the wizard closes. Guarded keeps
                   ' any assert failure for Check and closes the wizard, so the click can return.
                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ' Without waiting for the wizard's lists, setting combo indexes below
                           ' could land on empty lists.
                           ItemSteps.Ready(w)
                           w.txtTitle.Text = "Oak chair"
                           ' The picker's handler must exist before btnSelect opens the picker.
                           ' Ticking Save this category is what puts "1002-->Antiques &
                           ' Art\Furniture\Chairs" into GetLastCat, as checked after the wizard
                           ' closes.
                           ItemSteps.PickCategory("1002")
                           w.btnSelect.PerformClick()
                           w.txtStartPrice.Text = "10"
                           w.txtBidIncre.Text = "0.5"
                           w.txtBuyNow.Text = "25"
                           ' Postage type index 1 goes with the fixed amount typed next; the saved
                           ' row is expected to hold Postage 7.5.
                           w.cboPostageType.SelectedIndex = 1
                           w.txtFixedPostage.Text = "7.5"
                           w.chkNational.Checked = True
                           w.chkPaypal.Checked = True
                           ' Next moves to the wizard's second step, where the picture slots and
                           ' the description box are.
                           w.btnNext.PerformClick()
                           ' The file dialog's answer is set up before lblPic1 is clicked, so the
                           ' dialog the click opens takes this local JPEG as picture 1.
                           AnswerFileDialog(ItemSteps.PictureFile("local.jpg"))
                           ItemSteps.Click(w.lblPic1)
                           w.txtURL2.Text = sPicUrl
                           ' Loading from the address fills picture 2. Together with the local
                           ' file this gives the PicCount of 2 checked later.
                           w.btnLoadURL2.PerformClick()
                           w.txtDesc.Text = "A solid oak chair."
                           ' Finish saves the item and closes the wizard, which lets the menu
                           ' click below return.
                           w.btnFinish.PerformClick()
                       End Sub))
                   main.NewItemToolStripMenuItem.PerformClick()
                   ' Check rethrows the first failure kept inside the wizard's handler. It must
                   ' run after the click returns, or that failure would go unseen.
                   ItemSteps.Check()

                   ' A finished wizard must not stay visible. Any visible frmAddNewItem2 left in
                   ' OpenForms fails the test.
                   Assert.False(Application.OpenForms.OfType(Of frmAddNewItem2).Any(Function(f) f.Visible))
                   Assert.Equal("Oak chair", main.dgOverView.Rows(0).Cells("Title").Value)
                   Assert.Contains("1002-->Antiques & Art\Furniture\Chairs", main.GetLastCat.Cast(Of String))
                   ' Closing through the File menu is what writes sys.bin, which the checks after
                   ' Ui.Run read.
                   ItemSteps.CloseMain(main)
               End Sub)
        ' SavedRow decrypts sys.bin fresh, so these values come from the file and not from the
        ' grid.
        Dim row As DataRow = ItemSteps.SavedRow("tbl_OA_demo", 1)
        Assert.Equal("1002", row("CatID"))
        Assert.True(CBool(row("IsValid")))
        Assert.True(CBool(row("IsCategorised")))
        Assert.Equal(7.5, CDbl(row("Postage")))
        Assert.Equal("National", row("PostLoc"))
        Assert.Equal("PayPal", row("PayMethod"))
        Assert.Equal(2, CInt(row("PicCount")))
        Assert.Equal("A solid oak chair.", ItemSteps.Description(1))
        ' Each picture is expected as <ItemID>_<n>.jpg plus a matching "b" file. For item 1 with
        ' two pictures that gives the four names listed.
        For Each sName As String In {"1_1.jpg", "1_1b.jpg", "1_2.jpg", "1_2b.jpg"}
            Assert.True(File.Exists(Path.Combine(ItemSteps.PicFolder(1), sName)), sName)
        Next
    End Sub

    <Fact>
    Public Sub TheDescriptionBuilderChecksSpellingReplacesAndInsertsAndOkAndNewSaves()
        App.Reset()
        Dim sPicUrl As String = ItemSteps.ServedPicture(fx, "inline.jpg")
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' Adding the chair category to the recent list makes it index 0, which
                   ' FillRequired picks with catIndex 0.
                   main.GetLastCat.Add("1002-->Antiques & Art\Furniture\Chairs")
                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ItemSteps.Ready(w)
                           ItemSteps.FillRequired(w, "Pine stool", 0)
                           w.btnNext.PerformClick()
                           ' The description builder opens from the wizard's second step, so its
                           ' handler is nested inside the wizard's handler and registered before
                           ' the mouse-down that opens it.
                           Ui.WhenShown(Of frmSpellChecker)(ItemSteps.Guarded(Of frmSpellChecker)(
                               Sub(s)
                                   ' "stoool" is the one misspelling. The spelling dialog's Change
                                   ' takes its suggestion, and the saved text is expected to start
                                   ' with "A pine stool".
                                   s.editor.BodyHtml = "A pine stoool in good shape."
                                   ' The spelling dialog is found by a timer instead of WhenShown.
                                   ' The timer must be started before the spell-check click, which
                                   ' runs until the dialog is answered.
                                   ItemSteps.WhenSpellDialog(Sub(d) ItemSteps.ButtonOf(d, "&Change").PerformClick())
                                   s.tsbSpellCheck.PerformClick()
                                   ' The completion message shows once the check has walked the
                                   ' whole text. Waiting here keeps the find-and-replace steps
                                   ' from running on text still being changed.
                                   Ui.WaitFor(Function() Ui.Messages.Contains("The spelling check is complete."))
                                   ' Switching to the source view puts the text in rtbSource,
                                   ' where the find-and-replace dialog works and where the assert
                                   ' below looks.
                                   s.tsbViewSource.PerformClick()
                                   s.tsbQuickFind.PerformClick()
                                   ' This is the project's default instance of the
                                   ' find-and-replace form, the same one the quick-find button
                                   ' uses.
                                   Dim fr As frmFindAndReplaceInDescBuilder = ExpressLister.My.MyProject.Forms.frmFindAndReplaceInDescBuilder
                                   fr.cbxQuickFind.Text = "good"
                                   fr.cbxQuickReplace.Text = "fine"
                                   ' Replace all on "good" changes the single match. Its "1
                                   ' occurrence replaced!" message is checked once the wizard is
                                   ' done.
                                   fr.btnReplaceAll.PerformClick()
                                   ' Replace goes on after the replaced text, so "fine" becomes "finer" once.
                                   fr.cbxQuickFind.Text = "fine"
                                   fr.cbxQuickReplace.Text = "finer"
                                   ' Find next selects the first "fine". The two Replace clicks
                                   ' that follow are what the existing note above explains.
                                   fr.btnQuickFindNext.PerformClick()
                                   fr.btnReplace.PerformClick()
                                   fr.btnReplace.PerformClick()
                                   Assert.Contains("in finer shape", s.rtbSource.Text)
                                   ' The text is put back to "fine" so the saved description
                                   ' starts with "A pine stool in fine shape.".
                                   fr.ReplaceAll("finer", "fine")
                                   ' Leaving the source view returns to the editor, whose inner
                                   ' TextBox takes the caret, the image and the paste.
                                   s.tsbViewSource.PerformClick()
                                   ' The caret goes to the end of the text, where the image and paste go.
                                   Dim tb As TextBox = s.editor.Controls.OfType(Of TextBox)().First()
                                   tb.SelectionStart = tb.TextLength
                                   ' The image dialog's handler is set before btnURLImage opens
                                   ' it. The inserted address is checked in the saved description
                                   ' as <img src="...">.
                                   Ui.WhenShown(Of frmInsertURLImage)(ItemSteps.Guarded(Of frmInsertURLImage)(
                                       Sub(u)
                                           u.txtURLPic.Text = sPicUrl
                                           u.btnInsert.PerformClick()
                                       End Sub))
                                   s.btnURLImage.PerformClick()
                                   ' The HTML clipboard text starts with a "Version:" header. The
                                   ' saved description is checked to hold only the part from
                                   ' <!DOCTYPE on.
                                   Clipboard.SetData(DataFormats.Html, "Version:0.9 <!DOCTYPE html><b>Pasted</b>")
                                   s.tsbPasteFromOtherSources.PerformClick()
                                   ' Closing the builder raises "Do you want to save the
                                   ' changes?", checked after the wizard ends. The description
                                   ' must reach the wizard for Details.xml to hold it.
                                   s.tsbClose.PerformClick()
                               End Sub))
                           ' The builder is opened by a mouse-down on its button, not by a click,
                           ' so PerformClick would not open it.
                           ItemSteps.MouseDown(w.btnDescBuilder)
                           ' OK and new saves the item and resets the wizard for another: the
                           ' title is emptied and the first tab shown.
                           w.btnOKNew.PerformClick()
                           Assert.Equal("", w.txtTitle.Text)
                           Assert.Equal(0, w.tabMyTabs.SelectedIndex)
                           ' Cancel on the emptied wizard ends it without a second item, so the
                           ' grid ends with one row.
                           w.btnCancel.PerformClick()
                       End Sub))
                   main.NewItemToolStripMenuItem1.PerformClick()
                   ItemSteps.Check()

                   Assert.Contains("1 occurrence replaced!", Ui.Messages)
                   Assert.Contains("Do you want to save the changes?", Ui.Messages)
                   Assert.Equal(1, main.dgOverView.Rows.Count)
               End Sub)
        Dim sDesc As String = ItemSteps.Description(1)
        Assert.StartsWith("A pine stool in fine shape.", sDesc)
        Assert.Contains("<img src=""" & sPicUrl & """>", sDesc)
        Assert.Contains("<!DOCTYPE html><b>Pasted</b>", sDesc)
    End Sub

    <Fact>
    Public Sub AnEmptyTitleIsRefusedWithTheTitleFlagged()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   main.GetLastCat.Add("1002-->Antiques & Art\Furniture\Chairs")
                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ItemSteps.Ready(w)
                           ' An empty title with every other required field filled isolates the
                           ' title rule.
                           ItemSteps.FillRequired(w, "", 0)
                           w.btnNext.PerformClick()
                           ' Finish is refused. The wizard stays open on the first tab with the
                           ' error text and the red title label checked here.
                           w.btnFinish.PerformClick()
                           Assert.True(w.Visible)
                           Assert.Equal(0, w.tabMyTabs.SelectedIndex)
                           Assert.Equal("Please enter a title for item!", w.ErrorProvider1.GetError(w.txtTitle))
                           Assert.Equal(Drawing.Color.Red, w.lblTitle.ForeColor)
                           ' Cancel closes the refused wizard so the add-item click returns.
                           w.btnCancel.PerformClick()
                       End Sub))
                   main.btnAddItem.PerformClick()
                   ItemSteps.Check()
                   ' Nothing was saved, so the grid stays empty.
                   Assert.Equal(0, main.dgOverView.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub EditingOneItemOpensItFilledSavesTheChangesAndMovesToTheNextItem()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' MakeItem returns the ItemID each new item gets; here the first is a kind 0
                   ' auction chair and the second a kind 1 buy-now voucher.
                   Dim first As Integer = ItemSteps.MakeItem(main, "Oak chair", 0)
                   Dim second As Integer = ItemSteps.MakeItem(main, "Gift voucher", 1)
                   ' Only the first item is selected, so the edit opens on it. The wizard's next
                   ' link then reaches the second.
                   ItemSteps.SelectRows(main, first)
                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ' The wizard fills its fields after it shows. Waiting for a title keeps
                           ' the asserts from reading empty boxes.
                           Ui.WaitFor(Function() w.txtTitle.Text <> "")
                           Assert.Equal("Oak chair", w.txtTitle.Text)
                           Assert.Equal("10", w.txtStartPrice.Text)
                           Assert.Equal("0.5", w.txtBidIncre.Text)
                           ' Index 0 is the free postage FillRequired chose when the item was
                           ' made.
                           Assert.Equal(0, w.cboPostageType.SelectedIndex)
                           Assert.Equal("1002-->Antiques & Art\Furniture\Chairs", w.cbxCat.Text)
                           Assert.True(w.chkNational.Checked)
                           w.txtTitle.Text = "Oak chair (pair)"
                           w.btnNext.PerformClick()
                           ' The description is the "About " & title text MakeItem typed, kept
                           ' through the title change.
                           Assert.Equal("About Oak chair", w.txtDesc.Text)
                           ' The next link moves to the next item and, as the later asserts show,
                           ' keeps the changed title of the first.
                           ItemSteps.Click(w.linkNext2)
                           Assert.Equal("Gift voucher", w.txtTitle.Text)
                           ' MakeItem chose duration index 6 for the voucher, which shows as "60
                           ' Days (BuyNow Only)".
                           Assert.Equal("60 Days (BuyNow Only)", w.cbxDuration.Text)
                           w.txtQty.Text = "3"
                           ' Quick finish saves the quantity change without stepping through the
                           ' rest of the wizard.
                           w.btnQuickFinish.PerformClick()
                       End Sub))
                   main.EditItemsToolStripMenuItem.PerformClick()
                   ItemSteps.Check()
                   Assert.Equal("Oak chair (pair)", ItemSteps.Row(main, first)("Title"))
                   Assert.Equal(3, CInt(ItemSteps.Row(main, second)("Quantity")))
                   ' BuyNow 50 is the voucher price MakeItem typed for kind 1.
                   Assert.Equal(50D, CDec(ItemSteps.Row(main, second)("BuyNow")))
               End Sub)
        ' The main window is not closed in this test, so these reads rely on the edit itself
        ' having written sys.bin.
        Assert.Equal("Oak chair (pair)", ItemSteps.SavedRow("tbl_OA_demo", 1)("Title"))
        Assert.Equal(3, CInt(ItemSteps.SavedRow("tbl_OA_demo", 2)("Quantity")))
        Assert.Equal("About Oak chair", ItemSteps.Description(1))
    End Sub

    <Fact>
    Public Sub EditingManyItemsChangesOnlyTheItemsToEdit()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' All three are kind 0 chairs in 1002, with the same postage and payment, so
                   ' any difference afterwards comes from the bulk edit.
                   Dim ids() As Integer = {ItemSteps.MakeItem(main, "Chair A", 0), ItemSteps.MakeItem(main, "Chair B", 0), ItemSteps.MakeItem(main, "Chair C", 0)}
                   ' The laptop category is added after the items are made, so it does not shift
                   ' the kind indexes MakeItem relies on.
                   main.GetLastCat.Add("2001-->Computers\Laptops")
                   ItemSteps.SelectRows(main, ids)
                   Ui.WhenShown(Of frmEMIF)(ItemSteps.Guarded(Of frmEMIF)(
                       Sub(f)
                           ' A and C are selected and B is not.
                           For Each it As ListViewItem In f.ListView1.Items
                               it.Selected = (it.Text <> "Chair B")
                           Next
                           ' btnSelectItem takes the selected items out of ListView1, leaving only
                           ' Chair B there. The checks below show A and C are the ones changed.
                           f.btnSelectItem.PerformClick()
                           Assert.Equal({"Chair B"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                           f.cbxCat.SelectedIndex = f.cbxCat.Items.IndexOf("2001-->Computers\Laptops")
                           ' Pasted text that is no number stays, for the save's check.
                           f.cboPostageType.SelectedIndex = 3
                           ' Moving focus away from the length box after typing "Chair" is what a
                           ' user does. The text is expected to stay as typed.
                           f.txtLength.Focus()
                           f.txtLength.Text = "Chair"
                           f.txtHeight.Focus()
                           Assert.Equal("Chair", f.txtLength.Text)
                           ' The length is cleared and the postage type changed back, so the
                           ' save's check passes.
                           f.txtLength.Text = ""
                           f.cboPostageType.SelectedIndex = 1
                           f.txtFixedPostage.Text = "4.5"
                           f.chkWorldwide.Checked = True
                           f.chkCash.Checked = True
                           f.rdoNoAutoRelist.Checked = True
                           ' OK applies the category, fixed postage 4.5, worldwide, cash and no
                           ' relisting to the items being edited.
                           f.btnOK.PerformClick()
                       End Sub))
                   main.EditToolStripMenuItem1.PerformClick()
                   ItemSteps.Check()
                   ' A and C, the first and third items, carry every bulk change and stay valid.
                   For Each id As Integer In {ids(0), ids(2)}
                       Dim r As DataRow = ItemSteps.Row(main, id)
                       Assert.Equal("2001", r("CatID"))
                       Assert.Equal(4.5, CDbl(r("Postage")))
                       Assert.Equal("Worldwide", r("PostLoc"))
                       Assert.Equal("Cash", r("PayMethod"))
                       Assert.Equal("N", CStr(r("AutoRelist")))
                       Assert.True(CBool(r("IsValid")))
                   Next
                   ' B keeps what FillRequired gave it: the 1002 category, national postage and
                   ' PayPal.
                   Dim b As DataRow = ItemSteps.Row(main, ids(1))
                   Assert.Equal("1002", b("CatID"))
                   Assert.Equal("National", b("PostLoc"))
                   Assert.Equal("PayPal", b("PayMethod"))
               End Sub)
        ' The saved file shows the same split: item 1 (Chair A) moved to 2001, item 2 (Chair B)
        ' did not.
        Assert.Equal("2001", ItemSteps.SavedRow("tbl_OA_demo", 1)("CatID"))
        Assert.Equal("1002", ItemSteps.SavedRow("tbl_OA_demo", 2)("CatID"))
    End Sub

    <Fact>
    Public Sub AnItemSavedAsATemplateFillsANewItem()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   main.GetLastCat.Add("1002-->Antiques & Art\Furniture\Chairs")
                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ItemSteps.Ready(w)
                           ItemSteps.FillRequired(w, "Oak chair", 0)
                           w.btnNext.PerformClick()
                           w.txtDesc.Text = "Template text"
                           ' A picture is set before saving the template, so the template carries
                           ' it. The new item later gets it as 1_1.jpg.
                           AnswerFileDialog(ItemSteps.PictureFile("tpl.jpg"))
                           ItemSteps.Click(w.lblPic1)
                           ' The template-name dialog's handler is set before btnSaveTemplate
                           ' opens it.
                           Ui.WhenShown(Of frmSaveItemTemplate)(ItemSteps.Guarded(Of frmSaveItemTemplate)(
                               Sub(t)
                                   t.txtTemplateName.Text = "Chairs"
                                   t.btnSave.PerformClick()
                               End Sub))
                           w.btnSaveTemplate.PerformClick()
                           ' Leaving through the second step's cancel saves no item, as the empty
                           ' grid confirms.
                           w.btnCancel2.PerformClick()
                       End Sub))
                   main.NewToolStripButton.PerformClick()
                   ItemSteps.Check()
                   Assert.Equal(0, main.dgOverView.Rows.Count)
                   ' Settle waits for the first wizard to be disposed before the same menu opens a
                   ' second one.
                   ItemSteps.Settle(Of frmAddNewItem2)()

                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ItemSteps.Ready(w)
                           ' OK takes the template list's own selection, the one template just
                           ' saved.
                           Ui.WhenShown(Of frmTemplates)(ItemSteps.Guarded(Of frmTemplates)(Sub(t) t.btnOK.PerformClick()))
                           w.btnLoadTemplate.PerformClick()
                           Assert.Equal("Oak chair", w.txtTitle.Text)
                           Assert.Equal("Template text", w.txtDesc.Text)
                           Assert.Equal("1002-->Antiques & Art\Furniture\Chairs", w.cbxCat.Text)
                           w.btnNext.PerformClick()
                           ' Finishing the templated item saves it as ItemID 1 with the template's
                           ' description and picture.
                           w.btnFinish.PerformClick()
                       End Sub))
                   main.NewToolStripButton.PerformClick()
                   ItemSteps.Check()
                   Assert.Equal(1, main.dgOverView.Rows.Count)
               End Sub)
        ' The template file is named for the logged-in user.
        Assert.True(File.Exists(Path.Combine(App.Folder, "UserDat", "Template_demo.xml")))
        Assert.Equal("Template text", ItemSteps.Description(1))
        Assert.True(File.Exists(Path.Combine(ItemSteps.PicFolder(1), "1_1.jpg")))
    End Sub

    <Fact>
    Public Sub AnItemSavedWithSaveAsTemplateTickedIsOfferedAsThatTemplate()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   main.GetLastCat.Add("1002-->Antiques & Art\Furniture\Chairs")
                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ItemSteps.Ready(w)
                           ItemSteps.FillRequired(w, "Oak chair", 0)
                           w.btnNext.PerformClick()
                           w.txtDesc.Text = "Template text"
                           ' The answer to the "Create Template" prompt is set up before the tick
                           ' and Finish, since one of them raises the prompt and the answer must
                           ' be waiting.
                           AnswerInputBox("Create Template", "Chairs")
                           ' The box is ticked through OnClick, the way a user's click reaches it.
                           ItemSteps.Click(w.chkSaveTemplate)
                           w.btnFinish.PerformClick()
                       End Sub))
                   main.NewToolStripButton.PerformClick()
                   ItemSteps.Check()
                   ItemSteps.Settle(Of frmAddNewItem2)()

                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ItemSteps.Ready(w)
                           Ui.WhenShown(Of frmTemplates)(ItemSteps.Guarded(Of frmTemplates)(
                               Sub(t)
                                   ' Exactly one template, "Chairs", is offered.
                                   Assert.Equal({"Chairs"}, t.lstTemplates.Items.Cast(Of String))
                                   t.btnOK.PerformClick()
                               End Sub))
                           w.btnLoadTemplate.PerformClick()
                           Assert.Equal("Oak chair", w.txtTitle.Text)
                           Assert.Equal("Template text", w.txtDesc.Text)
                           ' Cancel leaves the first item as the only row.
                           w.btnCancel.PerformClick()
                       End Sub))
                   main.NewToolStripButton.PerformClick()
                   ItemSteps.Check()
                   Assert.Equal(1, main.dgOverView.Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub APreviewIsWrittenAndOpenedWithTheChosenBrowser()
        App.Reset()
        ' A unique name keeps runs from reading an older record.
        Dim sRecord As String = Path.Combine(Path.GetTempPath(), "items2_browser_" & Guid.NewGuid.ToString("N") & ".txt")
        ' The program that stands in as a browser writes the address it is started with into
        ' sRecord.
        Dim sBrowser As String = ItemSteps.RecorderProgram(sRecord)
        ' The checks expect the page the program names C:\Temp\preview.html to land in a folder
        ' named "C:" under App.Folder.
        Dim sPreview As String = Path.Combine(App.Folder, "C:", "Temp", "preview.html")
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim id As Integer = ItemSteps.MakeItem(main, "Oak chair", 0)
                   ItemSteps.SelectRows(main, id)
                   ' The file dialog answers Choose a browser with the recorder. Its record file
                   ' appearing shows the chosen browser was started on the preview.
                   AnswerFileDialog(sBrowser)
                   main.ChooseABrowserToolStripMenuItem.PerformClick()
                   ' WaitFor returns whether the record file appeared within its limit of 20.
                   Assert.True(Ui.WaitFor(Function() File.Exists(sRecord), 20))
                   ' The named browsers are not on this machine: the page is written, the start fails.
                   File.Delete(sPreview)
                   main.btnInternetExplorer.PerformClick()
                   Assert.True(File.Exists(sPreview))
                   ' Besides "Update complete!", exactly one message is shown: the failed start of
                   ' the named browser.
                   Assert.Equal(1, Ui.Messages.Where(Function(m) m <> "Update complete!").Count())
               End Sub)
        ' The recorder got the preview path as its first argument.
        Assert.Equal("C:\Temp\preview.html", File.ReadAllText(sRecord).Trim)
        Dim sPage As String = File.ReadAllText(sPreview)
        Assert.Contains(">Oak chair</td>", sPage)
        Assert.Contains("Starting price: <b>10</b>", sPage)
        Assert.Contains("Bid Increment: 0.5", sPage)
        Assert.Contains("About Oak chair", sPage)
        ' The item has no pictures, so the page shows the program's picture-unavailable image.
        Assert.Contains("<img src=""C:\Temp\picunavail.jpg"" />", sPage)
        ' Postage type 0 from FillRequired shows as free postage.
        Assert.Contains("Free postage", sPage)
        File.Delete(sRecord)
    End Sub

    <Fact>
    Public Sub QuickViewShowsTheSelectedItemsAndDeleteSendsThemToTheRecycleBin()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim ids() As Integer = {ItemSteps.MakeItem(main, "Chair A", 0), ItemSteps.MakeItem(main, "Gift voucher", 1), ItemSteps.MakeItem(main, "Chair C", 0)}
                   ' Two of the three items are selected, so quick view counts "of 2".
                   ItemSteps.SelectRows(main, ids(0), ids(1))
                   main.QuickViewToolStripMenuItem.PerformClick()
                   Dim qv As frmQuickView = ExpressLister.My.MyProject.Forms.frmQuickView
                   Assert.Equal("Chair A", qv.lblTitle.Text)
                   Assert.Equal("Item 1 of 2", qv.lblCount.Text)
                   qv.btnNext.PerformClick()
                   Assert.Equal("Gift voucher", qv.lblTitle.Text)
                   ' The voucher's BuyNow of 50 is shown as a currency amount.
                   Assert.Equal("$50.00", qv.lblBuyNow.Text)
                   qv.btnClose.PerformClick()

                   ItemSteps.SelectRows(main, ids(0))
                   ' The two deletes, one from the menu and one from the Delete key on the grid,
                   ' each ask the recycle-bin question. The count of 2 checks that both did.
                   main.DeleteToolStripMenuItem1.PerformClick()
                   ItemSteps.SelectRows(main, ids(1))
                   ItemSteps.KeyDown(main.dgOverView, Keys.Delete)
                   Assert.Equal(2, Ui.Messages.Where(Function(m) m = "Are you sure you want to send these items to Recycle Bin?").Count())
                   Assert.Equal({"Chair C"}, main.dgOverView.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Title").Value)))
                   ItemSteps.CloseMain(main)
               End Sub)
        ' After closing, one item stays in the item table and the two deleted ones sit in the
        ' user's recycle-bin table.
        Dim ds As DataSet = ItemSteps.Saved()
        Assert.Equal(1, ds.Tables("tbl_OA_demo").Rows.Count)
        Assert.Equal(2, ds.Tables("tbl_RecycleBin_demo").Rows.Count)
    End Sub

End Class

''' <summary>
''' Steps the item tests share: what a user does with the mouse and the file dialog, items made
''' through the wizard, and what the program saved.
''' </summary>
Friend NotInheritable Class ItemSteps

    ''' <summary>
    ''' This is the first exception from any guarded action, held until Check reads and clears it.
    ''' Being Shared, it lasts across tests in the same run unless Check clears it.
    ''' </summary>
    Private Shared Failure As Exception
    ' The last form of each type a guarded action ran on.
    Private Shared ReadOnly Shown As New Dictionary(Of Type, Form)

    ''' <summary>
    ''' The action with its failure kept for Check: an assertion that fails inside a dialog would
    ''' otherwise end in the dialog's message loop. The dialog is closed so the job can return.
    ''' </summary>
    Public Shared Function Guarded(Of T As Form)(ByVal action As Action(Of T)) As Action(Of T)
        ' The form is recorded before the action runs, so Settle can find it even when the action
        ' fails.
        Return Sub(f)
                   Shown(GetType(T)) = f
                   Try
                       action(f)
                   Catch ex As Exception
                       ' Only the first failure is kept; later ones, often caused by it, are
                       ' dropped.
                       If Failure Is Nothing Then Failure = ex
                       ' Closing the form ends its modal loop, so the click that opened it returns
                       ' and Check can run.
                       If Not f.IsDisposed Then f.Close()
                   End Try
               End Sub
    End Function

    ''' <summary>
    ''' Lets the closed dialog of type T dispose itself: its Dispose is posted to run once its modal
    ''' loop has ended, as happens before a user can click again.
    ''' </summary>
    Public Shared Sub Settle(Of T As Form)()
        Dim f As Form = Nothing
        ' If no guarded action ran on a form of type T, nothing is waited for. Otherwise it waits
        ' up to 10 for that form to be disposed.
        If Shown.TryGetValue(GetType(T), f) Then Ui.WaitFor(Function() f.IsDisposed, 10)
    End Sub

    ''' <summary>Throws the first failure a guarded dialog action had.</summary>
    Public Shared Sub Check()
        ' The failure is cleared before throwing, so a later Check does not throw it again.
        Dim ex As Exception = Failure
        Failure = Nothing
        ' The first failure is wrapped with the dialog message prefix and kept as the inner
        ' exception.
        If ex IsNot Nothing Then Throw New Exception("In a dialog: " & ex.Message, ex)
    End Sub

    ''' <summary>Waits until the wizard's Shown (InitData) has filled its lists.</summary>
    Public Shared Sub Ready(ByVal w As frmAddNewItem2)
        ' This waits until the duration list has items, the last of the wizard's lists to fill.
        Ui.WaitFor(Function() w.cbxDuration.Items.Count > 0)
    End Sub

    ''' <summary>A click, as the control raises it when the user clicks it.</summary>
    Public Shared Sub Click(ByVal ctl As Control)
        ' Control.OnClick is protected, so it is called by reflection. That raises Click on
        ' labels, link labels and check boxes, which have no PerformClick.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    Public Shared Sub MouseDown(ByVal ctl As Control)
        ' This is a left mouse-down, one click, at point (2, 2) with no wheel delta, raised
        ' through the protected OnMouseDown.
        GetType(Control).GetMethod("OnMouseDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)})
    End Sub

    Public Shared Sub KeyDown(ByVal ctl As Control, ByVal key As Keys)
        ' KeyDown handlers on the control see the key as if pressed. No KeyPress or KeyUp follows.
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {New KeyEventArgs(key)})
    End Sub

    ''' <summary>In the category picker: a click on the category's node, Save this category, Select.</summary>
    Public Shared Sub PickCategory(ByVal sCatNum As String)
        Ui.WhenShown(Of frmCatV2)(ItemSteps.Guarded(Of frmCatV2)(
            Sub(c)
                ' The node is found in the picker's tree by the category number.
                Dim node As TreeNode = c.GetNodeByTag(c.tvCatV2.Nodes, sCatNum)
                ' The protected OnNodeMouseClick raises NodeMouseClick as a user's click on the
                ' node would. Setting SelectedNode alone would not raise that event.
                GetType(TreeView).GetMethod("OnNodeMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(
                    c.tvCatV2, {New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0)})
                ' Ticking Save this category puts the category into the main window's recent list.
                c.chkSaveCat.Checked = True
                c.btnDone.PerformClick()
            End Sub))
    End Sub

    ''' <summary>The spelling dialog of the stand-in, once it shows.</summary>
    Public Shared Sub WhenSpellDialog(ByVal action As Action(Of Form))
        ' A Windows Forms timer ticks on the UI thread every 50 ms, so it keeps polling while the
        ' spell-check click's loop runs.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               ' The dialog is matched by its type name, looking only at visible
                               ' forms.
                               Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso f.GetType.Name = "SpellDialogForm")
                               If d Is Nothing Then Exit Sub
                               ' The timer stops before the action runs, so the action runs once
                               ' even if it takes longer than one tick.
                               t.Stop()
                               action(d)
                           End Sub
        t.Start()
    End Sub

    Public Shared Function ButtonOf(ByVal f As Form, ByVal sText As String) As Button
        ' First throws if no button has this exact text. The text includes any "&" mnemonic, as in
        ' "&Change".
        Return f.Controls.OfType(Of Button).First(Function(b) b.Text = sText)
    End Function

    ''' <summary>
    ''' Step 1 of the wizard: title, the recent category at catIndex, start 10 / increment 0.5,
    ''' free postage, national, PayPal.
    ''' </summary>
    Public Shared Sub FillRequired(ByVal w As frmAddNewItem2, ByVal sTitle As String, ByVal catIndex As Integer)
        w.txtTitle.Text = sTitle
        ' The index points into the wizard's category list, which shows the recent categories.
        w.cbxCat.SelectedIndex = catIndex
        w.txtStartPrice.Text = "10"
        w.txtBidIncre.Text = "0.5"
        ' Postage type 0 is free postage; the preview test later finds "Free postage".
        w.cboPostageType.SelectedIndex = 0
        w.chkNational.Checked = True
        w.chkPaypal.Checked = True
    End Sub

    ''' <summary>
    ''' An item made with the wizard from the grid menu and Finish: kind 0 an auction chair in
    ''' 1002, kind 1 a buy-now-only voucher in 5001, kind 2 a classified car in 3001. Returns its
    ''' ItemID.
    ''' </summary>
    Public Shared Function MakeItem(ByVal main As frmMainForm, ByVal sTitle As String, ByVal kind As Integer) As Integer
        ' The id is read before the wizard saves; the returned value is taken to be the ItemID the
        ' new item gets.
        Dim id As Integer = CInt(main.GetItemID)
        ' kind is used as the index into the recent list, which matches this order as long as
        ' these three are its first entries. Contains keeps repeated calls from adding duplicates.
        For Each sCat As String In {"1002-->Antiques & Art\Furniture\Chairs", "5001-->Tickets & Vouchers\Gift Vouchers", "3001-->Motors\Cars"}
            If Not main.GetLastCat.Contains(sCat) Then main.GetLastCat.Add(sCat)
        Next
        Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
            Sub(w)
                Ready(w)
                FillRequired(w, sTitle, kind)
                ' Kinds 1 and 2 clear the auction prices and set a buy-now price of 50 or 9000.
                ' Kind 1 also sets duration index 6, which the edit test reads as "60 Days (BuyNow
                ' Only)".
                If kind > 0 Then
                    w.txtStartPrice.Text = ""
                    w.txtBidIncre.Text = ""
                    w.txtBuyNow.Text = If(kind = 1, "50", "9000")
                    If kind = 1 Then w.cbxDuration.SelectedIndex = 6
                End If
                w.btnNext.PerformClick()
                w.txtDesc.Text = "About " & sTitle
                w.btnFinish.PerformClick()
            End Sub))
        ' The grid menu's New item opens the wizard the handler above is waiting for.
        main.NewItemToolStripMenuItem1.PerformClick()
        ItemSteps.Check()
        ' The next MakeItem or check does not start until this wizard has been disposed.
        Settle(Of frmAddNewItem2)()
        Return id
    End Function

    Public Shared Sub SelectRows(ByVal main As frmMainForm, ByVal ParamArray ids() As Integer)
        ' The selection is cleared first so only the given ids end up selected. With no ids,
        ' nothing is selected.
        main.dgOverView.ClearSelection()
        For Each r As DataGridViewRow In main.dgOverView.Rows
            ' Rows are matched by their ItemID cell.
            If ids.Contains(CInt(r.Cells("ItemID").Value)) Then r.Selected = True
        Next
    End Sub

    Public Shared Function Row(ByVal main As frmMainForm, ByVal id As Integer) As DataRow
        ' This reads the program's in-memory table, not sys.bin. Indexing (0) throws if no row has
        ' the id.
        Return main.ItemMan.GetItemMan.Tables("tbl_OA_demo").Select("ItemID = " & id)(0)
    End Function

    ''' <summary>Exit from the File menu; closing saves sys.bin.</summary>
    Public Shared Sub CloseMain(ByVal main As frmMainForm)
        main.ExitToolStripMenuItem.PerformClick()
        ' This waits for the window to be hidden, after which sys.bin has been written.
        Ui.WaitFor(Function() Not main.Visible)
    End Sub

    Public Shared Function Saved() As DataSet
        ' sys.bin is read back through the program's XMLEncryptor into a DataSet.
        Return New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_SALT").ReadEncryptedXML(Path.Combine(App.Folder, "sys.bin"))
    End Function

    Public Shared Function SavedRow(ByVal sTable As String, ByVal id As Integer) As DataRow
        ' (0) throws if the table has no row with the id.
        Return Saved().Tables(sTable).Select("ItemID = " & id)(0)
    End Function

    Public Shared Function Description(ByVal id As Integer) As String
        Dim ds As New DataSet
        ' ReadSchema keeps the file's own schema. The descriptions are taken from its first
        ' table's Detail column.
        ds.ReadXml(Path.Combine(App.Folder, "UserDat", "demo", "Details.xml"), XmlReadMode.ReadSchema)
        Return CStr(ds.Tables(0).Select("ItemID = " & id)(0)("Detail"))
    End Function

    Public Shared Function PicFolder(ByVal id As Integer) As String
        ' Each item's pictures sit in a folder named by its ItemID.
        Return Path.Combine(App.Folder, "UserDat", "demo", "Pics", CStr(id))
    End Function

    ''' <summary>A small picture file in the temporary folder.</summary>
    Public Shared Function PictureFile(ByVal sName As String) As String
        ' The name depends only on sName, so a later call with the same name overwrites the file.
        Dim sPath As String = Path.Combine(Path.GetTempPath(), "items2_" & sName)
        ' The picture is a 64×48 bitmap filled with one colour and saved as JPEG.
        Using bmp As New Drawing.Bitmap(64, 48)
            Using g As Drawing.Graphics = Drawing.Graphics.FromImage(bmp)
                g.Clear(Drawing.Color.SteelBlue)
            End Using
            bmp.Save(sPath, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Return sPath
    End Function

    ''' <summary>A picture the service stand-in serves under /pic/; returns its address.</summary>
    Public Shared Function ServedPicture(ByVal fx As ServiceFixture, ByVal sName As String) As String
        Dim sDir As String = Path.Combine(fx.DataFolder, "pic", "items")
        Directory.CreateDirectory(sDir)
        ' The file is copied into pic\items under the fixture's data folder, overwriting any
        ' earlier copy.
        File.Copy(PictureFile(sName), Path.Combine(sDir, sName), True)
        ' The address is the service address with "/EL2.asmx" swapped out. For "chair.jpg", a Url
        ' ending in /EL2.asmx becomes the same base ending in /pic/items/chair.jpg.
        Return fx.Url.Replace("/EL2.asmx", "/pic/items/" & sName)
    End Function

    ''' <summary>A program, named .exe as the browser dialog wants, that writes its argument to sRecord.</summary>
    Public Shared Function RecorderProgram(ByVal sRecord As String) As String
        Dim sPath As String = Path.Combine(Path.GetTempPath(), "items2_browser_" & Guid.NewGuid.ToString("N") & ".exe")
        ' This is a shell script despite the .exe name. It writes its first argument and a newline
        ' into sRecord.
        File.WriteAllText(sPath, "#!/bin/sh" & vbLf & "printf '%s\n' ""$1"" > '" & sRecord & "'" & vbLf)
        ' chmod makes the script runnable, and WaitForExit ensures that is done before the path is
        ' handed to the file dialog.
        Process.Start("chmod", "+x " & sPath).WaitForExit()
        Return sPath
    End Function

End Class
