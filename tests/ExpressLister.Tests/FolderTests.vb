Imports System.Windows.Forms
Imports ExpressLister

' Folders, clipboard, the three lists and the activity log, run from the main window: folders in
' the tree (fs.xml), items moved between tables of sys.bin, descriptions in Details.xml and
' pictures under UserDat\demo\Pics.
Public Class FolderTests
    Implements IClassFixture(Of ServiceFixture)
    ''' <summary>
    ''' xUnit builds one ServiceFixture for the whole class and hands that same instance to the
    ''' constructor of every test, so each test shares it.
    ''' </summary>
    Private ReadOnly fx As ServiceFixture

    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub FoldersAreMadeRenamedAndDeletedAndTheTreeSurvivesARestart()
        App.Reset()
        ' Declared outside the first Ui.Run so the second run, after the restart, can check that
        ' the reloaded Books folder still maps to the same table.
        Dim sBooks As String = ""
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim root As TreeNode = main.tvItemMan.Nodes(0)
                   Dim books As TreeNode = NewFolder(main, root, "Books")
                   ' A folder's item table is named "Table" & its node Tag & "_demo"; a Tag of 3,
                   ' for example, gives "Table3_demo". Making the folder also points the grid at
                   ' that table, which the next line checks through DataSource.ToString.
                   sBooks = "Table" & CStr(books.Tag) & "_demo"
                   Assert.Equal(sBooks, main.dgOverView.DataSource.ToString)
                   Dim games As TreeNode = NewFolder(main, root, "Games")
                   ' This item sits in the Games table so the folder delete below has something to
                   ' send to the recycle bin (checked at the end of the run).
                   Dim id As Integer = MakeItem(main, "Table" & CStr(games.Tag) & "_demo", "Chess")

                   ' A rename to a name a sibling already has is refused with a message, and the
                   ' label stays "Games". A free name is then accepted.
                   Rename(main, games, "Books")
                   Assert.Contains("The folder Books already exists. Operation failed!", Ui.Messages)
                   Assert.Equal("Games", games.Text)
                   Rename(main, games, "Toys")
                   Assert.Equal("Toys", games.Text)

                   ' Deleting the selected folder is confirmed by a question, then removes the
                   ' node and its table and moves the folder's items into tbl_RecycleBin_demo.
                   main.tvItemMan.SelectedNode = games
                   main.DeleteToolStripMenuItem.PerformClick()
                   Assert.Contains("Are you sure you want to delete this folder?", Ui.Messages)
                   Assert.Equal({"Books"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
                   ' games.Tag is still readable here because the removed TreeNode object is still
                   ' held by the test.
                   Assert.Null(main.ItemMan.GetItemMan.Tables("Table" & CStr(games.Tag) & "_demo"))
                   Assert.Equal(1, Rows(main, "tbl_RecycleBin_demo", id))
               End Sub)
        ' Read back from the saved data after the window's run has ended, so this checks that the
        ' folder delete reached the saved data, not just memory.
        Assert.Equal(1, ItemSteps.Saved().Tables("tbl_RecycleBin_demo").Rows.Count)

        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim root As TreeNode = main.tvItemMan.Nodes(0)
                   Assert.Equal("My Items", root.Text)
                   Assert.Equal("Books", root.Nodes(0).Text)
                   ' After the restart Books keeps the same Tag, so its items stay in the same
                   ' table.
                   Assert.Equal(sBooks, "Table" & CStr(root.Nodes(0).Tag) & "_demo")
                   ' A folder made after the restart gets a table of its own.
                   Dim shelf As TreeNode = NewFolder(main, root, "Shelf")
                   Assert.NotEqual(CStr(root.Nodes(0).Tag), CStr(shelf.Tag))
                   ' With the tree scrolled down, deleting a folder goes back to My Items.
                   For i As Integer = 1 To 30
                       NewFolder(main, root, "Shelf " & i)
                   Next
                   ' LastNode is "Shelf 30", the last folder added.
                   main.tvItemMan.SelectedNode = root.LastNode
                   Assert.NotSame(root, main.tvItemMan.TopNode)
                   main.DeleteToolStripMenuItem.PerformClick()
                   Assert.Same(root, main.tvItemMan.SelectedNode)
                   ' My Items is backed by tbl_OA_demo, so the grid falls back to that table once
                   ' the folder is gone.
                   Assert.Equal("tbl_OA_demo", main.dgOverView.DataSource.ToString)
               End Sub)
    End Sub

    <Fact>
    Public Sub ACopyIsANewItemWithItsOwnDescriptionPicturesAndPostage()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' The original item in My Items. Its picture, description and weight of 250
                   ' come from MakeItem.
                   Dim id As Integer = MakeItem(main, "tbl_OA_demo", "Lamp")
                   Dim books As String = "Table" & CStr(NewFolder(main, main.tvItemMan.Nodes(0), "Books").Tag) & "_demo"

                   ' Copy acts on the grid's selection, so the item's row is selected first.
                   ' Show(main, books) below passes no IDs, leaving nothing selected in the
                   ' target.
                   Show(main, "tbl_OA_demo", id)
                   main.CopyToolStripMenuItem.PerformClick()
                   Show(main, books)
                   main.PasteToolStripMenuItem1.PerformClick()

                   ' The Books table was empty before the paste, so Rows(0) is the pasted copy.
                   Dim copy As DataRow = main.ItemMan.GetItemMan.Tables(books).Rows(0)
                   Dim newId As Integer = CInt(copy("ItemID"))
                   ' The copy gets its own ItemID while the original stays in tbl_OA_demo. Its
                   ' description and picture are stored under the new ID: in Details.xml and in
                   ' Pics\<newId>\<newId>_1.jpg.
                   Assert.NotEqual(id, newId)
                   Assert.Equal("Lamp", copy("Title"))
                   Assert.Equal(1, Rows(main, "tbl_OA_demo", id))
                   Assert.Equal("About Lamp", Description(newId))
                   Assert.True(File.Exists(CStr(copy("PicData1"))))
                   Assert.Contains("\Pics\" & newId & "\" & newId & "_1.jpg", CStr(copy("PicData1")))
                   ' The copy's postage row carries the weight of 250 that MakeItem gave the
                   ' original.
                   Assert.Equal(250, main.ItemMan.GetItemMan.Tables("tbl_ItemDetails_demo").Select("ItemID = " & newId)(0)("Weight"))
               End Sub)
        ' The saved My Items table still holds only the original, so the copy did not move it.
        Assert.Equal(1, ItemSteps.Saved().Tables("tbl_OA_demo").Rows.Count)
    End Sub

    <Fact>
    Public Sub ACutMovesTheItemOnceWhereACopyPastesAgain()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim cut As Integer = MakeItem(main, "tbl_OA_demo", "Cut me")
                   Dim copied As Integer = MakeItem(main, "tbl_OA_demo", "Copy me")
                   Dim books As String = "Table" & CStr(NewFolder(main, main.tvItemMan.Nodes(0), "Books").Tag) & "_demo"

                   ' Cut, then two pastes. The second paste adds nothing: the Books table holds
                   ' one row, and the item has left tbl_OA_demo.
                   Show(main, "tbl_OA_demo", cut)
                   main.CutToolStripButton.PerformClick()
                   Show(main, books)
                   main.btnPasteItem.PerformClick()
                   main.btnPasteItem.PerformClick()
                   Assert.Equal(0, Rows(main, "tbl_OA_demo", cut))
                   Assert.Equal(1, Rows(main, books, cut))
                   Assert.Equal(1, main.ItemMan.GetItemMan.Tables(books).Rows.Count)

                   ' Copy, then two pastes through two different controls. Each paste adds a row,
                   ' so Books grows from 1 to 3 and the original stays in My Items.
                   Show(main, "tbl_OA_demo", copied)
                   main.btnCopyItem.PerformClick()
                   Show(main, books)
                   main.PasteToolStripButton.PerformClick()
                   main.PasteToolStripMenuItem.PerformClick()
                   Assert.Equal(1, Rows(main, "tbl_OA_demo", copied))
                   Assert.Equal(3, main.ItemMan.GetItemMan.Tables(books).Rows.Count)
               End Sub)
    End Sub

    <Fact>
    Public Sub PasteIsRefusedInTheUploadUploadedAndRecycleLists()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim id As Integer = MakeItem(main, "tbl_OA_demo", "Vase")
                   Show(main, "tbl_OA_demo", id)
                   main.CopyToolStripButton.PerformClick()
                   ' The three lists are tried in turn. Messages is cleared on each pass, so the
                   ' equality check sees exactly the one refusal message for that paste.
                   For Each sList As String In {"tbl_UploadList_demo", "tbl_UploadedList_demo", "tbl_RecycleBin_demo"}
                       Ui.Messages.Clear()
                       Show(main, sList)
                       main.PasteToolStripButton.PerformClick()
                       Assert.Equal({"Items can only be pasted into a folder of My Items."}, Ui.Messages)
                       ' The refused paste leaves each list table empty.
                       Assert.Equal(0, main.ItemMan.GetItemMan.Tables(sList).Rows.Count)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub ItemsGoThroughTheListsAndAreEmptiedRenewedAndRestored()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim a As Integer = MakeItem(main, "tbl_OA_demo", "A")
                   Dim b As Integer = MakeItem(main, "tbl_OA_demo", "B")
                   Dim c As Integer = MakeItem(main, "tbl_OA_demo", "C")

                   ' Both a and b are selected, so one Add to Upload puts two rows into the upload
                   ' list.
                   Show(main, "tbl_OA_demo", a, b)
                   main.btnAddToUpload.PerformClick()
                   Assert.Equal(2, main.ItemMan.GetItemMan.Tables("tbl_UploadList_demo").Rows.Count)
                   ' Emptying the upload list leaves the grid on that list. Its items end up in
                   ' the recycle bin, which is why a and b are both found there further down.
                   main.EmptyUploadListToolStripMenuItem.PerformClick()
                   Assert.Equal(0, main.ItemMan.GetItemMan.Tables("tbl_UploadList_demo").Rows.Count)
                   Assert.Equal("tbl_UploadList_demo", main.dgOverView.DataSource.ToString)

                   ' An uploaded item is renewed into My Items under a new ItemID.
                   main.ItemMan.MoveItem(CStr(c), "tbl_OA_demo", "tbl_UploadedList_demo")
                   Show(main, "tbl_UploadedList_demo", c)
                   main.RenewItemToolStripMenuItem.PerformClick()
                   ' The renewed row is found by title because its new ItemID is not known in
                   ' advance. Its description is copied under that new ID.
                   Dim renewed As DataRow = main.ItemMan.GetItemMan.Tables("tbl_OA_demo").Select("Title = 'C'")(0)
                   Assert.NotEqual(c, CInt(renewed("ItemID")))
                   Assert.Equal("About C", Description(CInt(renewed("ItemID"))))
                   Assert.Equal(0, main.ItemMan.GetItemMan.Tables("tbl_UploadedList_demo").Rows.Count)

                   ' One recycled item is restored; the other is deleted with the bin's contents.
                   Show(main, "tbl_RecycleBin_demo", a)
                   main.RestoreItemToolStripMenuItem.PerformClick()
                   Assert.Equal(1, main.ItemMan.GetItemMan.Tables("tbl_OA_demo").Select("Title = 'A'").Length)
                   ' b's picture folder still exists before the bin is emptied, so its removal at
                   ' the end is due to Empty Recycle Bin.
                   Assert.True(Directory.Exists(PicFolder(b)))
                   main.EmptyRecycleBinToolStripMenuItem.PerformClick()
                   Assert.Contains("Are you sure you want to delete all items from Recycle Bin?", Ui.Messages)
                   Assert.Equal(0, main.ItemMan.GetItemMan.Tables("tbl_RecycleBin_demo").Rows.Count)
                   ' Description returns "" when Details.xml has no row for the ID, so this shows
                   ' that b's description was deleted.
                   Assert.Equal("", Description(b))
                   Assert.False(Directory.Exists(PicFolder(b)))
                   Assert.Equal(0, main.dgOverView.Rows.Count)
               End Sub)
        ' The saved state holds an empty bin and two My Items rows: the restored A and the renewed
        ' C.
        Dim ds As DataSet = ItemSteps.Saved()
        Assert.Equal(0, ds.Tables("tbl_RecycleBin_demo").Rows.Count)
        Assert.Equal(2, ds.Tables("tbl_OA_demo").Rows.Count)
    End Sub

    <Fact>
    Public Sub DeleteSendsFolderAndListItemsToTheBinAndTheBinDeletesForGood()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' The grid's menu in a folder; each list's own menu in the upload and uploaded lists.
                   For Each p As KeyValuePair(Of String, ToolStripMenuItem) In {
                           New KeyValuePair(Of String, ToolStripMenuItem)("tbl_OA_demo", main.DeleteToolStripMenuItem1),
                           New KeyValuePair(Of String, ToolStripMenuItem)("tbl_UploadList_demo", main.DeleteToolStripMenuItem5),
                           New KeyValuePair(Of String, ToolStripMenuItem)("tbl_UploadedList_demo", main.DeleteToolStripMenuItem4)}
                       Dim sList As String = p.Key
                       Dim id As Integer = MakeItem(main, sList, sList)
                       Show(main, sList, id)
                       p.Value.PerformClick()
                       Assert.Equal(0, Rows(main, sList, id))
                       Assert.Equal(1, Rows(main, "tbl_RecycleBin_demo", id))
                       ' Sending an item to the bin keeps its picture folder. Only a delete from
                       ' the bin removes it.
                       Assert.True(Directory.Exists(PicFolder(id)))
                   Next
                   ' The bin holds the three items the loop moved in. Its third row is the one
                   ' deleted for good below.
                   Dim last As Integer = CInt(main.ItemMan.GetItemMan.Tables("tbl_RecycleBin_demo").Rows(2)("ItemID"))
                   Show(main, "tbl_RecycleBin_demo", last)
                   ' A delete inside the bin asks first, then removes the row, the postage
                   ' details, the description and the picture folder.
                   main.DeleteToolStripMenuItem6.PerformClick()
                   Assert.Contains("Are you sure you want to delete these items from Recycle Bin?", Ui.Messages)
                   Assert.Equal(0, Rows(main, "tbl_RecycleBin_demo", last))
                   Assert.Equal(0, main.ItemMan.GetItemMan.Tables("tbl_ItemDetails_demo").Select("ItemID = " & last).Length)
                   Assert.Equal("", Description(last))
                   Assert.False(Directory.Exists(PicFolder(last)))

                   ' Emptying the uploaded list sends its items to the bin too.
                   Dim up As Integer = MakeItem(main, "tbl_UploadedList_demo", "Up")
                   main.EmptyUploadedListToolStripMenuItem.PerformClick()
                   Assert.Equal(1, Rows(main, "tbl_RecycleBin_demo", up))
                   Assert.Equal("tbl_UploadedList_demo", main.dgOverView.DataSource.ToString)
               End Sub)
    End Sub

    <Fact>
    Public Sub ActivityLogEntriesAreDeletedAndEmptied()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Dim dt As DataTable = main.ItemMan.GetItemMan.Tables("tbl_ActivityLog_demo")
                   ' The rows are ActID, time and text, added straight to the table. SaveData
                   ' writes them, so the second start loads them into lvActLog.
                   dt.Rows.Add(1, Now, "Uploaded 2 items")
                   dt.Rows.Add(2, Now, "Imported 5 items")
                   dt.Rows.Add(3, Now, "Renewed 1 item")
                   main.SaveData()
               End Sub)
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' SubItems(1) holds the entry's text. The list keeps the order the rows were
                   ' added in.
                   Assert.Equal({"Uploaded 2 items", "Imported 5 items", "Renewed 1 item"}, main.lvActLog.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
                   ' Selecting the middle entry and deleting it removes the row with ActID 2,
                   ' leaving 1 and 3.
                   main.lvActLog.Items(1).Selected = True
                   main.DeleteToolStripMenuItem3.PerformClick()
                   Assert.Equal({"Uploaded 2 items", "Renewed 1 item"}, main.lvActLog.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
                   Assert.Equal({1, 3}, main.ItemMan.GetItemMan.Tables("tbl_ActivityLog_demo").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ActID"))))
                   ' Saving after the delete writes the two remaining entries.
                   main.SaveToolStripButton.PerformClick()
                   Assert.Equal(2, ItemSteps.Saved().Tables("tbl_ActivityLog_demo").Rows.Count)
                   ' Emptying clears both the list view and the underlying table.
                   main.EmptyActivityLogToolStripMenuItem.PerformClick()
                   Assert.Equal(0, main.lvActLog.Items.Count)
                   Assert.Equal(0, main.ItemMan.GetItemMan.Tables("tbl_ActivityLog_demo").Rows.Count)
               End Sub)
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' An item as the item wizard leaves one: its row through ItemManager.AddItemToTable, its
    ''' description through UpdateDescSingleItem, its postage details (weight 250) through
    ''' UpdateItemDetail and a picture in Pics\id; the main form's ItemID counter moves on.
    ''' </summary>
    Private Shared Function MakeItem(ByVal main As frmMainForm, ByVal sTable As String, ByVal sTitle As String) As Integer
        ' The ID comes from the main form's counter. AutoGenerateID at the end moves it on, so a
        ' second MakeItem call gets a different ID.
        Dim id As Integer = CInt(main.GetItemID)
        Directory.CreateDirectory(PicFolder(id))
        ' An 8×8 bitmap is saved as JPEG at <id>_1.jpg. The copy and delete tests look for that
        ' file and its folder.
        Using bmp As New Drawing.Bitmap(8, 8)
            bmp.Save(Path.Combine(PicFolder(id), id & "_1.jpg"), Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Dim itm As New Item With {.ItemID = id, .Seller = "demo", .Title = sTitle, .StartPrice = 5, .Quantity = 1, .Duration = 7,
            .Postage = -2, .CatID = "100", .CatTree = "100-->Books", .IsValid = True,
            .PicData1 = Application.StartupPath & "\UserDat\demo\Pics\" & id & "\" & id & "_1.jpg"}
        main.ItemMan.AddItemToTable(itm, sTable)
        main.ItemMan.UpdateDescSingleItem(CStr(id), "About " & sTitle, main.Login)
        ' The second element of the array, "250", is the weight the copy test checks for on the
        ' pasted item.
        main.ItemMan.UpdateItemDetail(CStr(id), main.Login, 0, {CStr(id), "250", "1", "2", "3", "Y", "0", "N", "0", "0", "0", "0", "0", "0", "0", "0", "0"})
        main.AutoGenerateID()
        Return id
    End Function

    Private Shared Function PicFolder(ByVal id As Integer) As String
        ' For example, ID 12 gives App.Folder\UserDat\demo\Pics\12.
        Return Path.Combine(App.Folder, "UserDat", "demo", "Pics", CStr(id))
    End Function

    ''' <summary>The grid shows sTable (as a click on its folder or list does) with these items selected.</summary>
    Private Shared Sub Show(ByVal main As frmMainForm, ByVal sTable As String, ByVal ParamArray ids() As Integer)
        ' RefreshDataGridView binds the table. ClearSelection drops the grid's default selection,
        ' so only the given IDs end up selected, or none when no IDs are passed.
        main.RefreshDataGridView(sTable)
        main.dgOverView.ClearSelection()
        For Each r As DataGridViewRow In main.dgOverView.Rows
            If ids.Contains(CInt(r.Cells("ItemID").Value)) Then r.Selected = True
        Next
    End Sub

    ''' <summary>New Folder from the tree's menu under parent, its name typed into the input box.</summary>
    Private Shared Function NewFolder(ByVal main As frmMainForm, ByVal parent As TreeNode, ByVal sName As String) As TreeNode
        ' The parent is selected first so the new folder is created under it.
        main.tvItemMan.SelectedNode = parent
        ' The click below does not return until the name box closes. A WinForms Timer ticks on the
        ' same thread inside that modal loop, so its handler can fill in the box every 100 ms.
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' OpenForms is copied with ToList first, because clicking the
                               ' accept button closes the form and changes the collection during
                               ' the loop.
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   Dim box As TextBox = f.Controls.OfType(Of TextBox).FirstOrDefault()
                                   ' The match takes a visible form with a TextBox and an accept
                                   ' button, and skips every form from frmMainForm's assembly, so
                                   ' the app's own windows are never typed into.
                                   If f.Visible AndAlso box IsNot Nothing AndAlso f.AcceptButton IsNot Nothing AndAlso f.GetType.Assembly IsNot GetType(frmMainForm).Assembly Then
                                       ' The timer is stopped before the click, so a later tick
                                       ' cannot type into some other dialog.
                                       t.Stop()
                                       box.Text = sName
                                       f.AcceptButton.PerformClick()
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        main.NewFolderToolStripMenuItem.PerformClick()
        t.Stop()
        ' First throws when no child has the name, so a refused or missing folder fails the test
        ' at this point.
        Return parent.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = sName)
    End Function

    ''' <summary>Rename from the tree's menu; the new name is typed into the label's edit box.</summary>
    Private Shared Sub Rename(ByVal main As frmMainForm, ByVal node As TreeNode, ByVal sName As String)
        main.tvItemMan.SelectedNode = node
        ' The edit box appears as a TextBox child of the tree, so the code waits for it before
        ' typing.
        main.RenameToolStripMenuItem.PerformClick()
        Ui.WaitFor(Function() main.tvItemMan.Controls.OfType(Of TextBox).Any(Function(x) x.Visible), 5)
        main.tvItemMan.Controls.OfType(Of TextBox).First(Function(x) x.Visible).Text = sName
        ' EndEdit(False) commits the edit rather than cancelling it. This is the step where the
        ' app accepts or refuses the new name.
        node.EndEdit(False)
    End Sub

    Private Shared Function Rows(ByVal main As frmMainForm, ByVal sTable As String, ByVal id As Integer) As Integer
        ' Counts the rows with this ItemID: 0 when the item is absent from the table.
        Return main.ItemMan.GetItemMan.Tables(sTable).Select("ItemID = " & id).Length
    End Function

    Private Shared Function Description(ByVal id As Integer) As String
        Dim ds As New DataSet
        ' Details.xml is read from disk on each call, so the result reflects what was saved. An ID
        ' with no row gives "".
        ds.ReadXml(Path.Combine(App.Folder, "UserDat", "demo", "Details.xml"), XmlReadMode.ReadSchema)
        Dim dr() As DataRow = ds.Tables(0).Select("ItemID = " & id)
        Return If(dr.Length = 0, "", CStr(dr(0)("Detail")))
    End Function

#End Region

End Class
