Imports System.Windows.Forms
Imports ExpressLister

' The rules the item jobs rest on: the wizard's checks with the code and field each refusal
' flags, the category kinds (classified, buy-now-only), the postage codes and durations stored by
' index and read back by the editor, and the bulk editor's refusals.
Public Class ItemRuleTests
    Implements IClassFixture(Of ServiceFixture)
    ''' <summary>
    ''' The class fixture that xUnit builds once and hands to every test in this class through the
    ''' constructor.
    ''' </summary>
    Private ReadOnly fx As ServiceFixture

    ''' <summary>
    ''' Each category string is a numeric ID, then "--&gt;", then the category path. The bulk-editor
    ''' test checks the stored CatID against the "1002" prefix of Chairs.
    ''' </summary>
    Private Const Chairs As String = "1002-->Antiques & Art\Furniture\Chairs"
    ''' <summary>
    ''' Second in the recent list, so wizard index 1. The tests treat it as the classified category.
    ''' </summary>
    Private Const Cars As String = "3001-->Motors\Cars"
    ''' <summary>
    ''' Third in the recent list, so wizard index 2. The tests treat it as the buy-now-only
    ''' category.
    ''' </summary>
    Private Const Software As String = "2003-->Computers\Software\Downloadable Software"

    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

    ''' <summary>Runs check on the wizard opened from the File menu, with the three categories recent.</summary>
    Private Shared Sub InWizard(ByVal check As Action(Of frmAddNewItem2))
        ' Starts each run from fresh application state, so item IDs and recent categories from
        ' earlier tests don't leak in.
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' The order here sets the wizard's category indices: 0 is Chairs, 1 is Cars, 2
                   ' is Software.
                   main.GetLastCat.AddRange({Chairs, Cars, Software})
                   ' The handler is registered before the menu click that shows the wizard, so it
                   ' is in place when the wizard appears.
                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ItemSteps.Ready(w)
                           check(w)
                           ' Each tab has its own cancel button, so the one on the tab the check
                           ' left selected is used.
                           If w.tabMyTabs.SelectedIndex = 0 Then w.btnCancel.PerformClick() Else w.btnCancel2.PerformClick()
                       End Sub))
                   main.NewItemToolStripMenuItem.PerformClick()
                   ' Called once the menu click has returned and the handler has run.
                   ItemSteps.Check()
               End Sub)
    End Sub

    ''' <summary>A valid auction item in Chairs; the case then breaks one rule.</summary>
    Private Shared Sub Valid(ByVal w As frmAddNewItem2)
        ' Category index 0 is Chairs. Valid must give CheckRequirements a result of 0, and each
        ' case asserts that before it breaks a rule.
        ItemSteps.FillRequired(w, "Oak chair", 0)
        ' Clears BuyNow because a BuyNow price alongside the start price is itself refused (code
        ' 17).
        w.txtBuyNow.Text = ""
        w.txtQty.Text = "1"
        ' Index 0 is 3 days, a normal auction duration.
        w.cbxDuration.SelectedIndex = 0
        w.txtDesc.Text = "About"
    End Sub

    <Fact>
    Public Sub EachRefusalHasItsCodeAndFlagsItsField()
        InWizard(Sub(w)
                     ' Each tuple holds the action that breaks one rule, the code
                     ' CheckRequirements must return, and the control that ErrMsg must flag. For
                     ' example, a start price of "0.01" gives 100 on txtStartPrice. Index 6 (60
                     ' days) with no BuyNow gives 16 on txtBuyNow. Index 6 with BuyNow 20 but a
                     ' start price still set gives 130 on txtStartPrice.
                     Dim cases As New List(Of Tuple(Of Action, Integer, Control)) From {
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.txtTitle.Text = "", 1, w.txtTitle),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.cbxCat.SelectedIndex = -1, 2, w.cbxCat),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.txtStartPrice.Text = "", 3, w.txtStartPrice),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.txtBidIncre.Text = "", 5, w.txtBidIncre),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.txtStartPrice.Text = "0.01", 100, w.txtStartPrice),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.txtBuyNow.Text = "10", 17, w.txtBuyNow),
                         Tuple.Create(Of Action, Integer, Control)(Sub()
                                                                       ' Only the start price is cleared and the bid
                                                                       ' increment keeps its value, so the refusal (230)
                                                                       ' lands on txtBidIncre.
                                                                       w.txtStartPrice.Text = ""
                                                                       w.txtBuyNow.Text = "20"
                                                                   End Sub, 230, w.txtBidIncre),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.cbxDuration.SelectedIndex = 5, 411, w.cbxDuration),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.cbxDuration.SelectedIndex = 6, 16, w.txtBuyNow),
                         Tuple.Create(Of Action, Integer, Control)(Sub()
                                                                       w.cbxDuration.SelectedIndex = 6
                                                                       w.txtBuyNow.Text = "20"
                                                                   End Sub, 130, w.txtStartPrice),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.txtQty.Text = "", 8, w.txtQty),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.cboPostageType.SelectedIndex = -1, 406, w.cboPostageType),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.cboPostageType.SelectedIndex = 1, 400, w.txtFixedPostage),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.chkNational.Checked = False, 13, w.gboPostToLoc),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.chkPaypal.Checked = False, 14, w.gboPayMethods),
                         Tuple.Create(Of Action, Integer, Control)(Sub() w.txtDesc.Text = "", 20, w.txtDesc)}
                     ' Visiting the second tab makes the description required.
                     w.btnNext.PerformClick()
                     ' Going back to the first tab makes the tab assertion below meaningful, since
                     ' the form starts each case from tab 0.
                     w.btnBack.PerformClick()
                     For Each c As Tuple(Of Action, Integer, Control) In cases
                         ' Valid runs before every case so that only the one broken rule differs
                         ' from a passing item.
                         Valid(w)
                         Assert.Equal(0, w.CheckRequirements())
                         c.Item1.Invoke()
                         Dim code As Integer = w.CheckRequirements()
                         Assert.Equal(c.Item2, code)
                         ' ErrMsg takes the code as text and sets the error on the matching
                         ' control.
                         w.ErrMsg(CStr(code))
                         Assert.NotEqual("", w.ErrorProvider1.GetError(c.Item3))
                         ' Flagging a control also selects the tab that holds it: tab 1 for the
                         ' description, tab 0 for every other control in the list.
                         Assert.Equal(If(c.Item3 Is w.txtDesc, 1, 0), w.tabMyTabs.SelectedIndex)
                     Next
                     ' A buy-now-only listing: 60 days, a BuyNow price and no auction prices.
                     Valid(w)
                     ' With both auction prices cleared and BuyNow 20 at 3 days, the result is
                     ' 410. At 60 days the same item passes. Compare the 230 case, where the bid
                     ' increment stays set.
                     w.txtStartPrice.Text = ""
                     w.txtBidIncre.Text = ""
                     w.txtBuyNow.Text = "20"
                     Assert.Equal(410, w.CheckRequirements())
                     w.cbxDuration.SelectedIndex = 6
                     Assert.Equal(0, w.CheckRequirements())
                     ' A price that is no number is refused, not passed.
                     Valid(w)
                     ' Text that does not parse as a price gives -1, which differs from every rule
                     ' code and from 0.
                     w.txtStartPrice.Text = "ten"
                     Assert.Equal(-1, w.CheckRequirements())
                 End Sub)
    End Sub

    <Fact>
    Public Sub ClassifiedAndBuyNowCategoriesHaveTheirOwnRules()
        InWizard(Sub(w)
                     Valid(w)
                     ' Choosing the classified category clears the start price and moves the
                     ' duration to index 5 (45 days) as a side effect.
                     w.cbxCat.SelectedIndex = 1
                     ' A classified category: no auction prices, 45 days, the ad's own checks.
                     Assert.Equal("", w.txtStartPrice.Text)
                     Assert.Equal(5, w.cbxDuration.SelectedIndex)
                     ' The general check refuses a classified category with 381. The classified
                     ' check then asks for a price in BuyNow (333 without one, 0 with 9000).
                     Assert.Equal(381, w.CheckRequirements())
                     Assert.Equal(333, w.CheckRequirementsForClassifiedAds())
                     w.txtBuyNow.Text = "9000"
                     Assert.Equal(0, w.CheckRequirementsForClassifiedAds())

                     ' Valid puts the item back in Chairs, and the classified check refuses a
                     ' non-classified category with 383.
                     Valid(w)
                     Assert.Equal(383, w.CheckRequirementsForClassifiedAds())
                     ' A buy-now category needs a BuyNow price, and is saveable with one.
                     Valid(w)
                     ' The buy-now category refuses the item with 382 until BuyNow is set. With
                     ' BuyNow 30 it passes even though the auction prices and the 3-day duration
                     ' from Valid remain.
                     w.cbxCat.SelectedIndex = 2
                     Assert.Equal(382, w.CheckRequirements())
                     w.txtBuyNow.Text = "30"
                     Assert.Equal(0, w.CheckRequirements())
                 End Sub)
    End Sub

    <Fact>
    Public Sub PostageCodesAndDurationsGoByIndex()
        InWizard(Sub(w)
                     ' Index 1 is fixed postage, so GetPostageValue returns the typed amount
                     ' (6.5). The other indices map to the fixed codes -1, -3, -2, 0 and -4.
                     w.txtFixedPostage.Text = "6.5"
                     Dim codes() As Double = {-1, 6.5, -3, -2, 0, -4}
                     For i As Integer = 0 To 5
                         w.cboPostageType.SelectedIndex = i
                         Assert.Equal(codes(i), w.GetPostageValue())
                         ' The selection is cleared before SetPostageValue, so the assertion shows
                         ' that the stored code alone picks the index back.
                         w.cboPostageType.SelectedIndex = -1
                         w.SetPostageValue(codes(i))
                         Assert.Equal(i, w.cboPostageType.SelectedIndex)
                     Next
                     ' Index i holds days(i), and SetDurationDays maps each value back to the same
                     ' index.
                     Dim days() As Integer = {3, 5, 7, 10, 14, 45, 60}
                     For i As Integer = 0 To 6
                         w.cbxDuration.SelectedIndex = i
                         Assert.Equal(days(i), CInt(w.GetDurationDays()))
                         w.SetDurationDays(days(i))
                         Assert.Equal(i, w.cbxDuration.SelectedIndex)
                     Next
                     Valid(w)
                     ' 28 is not one of the seven durations, so no item is selected.
                     ' CheckRequirements then reports the missing duration as 10.
                     w.SetDurationDays(28)
                     Assert.Equal(-1, w.cbxDuration.SelectedIndex)
                     Assert.Equal(10, w.CheckRequirements())
                 End Sub)
    End Sub

    <Fact>
    Public Sub PostageByWeightAndByLocationAreStoredAndReadBackByTheEditor()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   main.GetLastCat.Add(Chairs)
                   ' Kind 3 (by weight) is saved first and kind 2 (by location) second, which
                   ' makes them ItemID 1 and ItemID 2 below.
                   For Each kind As Integer In {3, 2}
                       Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                           Sub(w)
                               ItemSteps.Ready(w)
                               ItemSteps.FillRequired(w, "Parcel " & kind, 0)
                               w.cboPostageType.SelectedIndex = kind
                               If kind = 3 Then
                                   ' Weight index 4 is stored as 3000 in the Weight column.
                                   w.cboWeight.SelectedIndex = 4
                                   ' Pasted text that is no number stays, for the save's check.
                                   w.txtLength.Focus()
                                   ' Moving focus away does not reject non-numeric text. The text
                                   ' stays, and the save's own check has to catch it.
                                   w.txtLength.Text = "Parcel"
                                   w.txtHeight.Focus()
                                   Assert.Equal("Parcel", w.txtLength.Text)
                                   w.txtLength.Text = "40"
                                   w.txtHeight.Text = "20"
                                   w.txtWidth.Text = "10"
                                   ' Only Express is ticked, so the stored flags come back as
                                   ' OfferAPRegular "N" and OfferAPExpress "Y".
                                   w.chkAPExpress.Checked = True
                               Else
                                   w.txtPostByLocNSW.Text = "6.5"
                                   w.txtPostByLocWA.Text = "12"
                               End If
                               w.btnNext.PerformClick()
                               ' The CRLF is stored as "<br>", which the editor shows back as
                               ' "Line one<br>line two".
                               w.txtDesc.Text = "Line one" & vbCrLf & "line two"
                               w.btnFinish.PerformClick()
                           End Sub))
                       main.NewItemToolStripMenuItem.PerformClick()
                       ItemSteps.Check()
                       ' Called after each saved item, before the next pass opens another wizard.
                       ItemSteps.Settle(Of frmAddNewItem2)()
                   Next
                   ' Item details are kept in a table whose name ends with the logged-in user,
                   ' here "demo".
                   Dim details As DataTable = main.ItemMan.GetItemMan.Tables("tbl_ItemDetails_demo")
                   Dim byWeight As DataRow = details.Select("ItemID = 1")(0)
                   ' All four dimensions are compared as integers, whatever type the columns hold.
                   Assert.Equal({3000, 40, 20, 10}, {byWeight("Weight"), byWeight("Length"), byWeight("Height"), byWeight("Width")}.Select(Function(o) CInt(o)))
                   Assert.Equal({"N", "Y"}, {CStr(byWeight("OfferAPRegular")), CStr(byWeight("OfferAPExpress"))})
                   Dim byLoc As DataRow = details.Select("ItemID = 2")(0)
                   Assert.Equal(6.5D, CDec(byLoc("NSW")))
                   Assert.Equal(12D, CDec(byLoc("WA")))
                   ' The stored postage codes follow the index table: index 3 (by weight) is -2
                   ' and index 2 (by location) is -3.
                   Assert.Equal(-2.0, CDbl(ItemSteps.Row(main, 1)("Postage")))
                   Assert.Equal(-3.0, CDbl(ItemSteps.Row(main, 2)("Postage")))

                   ' The editor shows what was stored, and saving it unchanged stores the same.
                   ItemSteps.SelectRows(main, 1)
                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           ' The editor fills its fields after it is shown, so the checks wait
                           ' until the title has arrived.
                           Ui.WaitFor(Function() w.txtTitle.Text <> "")
                           Assert.Equal(3, w.cboPostageType.SelectedIndex)
                           Assert.Equal(4, w.cboWeight.SelectedIndex)
                           Assert.Equal({"40", "20", "10"}, {w.txtLength.Text, w.txtHeight.Text, w.txtWidth.Text})
                           Assert.True(w.chkAPExpress.Checked)
                           Assert.Equal("Line one<br>line two", w.txtDesc.Text)
                           ' After linkNext2 the form shows postage index 2 and the NSW and WA
                           ' amounts stored for ItemID 2. ACT, never set, stays blank.
                           ItemSteps.Click(w.linkNext2)
                           Assert.Equal(2, w.cboPostageType.SelectedIndex)
                           Assert.Equal({"6.5", "12", ""}, {w.txtPostByLocNSW.Text, w.txtPostByLocWA.Text, w.txtPostByLocACT.Text})
                           w.btnQuickFinish.PerformClick()
                       End Sub))
                   main.btnEditItem.PerformClick()
                   ItemSteps.Check()
                   ' Saving unchanged leaves the stored weight at 3000. The next line reads the
                   ' table again to check that WA is still 12.
                   Assert.Equal(3000, CInt(details.Select("ItemID = 1")(0)("Weight")))
                   Assert.Equal(12D, CDec(main.ItemMan.GetItemMan.Tables("tbl_ItemDetails_demo").Select("ItemID = 2")(0)("WA")))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClassifiedAdsAreRefusedByTheBulkEditor()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' The third argument picks the category as the wizard indexes it. Two chairs
                   ' are made at 0 and one classified item at 2.
                   Dim ids() As Integer = {ItemSteps.MakeItem(main, "Chair A", 0), ItemSteps.MakeItem(main, "Chair B", 0)}
                   Dim car As Integer = ItemSteps.MakeItem(main, "Sedan", 2)
                   ' A classified item among the selected rows stops the multi-edit in the main window.
                   ItemSteps.SelectRows(main, ids(0), car)
                   main.EditItemsToolStripMenuItem.PerformClick()
                   Assert.Contains("Classified ads can only be edited individually. The following Item{Sedan} has a classified category selected." & vbNewLine & "Please remove it from edit list or change the category.", Ui.Messages)
                   ' In the bulk editor, choosing a classified category is refused.
                   ItemSteps.SelectRows(main, ids)
                   Ui.WhenShown(Of frmEMIF)(ItemSteps.Guarded(Of frmEMIF)(
                       Sub(f)
                           ' OK stays disabled and Apply becomes enabled only after items have
                           ' been moved in through btnSelectItem.
                           Assert.False(f.btnOK.Enabled)
                           For Each it As ListViewItem In f.ListView1.Items
                               it.Selected = True
                           Next
                           f.btnSelectItem.PerformClick()
                           Assert.True(f.btnApply.Enabled)
                           ' The category is picked by its text, because the bulk editor's list
                           ' order differs from the wizard's recent list.
                           f.cbxCat.SelectedIndex = f.cbxCat.Items.IndexOf(Cars)
                           f.btnApply.PerformClick()
                           Assert.Contains("You cannot use the Bulk Edit page to edit Classified ads. Please edit classified ads individually.", Ui.Messages)
                           f.btnCancel.PerformClick()
                       End Sub))
                   main.EditItemsToolStripMenuItem.PerformClick()
                   ItemSteps.Check()
                   ' Both chairs keep CatID 1002, showing that the refused apply and the cancel
                   ' changed nothing.
                   Assert.Equal("1002", ItemSteps.Row(main, ids(0))("CatID"))
                   Assert.Equal("1002", ItemSteps.Row(main, ids(1))("CatID"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AClassifiedAdIsStoredAsOneAndEditedInTheClassifiedViewWithItsDuration()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim car As Integer = ItemSteps.MakeItem(main, "Sedan", 2)
                   ' A classified category is stored with the SellingFormat "CA".
                   Assert.Equal("CA", ItemSteps.Row(main, car)("SellingFormat"))
                   ItemSteps.SelectRows(main, car)
                   Ui.WhenShown(Of frmAddNewItem2)(ItemSteps.Guarded(Of frmAddNewItem2)(
                       Sub(w)
                           Ui.WaitFor(Function() w.txtTitle.Text <> "")
                           Assert.True(w.lblCatClassified.Visible)
                           ' Reopening the item shows the classified-only 45-day duration by its
                           ' text, not just by index.
                           Assert.Equal("45 Days (Classified Only)", w.cbxDuration.Text)
                           w.txtTitle.Text = "Sedan, one owner"
                           w.btnQuickFinish.PerformClick()
                       End Sub))
                   main.btnEditItem.PerformClick()
                   ItemSteps.Check()
               End Sub)
        ' Read after Ui.Run has returned, from the saved "tbl_OA_demo" table, so the edited title,
        ' the 45-day duration and the "CA" format are checked as stored.
        Dim row As DataRow = ItemSteps.SavedRow("tbl_OA_demo", 1)
        Assert.Equal("Sedan, one owner", row("Title"))
        Assert.Equal(45, CInt(row("Duration")))
        Assert.Equal("CA", row("SellingFormat"))
    End Sub

End Class
