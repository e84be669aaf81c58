Imports System.Reflection
Imports System.Windows.Forms
Imports ExpressLister

' Upload, fees, schedule start time, the category update and the live item pages, run from the
' main window against the service stand-in, on items added to the user's tables as the program's
' ItemManager adds them.
Public Class UploadTests
    Implements IClassFixture(Of ServiceFixture)
    ''' <summary>
    ''' The fixture supplies DataFolder, whose .tsv files and pic folder hold what the service
    ''' received, and Url, used to restore the service address.
    ''' </summary>
    Private ReadOnly fx As ServiceFixture

    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

#Region "Helpers"

    ''' <summary>A valid, categorised item of the signed-in user, as the item editor saves one.</summary>
    Private Shared Function NewItem(ByVal main As frmMainForm, ByVal title As String, ByVal catID As String) As Item
        ' The ID is one past the user's highest item ID, so an item must be added before the next
        ' NewItem call to get a new number. For example, with a maximum of 5 this gives 6, and
        ' after Add the next call gives 7. The other fields make a valid seven-day auction that
        ' ends seven days after it starts.
        Return New Item With {.ItemID = main.ItemMan.GetMaxItemID(main.Login) + 1, .Seller = main.Login.GetUserName, .Title = title,
            .CatID = catID, .CatTree = "Category " & catID, .StartTime = Now, .EndTime = Now.AddDays(7), .Duration = 7,
            .StartPrice = 10, .BuyNow = 25, .Quantity = 1, .BidIncre = 1, .Status = "GO", .Suburb = "Carlton", .State = "VIC",
            .Postcode = "3053", .PayMethod = "Bank Deposit", .Postage = 10, .IsValid = True, .IsCategorised = True,
            .SellingFormat = "AUCTION", .DateModified = Now}
    End Function

    ''' <summary>Adds the item to the user's table (the upload list unless named), its description to Details.xml, and a picture file when asked.</summary>
    Private Shared Sub Add(ByVal main As frmMainForm, ByVal itm As Item, Optional ByVal table As String = "tbl_UploadList", Optional ByVal picture As Boolean = False)
        If picture Then
            ' The picture goes under the startup folder at UserDat\<user>\Pics\<id>_1.jpg.
            ' PicData1b points at the same file, and the bytes written are those of Jpeg().
            itm.PicData1 = Application.StartupPath & "\UserDat\" & main.Login.GetUserName & "\Pics\" & itm.ItemID & "_1.jpg"
            itm.PicData1b = itm.PicData1
            File.WriteAllBytes(itm.PicData1, Jpeg())
        End If
        ' Every user table name carries the user suffix. For example, "tbl_UploadList" & "_" &
        ' "newseller" becomes "tbl_UploadList_newseller". A table argument such as "Table1" or
        ' "tbl_OA" is suffixed the same way.
        main.ItemMan.AddItemToTable(itm, table & "_" & main.Login.GetUserName)
        ' The description is stored per item ID as the title wrapped in a paragraph. The first
        ' upload test expects exactly "<p>" & title & "</p>" as the listing's Detail.
        main.ItemMan.UpdateDescSingleItem(CStr(itm.ItemID), "<p>" & itm.Title & "</p>", main.Login)
    End Sub

    Private Shared Function Jpeg() As Byte()
        ' This makes a small 32 by 24 single-colour bitmap encoded as JPEG. Its bytes are later
        ' compared with the file the service stored.
        Using bmp As New Drawing.Bitmap(32, 24), ms As New MemoryStream
            Drawing.Graphics.FromImage(bmp).Clear(Drawing.Color.Teal)
            bmp.Save(ms, Drawing.Imaging.ImageFormat.Jpeg)
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>A click on an entry of the "Items To Upload" box: 0 upload list, 1 uploaded list.</summary>
    Private Shared Sub ShowList(ByVal main As frmMainForm, ByVal index As Integer)
        ' Only the entry at index is left selected. Control.OnClick is protected, so it is called
        ' through reflection to run the list's click handling as a user click would.
        For Each it As ListViewItem In main.lvItemContainer.Items
            it.Selected = (it.Index = index)
        Next
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(main.lvItemContainer, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Sub SelectRows(ByVal main As frmMainForm, ByVal ParamArray titles() As String)
        ' Rows whose Title is not among titles are deselected, so after this the selection is
        ' exactly the named rows.
        main.dgOverView.ClearSelection()
        For Each r As DataGridViewRow In main.dgOverView.Rows
            r.Selected = titles.Contains(CStr(r.Cells("Title").Value))
        Next
    End Sub

    ''' <summary>
    ''' Adds a new item to the upload list and uploads it alone with Upload > Selected Items, the fees
    ''' not shown and the listing policy accepted.
    ''' </summary>
    Private Shared Sub UploadNewItem(ByVal main As frmMainForm, ByVal title As String, ByVal catID As String)
        ' ShowFee False keeps the fees dialog from opening. The listing policy is accepted
        ' whenever it shows, so the upload runs unattended.
        main.ShowFee = False
        Add(main, NewItem(main, title, catID))
        ShowList(main, 0)
        SelectRows(main, title)
        Ui.WhenShown(Of frmListingPolicy)(Sub(f) f.btnAccept.PerformClick())
        main.SelectedItemsToolStripMenuItem3.PerformClick()
    End Sub

    Private Shared Function Row(ByVal main As frmMainForm, ByVal table As String, ByVal title As String) As DataRow
        ' SingleOrDefault returns Nothing when no row has the title and throws if two rows do. The
        ' tests therefore give each item a distinct title.
        Return main.ItemMan.GetItemMan.Tables(table & "_" & main.Login.GetUserName).Rows.Cast(Of DataRow)().SingleOrDefault(Function(r) CStr(r("Title")) = title)
    End Function

    ''' <summary>Lets the upload's worker threads hand the window back before the forms are disposed.</summary>
    Private Shared Sub Settle()
        ' The condition never holds, so this just pumps the UI thread's messages for 2 s and then
        ' returns False.
        Ui.WaitFor(Function() False, 2)
    End Sub

    ''' <summary>The rows of one of the stand-in's data files (data\name.tsv), each as column name to cell text.</summary>
    Private Function Stored(ByVal name As String) As List(Of Dictionary(Of String, String))
        ' The first line is the header. A header cell may carry a ":" suffix, and only the part
        ' before the first colon is kept as the key, so "Title:x" becomes "Title".
        Dim lines() As String = File.ReadAllLines(Path.Combine(fx.DataFolder, name & ".tsv"))
        Dim head() As String = lines(0).Split(ControlChars.Tab).Select(Function(h) h.Split(":"c)(0)).ToArray()
        ' Each later line is split on tabs, and cell n is paired with header n. A line with fewer
        ' cells than the header would throw.
        Return lines.Skip(1).Select(Function(l) l.Split(ControlChars.Tab)).
            Select(Function(c) head.Select(Function(h, n) New With {h, .v = c(n)}).ToDictionary(Function(p) p.h, Function(p) p.v)).ToList()
    End Function

    Private Function Listings(ByVal title As String) As List(Of Dictionary(Of String, String))
        ' An empty result means the service never listed an item with that title.
        Return Stored("Listings").Where(Function(d) d("Title") = title).ToList()
    End Function

#End Region

#Region "Upload"

    <Fact>
    Public Sub UploadSelectedItemsListsThemWithPicturesAndDescriptions()
        ' This sells as "newseller". The fees dialog is left on here, so its text can be checked
        ' after Ui.Run returns.
        App.Reset()
        Dim fees As String = ""
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("newseller", "new123")
                   Dim chair As Item = NewItem(main, "Oak carver chair", "1002")
                   ' The front-page flag gives the chair the "Frontpage $2.50" fee line.
                   chair.ShowF1 = "Y"c
                   Add(main, chair, picture:=True)
                   Add(main, NewItem(main, "Neoprene laptop bag", "2001"))
                   Add(main, NewItem(main, "Walnut side table", "1003"))
                   ShowList(main, 0)
                   ' Two of the three items are selected, so the walnut table must stay in the
                   ' upload list.
                   SelectRows(main, "Oak carver chair", "Neoprene laptop bag")
                   Ui.WhenShown(Of frmListingPolicy)(Sub(f) f.btnAccept.PerformClick())
                   Ui.WhenShown(Of frmShowFees)(Sub(f)
                                                    ' The text is copied out inside the handler because
                                                    ' the dialog is disposed by the time Ui.Run returns.
                                                    fees = f.RichTextBox1.Text
                                                    f.btnOK.PerformClick()
                                                End Sub)
                   main.SelectedItemsToolStripMenuItem3.PerformClick()
                   ' This waits up to the 60 s default for the completion message. Settle then
                   ' lets worker threads finish handing work back to the window.
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Upload completed!")))
                   Settle()

                   Assert.Contains("A newer version is available, please update to the latest version 3.2 as soon as possible.", Ui.Messages)
                   Assert.Contains("This action will upload selected items in your Upload list. Are you ready to proceed?", Ui.Messages)
                   ' Only the unselected row is left in the upload table, and the grid shows that
                   ' single row.
                   Assert.Equal({"Walnut side table"}, main.ItemMan.GetItemMan.Tables("tbl_UploadList_newseller").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Title"))))
                   Assert.Equal(1, main.dgOverView.Rows.Count)
                   For Each title As String In {"Oak carver chair", "Neoprene laptop bag"}
                       Dim live As Dictionary(Of String, String) = Listings(title).Single()
                       ' The uploaded row's Detail holds the ItemID the service gave the listing.
                       ' The live-item pages later use it.
                       Assert.Equal(live("ItemID"), Row(main, "tbl_UploadedList", title)("Detail"))
                       Assert.Equal("newseller", live("Seller"))
                       Assert.Equal("GO", live("Status"))
                       Assert.Equal("<p>" & title & "</p>", live("Detail"))
                   Next
                   Dim chairLive As Dictionary(Of String, String) = Listings("Oak carver chair").Single()
                   Assert.Equal("1", chairLive("PicCount"))
                   ' The chair's picture is stored byte-for-byte under pic/<PicLoc>/<id>_1.jpg,
                   ' with an "_md" copy under the PicLoc folder with an "s" appended.
                   Assert.Equal(File.ReadAllBytes(chair.PicData1), File.ReadAllBytes(Path.Combine(fx.DataFolder, "pic", chairLive("PicLoc"), chairLive("ItemID") & "_1.jpg")))
                   Assert.True(File.Exists(Path.Combine(fx.DataFolder, "pic", chairLive("PicLoc") & "s", chairLive("ItemID") & "_1_md.jpg")))
                   Assert.Equal("0", Listings("Neoprene laptop bag").Single()("PicCount"))
                   Dim batch As Dictionary(Of String, String) = Stored("Uploads").Last(Function(b) b("UserName") = "newseller")
                   ' Both listings carry the same UploadID as the user's last upload batch. The
                   ' batch counts 2 items, and the charge is 2 × 0.10 = 0.20.
                   Assert.Equal({batch("UploadID"), batch("UploadID")}, {chairLive("UploadID"), Listings("Neoprene laptop bag").Single()("UploadID")})
                   Assert.Equal("2", batch("UploadCount"))
                   Dim charge As Dictionary(Of String, String) = Stored("Charges").Last(Function(c) c("UserName") = "newseller")
                   Assert.Equal({"2", "0.20"}, {charge("ItemCount"), charge("Amount")})
               End Sub)
        ' Fee total: the frontpage fee of 2.50 plus the upload fee of 0.10 × 2 = 0.20 gives 2.70.
        Assert.Contains("Item {Oak carver chair}: Frontpage $2.50. Total item fee = $2.50", fees)
        Assert.Contains("Express Lister Upload Fee: 0.10x2 = $0.20", fees)
        Assert.Contains("Total Fee: $2.70", fees)
    End Sub

    <Fact>
    Public Sub CancelEndsTheUploadWithEachItemInOneList()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("newseller", "new123")
                   main.ShowFee = False
                   ' Twelve items with pictures give the upload enough work that it is still
                   ' running when the cancel is clicked.
                   For i As Integer = 1 To 12
                       Add(main, NewItem(main, "Boxed print " & i, "1004"), picture:=True)
                   Next
                   ShowList(main, 0)
                   Ui.WhenShown(Of frmListingPolicy)(Sub(f) f.btnAccept.PerformClick())
                   main.AllItemsToolStripMenuItem3.PerformClick()
                   Dim waiting As Form = Nothing
                   Assert.True(Ui.WaitFor(Function()
                                              ' The waiting window is found by its title and
                                              ' visibility. It is kept so the click can be posted
                                              ' to it and its disposal awaited.
                                              waiting = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Text = "Uploading... Please wait" AndAlso f.Visible)
                                              Return waiting IsNot Nothing
                                          End Function))
                   ' BeginInvoke posts the click to the waiting form's thread instead of running
                   ' it inside the WaitFor condition.
                   waiting.BeginInvoke(New Action(Sub() main.btnCancelUpload.PerformClick()))
                   Assert.True(Ui.WaitFor(Function() waiting.IsDisposed AndAlso main.Enabled AndAlso main.tsbUpload.Enabled))
                   Settle()

                   Dim left As DataTable = main.ItemMan.GetItemMan.Tables("tbl_UploadList_newseller")
                   Dim moved As DataTable = main.ItemMan.GetItemMan.Tables("tbl_UploadedList_newseller")
                   ' The cancel must leave at least one item behind. Together with the sum of 12,
                   ' every item ends up in exactly one of the two lists.
                   Assert.NotEqual(0, left.Rows.Count)
                   Assert.Equal(12, left.Rows.Count + moved.Rows.Count)
                   Assert.Equal(left.Rows.Count, main.dgOverView.Rows.Count)
                   ' Each moved row has exactly one listing, and its Detail matches that listing's
                   ' ItemID. No moved item is missing on the service or duplicated there.
                   For Each r As DataRow In moved.Rows
                       Assert.Equal(CStr(r("Detail")), Listings(CStr(r("Title"))).Single()("ItemID"))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub InvalidOrUncategorisedItemsAreRefusedByTitle()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("newseller", "new123")
                   main.ShowFee = False
                   Add(main, NewItem(main, "Brass lamp", "1002"))
                   Dim noPrice As Item = NewItem(main, "Lamp without price", "1002")
                   ' One item is marked not valid and another not categorised. Both are named in
                   ' the refusal, and nothing is uploaded, not even the valid "Brass lamp".
                   noPrice.IsValid = False
                   Add(main, noPrice)
                   Dim noCategory As Item = NewItem(main, "Lamp without category", "1002")
                   noCategory.IsCategorised = False
                   Add(main, noCategory)
                   ShowList(main, 0)
                   Ui.WhenShown(Of frmListingPolicy)(Sub(f) f.btnAccept.PerformClick())
                   main.AllItemsToolStripMenuItem3.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Any(Function(m) m.StartsWith("The following items are invalid:"))))
                   Settle()

                   Assert.Contains("The following items are invalid:" & vbNewLine & "Item{Lamp without price}" & vbNewLine & "Item{Lamp without category}" & vbNewLine & vbNewLine &
                                   "Please edit the items or remove them from the Upload list." & vbNewLine & "Category or other information missing.", Ui.Messages)
                   Assert.Equal(3, main.ItemMan.GetItemMan.Tables("tbl_UploadList_newseller").Rows.Count)
                   Assert.Empty(Listings("Brass lamp"))
               End Sub)
    End Sub

    <Fact>
    Public Sub NewerCategoryVersionIsDownloadedAndRemappedItemsAreFlagged()
        App.Reset()
        Dim files() As String = {Path.Combine(App.Folder, "CTV2.bin"), Path.Combine(App.Folder, "CatV2.tbl")}
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("newseller", "new123")
                   main.ShowFee = False
                   Add(main, NewItem(main, "Gaming laptop", "2001"))
                   Add(main, NewItem(main, "Chair in a retired category", "1010"))
                   ' The stored category version is set to "68", and both category files are
                   ' backdated to 2000, so the upload finds the categories out of date.
                   main.ItemMan.GetItemMan.Tables("CatVer_newseller").Rows(0)("CatVer") = "68"
                   For Each f As String In files
                       File.SetLastWriteTimeUtc(f, New Date(2000, 1, 1))
                   Next
                   ShowList(main, 0)
                   ' The messages from login are cleared so the waits below only see what the
                   ' upload produced.
                   Ui.Messages.Clear()
                   Ui.WhenShown(Of frmListingPolicy)(Sub(f) f.btnAccept.PerformClick())
                   main.AllItemsToolStripMenuItem3.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Any(Function(m) m.StartsWith("There is an update for this category."))))
                   Settle()

                   Assert.Contains("Update complete!", Ui.Messages)
                   Assert.Equal("70", CStr(main.ItemMan.GetItemMan.Tables("CatVer_newseller").Rows(0)("CatVer")))
                   ' After the update to version "70", the item in category 1010 is flagged
                   ' uncategorised while the item in 2001 keeps its flag. Neither is listed.
                   Assert.False(CBool(Row(main, "tbl_UploadList", "Chair in a retired category")("IsCategorised")))
                   Assert.True(CBool(Row(main, "tbl_UploadList", "Gaming laptop")("IsCategorised")))
                   Assert.Empty(Listings("Gaming laptop"))
               End Sub)
        For Each f As String In files
            ' A write time after 2000 shows each category file was downloaded again.
            Assert.True(File.GetLastWriteTimeUtc(f).Year > 2000, f)
        Next
    End Sub

    <Fact>
    Public Sub ForcedUpdateStopsTheUploadAndShowsTheInstructions()
        App.Reset()
        Dim versions As String = Path.Combine(fx.DataFolder, "ListerVersions.tsv")
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("newseller", "new123")
                   ' The version table is saved before a row is appended. The Finally block writes
                   ' it back, so later tests see the original versions.
                   Dim seed As String = File.ReadAllText(versions)
                   File.AppendAllText(versions, "L" & vbTab & "3" & vbTab & "3" & vbTab & "Y" & vbTab & "2009-01-01T00:00:00" & vbLf)
                   Try
                       Dim shown As Boolean = False
                       Ui.WhenShown(Of frmListerDownloadInstructions)(Sub(f)
                                                                          shown = True
                                                                          f.btnOK.PerformClick()
                                                                      End Sub)
                       UploadNewItem(main, "Pine bookcase", "1003")

                       Assert.True(shown)
                       ' After the instructions are shown, the toolbar and grid are disabled. The
                       ' item stays in the upload list and is not listed.
                       Assert.False(main.ToolStrip2.Enabled)
                       Assert.False(main.dgOverView.Enabled)
                       Assert.NotNull(Row(main, "tbl_UploadList", "Pine bookcase"))
                       Assert.Empty(Listings("Pine bookcase"))
                   Finally
                       File.WriteAllText(versions, seed)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub RenamedUserIsOfferedTheNewNameAndSignedOut()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("oldseller", "old123")
                   Add(main, NewItem(main, "Silver teapot", "1005"))
                   ShowList(main, 0)
                   SelectRows(main, "Silver teapot")
                   Dim signIn As Boolean = False
                   Ui.WhenShown(Of frmLogin)(Sub(f)
                                                 signIn = True
                                                 f.btnCancel.PerformClick()
                                             End Sub)
                   ' The rename prompt is answered OK and every other message box Yes. The sign-in
                   ' form that follows is cancelled by the handler above.
                   Ui.Answer = Function(text) If(text.StartsWith("Your Username"), DialogResult.OK, DialogResult.Yes)
                   main.SelectedItemsToolStripMenuItem3.PerformClick()

                   Assert.Contains("Your Username has been changed to 'newseller' on TorviVio." & vbNewLine & "Click OK to update the Username in Express Lister.", Ui.Messages)
                   Assert.True(signIn)
                   ' The program now knows the user as "newseller", and the user's data folder has
                   ' moved to the new name.
                   Assert.Equal("newseller", main.Login.GetUserName)
                   Assert.NotNull(Row(main, "tbl_UploadList", "Silver teapot"))
                   Assert.True(Directory.Exists(Path.Combine(App.Folder, "UserDat", "newseller")))
                   Assert.False(Directory.Exists(Path.Combine(App.Folder, "UserDat", "oldseller")))
                   Assert.Empty(Listings("Silver teapot"))
               End Sub)
        ' The saved store also shows the new name in the users row and in the upload table's
        ' suffix.
        Dim ds As DataSet = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_SALT").ReadEncryptedXML(Path.Combine(App.Folder, "sys.bin"))
        Assert.Equal("newseller", ds.Tables("tbl_Users").Rows(0)("UN"))
        Assert.NotNull(ds.Tables("tbl_UploadList_newseller"))
    End Sub

    <Fact>
    Public Sub UploadIsRefusedForANonListerAndWithoutTheService()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("buyer", "buy123")
                   ' For the "buyer" account, the last message must be the service-not-available
                   ' refusal, and the item stays in the upload list.
                   UploadNewItem(main, "Concert ticket pair", "5002")
                   Assert.Equal("Service not available at the moment! Please try again later", Ui.Messages.Last())

                   ' With the address unreachable, each of the two menu entries must give exactly
                   ' one message containing "connect" in any case. The Finally block restores
                   ' fx.Url.
                   Global.ExpressListerUpdater.jalsania.My.MySettings.Default.TorviVioWS_Stage_EL2 = ServiceFixture.UnreachableUrl()
                   Try
                       For Each entry As ToolStripMenuItem In {main.SelectedItemsToolStripMenuItem3, main.AllItemsToolStripMenuItem3}
                           Ui.Messages.Clear()
                           entry.PerformClick()
                           Assert.Matches("(?i)connect", Ui.Messages.Single())
                       Next
                   Finally
                       Global.ExpressListerUpdater.jalsania.My.MySettings.Default.TorviVioWS_Stage_EL2 = fx.Url
                   End Try
                   Assert.NotNull(Row(main, "tbl_UploadList", "Concert ticket pair"))
                   Assert.Empty(Listings("Concert ticket pair"))
               End Sub)
    End Sub

    <Fact>
    Public Sub AnUploadAndAnImportAreRecordedInTheActivityLog()
        App.Reset()
        Dim items As String = TempFile("items.xml")
        ' The import file holds one table with a title and an integer ItemID. It is written with
        ' its schema so the column types survive being read back.
        Dim ds As New DataSet("Items")
        Dim t As DataTable = ds.Tables.Add("Table3_olduser")
        t.Columns.Add("Title") : t.Columns.Add("ItemID", GetType(Integer))
        t.Rows.Add("Imported brass lamp", 7)
        ds.WriteXml(items, XmlWriteMode.WriteSchema)
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("newseller", "new123")
                   UploadNewItem(main, "Oak stool", "1002")
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Upload completed!")))
                   Settle()
                   AnswerFileDialog(items)
                   main.ExpressListerVer20ToolStripMenuItem.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Import complete!")))
                   Settle()

                   Dim log As DataTable = main.ItemMan.GetItemMan.Tables("tbl_ActivityLog_newseller")
                   ' The log keeps the two actions in the order they happened. The list view shows
                   ' the same actions in its second column, with each entry's Tag equal to its
                   ' row's ActID.
                   Assert.Equal({"Upload completed!", "Import complete!"}, log.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Action"))))
                   Assert.Equal({"Upload completed!", "Import complete!"}, main.lvActLog.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
                   Assert.Equal(log.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ActID"))), main.lvActLog.Items.Cast(Of ListViewItem).Select(Function(i) CInt(i.Tag)))
               End Sub)
    End Sub

#End Region

#Region "Fees and schedule"

    <Fact>
    Public Sub FeesAddUpgradesClassifiedAndUploadFeesAndCanBeHidden()
        App.Reset()
        Dim allFees As String = "", selectedFees As String = ""
        Dim shownAgain As Boolean = False
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("newseller", "new123")
                   Dim front As Item = NewItem(main, "Front page clock", "1002")
                   ' Two upgrade flags give the clock "Frontpage $2.50" and "Bold: $0.30", for an
                   ' item fee of 2.80.
                   front.ShowF1 = "Y"c
                   front.ShowF3 = "Y"c
                   Add(main, front)
                   Dim car As Item = NewItem(main, "Highlighted sedan", "3001")
                   ' The highlighted item in category 3001 costs 0.50 for the highlight plus 15.00
                   ' for the classified category, for an item fee of 15.50.
                   car.ShowHighlight = "Y"c
                   Add(main, car)
                   Dim plain As Item = NewItem(main, "Plain mug", "2001")
                   Add(main, plain)
                   ' Putting the mug's ID in the list-till-sold table only adds a note to its fee
                   ' line. Its own fee stays $0.
                   main.ItemMan.GetItemMan.Tables("tbl_ListTillSold_newseller").Rows.Add(plain.ItemID)
                   ShowList(main, 0)

                   Ui.WhenShown(Of frmShowFees)(Sub(f)
                                                    allFees = f.RichTextBox1.Text
                                                    f.btnOK.PerformClick()
                                                End Sub)
                   ' All items: 2.80 + 15.50 + 0 = 18.30, plus the upload fee of 0.10 × 3 = 0.30,
                   ' gives 18.60.
                   main.AllItemsToolStripMenuItem2.PerformClick()
                   SelectRows(main, "Highlighted sedan")
                   Ui.WhenShown(Of frmShowFees)(Sub(f)
                                                    selectedFees = f.RichTextBox1.Text
                                                    ' Selected only: 15.50 + 0.10 = 15.60. Checking the
                                                    ' box before OK sets ShowFee to False, so the upload
                                                    ' below must not show the fees again.
                                                    f.chkShowMe.Checked = True
                                                    f.btnOK.PerformClick()
                                                End Sub)
                   main.SelectedItemsToolStripMenuItem2.PerformClick()
                   Assert.False(main.ShowFee)
                   Assert.True(main.Enabled)

                   Ui.WhenShown(Of frmListingPolicy)(Sub(f) f.btnAccept.PerformClick())
                   Ui.WhenShown(Of frmShowFees)(Sub(f)
                                                    shownAgain = True
                                                    f.btnOK.PerformClick()
                                                End Sub)
                   main.SelectedItemsToolStripMenuItem3.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Upload completed!")))
                   Settle()
               End Sub)
        Assert.Contains("Item {Front page clock}: Frontpage $2.50, Bold: $0.30. Total item fee = $2.80", allFees)
        Assert.Contains("Item {Highlighted sedan}: Highlight: $0.50, Classified Category Fee: $15.00. Total item fee = $15.50", allFees)
        Assert.Contains("Item {Plain mug}: Note: 'Auto-Relist Until Sold' future fee will apply (first 60 days free). Total item fee = $0", allFees)
        Assert.Contains("Express Lister Upload Fee: 0.10x3 = $0.30", allFees)
        Assert.Contains("Total Fee: $18.60", allFees)
        Assert.Contains("Express Lister Upload Fee: 0.10x1 = $0.10", selectedFees)
        Assert.Contains("Total Fee: $15.60", selectedFees)
        Assert.False(shownAgain)
        ' Only the selected sedan was uploaded, so it has exactly one listing.
        Assert.Single(Listings("Highlighted sedan"))
    End Sub

    <Fact>
    Public Sub ScheduledStartTimeIsKeptByTheUploadAndPastTimesAskFirst()
        App.Reset()
        Dim tomorrow As Date = Today.AddDays(1)
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("newseller", "new123")
                   main.ShowFee = False
                   Add(main, NewItem(main, "Evening auction vase", "1004"))
                   Add(main, NewItem(main, "Morning auction vase", "1004"))
                   ShowList(main, 0)

                   SelectRows(main, "Evening auction vase")
                   Ui.WhenShown(Of frmScheduleStartTime)(Sub(f)
                                                             f.rdoSchedule.Checked = True
                                                             ' The date is tomorrow at noon, but the hour and
                                                             ' minute boxes set 21:30. The stored start is
                                                             ' tomorrow at 21:30, and the end is seven days later
                                                             ' to match the item's seven-day duration.
                                                             f.DateTimePicker1.Value = tomorrow.AddHours(12)
                                                             f.cbxHour.SelectedItem = "21"
                                                             f.cbxMin.SelectedItem = "30"
                                                             f.btnOK.PerformClick()
                                                         End Sub)
                   main.tsbScheduleStartTime.PerformClick()
                   Dim evening As DataRow = Row(main, "tbl_UploadList", "Evening auction vase")
                   Assert.Equal(tomorrow.AddHours(21.5), CDate(evening("StartTime")))
                   Assert.Equal(tomorrow.AddHours(21.5).AddDays(7), CDate(evening("EndTime")))
                   Dim shownRow As DataGridViewRow = main.dgOverView.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Selected)
                   ' The grid shows the start as dd/MM/yyyy HH:mm:ss. Quantity is checked too, to
                   ' show the row's other cells still display.
                   Assert.Equal(tomorrow.ToString("dd/MM/yyyy") & " 21:30:00", shownRow.Cells("StartTime").FormattedValue)
                   Assert.Equal("1", shownRow.Cells("Quantity").FormattedValue)
                   Assert.True(main.Enabled)

                   ' A time a minute ago in the current hour is in the past: the user is asked, and No keeps the dialog open.
                   Ui.WaitFor(Function() Now.Minute > 0 AndAlso Now.Second < 50, 70)
                   ' The wait above guarantees the minute is not 0, so one minute ago falls in the
                   ' same hour. For example, at 14:07 this gives hour 14 and minute 06. Seconds
                   ' under 50 leave time before the minute changes.
                   Dim past As Date = Now.AddMinutes(-1)
                   Dim morningStart As Date = CDate(Row(main, "tbl_UploadList", "Morning auction vase")("StartTime"))
                   SelectRows(main, "Morning auction vase")
                   ' The invalid-date prompt is answered No, so the dialog must still be visible.
                   ' Cancel then closes it, leaving the morning item's start unchanged.
                   Ui.Answer = Function(text) If(text.StartsWith("The Date you have selected is invalid."), DialogResult.No, DialogResult.Yes)
                   Ui.WhenShown(Of frmScheduleStartTime)(Sub(f)
                                                             f.rdoSchedule.Checked = True
                                                             f.cbxHour.SelectedItem = past.ToString("HH")
                                                             f.cbxMin.SelectedItem = past.ToString("mm")
                                                             f.btnOK.PerformClick()
                                                             Assert.True(f.Visible)
                                                             f.btnCancel.PerformClick()
                                                         End Sub)
                   main.tsbScheduleStartTime.PerformClick()
                   Assert.Contains("The Date you have selected is invalid." & vbCrLf & "It will be automatically adjusted to ASAP later on." & vbCrLf & "Do you accept this?", Ui.Messages)
                   Assert.Equal(morningStart, CDate(Row(main, "tbl_UploadList", "Morning auction vase")("StartTime")))

                   ' Uploaded to start at the scheduled time, the listing keeps it.
                   SelectRows(main, "Evening auction vase")
                   ' With activation type index 1, the listing is stored with status "NA" and
                   ' keeps the scheduled start as an ISO-style date and time.
                   main.tsbActivationType.SelectedIndex = 1
                   Ui.WhenShown(Of frmListingPolicy)(Sub(f) f.btnAccept.PerformClick())
                   main.SelectedItemsToolStripMenuItem3.PerformClick()
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Upload completed!")))
                   Settle()
                   Dim live As Dictionary(Of String, String) = Listings("Evening auction vase").Single()
                   Assert.Equal("NA", live("Status"))
                   Assert.Equal(tomorrow.ToString("yyyy-MM-dd") & "T21:30:00", live("StartTime"))

                   ' ASAP for all items of the list.
                   Dim before As Date = Now.AddSeconds(-1)
                   Ui.WhenShown(Of frmScheduleStartTime)(Sub(f)
                                                             f.chkApplyAllItems.Checked = True
                                                             f.btnOK.PerformClick()
                                                         End Sub)
                   main.tsbScheduleStartTime.PerformClick()
                   Dim morning As DataRow = Row(main, "tbl_UploadList", "Morning auction vase")
                   Assert.InRange(CDate(morning("StartTime")), before.AddMinutes(-1), Now)
                   Assert.Equal("ASAP", main.dgOverView.Rows(0).Cells("StartTime").FormattedValue)
               End Sub)
    End Sub

