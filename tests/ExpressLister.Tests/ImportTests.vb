Imports System.Reflection
Imports System.Windows.Forms
Imports ExpressLister

' Import and download jobs through the main window: Express Lister 1.xx and 2.0 files, a CSV file
' of eBay's listing tool with its category matching, the items with missing pictures, and the
' downloads of the seller's listings from the service stand-in.
Public Class ImportTests
    Implements IClassFixture(Of ServiceFixture)
    ''' <summary>
    ''' Supplies DataFolder and Url for the CSV picture and service-address tests.
    ''' </summary>
    Private ReadOnly fx As ServiceFixture
    ''' <summary>
    ''' A client of the web service. The tests use it directly to list items before a download and
    ''' to query results afterwards.
    ''' </summary>
    Private ReadOnly ws As New TorviVioWS_Stage.EL2

    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Runs action on the thread of the first visible form of type T once the message box it
    ''' shows while loading, starting with message, is answered and the form is enabled again.
    ''' </summary>
    Private Shared Sub WhenAnswered(Of T As Form)(ByVal message As String, ByVal action As Action(Of T))
        ' Enabled is false while the message box owns the form, so requiring it waits until the
        ' box is answered. BeginInvoke queues the action on the form's thread, so it runs after
        ' the current handler returns.
        WhenVisible(Function(f) TypeOf f Is T AndAlso f.Enabled AndAlso Ui.Messages.Any(Function(m) m.StartsWith(message)),
                    Sub(f) f.BeginInvoke(New Action(Sub() action(CType(f, T)))))
    End Sub

    ''' <summary>Acts on the download dialog once its list has loaded (the load pumps messages while it runs).</summary>
    Private Shared Sub WhenListLoaded(ByVal action As Action(Of frmSelectDownloadItemIDs))
        ' The status text ending in "in total." together with an enabled Cancel button marks a
        ' finished load. Unlike WhenAnswered, the action is called directly.
        WhenVisible(Function(f) TypeOf f Is frmSelectDownloadItemIDs AndAlso CType(f, frmSelectDownloadItemIDs).tsslProgress.Text.EndsWith("in total.") AndAlso CType(f, frmSelectDownloadItemIDs).btnCancel.Enabled,
                    Sub(f) action(CType(f, frmSelectDownloadItemIDs)))
    End Sub

    ''' <summary>A small JPEG of the given size.</summary>
    Private Shared Function Jpeg(ByVal w As Integer, ByVal h As Integer) As Byte()
        ' The three resources are disposed in reverse order when the Using block ends. Return
        ' still runs first, and ToArray copies the bytes out before the stream is disposed.
        Using b As New Drawing.Bitmap(w, h), g As Drawing.Graphics = Drawing.Graphics.FromImage(b), m As New MemoryStream
            g.Clear(Drawing.Color.SteelBlue)
            b.Save(m, Drawing.Imaging.ImageFormat.Jpeg)
            Return m.ToArray()
        End Using
    End Function

    ''' <summary>A new folder for the files a test makes.</summary>
    ''' <summary>Removes the category matches an earlier import left beside the program.</summary>
    Private Shared Sub ClearCategoryMatches()
        ' File.Delete raises no error for a file that is not there, so this also works when no
        ' earlier import ran.
        For Each f As String In {"EbayMapItems.xml", "catMap.xml", "UserCat.xml"}
            File.Delete(Path.Combine(App.Folder, f))
        Next
    End Sub

    Private Shared Function NewFolder() As String
        ' The "N" format gives 32 hex digits with no dashes, so each call makes a fresh folder.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "ImportTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>The item table of the one folder under My Items whose name starts with prefix.</summary>
    Private Shared Function FolderTable(ByVal main As frmMainForm, ByVal prefix As String) As DataTable
        ' Single throws when no folder, or more than one, matches the prefix. Each caller
        ' therefore expects exactly one imported or downloaded folder.
        Dim folder As TreeNode = main.tvItemMan.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text.StartsWith(prefix))
        Return main.ItemMan.GetItemMan.Tables("Table" & CStr(folder.Tag) & "_demo")
    End Function

    ''' <summary>The description Details.xml holds for an item.</summary>
    Private Shared Function Description(ByVal itemID As Object) As String
        Dim details As New DataSet
        ' Unlike a lookup that falls back to "", indexing (0) throws when the ID has no row. A
        ' missing description therefore fails the test.
        details.ReadXml(Path.Combine(App.Folder, "UserDat", "demo", "Details.xml"))
        Return CStr(details.Tables(0).Select("ItemID = " & CStr(itemID))(0)("Detail"))
    End Function

    Private Shared Function PictureSize(ByVal file As Object) As Drawing.Size
        ' Reading the bytes into a MemoryStream first leaves no handle open on the picture file.
        Using m As New MemoryStream(IO.File.ReadAllBytes(CStr(file))), img As Drawing.Image = Drawing.Image.FromStream(m)
            Return img.Size
        End Using
    End Function

    Private Shared Function ListedIDs(ByVal f As frmSelectDownloadItemIDs) As String()
        ' Each list item's text is the listing's ID, which the tests compare with liveID.
        Return f.lvSoldList.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>
    ''' Lists an item for demo on the service stand-in as an upload would (selling now, one
    ''' picture, postage by weight with its details, listed until sold) and returns its ID.
    ''' </summary>
    Private Function ListForDemo(ByVal title As String, ByVal picture() As Byte) As String
        ' Each spec is a column name, optionally followed by ":" and a type name resolved as
        ' System.<name>. For example, "Quantity:Int16" gives System.Int16, and a plain name gives
        ' a String column.
        Dim t As New DataTable("tbl_UploadList_demo")
        For Each spec As String In ("Title SubTitle Status PayMethod PayInst PostLoc PostInst CatID Detail PicData1 PicData1b ShowEndTime ShowHighlight ShowF1 ShowF2 ShowF3 " &
                "Bnew ExtendTime AutoRelist BuyNowOnly AutoResell StartPrice:Decimal BuyNow:Decimal BidIncre:Double Postage:Double Quantity:Int16 Duration:Byte ItemID:Int32").Split(" "c)
            Dim p() As String = spec.Split(":"c)
            t.Columns.Add(p(0), If(p.Length = 1, GetType(String), Type.GetType("System." & p(1))))
        Next
        ' The picture bytes get one zero byte appended before Base64 encoding. The download test
        ' compares the saved file against the bytes without that byte.
        Dim pic As String = Convert.ToBase64String(picture.Concat({CByte(0)}).ToArray())
        ' Values follow the column order: 21 strings, then StartPrice 5, BuyNow 20, BidIncre 1.0,
        ' Postage -2.0, Quantity 1, Duration 7 and ItemID 1. ItemID 1 ties this row to the postage
        ' and till-sold rows below.
        t.Rows.Add(title, "", "GO", "PayPal", "Pay now", "National", "Courier", "1002", "<p>" & title & "</p>", pic, pic, "Y", "N", "N", "N", "N",
                   "Y", "N", "N", "N", "N", 5D, 20D, 1.0, -2.0, 1, 7, 1)
        Dim postage As New DataTable("tbl_ItemDetails_demo")
        For Each c As String In "ItemID Weight Length Height Width".Split(" "c) : postage.Columns.Add(c, GetType(Integer)) : Next
        postage.Columns.Add("OfferAPRegular") : postage.Columns.Add("OfferAPExpress")
        For Each c As String In "FixedRateAPRegular FixedRateAPExpress ACT VIC NSW QLD WA NT SA TAS".Split(" "c) : postage.Columns.Add(c, GetType(Decimal)) : Next
        ' Weight 750 is the value the download test expects in tbl_ItemDetails_demo.
        postage.Rows.Add(1, 750, 30, 20, 10, "Y", "N", 9D, 0D, 1D, 2D, 3D, 4D, 5D, 6D, 7D, 8D)
        Dim tillSold As New DataTable("tbl_ListTillSold_demo")
        tillSold.Columns.Add("ItemID", GetType(Integer))
        tillSold.Rows.Add(1)
        Dim ds As New DataSet("Uploaded Item")
        ds.Tables.AddRange({t, postage, tillSold})
        ' The upload number from ELUpload_AddNew is passed as a string along with the data set.
        ' The string returned is the listed item's ID.
        Return ws.SubmitItem3(ds, ws.ELUpload_AddNew("demo").ToString(), "testuser")
    End Function

#End Region

#Region "Download"

    <Fact>
    Public Sub DownloadSellingListingIntoNewFolder()
        App.Reset()
        Dim picture() As Byte = Jpeg(64, 48)
        ' Listed before the window starts, so the download dialog's list includes it.
        Dim liveID As String = ListForDemo("Teak side table", picture)
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' Registered before the menu click, because the dialog opens and loads inside
                   ' that click.
                   WhenListLoaded(Sub(f)
                                      f.lvSoldList.Items.Cast(Of ListViewItem).First(Function(i) i.Text = liveID).Checked = True
                                      f.btnDownload.PerformClick()
                                  End Sub)
                   main.SellingItemsToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Download Selling items complete!")))
                   Ui.WaitFor(Function() main.dgOverView.Rows.Count > 0, 10)

                   Dim row As DataRow = FolderTable(main, "Downloaded Selling Items (").Rows.Cast(Of DataRow).Single()
                   Assert.Equal("Teak side table", row("Title"))
                   Assert.Equal("Pay now", row("PayInst"))
                   Assert.Equal("Courier", row("PostInst"))
                   Assert.Equal("1002", row("CatID"))
                   ' The Detail column keeps the live listing's ID. The description text itself
                   ' goes to Details.xml, as checked below.
                   Assert.Equal(liveID, row("Detail"))
                   Dim id As Integer = CInt(row("ItemID"))
                   ' The match is case-sensitive, so the lowercase "\pics\" segment is part of
                   ' what is checked.
                   Assert.EndsWith("\pics\" & id & "\" & id & "_1b.jpg", CStr(row("PicData1b")))
                   ' The large picture matches the listed JPEG byte for byte.
                   Assert.Equal(picture, File.ReadAllBytes(CStr(row("PicData1b"))))
                   Assert.True(File.Exists(CStr(row("PicData1"))))
                   Assert.Equal(750, CInt(main.ItemMan.GetItemMan.Tables("tbl_ItemDetails_demo").Select("ItemID = " & id)(0)("Weight")))
                   Assert.Single(main.ItemMan.GetItemMan.Tables("tbl_ListTillSold_demo").Select("ItemID = " & id))
                   Assert.Equal("<p>Teak side table</p>", Description(id))
                   Assert.Equal(1, main.dgOverView.Rows.Count)
                   ' The waiting form ends by Dispose; the main window is usable again.
                   Assert.True(main.Enabled)
               End Sub)
        ' After the run, the service's list of downloaded listings includes the one just fetched.
        Assert.Contains(liveID, ServiceFixture.ReadCompressed(ws.DownloadSellingItemsPreviewListDownloaded("YOUR_API_TOKEN", "demo", 86400)).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ItemID"))))
    End Sub

    <Fact>
    Public Sub DownloadDialogListsNotDownloadedAndNeedsASelection()
        App.Reset()
        Dim liveID As String = ListForDemo("Pine stool", Jpeg(8, 6))
        ' Starts at -1 so that a callback that never ran fails the check on the default filter.
        Dim shownFilter As Integer = -1
        Dim notDownloaded() As String = {}
        Dim downloaded() As String = {}
        Dim allChecked As Boolean
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   WhenListLoaded(Sub(f)
                                      shownFilter = f.cboDownloaded.SelectedIndex
                                      notDownloaded = ListedIDs(f)
                                      ' The first Download, with nothing checked, produces the
                                      ' "Invalid selections" message asserted after the run.
                                      f.btnDownload.PerformClick()
                                      ' From the asserts: index 1 is the default filter and shows
                                      ' the not-downloaded listings, and index 0 shows those
                                      ' already downloaded. The code switches back to 1 before
                                      ' selecting all.
                                      f.cboDownloaded.SelectedIndex = 0
                                      downloaded = ListedIDs(f)
                                      f.cboDownloaded.SelectedIndex = 1
                                      ' A click on Select All, as the user makes it.
                                      GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.CheckBox1, {EventArgs.Empty})
                                      allChecked = f.lvSoldList.CheckedItems.Count = f.lvSoldList.Items.Count
                                      f.btnDownload.PerformClick()
                                  End Sub)
                   main.SellingItemsToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Download Selling items complete!")))
                   Assert.Contains("Invalid selections. You have to select minimum 1 item to maximum 500 items.", Ui.Messages)
                   ' Detail holds the listing ID, so this confirms the listing was downloaded into
                   ' the new folder.
                   Assert.Contains(liveID, FolderTable(main, "Downloaded Selling Items (").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Detail"))))
               End Sub)
        Assert.Equal(1, shownFilter)
        Assert.Contains(liveID, notDownloaded)
        Assert.DoesNotContain(liveID, downloaded)
        Assert.True(allChecked)
    End Sub

    <Fact>
    Public Sub DownloadOwnListingByItsID()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' The answer is set up before the click that opens the input box. For this ID
                   ' the service returns "Oak dining chair", as the asserts show.
                   AnswerInputBox("Download Item by Item ID", "100001")
                   main.ByItemIDToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Download Specified items complete!")))
                   Dim row As DataRow = FolderTable(main, "Downloaded Specified Items (").Rows.Cast(Of DataRow).Single()
                   Assert.Equal("Oak dining chair", row("Title"))
                   Assert.Equal("Pay within 3 days", row("PayInst"))
                   Assert.Equal("<p>Oak dining chair</p>", Description(row("ItemID")))
               End Sub)
    End Sub

    <Fact>
    Public Sub DownloadByIDRefusesOthersListingsAndNonNumbers()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' The non-number is refused right after the click. The refusal for 100004 comes
                   ' later, so it is waited for.
                   AnswerInputBox("Download Item by Item ID", "abc")
                   main.ByItemIDToolStripMenuItem.PerformClick()
                   Assert.Contains("Please make sure you have entered a valid item ID.", Ui.Messages)
                   AnswerInputBox("Download Item by Item ID", "100004")
                   main.ByItemIDToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("You don't have permission to download this item or internet service is interrupted.")))
                   ' The download folder exists even though it got no items.
                   Assert.Empty(FolderTable(main, "Downloaded Specified Items (").Rows)
               End Sub)
    End Sub

#End Region

#Region "Import"

    <Fact>
    Public Sub ImportExpressLister2FileListsMissingPictures()
        App.Reset()
        Dim dir As String = NewFolder()
        ' p1.jpg exists, but gone.jpg is never written, so that picture is reported as missing.
        Dim pic As String = Path.Combine(dir, "p1.jpg")
        File.WriteAllBytes(pic, Jpeg(400, 300))
        Dim ds As New DataSet("Items")
        ' The tables carry another user's suffix, "_olduser". The import places the item in demo's
        ' own tables.
        Dim t As DataTable = ds.Tables.Add("Table3_olduser")
        For Each c As String In "Title PayInst CatID Detail PicData1 PicData1b PicData2".Split(" "c) : t.Columns.Add(c) : Next
        t.Columns.Add("ItemID", GetType(Integer)) : t.Columns.Add("StartPrice", GetType(Decimal)) : t.Columns.Add("Postage", GetType(Double))
        ' The file's ItemID of 7 also keys the postage row and the till-sold row. Import assigns a
        ' new ID and carries weight 900 and the till-sold entry over to it.
        t.Rows.Add("Brass lamp", "Pay by PayPal", "1002", "<b>Brass</b> lamp", pic, pic, Path.Combine(dir, "gone.jpg"), 7, 12.5D, -2.0)
        Dim postage As DataTable = ds.Tables.Add("tbl_ItemDetails_olduser")
        postage.Columns.Add("ItemID", GetType(Integer)) : postage.Columns.Add("Weight", GetType(Integer))
        postage.Rows.Add(7, 900)
        ds.Tables.Add("tbl_ListTillSold_olduser").Columns.Add("ItemID", GetType(Integer))
        ds.Tables("tbl_ListTillSold_olduser").Rows.Add(7)
        Dim items As String = Path.Combine(dir, "items.xml")
        ' WriteSchema keeps the column types in the file.
        ds.WriteXml(items, XmlWriteMode.WriteSchema)
        Dim list As String = Path.Combine(dir, "missing.xml")

        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   AnswerFileDialog(items)
                   main.ExpressListerVer20ToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Import complete!")))

                   Dim row As DataRow = FolderTable(main, "Imported Items (").Rows.Cast(Of DataRow).Single()
                   Dim id As Integer = CInt(row("ItemID"))
                   Assert.NotEqual(7, id)
                   Assert.Equal("Pay by PayPal", row("PayInst"))
                   Assert.Equal(12.5D, CDec(row("StartPrice")))
                   Assert.EndsWith("\Pics\" & id & "\" & id & "_1b.jpg", CStr(row("PicData1b")))
                   ' The 400×300 source is copied as it is into PicData1. A missing picture column
                   ' is left as "".
                   Assert.Equal(File.ReadAllBytes(pic), File.ReadAllBytes(CStr(row("PicData1"))))
                   Assert.Equal("", row("PicData2"))
                   Assert.Equal("<b>Brass</b> lamp", Description(id))
                   Assert.Equal(900, CInt(main.ItemMan.GetItemMan.Tables("tbl_ItemDetails_demo").Select("ItemID = " & id)(0)("Weight")))
                   Assert.Single(main.ItemMan.GetItemMan.Tables("tbl_ListTillSold_demo").Select("ItemID = " & id))

                   ' The missing pictures are listed; the list is saved and opened again from Tools.
                   Dim missing As frmMissingImage = Application.OpenForms.OfType(Of frmMissingImage).Single()
                   Assert.Equal("Brass lamp", missing.lvMissingImg.Items(0).Text)
                   Assert.Equal("Image not found: gone.jpg", missing.lvMissingImg.Items(0).SubItems(1).Text)
                   ' The missing list is saved to missing.xml, then opened again from Tools. Its
                   ' item is tagged with the new ItemID.
                   AnswerFileDialog(list)
                   missing.btnSave.PerformClick()
                   missing.Close()
                   AnswerFileDialog(list)
                   main.ImageMissingItemsToolStripMenuItem.PerformClick()
                   Dim reopened As frmMissingImage = Application.OpenForms.OfType(Of frmMissingImage).Single(Function(f) f.Visible)
                   Assert.Equal("Brass lamp", reopened.lvMissingImg.Items(0).Text)
                   Assert.Equal(CStr(id), CStr(reopened.lvMissingImg.Items(0).Tag))
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportExpressLister1FileReadsOlderColumnsAndBase64Pictures()
        App.Reset()
        Dim ds As New DataSet
        Dim t As DataTable = ds.Tables.Add("Items")
        ' Older column names are read into the newer ones: PayInstruction becomes PayInst,
        ' PostInstruction becomes PostInst, Extime becomes ExtendTime and CatNum becomes CatID.
        ' The price "4.5" becomes Decimal 4.5.
        For Each c As String In "Title PayInstruction PostInstruction Extime CatNum Detail PicData1b StartPrice".Split(" "c) : t.Columns.Add(c) : Next
        t.Rows.Add("Old vase", "Cash only", "Pickup", "Y", "1002", "A vase", Convert.ToBase64String(Jpeg(400, 300)), "4.5")
        Dim items As String = Path.Combine(NewFolder(), "el1.xml")
        ' Written without a schema, so every column is read back as text. The picture is Base64
        ' text in the file rather than a path.
        ds.WriteXml(items)

        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Ui.WhenShown(Of frmHowToImportEL1)(Sub(f) f.btnOK.PerformClick())
                   AnswerFileDialog(items)
                   main.ExpressListerV1xxToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Import complete!")))

                   Dim row As DataRow = FolderTable(main, "Imported Items (").Rows.Cast(Of DataRow).Single()
                   Assert.Equal("Cash only", row("PayInst"))
                   Assert.Equal("Pickup", row("PostInst"))
                   Assert.Equal("Y", CStr(row("ExtendTime")))
                   Assert.Equal("1002", row("CatID"))
                   ' CatTree is built from the category's ID and path, with backslashes here. The
                   ' CSV test shows ">>" separators for the same ID.
                   Assert.Equal("1002-->Antiques & Art\Furniture\Chairs", row("CatTree"))
                   Assert.Equal(4.5D, CDec(row("StartPrice")))
                   Assert.False(CBool(row("IsValid")))
                   ' The 400×300 picture is scaled to a 120×90 small copy and a 500×375 large
                   ' copy, both keeping the 4:3 shape.
                   Assert.Equal(New Drawing.Size(120, 90), PictureSize(row("PicData1")))
                   Assert.Equal(New Drawing.Size(500, 375), PictureSize(row("PicData1b")))
                   Assert.Equal("A vase", Description(row("ItemID")))
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportRefusesAFileOfTheWrongKind()
        App.Reset()
        Dim notes As String = Path.Combine(NewFolder(), "notes.txt")
        File.WriteAllText(notes, "no items")
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' The same text file is refused by the XML import and then by the CSV import.
                   ' Neither one creates a folder under My Items.
                   AnswerFileDialog(notes)
                   main.ExpressListerVer20ToolStripMenuItem.PerformClick()
                   Assert.Contains("Sorry, this is not xml format file! Please try again!", Ui.Messages)
                   Ui.WhenShown(Of frmShowMeHowToImport)(Sub(f) f.btnOK.PerformClick())
                   AnswerFileDialog(notes)
                   main.FromEBayToolStripMenuItem.PerformClick()
                   Assert.Contains("Sorry, this is not csv format file! Please try again!", Ui.Messages)
                   Assert.Empty(main.tvItemMan.Nodes(0).Nodes)
               End Sub)
    End Sub

    <Fact>
    Public Sub ImportCsvAndMatchItsCategories()
        App.Reset()
        ' Clearing earlier matches lets the first row take the default match.
        ClearCategoryMatches()
        Directory.CreateDirectory(Path.Combine(fx.DataFolder, "pic", "csv"))
        File.WriteAllBytes(Path.Combine(fx.DataFolder, "pic", "csv", "chair.jpg"), Jpeg(640, 480))
        Dim pics As String = fx.Url.Replace("EL2.asmx", "pic/csv/")
        Dim csv As String = Path.Combine(NewFolder(), "items.csv")
        ' The four rows are: an auction with a picture and a quoted description; a quoted title
        ' with a comma, sold as FixedPrice; category 99999 with a picture that does not exist; and
        ' category 12345 with no picture.
        File.WriteAllText(csv, String.Join(vbCrLf, {
            "Title,SubtitleText,Category 1,Description,Format,Quantity,Starting Price,BIN Price,Duration,Payment Instructions,ShippingService-1:Cost,PayPalAccepted,MoneyXferAccepted,Custom Label,PicURL",
            "Wooden chair,Solid beech,11700,""<p>A chair, solid.</p>"",Auction,1,10.00,25.00,7,Pay in 3 days,12.50,1,1,CH-1," & pics & "chair.jpg",
            """Side table, oak"",,11701,A table,FixedPrice,2,40.00,,30,,,1,0,,",
            "Mystery box,,99999,Box,Auction,1,1.00,,3,,,0,0,," & pics & "none.jpg",
            "Old thing,,12345,Thing,Auction,1,2.00,,5,,,0,0,,"}) & vbCrLf)

        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Ui.WhenShown(Of frmShowMeHowToImport)(Sub(f) f.btnOK.PerformClick())
                   AnswerFileDialog(csv)
                   ' Confirm is refused while a match is incorrect; the user picks a category for
                   ' it in frmTorvivioCat, then confirms.
                   WhenAnswered(Of frmEbayList)("Detected 1 incorrect", Sub(f)
                                                   f.btnMap.PerformClick()
                                                   f.dgvMapList.ClearSelection()
                                                   f.dgvMapList.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("EbayCatID").Value) = 99999).Selected = True
                                                   f.btnEdit.PerformClick()
                                                   f.btnMap.PerformClick()
                                               End Sub)
                   Ui.WhenShown(Of frmTorvivioCat)(Sub(f)
                                                       ' GetNodeByTag finds the category node tagged "1004"
                                                       ' in the dialog's tree.
                                                       f.tvCat.SelectedNode = New TorvivioCatProcessor().GetNodeByTag(f.tvCat.Nodes, "1004")
                                                       f.btnOK.PerformClick()
                                                   End Sub)
                   main.FromEBayToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Any(Function(m) m.StartsWith("Match Complete."))))
                   Assert.True(Ui.WaitFor(Function() Not Application.OpenForms.OfType(Of frmEbayList).Any(Function(f) f.Visible)))
                   ' This waits for all four rows and a filled CatID on the first. A timeout is
                   ' not asserted here; the checks below fail instead.
                   Ui.WaitFor(Function() main.dgOverView.Rows.Count = 4 AndAlso CStr(main.dgOverView.Rows(0).Cells("CatID").Value) <> "", 10)
                   Assert.Contains("You have invalid category matches, please edit before proceeding match.", Ui.Messages)

                   Dim rows() As DataRow = FolderTable(main, "Imported Items (").Rows.Cast(Of DataRow).ToArray()
                   ' The rows keep the order they had in the file.
                   Assert.Equal({"Wooden chair", "Side table, oak", "Mystery box", "Old thing"}, rows.Select(Function(r) CStr(r("Title"))))
                   Dim chair As DataRow = rows(0)
                   Assert.Equal("Solid beech", chair("SubTitle"))
                   Assert.Equal(10D, CDec(chair("StartPrice")))
                   Assert.Equal(25D, CDec(chair("BuyNow")))
                   Assert.Equal(7, CInt(chair("Duration")))
                   Assert.Equal("Pay in 3 days", chair("PayInst"))
                   Assert.Equal(12.5, CDbl(chair("Postage")))
                   ' PayPalAccepted 1 and MoneyXferAccepted 1 give "Bank Deposit,PayPal". Custom
                   ' Label is read into Reference.
                   Assert.Equal("Bank Deposit,PayPal", chair("PayMethod"))
                   Assert.Equal("CH-1", chair("Reference"))
                   Assert.Equal("<p>A chair, solid.</p>", Description(chair("ItemID")))
                   Dim id As String = CStr(chair("ItemID"))
                   Assert.EndsWith("\Pics\" & id & "\" & id & "_1b.jpg", CStr(chair("PicData1b")))
                   Assert.Equal(New Drawing.Size(500, 375), PictureSize(chair("PicData1b")))
                   Assert.Equal(New Drawing.Size(120, 90), PictureSize(chair("PicData1")))
                   ' A fixed price: the price column is the buy now price; over 28 days is 60.
                   Assert.Equal(40D, CDec(rows(1)("BuyNow")))
                   Assert.Equal("Y", CStr(rows(1)("BuyNowOnly")))
                   Assert.Equal(60, CInt(rows(1)("Duration")))
                   Assert.Equal(2, CInt(rows(1)("Quantity")))
                   ' The default match, the user's own earlier choice, the one picked now, and a
                   ' category not found.
                   Assert.Equal({"1002", "1003", "1004", ""}, rows.Select(Function(r) CStr(r("CatID"))))
                   Assert.Equal("1002-->Antiques & Art>>Furniture>>Chairs", chair("CatTree"))
                   Dim missing As frmMissingImage = Application.OpenForms.OfType(Of frmMissingImage).Single()
                   ' Only Mystery box is listed: Old thing has no PicURL, so it has no picture to
                   ' miss.
                   Assert.Equal("Mystery box", missing.lvMissingImg.Items.Cast(Of ListViewItem).Single().Text)
               End Sub)
        ' The category picked for eBay's 99999 is stored on the service as TorvivioCatID 1004.
        Assert.Equal(1004, CInt(ws.ProcessEbayCats(1, {99999}).Tables("UserCat").Rows(0)("TorvivioCatID")))
    End Sub

    <Fact>
    Public Sub YesAfterACsvImportMatchesInTheMainWindowsOwnMatchWindow()
        App.Reset()
        ClearCategoryMatches()
        Dim csv As String = Path.Combine(NewFolder(), "items.csv")
        ' A minimal CSV with one auction row in category 11700. That category matches 1002 by
        ' default, so no match is incorrect.
        File.WriteAllText(csv, "Title,Category 1,Format,Quantity,Starting Price,Duration" & vbCrLf & "Wooden chair,11700,Auction,1,1.00,3" & vbCrLf)
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim mainsOwn As Boolean
                   Ui.WhenShown(Of frmShowMeHowToImport)(Sub(f) f.btnOK.PerformClick())
                   AnswerFileDialog(csv)
                   ' Looked at from the main window's thread: the match window is its default one.
                   WhenVisible(Function(f) TypeOf f Is frmEbayList, Sub(f) mainsOwn = f Is ExpressLister.My.MyProject.Forms.frmEbayList)
                   Ui.WhenShown(Of frmEbayList)(Sub(f) f.btnMap.PerformClick())
                   main.FromEBayToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Any(Function(m) m.StartsWith("Match Complete."))))
                   Assert.True(mainsOwn)
                   Assert.Equal("1002", CStr(FolderTable(main, "Imported Items (").Rows(0)("CatID")))
                   ' An address with no scheme fails the service check with no web error: the
                   ' wait ends with the error's message.
                   Global.ExpressListerUpdater.jalsania.My.MySettings.Default.TorviVioWS_Stage_EL2 = fx.Url.Replace("http://", "")
                   Try
                       main.ToolStripMenuItem1.PerformClick()
                   Finally
                       Global.ExpressListerUpdater.jalsania.My.MySettings.Default.TorviVioWS_Stage_EL2 = fx.Url
                   End Try
                   Assert.Contains("Invalid URI: The URI scheme is not valid.", Ui.Messages)
                   ' After the error no frmWait is left visible.
                   Assert.False(Application.OpenForms.OfType(Of frmWait).Any(Function(f) f.Visible))
               End Sub)
    End Sub

#End Region

End Class
