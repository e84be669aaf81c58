Imports System.Reflection
Imports System.Windows.Forms
Imports ExpressLister

''' <summary>
''' What the export, account and search tests share: items added to a folder's table with the
''' program's ItemManager (their descriptions in Details.xml), and the answers to the dialogs that
''' are not the program's own forms. Under Mono a file dialog shows a modal form of the internal
''' type CommonDialog.DialogForm; it is answered by typing the path into the dialog's file name
''' box and pressing its Save/Open button. InputBox shows a plain Form with the given title.
''' </summary>
Friend Module MadeItems

    ''' <summary>Adds an item to the table and shows the table the grid showed; returns its ItemID.</summary>
    Public Function AddItem(ByVal main As frmMainForm, ByVal table As String, ByVal title As String, Optional ByVal subTitle As String = "", Optional ByVal reference As String = "", Optional ByVal desc As String = "") As Integer
        ' The new ID is one more than the user's highest ItemID. On a fresh folder two calls give
        ' 1 and 2, and the duplicate test's copies then get 3 and 4.
        Dim id As Integer = main.ItemMan.GetMaxItemID(main.Login) + 1
        ' Every field is fixed except title, subtitle and reference, so exports have known values.
        ' StartPrice 10.5 shows as "10.5" in the CSV, and PayMethod yields the payment flags
        ' ticked there.
        Dim itm As New Item With {.ItemID = id, .Seller = main.Login.GetUserName, .Title = title, .SubTitle = subTitle, .Reference = reference,
            .StartPrice = 10.5D, .BuyNow = 20D, .BidIncre = 0.5, .Quantity = 1, .Duration = 7, .CatTree = "Books>>Fiction", .CatID = "12",
            .StartTime = Now, .EndTime = Now.AddDays(7), .DateModified = Now, .Status = "GO", .PayMethod = "PayPal, Bank Deposit",
            .PostLoc = "National", .SellingFormat = "Auction", .Detail = "", .PicFileName = "", .PicLoc = "", .Suburb = "", .State = "", .Postcode = "",
            .PayInstruction = "", .PostInstruction = "", .PicData1 = "", .PicData1b = "", .PicData2 = "", .PicData2b = "", .PicData3 = "", .PicData3b = "",
            .Bnew = "Y"c, .ShowEndTime = "N"c, .ShowHighlight = "N"c, .ShowF1 = "N"c, .ShowF2 = "N"c, .ShowF3 = "N"c, .ShowF4 = "N"c, .ShowF5 = "N"c, .ShowF6 = "N"c,
            .Extime = "N"c, .AutoRelist = "N"c, .BuyNowOnly = "N"c, .AutoResell = "N"c, .IsValid = True, .IsCategorised = True}
        main.ItemMan.AddItemToTable(itm, table)
        ' The description is stored apart from the table row, keyed by the ID as a string; an
        ' empty desc stores an empty one.
        main.ItemMan.UpdateDescSingleItem(CStr(id), desc, main.Login)
        ' The main window's own counter for new ItemIDs moves past the item.
        main.AutoGenerateID()
        ' The grid's DataSource text is the name of the table it shows. So the new row appears in
        ' the grid only when table is that shown table, as it is right after NewFolder.
        main.RefreshDataGridView(main.dgOverView.DataSource.ToString)
        Return id
    End Function

    ''' <summary>Makes a folder under the selected one with the tree's New Folder menu; returns its table.</summary>
    Public Function NewFolder(ByVal main As frmMainForm, ByVal name As String) As String
        ' Arranged before the click because InputBox is modal: the click returns only after
        ' WhenVisible's timer, ticking inside the dialog's message loop, has typed the name and
        ' pressed OK.
        AnswerInputBox("Create New Folder", name)
        main.NewFolderToolStripMenuItem.PerformClick()
        ' A new folder becomes the shown table. For example, the backup test's "Books" folder
        ' comes back as "Table1_demo".
        Return main.dgOverView.DataSource.ToString
    End Function

    Public Function Titles(ByVal grid As DataGridView, Optional ByVal column As String = "Title") As String
        ' Values are taken in the grid's row order and joined with "|", so two rows give "Red
        ' shoes|Blue boots". An empty grid gives "", and an empty cell adds "" because
        ' CStr(Nothing) is "".
        Return String.Join("|", grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(column).Value)))
    End Function

    Public Function Details(ByVal main As frmMainForm) As DataTable
        Dim ds As New DataSet
        ' The file sits under UserDat\<user>\Details.xml. ReadSchema applies its inline schema, so
        ' column types come from the file.
        ds.ReadXml(Path.Combine(App.Folder, "UserDat", main.Login.GetUserName, "Details.xml"), XmlReadMode.ReadSchema)
        Return ds.Tables(0)
    End Function

    ''' <summary>A new file name in a fresh folder.</summary>
    Public Function TempFile(ByVal name As String) As String
        ' The "N" format gives 32 hex digits with no dashes, so each call gets its own folder and
        ' no two tests share a file. The file itself is not created.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "el_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return Path.Combine(dir, name)
    End Function

    ''' <summary>Runs action once on the first visible form that fits, checked by a timer of the UI thread.</summary>
    Public Sub WhenVisible(ByVal fits As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        ' This is the Windows Forms Timer, whose Tick runs on the UI thread. It keeps ticking
        ' inside a modal dialog's message loop, which is how a dialog opened by a click gets
        ' answered.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso fits(x))
                               ' No fitting form yet: the timer keeps ticking, with no limit,
                               ' until one shows.
                               If f Is Nothing Then Exit Sub
                               ' Stopped before the action because the action may press buttons
                               ' that pump messages. A timer still running could tick again and
                               ' run the action a second time.
                               t.Stop()
                               action(f)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>Answers the next file dialog with this path, as a user types it and presses Save/Open.</summary>
    Public Sub AnswerFileDialog(ByVal target As String)
        ' Mono's file dialog classes keep the needed pieces in private instance fields, reached
        ' here by reflection.
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        WhenVisible(Function(f) f.GetType.Name = "DialogForm",
                    Sub(f)
                        ' The DialogForm's private owner field is the FileDialog that showed it;
                        ' its fields hold the view, the file name box and the button.
                        Dim dlg As Object = f.GetType.GetField("owner", flags).GetValue(f)
                        ' Mono draws the folder's pictures on a thread that, holding a lock, waits for
                        ' this one; closing the dialog takes that lock: stop the thread and let it finish.
                        Dim view As Object = GetType(FileDialog).GetField("mwfFileView", flags).GetValue(dlg)
                        ' Nothing when no pictures are being drawn, and then there is no thread to
                        ' stop.
                        Dim maker As Object = view.GetType.GetField("thumbCreator", flags).GetValue(view)
                        If maker IsNot Nothing Then
                            maker.GetType.GetField("stopped", flags).SetValue(maker, True)
                            Dim gate As Object = maker.GetType.GetField("lockobject", flags).GetValue(maker)
                            ' TryEnter succeeds only once the drawing thread has let go of its
                            ' lock. The lock is released at once, so the wait takes nothing for
                            ' itself.
                            Ui.WaitFor(Function()
                                           If Not Threading.Monitor.TryEnter(gate) Then Return False
                                           Threading.Monitor.Exit(gate)
                                           Return True
                                       End Function)
                            Ui.WaitFor(Function() False, 0.2)
                        End If
                        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = target
                        ' Pressed last, after the drawing thread has been stopped, since this
                        ' press is what closes the dialog.
                        CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
                    End Sub)
    End Sub

    ''' <summary>Types text into the next input box with this title and presses OK.</summary>
    Public Sub AnswerInputBox(ByVal title As String, ByVal text As String)
        ' The exact-type test matches only a plain Form, so the program's own forms, which are
        ' subclasses, never match even when they carry the same title.
        WhenVisible(Function(f) f.Text = title AndAlso f.GetType Is GetType(Form),
                    Sub(f)
                        ' The first TextBox among the form's direct child controls takes the text.
                        ' OK is reached through AcceptButton rather than by a control name.
                        f.Controls.OfType(Of TextBox).First().Text = text
                        CType(f.AcceptButton, Button).PerformClick()
                    End Sub)
    End Sub

    ''' <summary>A user's click on a control that has no PerformClick (a list).</summary>
    Public Sub ClickOn(ByVal c As Control)
        ' OnClick is Protected, so it is invoked by reflection to raise Click just as a mouse
        ' click would.
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>A user's click on an entry of a checked list (CheckOnClick): selects and ticks it.</summary>
    Public Sub ClickEntry(ByVal list As CheckedListBox, ByVal index As Integer)
        ' The entry is selected before it is ticked and the click is raised, so the Click handler
        ' sees it both selected and checked.
        list.SelectedIndex = index
        list.SetItemChecked(index, True)
        ClickOn(list)
    End Sub

End Module

' Export, report, backup and tools jobs of the main window, on items made in My Items and folders.
Public Class ExportTests
    Implements IClassFixture(Of ServiceFixture)
    Private ReadOnly fx As ServiceFixture

    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

    Private Shared Function XmlRows(ByVal target As String) As DataTable
        Dim ds As New DataSet
        ' Read with the file's inline schema, so columns keep their types; the export's rows are
        ' in the first table.
        ds.ReadXml(target, XmlReadMode.ReadSchema)
        Return ds.Tables(0)
    End Function

    <Fact>
    Public Sub XmlExportOfAFolderImportsBackWithDescriptions()
        App.Reset()
        Dim target As String = TempFile("shoes.xml")
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' Selects the root, "My Items", so the new folder is made directly under it.
                   main.tvItemMan.SelectedNode = main.tvItemMan.Nodes(0)
                   Dim shoes As String = NewFolder(main, "Shoes")
                   AddItem(main, shoes, "Red shoes", "size 9", "R1", "<p>Red leather shoes</p>")
                   AddItem(main, shoes, "Blue boots", "", "R2", "<p>Warm boots</p>")
                   AnswerFileDialog(target)
                   ' Exports the shown folder, "Shoes", to target. The file dialog answer was
                   ' arranged just before.
                   main.AllItemsToolStripMenuItem6.PerformClick()

                   AnswerFileDialog(target)
                   ' Imports the same file back. A second AnswerFileDialog is needed because the
                   ' first was used up by the export.
                   main.ExpressListerVer20ToolStripMenuItem.PerformClick()
                   Ui.WaitFor(Function() Ui.Messages.Contains("Import complete!"))
                   ' The grid shows the new folder once the import's message is answered.
                   Ui.WaitFor(Function() Titles(main.dgOverView) = "Red shoes|Blue boots", 10)
                   Dim imported As String = main.dgOverView.DataSource.ToString
                   ' The import makes a new folder instead of merging into Shoes.
                   Assert.NotEqual(shoes, imported)
                   Assert.Equal("Red shoes|Blue boots", Titles(main.dgOverView))
                   Dim rows As DataRow() = main.ItemMan.GetItemMan.Tables(imported).Select()
                   ' Rows keep their order, subtitle and reference.
                   Assert.Equal({"size 9", "R2"}, {CStr(rows(0)("SubTitle")), CStr(rows(1)("Reference"))})
                   ' The description travels in the file's Detail column and is stored again under
                   ' the new ItemID of the imported row.
                   Assert.Equal("<p>Warm boots</p>", Details(main).Select("ItemID = " & CStr(rows(1)("ItemID")))(0)("Detail"))
               End Sub)
        ' Read after the run has ended, so the file is checked on its own, with no program state.
        Dim dt As DataTable = XmlRows(target)
        Assert.Equal({"Red shoes", "Blue boots"}, dt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Title"))).ToArray())
        Assert.Equal("<p>Red leather shoes</p>", dt.Rows(0)("Detail"))
    End Sub

    <Fact>
    Public Sub ExportTakesAllRowsOrOnlyTheSelectedOnes()
        App.Reset()
        Dim all As String = TempFile("all.xml"), selected As String = TempFile("sel.xml"), csv As String = TempFile("sel.csv")
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   For Each t As String In {"One", "Two", "Three"}
                       ' tbl_OA_demo is the demo user's My Items table, which the grid shows after
                       ' login, so each item appears in it.
                       AddItem(main, "tbl_OA_demo", t)
                   Next
                   AnswerFileDialog(all)
                   main.AllItemsToolStripMenuItem4.PerformClick()

                   main.dgOverView.ClearSelection()
                   ' With no row selected, the export refuses before any file dialog, so none was
                   ' arranged for it.
                   main.SelectedItemsToolStripMenuItem6.PerformClick()
                   Assert.Equal("Please select item to export!", Ui.Messages.Last)
                   main.dgOverView.Rows(2).Selected = True
                   ' Row 2 is selected before row 0, yet the file holds "One" then "Three": rows
                   ' are written in grid order, not selection order.
                   main.dgOverView.Rows(0).Selected = True
                   AnswerFileDialog(selected)
                   main.SelectedItemsToolStripMenuItem4.PerformClick()
                   Ui.WhenShown(Of frmExportCSV)(Sub(f)
                                                     ' Ticks only entry 1, which the final check shows is
                                                     ' Title. The file then has a quoted header line plus
                                                     ' one line per selected row.
                                                     f.CheckedListBox1.SetItemChecked(1, True)
                                                     f.btnExport.PerformClick()
                                                 End Sub)
                   AnswerFileDialog(csv)
                   main.SelectedItemsToolStripMenuItem7.PerformClick()
                   Assert.Equal("Export complete!", Ui.Messages.Last)
               End Sub)
        Assert.Equal(3, XmlRows(all).Rows.Count)
        Assert.Equal({"One", "Three"}, XmlRows(selected).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Title"))).ToArray())
        Assert.Equal({"""Title""", """One""", """Three"""}, File.ReadAllLines(csv))
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheTickedFieldsQuoted()
        App.Reset()
        ' Given without an extension: "all" is written as "all.csv", as the read below shows.
        Dim target As String = TempFile("all")
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' The title has quotes and a comma, and the description has quotes, to test the
                   ' CSV quoting.
                   AddItem(main, "tbl_OA_demo", "Red ""big"" shoes, size 9", "", "", "<p class=""x"">Shoes</p>")
                   Ui.WhenShown(Of frmExportCSV)(Sub(f)
                                                     f.btnExport.PerformClick()
                                                     ' With no field ticked, Export only shows a message
                                                     ' and the form stays open, so the second press
                                                     ' happens in the same form.
                                                     Assert.Equal("Please select the fields to export.", Ui.Messages.Last)
                                                     f.chkSelectAll.Checked = True
                                                     f.btnExport.PerformClick()
                                                 End Sub)
                   AnswerFileDialog(target)
                   main.AllItemsToolStripMenuItem5.PerformClick()
                   Assert.Equal("Export complete!", Ui.Messages.Last)
               End Sub)
        Dim lines() As String = File.ReadAllLines(target & ".csv")
        Assert.Equal(2, lines.Length)
        Assert.StartsWith("""Selling Format"",""Title"",""Subtitle"",""Bnew"",""Start Price"",", lines(0))
        Assert.EndsWith(",""Item-PostToTAS"",""PicCount"",""PicLoc""", lines(0))
        ' Inner quotes are doubled and every field is quoted. Red "big" shoes becomes "Red ""big""
        ' shoes, size 9", the comma stays inside its field, and an empty subtitle is "".
        Assert.StartsWith("""Auction"",""Red """"big"""" shoes, size 9"","""",""Y"",""10.5"",", lines(1))
        ' The description, then PayPal and Bank Deposit ticked among the payment methods.
        Assert.Contains(",""<p class=""""x"""">Shoes</p>"",""7"",", lines(1))
        Assert.Contains(",""Y"",""N"",""Y"",""N"",""N"",""N"",""N"",""N"",""N"",""N"",""N"",", lines(1))
    End Sub

    <Fact>
    Public Sub EachReportLayoutShowsTheRowsOfEachFolder()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   AddItem(main, "tbl_OA_demo", "Red shoes")
                   AddItem(main, "tbl_OA_demo", "Blue hat")
                   main.tvItemMan.SelectedNode = main.tvItemMan.Nodes(0)
                   AddItem(main, NewFolder(main, "Books"), "Old book")
                   ' Six layouts, entries 0 to 5 of fieldsListBox, each run against the same two
                   ' folders.
                   For layout As Integer = 0 To 5
                       ' A copy of the loop variable, so each lambda keeps the layout of its own
                       ' pass rather than sharing the For variable.
                       Dim k As Integer = layout
                       Ui.WhenShown(Of frmReportOptions)(Sub(f)
                                                             ClickEntry(f.fieldsListBox, k)
                                                             f.btnOK.PerformClick()
                                                         End Sub)
                       Ui.WhenShown(Of frmReport)(Sub(f)
                                                      ' The ReportViewer shows its first data source in a
                                                      ' child DataGridView, so the grid holds the report's
                                                      ' rows.
                                                      Dim grid As DataGridView = f.ReportViewer1.Controls.OfType(Of DataGridView).First()
                                                      Assert.Equal({"My Items", "Books"}, f.tsbItemRanges.Items.Cast(Of String).ToArray())
                                                      Assert.Equal("Red shoes|Blue hat", Titles(grid))
                                                      ' Choosing the second range switches the report to
                                                      ' the Books folder's rows.
                                                      f.tsbItemRanges.SelectedIndex = 1
                                                      Assert.Equal("Old book", Titles(grid))
                                                      Assert.Equal(k, f.SelectedReport)
                                                      f.Close()
                                                  End Sub)
                       main.ReportToolStripMenuItem.PerformClick()
                       ' Each pass checks that the options form closed once the report was done.
                       Assert.False(Application.OpenForms.OfType(Of frmReportOptions).Any, "layout " & k)
                   Next
                   ' Only the first login's message was recorded, so no layout showed a message
                   ' box.
                   Assert.Equal({"Update complete!"}, Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ASecondReportShowsTheLayoutTickedWithTheKeysAndTheMainWindowStaysUsable()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   AddItem(main, "tbl_OA_demo", "Red shoes")
                   Dim columns As String = ""
                   Ui.WhenShown(Of frmReport)(Sub(f) f.Close())
                   Ui.WhenShown(Of frmReportOptions)(Sub(f)
                                                         ClickEntry(f.fieldsListBox, 1)
                                                         f.btnOK.PerformClick()
                                                     End Sub)
                   main.ReportToolStripMenuItem.PerformClick()
                   ' The main window is enabled again after the first report has closed.
                   Assert.True(main.Enabled)
                   ' The second time the layout is ticked with the arrow and space keys: no click.
                   Ui.WhenShown(Of frmReport)(Sub(f)
                                                  columns = String.Join("|", f.ReportViewer1.Controls.OfType(Of DataGridView).First().Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name))
                                                  f.Close()
                                              End Sub)
                   Ui.WhenShown(Of frmReportOptions)(Sub(f)
                                                         ' The tick from the first showing is still there
                                                         ' (entry 1), so the form keeps its ticks between
                                                         ' showings and the old one must be cleared.
                                                         f.fieldsListBox.SetItemChecked(f.fieldsListBox.CheckedIndices(0), False)
                                                         f.fieldsListBox.SelectedIndex = 3
                                                         ' Selecting and ticking without ClickOn raises no
                                                         ' Click, as a keyboard user's choice would.
                                                         f.fieldsListBox.SetItemChecked(3, True)
                                                         f.btnOK.PerformClick()
                                                     End Sub)
                   main.ReportToolStripMenuItem.PerformClick()
                   ' Layout 3 shows these five columns in this order.
                   Assert.Equal("Title|BuyNow|StartTime|Duration|Quantity", columns)
                   Assert.True(main.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub BackupHoldsTheUsersItemTablesWithDescriptionsButNotTheBin()
        App.Reset()
        Dim target As String = TempFile("backup.xml")
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   AddItem(main, "tbl_OA_demo", "Kept", "", "", "<p>kept</p>")
                   AddItem(main, "tbl_OA_demo", "Binned")
                   main.dgOverView.Rows(1).Selected = True
                   ' Row 1 is "Binned", the second item added; deleting it moves it out of My
                   ' Items.
                   main.DeleteToolStripMenuItem1.PerformClick()
                   main.tvItemMan.SelectedNode = main.tvItemMan.Nodes(0)
                   ' The Books folder's table is "Table1_demo", which the backup below holds.
                   AddItem(main, NewFolder(main, "Books"), "Old book", "", "", "<p>old</p>")
                   AnswerFileDialog(target)
                   main.EntireDatabaseToolStripMenuItem1.PerformClick()
                   Assert.Equal("Backup complete!", Ui.Messages.Last)
               End Sub)
        Dim ds As New DataSet
        ds.ReadXml(target, XmlReadMode.ReadSchema)
        ' The backup adds a Detail column to each item table, filled from the stored descriptions.
        Assert.Equal("<p>kept</p>", ds.Tables("tbl_OA_demo").Rows(0)("Detail"))
        Assert.Equal("<p>old</p>", ds.Tables("Table1_demo").Rows(0)("Detail"))
        ' Counts tables that have a Title column and a row titled "Binned"; none is allowed, so
        ' the deleted item is absent from every table of the backup.
        Assert.Equal(0, ds.Tables.Cast(Of DataTable).Where(Function(t) t.Rows.Cast(Of DataRow).Any(Function(r) t.Columns.Contains("Title") AndAlso CStr(r("Title")) = "Binned")).Count)
    End Sub

    <Fact>
    Public Sub DuplicateMakesCopiesWithTheirDescriptions()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   AddItem(main, "tbl_OA_demo", "Red shoes", "", "", "<p>shoes</p>")
                   AddItem(main, "tbl_OA_demo", "Blue hat")
                   ' With nothing selected, the dialog says so and its OK button is disabled.
                   main.dgOverView.ClearSelection()
                   Ui.WhenShown(Of frmDuplicateItem)(Sub(f)
                                                         Assert.Equal("No item selected.", f.lblItem.Text)
                                                         Assert.False(f.btnOK.Enabled)
                                                         f.btnCancel.PerformClick()
                                                     End Sub)
                   main.DuplicateItemsToolStripMenuItem.PerformClick()
                   main.dgOverView.Rows(0).Selected = True
                   Ui.WhenShown(Of frmDuplicateItem)(Sub(f)
                                                         Assert.Equal("Item: Red shoes", f.lblItem.Text)
                                                         f.nudCopies.Value = 2
                                                         f.btnOK.PerformClick()
                                                     End Sub)
                   ' A second menu item opens the same dialog, this time with row 0, "Red shoes",
                   ' selected.
                   main.DuplicateItemsToolStripMenuItem1.PerformClick()
                   Assert.Equal("2 copies have been created.", Ui.Messages.Last)
                   Assert.Equal("Red shoes|Blue hat|Red shoes|Red shoes", Titles(main.dgOverView))
                   ' The copies go to the end of the table, and their IDs carry on from the
                   ' highest one: 3 and 4.
                   Assert.Equal("1|2|3|4", Titles(main.dgOverView, "ItemID"))
                   ' The copy with ID 4 has the original's description.
                   Assert.Equal("<p>shoes</p>", Details(main).Select("ItemID = 4")(0)("Detail"))
               End Sub)
    End Sub

    <Fact>
    Public Sub VShopManagerMovesItemsToANewCategory()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   AddItem(main, "tbl_OA_demo", "Red shoes")
                   AddItem(main, "tbl_OA_demo", "Blue hat")
                   Ui.WhenShown(Of frmVShopManager)(Sub(f)
                                                        ' The tree starts on its root "All", which lists
                                                        ' both items.
                                                        Assert.Equal("All", f.tvCustomCat.SelectedNode.Text)
                                                        Assert.Equal("Red shoes|Blue hat", Titles(f.dgvItems))
                                                        AnswerInputBox("New Category", "Footwear")
                                                        f.btnNewCat.PerformClick()
                                                        f.dgvItems.Rows(0).Selected = True
                                                        ' cboMoveTo holds TreeNodes, so the chosen item is
                                                        ' the Footwear node under the root.
                                                        f.cboMoveTo.SelectedItem = f.tvCustomCat.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Footwear")
                                                        f.btnMove.PerformClick()
                                                        ' "All" lists only items whose category is All
                                                        ' itself, so Red shoes left its list after the move.
                                                        Assert.Equal("Blue hat", Titles(f.dgvItems))
                                                        f.tvCustomCat.SelectedNode = CType(f.cboMoveTo.SelectedItem, TreeNode)
                                                        Assert.Equal("Red shoes", Titles(f.dgvItems))
                                                        f.btnClose.PerformClick()
                                                    End Sub)
                   main.VShopManagerToolStripMenuItem.PerformClick()
                   Assert.Equal({"Update complete!"}, Ui.Messages)
               End Sub)
        Dim ds As New DataSet
        ' The shop categories are stored in UserDat\demo\vshop\vShop.xml.
        ds.ReadXml(Path.Combine(App.Folder, "UserDat", "demo", "vshop", "vShop.xml"), XmlReadMode.ReadSchema)
        Dim row As DataRow = ds.Tables.Cast(Of DataTable).SelectMany(Function(t) t.Select("ItemID = '1'")).Single()
        ' Category paths are joined with a backslash, starting at All.
        Assert.Equal("All\Footwear", row("vShopCatTree"))
    End Sub

    <Fact>
    Public Sub VShopRenameGivesTheItemsOfTheCategoryAndTheOnesUnderItTheNewPath()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   AddItem(main, "tbl_OA_demo", "Red shoes")
                   AddItem(main, "tbl_OA_demo", "Blue boots")
                   Ui.WhenShown(Of frmVShopManager)(ItemSteps.Guarded(Of frmVShopManager)(Sub(f)
                                                        AnswerInputBox("New Category", "Footwear")
                                                        f.btnNewCat.PerformClick()
                                                        ' Footwear is selected so that Boots is made under
                                                        ' it.
                                                        f.tvCustomCat.SelectedNode = f.tvCustomCat.Nodes(0).Nodes(0)
                                                        AnswerInputBox("New Category", "Boots")
                                                        f.btnNewCat.PerformClick()
                                                        ' Red shoes to Footwear, Blue boots to Footwear\Boots.
                                                        For Each target As TreeNode In {f.tvCustomCat.Nodes(0).Nodes(0), f.tvCustomCat.Nodes(0).Nodes(0).Nodes(0)}
                                                            ' All is selected again each pass. After the first
                                                            ' move, Red shoes has left All's list, so row 0 is
                                                            ' then Blue boots.
                                                            f.tvCustomCat.SelectedNode = f.tvCustomCat.Nodes(0)
                                                            f.dgvItems.Rows(0).Selected = True
                                                            f.cboMoveTo.SelectedItem = target
                                                            f.btnMove.PerformClick()
                                                        Next
                                                        f.tvCustomCat.SelectedNode = f.tvCustomCat.Nodes(0).Nodes(0)
                                                        AnswerInputBox("Rename Category", "Shoes")
                                                        f.btnRenameCat.PerformClick()
                                                        ' Only Footwear's own item, now under Shoes, is
                                                        ' listed; the Boots item sits in a category below
                                                        ' it.
                                                        Assert.Equal("All\Shoes", Titles(f.dgvItems, "vShopCatTree"))
                                                        f.btnClose.PerformClick()
                                                    End Sub))
                   main.VShopManagerToolStripMenuItem.PerformClick()
                   ItemSteps.Check()
                   Assert.Equal({"Update complete!"}, Ui.Messages)
               End Sub)
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(App.Folder, "UserDat", "demo", "vshop", "vShop.xml"), XmlReadMode.ReadSchema)
        Dim rows = ds.Tables.Cast(Of DataTable).SelectMany(Function(t) t.Select()).OrderBy(Function(r) CInt(r("ItemID")))
        ' Ordered by ItemID, 1 then 2. The rename also rewrote the path of the item in the
        ' category below.
        Assert.Equal({"All\Shoes", "All\Shoes\Boots"}, rows.Select(Function(r) CStr(r("vShopCatTree"))))
    End Sub

    <Fact>
    Public Sub AboutBoxAndHelpLinksOpen()
        App.Reset()
        Dim pages() As String = {"http://www.auctions.example/secure/OA/itemactions/oa_edit.aspx?itemid=7001",
            "http://www.auctionsite.example/services/sellingtools/expresslister2.aspx",
            "http://www.auctions.example/content/0012005/help/lister/faq2.aspx", "http://www.auctions.example/public/contactus.aspx"}
        ' This Mono starts Process.Start(url) as a program named by the address, looked up in the
        ' working folder and along PATH (it does not hand it on to xdg-open): a script at
        ' <folder on PATH>/<address> stands in for the browser and writes down the address.
        Dim log As String = TempFile("opened.txt")
        ' The folder that holds the log also holds the scripts, and it is put on PATH below.
        Dim bin As String = Path.GetDirectoryName(log)
        For Each page As String In pages
            ' The whole address is appended to the folder, so its slashes become subfolders, which
            ' the next line creates.
            Dim script As String = bin & "/" & page
            Directory.CreateDirectory(Path.GetDirectoryName(script))
            ' ${0#folder/} strips the folder from the script's own path, leaving the address,
            ' which is appended to the log.
            File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""${0#" & bin & "/}"" >> '" & log & "'" & vbLf)
            ' chmod runs directly, with no shell, and is awaited so each script is executable
            ' before use.
            Process.Start(New ProcessStartInfo("chmod", "+x '" & script & "'") With {.UseShellExecute = False}).WaitForExit()
        Next
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The folder goes first on PATH, so the scripts are found before anything else; Finally
        ' puts the old PATH back.
        Environment.SetEnvironmentVariable("PATH", bin & ":" & oldPath)
        Try
            Ui.Run(Sub()
                       Dim main As frmMainForm = App.Start("demo", "demo123")
                       main.AboutToolStripMenuItem.PerformClick()
                       ' The About window is the form's default instance, so this is the one the
                       ' menu showed.
                       Dim about As SplashScreen1 = ExpressLister.My.MyProject.Forms.SplashScreen1
                       Assert.True(about.Visible)
                       Assert.Equal("Version 2.0", about.lblVersion.Text)
                       about.btnOK.PerformClick()

                       ' An item uploaded as listing 7001, shown in the uploaded list.
                       Dim id As Integer = AddItem(main, "tbl_OA_demo", "Sold hat")
                       ' Moves the item to the uploaded list table.
                       main.ItemMan.MoveItem(CStr(id), "tbl_OA_demo", "tbl_UploadedList_demo")
                       ' Its Detail holds the listing number, 7001, which ends the first address.
                       main.ItemMan.GetItemMan.Tables("tbl_UploadedList_demo").Rows(0)("Detail") = "7001"
                       main.lvItemContainer.Items(1).Selected = True
                       ' Entry 1 of lvItemContainer is the uploaded list; ClickOn raises Click,
                       ' since a ListView has no PerformClick.
                       ClickOn(main.lvItemContainer)
                       Assert.Equal("Sold hat", Titles(main.dgOverView))
                       main.dgOverView.Rows(0).Selected = True
                       main.EditIToolStripMenuItem.PerformClick()
                       main.LatestNewsToolStripMenuItem.PerformClick()
                       main.ExpressListerFAQsToolStripMenuItem.PerformClick()
                       main.ContactTorvivioToolStripMenuItem1.PerformClick()
                       ' Each of the four menu clicks opens one address; the wait lasts until all
                       ' four scripts have written.
                       Ui.WaitFor(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length = 4, 20)
                       Assert.Equal({"Update complete!"}, Ui.Messages)
                   End Sub)
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
        End Try
        ' The browsers run side by side, so the order they write in varies.
        Assert.Equal(pages.OrderBy(Function(p) p), File.ReadAllLines(log).OrderBy(Function(p) p))
    End Sub

End Class