#End Region

#Region "Category update at login, live item pages"

    <Fact>
    Public Sub LoginUpdatesCategoriesUntilAutoUpdateIsTurnedOff()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' Auto update starts on, which the menu text shows as "Turn Off Auto Update".
                   Assert.Equal("Turn Off Auto Update", main.TurnOffAutoUpdateToolStripMenuItem.Text)
                   ' A folder's table comes after the user's list-till-sold table, which has no CatID.
                   main.ItemMan.CreateTable("Table1_demo")
                   ' The item in category 2010 goes into a folder table and the list-till-sold
                   ' table. The version is set to "68", and SaveData stores the data for the next
                   ' start.
                   Dim notebook As Item = NewItem(main, "Notebook in a retired category", "2010")
                   Add(main, notebook, "Table1")
                   main.ItemMan.GetItemMan.Tables("tbl_ListTillSold_demo").Rows.Add(notebook.ItemID)
                   main.ItemMan.GetItemMan.Tables("CatVer_demo").Rows(0)("CatVer") = "68"
                   main.SaveData()
               End Sub)
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' The next login runs the category update. The item in the folder table is
                   ' flagged, and the version becomes "70".
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Update complete!")))
                   Assert.False(CBool(Row(main, "Table1", "Notebook in a retired category")("IsCategorised")))
                   Assert.Equal("70", CStr(main.ItemMan.GetItemMan.Tables("CatVer_demo").Rows(0)("CatVer")))
                   main.TurnOffAutoUpdateToolStripMenuItem.PerformClick()
                   Assert.Equal("Turn On Auto Update", main.TurnOffAutoUpdateToolStripMenuItem.Text)
                   ' Auto update is turned off, and the version is put back to "68" and saved, so
                   ' the third start can show that no update runs.
                   main.ItemMan.GetItemMan.Tables("CatVer_demo").Rows(0)("CatVer") = "68"
                   main.SaveData()
               End Sub)
        Dim ds As DataSet = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_SALT").ReadEncryptedXML(Path.Combine(App.Folder, "sys.bin"))
        ' The off setting is saved in the user's AutoUpdate table in the encrypted store.
        Assert.False(CBool(ds.Tables("AutoUpdate_demo").Rows(0)("IsAutoUpdate")))
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' Messages are pumped for 3 s. No message box appears and the version stays
                   ' "68", so the login skipped the update.
                   Ui.WaitFor(Function() False, 3)
                   Assert.Empty(Ui.Messages)
                   Assert.Equal("68", CStr(main.ItemMan.GetItemMan.Tables("CatVer_demo").Rows(0)("CatVer")))
                   Assert.Equal("Turn On Auto Update", main.TurnOffAutoUpdateToolStripMenuItem.Text)
                   ' Clicking again turns auto update back on, both in the menu text and in the
                   ' AutoUpdate table.
                   main.TurnOffAutoUpdateToolStripMenuItem.PerformClick()
                   Assert.Equal("Turn Off Auto Update", main.TurnOffAutoUpdateToolStripMenuItem.Text)
                   Assert.True(CBool(main.ItemMan.GetItemMan.Tables("AutoUpdate_demo").Rows(0)("IsAutoUpdate")))
               End Sub)
    End Sub

    <Fact>
    Public Sub ItemsFlaggedByTheCategoryUpdateAtLoginAreHighlightedInBlue()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' Both items go into the user's tbl_OA table, which is the one the grid shows
                   ' after login.
                   Add(main, NewItem(main, "Notebook in a retired category", "2010"), "tbl_OA")
                   Add(main, NewItem(main, "Gaming laptop", "2001"), "tbl_OA")
                   main.ItemMan.GetItemMan.Tables("CatVer_demo").Rows(0)("CatVer") = "68"
                   main.SaveData()
               End Sub)
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Assert.True(Ui.WaitFor(Function() Ui.Messages.Contains("Update complete!")))
                   Settle()

                   ' Each grid row is mapped from its title to its back colour. Only the item in
                   ' the retired category must be light blue.
                   Dim colour As Dictionary(Of String, Drawing.Color) = main.dgOverView.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) CStr(r.Cells("Title").Value), Function(r) r.DefaultCellStyle.BackColor)
                   Assert.Equal(Drawing.Color.LightBlue, colour("Notebook in a retired category"))
                   Assert.NotEqual(Drawing.Color.LightBlue, colour("Gaming laptop"))
               End Sub)
    End Sub

    ''' <summary>
    ''' The program opens a page with Process.Start(url); Mono looks for that name as a program in the
    ''' working folder and on PATH, so a script placed there under the URL's name stands in for the
    ''' browser and records that it was opened.
    ''' </summary>
    <Fact>
    Public Sub ViewAndEditLiveItemOpenTheMarketplacePagesOfTheStoredID()
        App.Reset()
        ' A fresh temp folder per run keeps the scripts and the log apart from other runs. It is
        ' deleted in the Finally block.
        Dim browser As String = Path.Combine(Path.GetTempPath(), "browser_" & Guid.NewGuid().ToString("N"))
        Dim opened As String = Path.Combine(browser, "opened.log")
        For Each url As String In {"http://www.auctionsite.example/buy/auction.aspx?itemid=100777", "http://www.auctions.example/secure/OA/itemactions/oa_edit.aspx?itemid=100777"}
            ' Each page address, with "//" collapsed to "/", becomes a path of folders under the
            ' temp folder. The script there appends its own $0 to opened.log, and chmod makes it
            ' executable.
            Dim script As String = Path.Combine(browser, url.Replace("//", "/"))
            Directory.CreateDirectory(Path.GetDirectoryName(script))
            File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ""$0"" >> '" & opened & "'" & vbLf)
            Process.Start(New ProcessStartInfo("chmod", "+x """ & script & """") With {.UseShellExecute = False}).WaitForExit()
        Next
        Dim oldPath As String = Environment.GetEnvironmentVariable("PATH")
        ' The folder is put first on PATH, separated with ":". The old PATH is restored in the
        ' Finally block.
        Environment.SetEnvironmentVariable("PATH", browser & ":" & oldPath)
        Try
            Ui.Run(Sub()
                       Dim main As frmMainForm = App.Start("demo", "demo123")
                       Ui.Messages.Clear()
                       Dim live As Item = NewItem(main, "Listed brass bell", "1004")
                       ' Detail holds the listing ID that both pages are opened for.
                       live.Detail = "100777"
                       Add(main, live, "tbl_UploadedList")
                       ShowList(main, 1)
                       SelectRows(main, "Listed brass bell")
                       main.ViewLiveItemToolStripMenuItem.PerformClick()
                       main.EditIToolStripMenuItem.PerformClick()
                       ' This waits up to 10 s for both pages to have been opened, with no message
                       ' box shown.
                       Assert.True(Ui.WaitFor(Function() File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 2, 10))
                       Assert.Empty(Ui.Messages)
                   End Sub)
            ' The lines are sorted before comparing, so the check does not depend on which page
            ' opened first.
            Assert.Equal({browser & "/http://www.auctions.example/secure/OA/itemactions/oa_edit.aspx?itemid=100777",
                          browser & "/http://www.auctionsite.example/buy/auction.aspx?itemid=100777"}, File.ReadAllLines(opened).OrderBy(Function(l) l))
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
            Directory.Delete(browser, True)
        End Try
    End Sub

#End Region

End Class
