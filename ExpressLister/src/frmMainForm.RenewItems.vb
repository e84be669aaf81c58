' Renews listed items. For each chosen grid row, the code finds the matching row in the grid's
' source table and copies it into the user's tbl_OA_ table under the number ItemID. It then moves
' the item's postage details, its description in Details.xml and its pictures across to that
' number, and removes the old item. The all flag picks every grid row or only the selected ones,
' and both branches run the same steps one item at a time. For each item the order is fixed: build
' and add the new row, then move the description and pictures inside a Try whose Catch undoes the
' new row, then remove the old item, call AutoGenerateID and save Details.xml. Once every row is
' done, the sListName table is mapped and bound to the grid again, and the number of items is
' shown.
#Region "Imports"
Imports Keyoti
Imports Keyoti.RapidSpell
Imports Keyoti.RapidSpell.NET2
Imports System.Data.OleDb
Imports System.IO
Imports System.Xml
Imports gma.System.Windows
Imports System.Web.Mail.SmtpMail
Imports System.Web.Mail
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic
#End Region

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

#Region "Re-New Items Listing"
    ''' <summary>
    ''' sListName names the table the old items are removed from and the table shown again at the
    ''' end; all chooses between every grid row (True) and only the selected rows (False). Each
    ''' renewed item takes the current ItemID as its new number, and AutoGenerateID is called after
    ''' each one, before the next grid row reads ItemID.
    ''' </summary>
    Sub RenewItems(ByVal sListName As String, ByVal all As Boolean)
        ' Everything, including loading the tables and Details.xml, sits inside this one Try, so
        ' any failure ends in the outer Catch's message box instead of reaching the caller.
        Try
            'Get the parent datatable
            Dim dtParent As DataTable
            ' The grid's DataSource object is turned into text and used as a table name in
            ' GetItemMan; for a DataTable with no display expression, that text is its TableName.
            ' Rows are matched against this table, which is not required to be the sListName
            ' table.
            dtParent = im.GetItemMan.Tables(dgOverView.DataSource.ToString)

            ' Set for each grid row from its ItemID cell; it is the key for finding the parent row
            ' and the postage details, and later for removing the old item.
            Dim oldItemID As String = ""
            Dim dtToActivate As DataTable
            ' Renewed rows go into the per-user table tbl_OA_<user name>. It must hold every
            ' column assigned below, since assigning to a column a DataRow does not have throws.
            dtToActivate = im.GetItemMan.Tables("tbl_OA_" & MyLogin.GetUserName)
            Dim d As DataRow
            Dim i As Integer
            ' i ends up as the number of grid rows taken up, not the number actually renewed; it
            ' is set before the loops and is used only for the closing message.
            i = 0
            ' Per-user paths under the program folder: pictures live in Pics\<ItemID>\ and
            ' descriptions in Details.xml, e.g. <StartupPath>\UserDat\<user>\Pics\.
            Dim sPicPath As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Pics\"
            Dim sDetailsPath As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml"
            Dim detailsds As DataSet = New DataSet
            ' ReadSchema takes the column types from the schema stored in the file; a missing or
            ' unreadable file throws here, before any item is touched.
            detailsds.ReadXml(sDetailsPath, XmlReadMode.ReadSchema)
            ' Descriptions are read from the file's first table only. Changes here reach disk
            ' through the WriteXml call after each renewed item, with their schema, so the next
            ' ReadXml with ReadSchema can load them. A failed item's changes stay in memory only.
            Dim dDetail As DataTable = detailsds.Tables(0)
            ' Holds the description moved from the old item to the new one while a single item is
            ' handled.
            Dim strDetail As String = ""

            'loop thru selected rows
            Dim row As DataGridViewRow
            ' Both branches run the same per-item steps; they differ only in which grid rows they
            ' walk and how i is counted.
            If all = True Then
                ' Rows.Count counts every row the grid holds, whether or not a matching parent row
                ' turns up for it.
                i = dgOverView.Rows.Count
                For Each row In dgOverView.Rows
                    ' A new row is made for each grid row, but it is added to dtToActivate only
                    ' when a parent row matches, so an unmatched grid row leaves nothing behind.
                    d = dtToActivate.NewRow
                    ' oldItemID holds the old item number. The new number comes from the form's
                    ' ItemID.
                    oldItemID = row.Cells("ItemID").Value
                    'loop thru row in parent data table until itemID
                    For Each rowP As DataRow In dtParent.Rows
                        ' The comparison is on text, so the grid cell and the parent's ItemID must
                        ' format the same way; only the first match is used, because the loop is
                        ' left after it.
                        If oldItemID = CStr(rowP.Item("ItemID")) Then
                            ' Columns are copied one by one by name; a column of dtParent not
                            ' listed here is not carried over to the renewed item.
                            d.Item("Seller") = rowP.Item("Seller")
                            d.Item("StartTime") = rowP.Item("StartTime")
                            d.Item("EndTime") = rowP.Item("EndTime")
                            d.Item("Title") = rowP.Item("Title")
                            d.Item("StartPrice") = rowP.Item("StartPrice")
                            d.Item("BidIncre") = rowP.Item("BidIncre")
                            d.Item("Viewed") = rowP.Item("Viewed")
                            d.Item("Status") = rowP.Item("Status")
                            d.Item("ShowEndTime") = rowP.Item("ShowEndTime")
                            d.Item("ShowHighlight") = rowP.Item("ShowHighlight")
                            d.Item("Suburb") = rowP.Item("Suburb")
                            d.Item("State") = rowP.Item("State")
                            d.Item("Postcode") = rowP.Item("Postcode")
                            d.Item("ShowF1") = rowP.Item("ShowF1")
                            d.Item("ShowF2") = rowP.Item("ShowF2")
                            d.Item("ShowF3") = rowP.Item("ShowF3")
                            d.Item("ShowF4") = rowP.Item("ShowF4")
                            d.Item("ShowF5") = rowP.Item("ShowF5")
                            d.Item("ShowF6") = rowP.Item("ShowF6")
                            d.Item("PayMethod") = rowP.Item("PayMethod")
                            d.Item("PayInst") = rowP.Item("PayInst")
                            ' Postage is copied as it stands; the numeric check below decides only
                            ' whether the postage-detail row is copied too.
                            d.Item("Postage") = rowP.Item("Postage")
                            ' CDbl throws on DBNull or non-numeric text. The outer Catch then
                            ' stops every remaining item, and Details.xml keeps only the items
                            ' renewed before it.
                            Dim dPostage As Double = CDbl(rowP.Item("Postage"))
                            ' Only a Postage of -2 or -3 makes the item's row in the item-details
                            ' table be copied. For example, "-3" converts to -3.0 and enters the
                            ' block, while "7.50" converts to 7.5 and skips it.
                            If dPostage = -2 Or dPostage = -3 Then
                                Dim dDetailsTable As DataTable
                                ' The copy is added to this same per-user table under the new
                                ' number, so rows under both numbers exist until the old number is
                                ' passed to RemoveItemFromItemDetails after a successful renewal.
                                dDetailsTable = im.GetItemMan.Tables("tbl_ItemDetails_" & MyLogin.GetUserName)
                                ' oldItemID is placed in the filter without quotes, so it is
                                ' compared as a number. Only the first matching row is copied.
                                Dim foundrowid() As DataRow = dDetailsTable.Select("ItemID = " & oldItemID)
                                ' When no row matches, the item is renewed without postage
                                ' details, and nothing later in the loop depends on that copy.
                                If Not foundrowid Is Nothing Then
                                    If foundrowid.Length > 0 Then
                                        Dim rowITemDet As DataRow
                                        rowITemDet = dDetailsTable.NewRow

                                        ' The new row takes ItemID; every other field comes
                                        ' unchanged from the first matching row.
                                        rowITemDet.Item("ItemID") = ItemID
                                        rowITemDet.Item("Weight") = foundrowid(0).Item("Weight")
                                        rowITemDet.Item("Length") = foundrowid(0).Item("Length")
                                        rowITemDet.Item("Height") = foundrowid(0).Item("Height")
                                        rowITemDet.Item("Width") = foundrowid(0).Item("Width")
                                        rowITemDet.Item("OfferAPRegular") = foundrowid(0).Item("OfferAPRegular")
                                        rowITemDet.Item("FixedRateAPRegular") = foundrowid(0).Item("FixedRateAPRegular")
                                        rowITemDet.Item("OfferAPExpress") = foundrowid(0).Item("OfferAPExpress")
                                        rowITemDet.Item("FixedRateAPExpress") = foundrowid(0).Item("FixedRateAPExpress")
                                        rowITemDet.Item("ACT") = foundrowid(0).Item("ACT")
                                        rowITemDet.Item("VIC") = foundrowid(0).Item("VIC")
                                        rowITemDet.Item("NSW") = foundrowid(0).Item("NSW")
                                        rowITemDet.Item("QLD") = foundrowid(0).Item("QLD")
                                        rowITemDet.Item("WA") = foundrowid(0).Item("WA")
                                        rowITemDet.Item("NT") = foundrowid(0).Item("NT")
                                        rowITemDet.Item("SA") = foundrowid(0).Item("SA")
                                        rowITemDet.Item("TAS") = foundrowid(0).Item("TAS")

                                        ' Adding under the new ItemID means that, for a moment,
                                        ' the table holds the same weight, size and state values
                                        ' twice, once per number.
                                        dDetailsTable.Rows.Add(rowITemDet)

                                    End If
                                End If

                            End If
                            d.Item("PostLoc") = rowP.Item("PostLoc")
                            d.Item("PostInst") = rowP.Item("PostInst")
                            d.Item("Bnew") = rowP.Item("Bnew")
                            d.Item("ExtendTime") = rowP.Item("ExtendTime")
                            d.Item("Duration") = rowP.Item("Duration")
                            d.Item("HrsToStart") = rowP.Item("HrsToStart")
                            d.Item("PicCount") = rowP.Item("PicCount")
                            d.Item("BuyNow") = rowP.Item("BuyNow")
                            d.Item("AutoRelist") = rowP.Item("AutoRelist")
                            d.Item("SubTitle") = rowP.Item("SubTitle")
                            d.Item("BuyNowOnly") = rowP.Item("BuyNowOnly")
                            d.Item("Quantity") = rowP.Item("Quantity")
                            d.Item("AutoResell") = rowP.Item("AutoResell")
                            d.Item("PicFileName") = rowP.Item("PicFileName")
                            d.Item("PicLoc") = rowP.Item("PicLoc")
                            ' The target names differ from the source names only in letter case;
                            ' DataRow lookup by name falls back to a case-insensitive match when
                            ' no exact name exists and the match is unambiguous.
                            d.Item("bidcount2") = rowP.Item("Bidcount2")
                            d.Item("currentbid2") = rowP.Item("Currentbid2")
                            d.Item("CatID") = rowP.Item("CatID")
                            d.Item("CatTree") = rowP.Item("CatTree")
                            ' The only field not copied: the renewed row takes the current ItemID,
                            ' which also names its picture folder and picture files below.
                            d.Item("ItemID") = ItemID
                            d.Item("Reference") = rowP.Item("Reference")
                            d.Item("IsValid") = rowP.Item("IsValid")
                            d.Item("IsCategorised") = rowP.Item("IsCategorised")
                            d.Item("SellingFormat") = rowP.Item("SellingFormat")
                            d.Item("DateModified") = rowP.Item("DateModified")
                            ' d is added before the pictures are copied, so the PicData
                            ' assignments below change the row already in the table, and the Catch
                            ' can remove it by reference.
                            dtToActivate.Rows.Add(d)


                            'do the same for the detail table
                            Try
                                ' A failure anywhere from here to the Catch stops the renewal, and
                                ' the old item is kept.
                                If Not dDetail Is Nothing Then
                                    ' Cleared for each item so that an item without a description
                                    ' does not inherit the previous item's text.
                                    strDetail = ""
                                    ' The old description row is removed and a new one is added
                                    ' under ItemID, so Details.xml keeps one description per
                                    ' renewed item. Exit For runs right after Remove, so the loop
                                    ' does not go on over a collection it has just changed.
                                    For Each rowD As DataRow In dDetail.Rows
                                        If CStr(rowD.Item("ItemID")) = CStr(rowP.Item("ItemID")) Then
                                            strDetail = rowD.Item("Detail")
                                            dDetail.Rows.Remove(rowD)
                                            Exit For
                                        End If
                                    Next
                                    ' The new description row is added even when no old one was
                                    ' found; its Detail is then empty.
                                    Dim d2 As DataRow
                                    d2 = dDetail.NewRow
                                    d2.Item("ItemID") = ItemID
                                    d2.Item("Detail") = strDetail
                                    dDetail.Rows.Add(d2)
                                End If
                                'copy pics

                                If Not FileIO.FileSystem.DirectoryExists(sPicPath & ItemID) Then
                                    ' The new item's folder is created only when absent; CopyFile
                                    ' with overwrite True replaces any same-named file already
                                    ' there.
                                    FileIO.FileSystem.CreateDirectory(sPicPath & ItemID)
                                End If
                                'file 1
                                If File.Exists(rowP.Item("PicData1").ToString) Then
                                    ' Each of the six slots follows one rule: if the old path
                                    ' names an existing file, it is copied to <ItemID>_<slot>.jpg
                                    ' in the new folder and that path is stored; otherwise the
                                    ' slot is emptied. ToString turns a DBNull path into empty
                                    ' text, which File.Exists reports as missing. For example,
                                    ' ItemID 1050 with an existing PicData1 gives
                                    ' ...\Pics\1050\1050_1.jpg.
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData1"), sPicPath & ItemID & "\" & ItemID & "_1.jpg", True)
                                    d.Item("PicData1") = sPicPath & ItemID & "\" & ItemID & "_1.jpg"
                                Else
                                    ' A missing or empty source clears the slot, so the new row
                                    ' never points at a file outside its own folder.
                                    d.Item("PicData1") = ""
                                End If

                                'file 2
                                If File.Exists(rowP.Item("PicData1b").ToString) Then
                                    ' The b slots keep their suffix in the file name, so _1 and
                                    ' _1b never overwrite each other.
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData1b"), sPicPath & ItemID & "\" & ItemID & "_1b.jpg", True)
                                    d.Item("PicData1b") = sPicPath & ItemID & "\" & ItemID & "_1b.jpg"
                                Else
                                    d.Item("PicData1b") = ""
                                End If

                                'file 3
                                If File.Exists(rowP.Item("PicData2").ToString) Then
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData2"), sPicPath & ItemID & "\" & ItemID & "_2.jpg", True)
                                    d.Item("PicData2") = sPicPath & ItemID & "\" & ItemID & "_2.jpg"
                                Else
                                    d.Item("PicData2") = ""
                                End If

                                'file 4
                                If File.Exists(rowP.Item("PicData2b").ToString) Then
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData2b"), sPicPath & ItemID & "\" & ItemID & "_2b.jpg", True)
                                    d.Item("PicData2b") = sPicPath & ItemID & "\" & ItemID & "_2b.jpg"
                                Else
                                    d.Item("PicData2b") = ""
                                End If

                                'file 5
                                If File.Exists(rowP.Item("PicData3").ToString) Then
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData3"), sPicPath & ItemID & "\" & ItemID & "_3.jpg", True)
                                    d.Item("PicData3") = sPicPath & ItemID & "\" & ItemID & "_3.jpg"
                                Else
                                    d.Item("PicData3") = ""
                                End If

                                'file 6
                                If File.Exists(rowP.Item("PicData3b").ToString) Then
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData3b"), sPicPath & ItemID & "\" & ItemID & "_3b.jpg", True)
                                    d.Item("PicData3b") = sPicPath & ItemID & "\" & ItemID & "_3b.jpg"
                                Else
                                    d.Item("PicData3b") = ""
                                End If

                                'delete the pic folder
                                If FileIO.FileSystem.DirectoryExists(sPicPath & rowP.Item("ItemID")) Then
                                    ' The old folder is deleted only after all six copies, so
                                    ' sources kept inside it still exist when they are copied;
                                    ' DeleteAllContents also removes its files and any subfolders.
                                    FileIO.FileSystem.DeleteDirectory(sPicPath & CStr(rowP.Item("ItemID")), DeleteDirectoryOption.DeleteAllContents)
                                End If

                            Catch ex As Exception
                                ' If a step fails, the new row and its postage details are taken
                                ' back out and the error is passed on, so the old item is kept.
                                dtToActivate.Rows.Remove(d)
                                im.RemoveItemFromItemDetails(ItemID, MyLogin)
                                ' Throw with no argument passes the same exception to the outer
                                ' Catch, which shows its message and stops the remaining rows.
                                Throw
                            End Try


                            'now delete the row from the parent datatable by calling for the remove function for this row
                            im.RemoveItemFromTable(oldItemID, sListName)
                            ' Reached only when the Try has finished. The old item is removed from
                            ' the sListName table, and its postage details under the old number
                            ' are passed for removal, only after the new row, description and
                            ' pictures are in place.
                            im.RemoveItemFromItemDetails(oldItemID, MyLogin)
                            ' Called once per renewed item, after the new number has been used in
                            ' every table and path, and before the next grid row reads ItemID.
                            AutoGenerateID()
                            ' Written once per item rather than once at the end, so a failure on a
                            ' later row does not lose the descriptions already moved.
                            detailsds.WriteXml(sDetailsPath, XmlWriteMode.WriteSchema)


                            ' Leaves the parent loop at once: the old row may just have been
                            ' removed from the table being walked, and each grid row renews at
                            ' most one item.
                            Exit For
                        End If

                    Next
                Next
                Dim dt As DataTable
                ' The sListName table is shown again rather than dtParent, so afterwards the grid
                ' lists what that list still holds.
                dt = im.GetItemMan.Tables(sListName)

                MapDataTable(dt)
                ' The grid is bound to cMappedTable as MapDataTable has just filled it from dt,
                ' and HideColsMappedTable is called only after this binding.
                dgOverView.DataSource = cMappedTable
                HideColsMappedTable()

                ' When i is 0, no message is shown. The count is of grid rows, e.g. 3 rows give a
                ' message with 3 even if one had no matching parent row.
                If i = 1 Then
                    MsgBox(i & " item has been renewed and placed in My Items folder", MsgBoxStyle.Information, "Express Lister")
                ElseIf i > 1 Then
                    MsgBox(i & " item have been renewed and placed in My Items folder", MsgBoxStyle.Information, "Express Lister")
                End If
            Else
                Dim rowSel As DataGridViewSelectedRowCollection
                rowSel = dgOverView.SelectedRows
                ' Here i is the number of selected rows, counted before any item is renewed.
                i = rowSel.Count
                ' Selected rows are taken in the order SelectedRows gives them; each goes through
                ' the same steps as in the all-rows branch.
                For Each row In rowSel
                    d = dtToActivate.NewRow
                    oldItemID = row.Cells("ItemID").Value
                    'loop thru row in parent data table until itemID
                    For Each rowP As DataRow In dtParent.Rows
                        ' Items are matched as strings, as above. oldItemID is the old number, and
                        ' ItemID is the new one.
                        If oldItemID = CStr(rowP.Item("ItemID")) Then
                            d.Item("Seller") = rowP.Item("Seller")
                            d.Item("StartTime") = rowP.Item("StartTime")
                            d.Item("EndTime") = rowP.Item("EndTime")
                            d.Item("Title") = rowP.Item("Title")
                            d.Item("StartPrice") = rowP.Item("StartPrice")
                            d.Item("BidIncre") = rowP.Item("BidIncre")
                            d.Item("Viewed") = rowP.Item("Viewed")
                            d.Item("Status") = rowP.Item("Status")
                            d.Item("ShowEndTime") = rowP.Item("ShowEndTime")
                            d.Item("ShowHighlight") = rowP.Item("ShowHighlight")
                            d.Item("Suburb") = rowP.Item("Suburb")
                            d.Item("State") = rowP.Item("State")
                            d.Item("Postcode") = rowP.Item("Postcode")
                            d.Item("ShowF1") = rowP.Item("ShowF1")
                            d.Item("ShowF2") = rowP.Item("ShowF2")
                            d.Item("ShowF3") = rowP.Item("ShowF3")
                            d.Item("ShowF4") = rowP.Item("ShowF4")
                            d.Item("ShowF5") = rowP.Item("ShowF5")
                            d.Item("ShowF6") = rowP.Item("ShowF6")
                            d.Item("PayMethod") = rowP.Item("PayMethod")
                            d.Item("PayInst") = rowP.Item("PayInst")
                            d.Item("Postage") = rowP.Item("Postage")
                            ' As above, CDbl failing here stops every remaining item, and
                            ' Details.xml keeps only the items renewed before it.
                            Dim dPostage As Double = CDbl(rowP.Item("Postage"))
                            ' As in the all-rows branch, only -2 or -3 copies the postage-detail
                            ' row; e.g. "-2" enters the block and "0" does not.
                            If dPostage = -2 Or dPostage = -3 Then
                                Dim dDetailsTable As DataTable
                                dDetailsTable = im.GetItemMan.Tables("tbl_ItemDetails_" & MyLogin.GetUserName)
                                Dim foundrowid() As DataRow = dDetailsTable.Select("ItemID = " & oldItemID)
                                If Not foundrowid Is Nothing Then
                                    If foundrowid.Length > 0 Then
                                        Dim rowITemDet As DataRow
                                        rowITemDet = dDetailsTable.NewRow

                                        ' The copy takes the new ItemID and sits beside the old
                                        ' row until the old number is passed to
                                        ' RemoveItemFromItemDetails below.
                                        rowITemDet.Item("ItemID") = ItemID
                                        rowITemDet.Item("Weight") = foundrowid(0).Item("Weight")
                                        rowITemDet.Item("Length") = foundrowid(0).Item("Length")
                                        rowITemDet.Item("Height") = foundrowid(0).Item("Height")
                                        rowITemDet.Item("Width") = foundrowid(0).Item("Width")
                                        rowITemDet.Item("OfferAPRegular") = foundrowid(0).Item("OfferAPRegular")
                                        rowITemDet.Item("FixedRateAPRegular") = foundrowid(0).Item("FixedRateAPRegular")
                                        rowITemDet.Item("OfferAPExpress") = foundrowid(0).Item("OfferAPExpress")
                                        rowITemDet.Item("FixedRateAPExpress") = foundrowid(0).Item("FixedRateAPExpress")
                                        rowITemDet.Item("ACT") = foundrowid(0).Item("ACT")
                                        rowITemDet.Item("VIC") = foundrowid(0).Item("VIC")
                                        rowITemDet.Item("NSW") = foundrowid(0).Item("NSW")
                                        rowITemDet.Item("QLD") = foundrowid(0).Item("QLD")
                                        rowITemDet.Item("WA") = foundrowid(0).Item("WA")
                                        rowITemDet.Item("NT") = foundrowid(0).Item("NT")
                                        rowITemDet.Item("SA") = foundrowid(0).Item("SA")
                                        rowITemDet.Item("TAS") = foundrowid(0).Item("TAS")

                                        dDetailsTable.Rows.Add(rowITemDet)

                                    End If
                                End If

                            End If
                            d.Item("PostLoc") = rowP.Item("PostLoc")
                            d.Item("PostInst") = rowP.Item("PostInst")
                            d.Item("Bnew") = rowP.Item("Bnew")
                            d.Item("ExtendTime") = rowP.Item("ExtendTime")
                            d.Item("Duration") = rowP.Item("Duration")
                            d.Item("HrsToStart") = rowP.Item("HrsToStart")
                            d.Item("PicCount") = rowP.Item("PicCount")
                            d.Item("BuyNow") = rowP.Item("BuyNow")
                            d.Item("AutoRelist") = rowP.Item("AutoRelist")
                            d.Item("SubTitle") = rowP.Item("SubTitle")
                            d.Item("BuyNowOnly") = rowP.Item("BuyNowOnly")
                            d.Item("Quantity") = rowP.Item("Quantity")
                            d.Item("AutoResell") = rowP.Item("AutoResell")
                            d.Item("PicFileName") = rowP.Item("PicFileName")
                            d.Item("PicLoc") = rowP.Item("PicLoc")
                            d.Item("bidcount2") = rowP.Item("Bidcount2")
                            d.Item("currentbid2") = rowP.Item("Currentbid2")
                            d.Item("CatID") = rowP.Item("CatID")
                            d.Item("CatTree") = rowP.Item("CatTree")
                            ' The new number, as above; every other field of d is the old item's
                            ' data.
                            d.Item("ItemID") = ItemID
                            d.Item("Reference") = rowP.Item("Reference")
                            d.Item("IsValid") = rowP.Item("IsValid")
                            d.Item("IsCategorised") = rowP.Item("IsCategorised")
                            d.Item("SellingFormat") = rowP.Item("SellingFormat")
                            d.Item("DateModified") = rowP.Item("DateModified")
                            ' Added before the pictures, so the Catch below can remove this same
                            ' row by reference.
                            dtToActivate.Rows.Add(d)


                            'do the same for the detail table
                            Try
                                If Not dDetail Is Nothing Then
                                    ' Cleared for each item, so an item without a description gets
                                    ' an empty one rather than the last item's text.
                                    strDetail = ""
                                    For Each rowD As DataRow In dDetail.Rows
                                        If CStr(rowD.Item("ItemID")) = CStr(rowP.Item("ItemID")) Then
                                            strDetail = rowD.Item("Detail")
                                            ' Exit For follows Remove at once, as in the all-rows
                                            ' branch.
                                            dDetail.Rows.Remove(rowD)
                                            Exit For
                                        End If
                                    Next
                                    Dim d2 As DataRow
                                    d2 = dDetail.NewRow
                                    d2.Item("ItemID") = ItemID
                                    d2.Item("Detail") = strDetail
                                    dDetail.Rows.Add(d2)
                                End If
                                'copy pics

                                If Not FileIO.FileSystem.DirectoryExists(sPicPath & ItemID) Then
                                    ' Folder named by the new ItemID; an existing folder is
                                    ' reused, and same-named files in it are overwritten.
                                    FileIO.FileSystem.CreateDirectory(sPicPath & ItemID)
                                End If
                                'file 1
                                If File.Exists(rowP.Item("PicData1").ToString) Then
                                    ' The same six-slot rule: an existing source is copied to
                                    ' <ItemID>_<slot>.jpg and that path stored; otherwise the slot
                                    ' is emptied.
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData1"), sPicPath & ItemID & "\" & ItemID & "_1.jpg", True)
                                    d.Item("PicData1") = sPicPath & ItemID & "\" & ItemID & "_1.jpg"
                                Else
                                    d.Item("PicData1") = ""
                                End If

                                'file 2
                                If File.Exists(rowP.Item("PicData1b").ToString) Then
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData1b"), sPicPath & ItemID & "\" & ItemID & "_1b.jpg", True)
                                    d.Item("PicData1b") = sPicPath & ItemID & "\" & ItemID & "_1b.jpg"
                                Else
                                    d.Item("PicData1b") = ""
                                End If

                                'file 3
                                If File.Exists(rowP.Item("PicData2").ToString) Then
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData2"), sPicPath & ItemID & "\" & ItemID & "_2.jpg", True)
                                    d.Item("PicData2") = sPicPath & ItemID & "\" & ItemID & "_2.jpg"
                                Else
                                    d.Item("PicData2") = ""
                                End If

                                'file 4
                                If File.Exists(rowP.Item("PicData2b").ToString) Then
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData2b"), sPicPath & ItemID & "\" & ItemID & "_2b.jpg", True)
                                    d.Item("PicData2b") = sPicPath & ItemID & "\" & ItemID & "_2b.jpg"
                                Else
                                    d.Item("PicData2b") = ""
                                End If

                                'file 5
                                If File.Exists(rowP.Item("PicData3").ToString) Then
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData3"), sPicPath & ItemID & "\" & ItemID & "_3.jpg", True)
                                    d.Item("PicData3") = sPicPath & ItemID & "\" & ItemID & "_3.jpg"
                                Else
                                    d.Item("PicData3") = ""
                                End If

                                'file 6
                                If File.Exists(rowP.Item("PicData3b").ToString) Then
                                    FileIO.FileSystem.CopyFile(rowP.Item("PicData3b"), sPicPath & ItemID & "\" & ItemID & "_3b.jpg", True)
                                    d.Item("PicData3b") = sPicPath & ItemID & "\" & ItemID & "_3b.jpg"
                                Else
                                    d.Item("PicData3b") = ""
                                End If

                                'delete the pic folder
                                If FileIO.FileSystem.DirectoryExists(sPicPath & rowP.Item("ItemID")) Then
                                    ' Deleted only after all the copies, so sources inside the old
                                    ' folder are still there to be copied.
                                    FileIO.FileSystem.DeleteDirectory(sPicPath & CStr(rowP.Item("ItemID")), DeleteDirectoryOption.DeleteAllContents)
                                End If

                            Catch ex As Exception
                                ' Failures take the new row and its postage details back out and are passed on,
                                ' so the old item is kept.
                                dtToActivate.Rows.Remove(d)
                                im.RemoveItemFromItemDetails(ItemID, MyLogin)
                                ' The exception goes on to the outer Catch, so the remaining
                                ' selected rows are not taken up.
                                Throw
                            End Try


                            'now delete the row from the parent datatable by calling for the remove function for this row
                            im.RemoveItemFromTable(oldItemID, sListName)
                            ' Runs only after the Try finished; the old item leaves the sListName
                            ' table, and its old postage details are passed for removal.
                            im.RemoveItemFromItemDetails(oldItemID, MyLogin)
                            AutoGenerateID()
                            ' Saved per item, so a failure on a later selected row keeps the
                            ' descriptions already moved.
                            detailsds.WriteXml(sDetailsPath, XmlWriteMode.WriteSchema)


                            ' Stops at the first parent match, since that row may just have been
                            ' removed from the table being walked.
                            Exit For
                        End If

                    Next
                Next
                Dim dt As DataTable
                dt = im.GetItemMan.Tables(sListName)

                ' Rebuilt from the sListName table only after every row is done; a failure skips
                ' this, so the grid keeps the binding it had before the call.
                MapDataTable(dt)
                dgOverView.DataSource = cMappedTable
                HideColsMappedTable()

                If i = 1 Then
                    ' One item gives the singular text; with i at 0, no message is shown.
                    MsgBox(i & " item has been renewed and placed in My Items folder", MsgBoxStyle.Information, "Express Lister")
                ElseIf i > 1 Then
                    MsgBox(i & " item have been renewed and placed in My Items folder", MsgBoxStyle.Information, "Express Lister")
                End If

            End If
        Catch ex As Exception
            ' Any failure ends up here, including a failed picture copy, a missing Details.xml
            ' or a bad postage value. Items handled before it stay renewed.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try

    End Sub
#End Region

End Class
