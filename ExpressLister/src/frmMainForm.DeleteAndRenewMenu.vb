' Moves listing rows from the list shown in the overview grid into the current user's recycle-bin
' table, and wires the two Renew menu items. DeleteSelectedItems confirms with the user, then, for
' each chosen grid row, finds the source row with the same ItemID, copies its columns into a new
' recycle-bin row and hands the ItemID to im.RemoveItemToRecycleBin. It then rebuilds the grid
' from the table named by the caller through MapDataTable and cMappedTable. The two menu handlers
' pass the user's uploaded-list table name to RenewItems, with a flag that picks every item or
' only the selection.
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D

Imports Microsoft.Reporting.WinForms

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' sListName names the table to rebuild the grid from after the move. When all is True, every
    ''' grid row is processed; otherwise only the selected rows are. Errors are shown in a message
    ''' box, not thrown.
    ''' </summary>
    Public Sub DeleteSelectedItems(ByVal sListName As String, ByVal all As Boolean)
        Dim rRow As DataGridViewRow
        Dim currentRow As DataGridViewSelectedRowCollection
        Try
            ' With nothing bound, there is nothing to delete and no table name to look up, so the
            ' method returns silently.
            If dgOverView.DataSource Is Nothing Then Exit Sub
            ' The empty-list message appears only when the grid's source, as a string, equals
            ' sListName and the grid has no rows. In every other case it goes on to the
            ' confirmation prompt.
            If dgOverView.DataSource.ToString() = sListName And dgOverView.Rows.Count <= 0 Then
                MsgBox("You have no items to delete!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            Dim strMsg As String = ""
            ' The selection is captured before any prompt, so the rows acted on are the ones
            ' selected when the command was chosen.
            currentRow = dgOverView.SelectedRows
            Dim sItemID As String = ""
            Dim cTable As DataTable
            Dim newRow As DataRow
            Dim myRow As DataRow

            Dim UploadedListTable As DataTable

            ' Each user has a separate recycle-bin table, named by appending the login name.
            ' Copied rows are added here.
            cTable = im.GetItemMan.Tables("tbl_RecycleBin_" & MyLogin.GetUserName)
            ' The grid's source string is also used as the key for the source table. That is why
            ' the per-item lookups below search this table and not the grid.
            UploadedListTable = im.GetItemMan.Tables(dgOverView.DataSource.ToString())

            If all Then
                strMsg = "Are you sure you want to send all items to Recycle Bin?"
                ' Only an explicit Yes continues. Any other answer leaves both tables and the grid
                ' unchanged.
                If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Express Lister") = MsgBoxResult.Yes Then
                    For Each rRow In dgOverView.Rows
                        ' The grid cell is compared as a string against CStr of each source
                        ' ItemID. For example, a grid value "1234" matches a source ItemID stored
                        ' as the number 1234. A grid row with no match adds nothing to the recycle
                        ' bin.
                        sItemID = rRow.Cells("ItemID").Value
                        newRow = cTable.NewRow()
                        ' This is a linear scan of the whole source table for each grid row. Exit
                        ' For stops at the first match, so if the source holds two rows with the
                        ' same ItemID, only the first one is moved per grid row.
                        For Each myRow In UploadedListTable.Rows
                            If CStr(myRow("ItemID")) = sItemID Then
                                newRow("Seller") = myRow("Seller")
                                newRow("StartTime") = myRow("StartTime")
                                newRow("EndTime") = myRow("EndTime")
                                newRow("Title") = myRow("Title")
                                newRow("StartPrice") = myRow("StartPrice")
                                newRow("BidIncre") = myRow("BidIncre")
                                newRow("Viewed") = myRow("Viewed")
                                newRow("Status") = myRow("Status")
                                newRow("ShowEndTime") = myRow("ShowEndTime")
                                newRow("ShowHighlight") = myRow("ShowHighlight")
                                newRow("Suburb") = myRow("Suburb")
                                newRow("State") = myRow("State")
                                newRow("Postcode") = myRow("Postcode")
                                newRow("ShowF1") = myRow("ShowF1")
                                newRow("ShowF2") = myRow("ShowF2")
                                newRow("ShowF3") = myRow("ShowF3")
                                newRow("ShowF4") = myRow("ShowF4")
                                newRow("ShowF5") = myRow("ShowF5")
                                newRow("ShowF6") = myRow("ShowF6")
                                newRow("PayMethod") = myRow("PayMethod")
                                newRow("PayInst") = myRow("PayInst")
                                newRow("Postage") = myRow("Postage")
                                newRow("PostLoc") = myRow("PostLoc")
                                newRow("PostInst") = myRow("PostInst")
                                newRow("Bnew") = myRow("Bnew")
                                newRow("ExtendTime") = myRow("ExtendTime")
                                newRow("Duration") = myRow("Duration")
                                newRow("HrsToStart") = myRow("HrsToStart")
                                newRow("PicCount") = myRow("PicCount")
                                newRow("BuyNow") = myRow("BuyNow")
                                newRow("AutoRelist") = myRow("AutoRelist")
                                newRow("SubTitle") = myRow("SubTitle")
                                newRow("BuyNowOnly") = myRow("BuyNowOnly")
                                newRow("Quantity") = myRow("Quantity")
                                newRow("AutoResell") = myRow("AutoResell")
                                newRow("PicFileName") = myRow("PicFileName")
                                newRow("PicLoc") = myRow("PicLoc")
                                ' The target and source column names differ only in letter case.
                                ' DataRow lookup by name falls back to a case-insensitive match
                                ' when there is no exact-case column.
                                newRow("bidcount2") = myRow("Bidcount2")
                                newRow("currentbid2") = myRow("Currentbid2")
                                newRow("CatID") = myRow("CatID")
                                newRow("CatTree") = myRow("CatTree")
                                newRow("ItemID") = myRow("ItemID")
                                newRow("Detail") = myRow("Detail")
                                newRow("Reference") = myRow("Reference")
                                newRow("PicData1") = myRow("PicData1")
                                newRow("PicData1b") = myRow("PicData1b")
                                newRow("PicData2") = myRow("PicData2")
                                newRow("PicData2b") = myRow("PicData2b")
                                newRow("PicData3") = myRow("PicData3")
                                newRow("PicData3b") = myRow("PicData3b")
                                newRow("IsValid") = myRow("IsValid")
                                newRow("IsCategorised") = myRow("IsCategorised")
                                newRow("SellingFormat") = myRow("SellingFormat")
                                newRow("DateModified") = myRow("DateModified")
                                ' The copy is added to the recycle bin before
                                ' RemoveItemToRecycleBin runs. So the values are read from myRow
                                ' while it is still in the source table.
                                cTable.Rows.Add(newRow)
                                ' The ItemID and login are passed on. Removing the item from its
                                ' list is left to this call, since this method deletes nothing
                                ' from UploadedListTable itself.
                                im.RemoveItemToRecycleBin(myRow("ItemID"), MyLogin)
                                Exit For
                            End If
                        Next

                    Next

                    ' The grid is rebuilt from the table named by sListName, not from the one it
                    ' was showing. MapDataTable runs before binding, so the grid shows whatever
                    ' that call leaves in cMappedTable.
                    UploadedListTable = im.GetItemMan.Tables(sListName)
                    MapDataTable(UploadedListTable)
                    dgOverView.DataSource = cMappedTable
                    ' Column hiding runs after binding because the grid's columns are created only
                    ' when the data source is set.
                    HideColsMappedTable()
                    ' Clearing the selection stops the rebound grid from pre-selecting a row,
                    ' which a later delete would otherwise act on.
                    dgOverView.ClearSelection()
                End If


            Else
                ' This branch repeats the copy-and-remove steps above but walks only the captured
                ' selection. A change to the column list must be made in both branches to keep
                ' recycle-bin rows identical.
                strMsg = "Are you sure you want to send these items to Recycle Bin?"
                If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Express Lister") = MsgBoxResult.Yes Then
                    ' Grid rows are visited in the selection collection's order. Each one still
                    ' triggers its own full scan of the source table.
                    For Each rRow In currentRow
                        sItemID = rRow.Cells("ItemID").Value
                        newRow = cTable.NewRow()
                        For Each myRow In UploadedListTable.Rows
                            If CStr(myRow("ItemID")) = sItemID Then
                                newRow("Seller") = myRow("Seller")
                                newRow("StartTime") = myRow("StartTime")
                                newRow("EndTime") = myRow("EndTime")
                                newRow("Title") = myRow("Title")
                                newRow("StartPrice") = myRow("StartPrice")
                                newRow("BidIncre") = myRow("BidIncre")
                                newRow("Viewed") = myRow("Viewed")
                                newRow("Status") = myRow("Status")
                                newRow("ShowEndTime") = myRow("ShowEndTime")
                                newRow("ShowHighlight") = myRow("ShowHighlight")
                                newRow("Suburb") = myRow("Suburb")
                                newRow("State") = myRow("State")
                                newRow("Postcode") = myRow("Postcode")
                                newRow("ShowF1") = myRow("ShowF1")
                                newRow("ShowF2") = myRow("ShowF2")
                                newRow("ShowF3") = myRow("ShowF3")
                                newRow("ShowF4") = myRow("ShowF4")
                                newRow("ShowF5") = myRow("ShowF5")
                                newRow("ShowF6") = myRow("ShowF6")
                                newRow("PayMethod") = myRow("PayMethod")
                                newRow("PayInst") = myRow("PayInst")
                                newRow("Postage") = myRow("Postage")
                                newRow("PostLoc") = myRow("PostLoc")
                                newRow("PostInst") = myRow("PostInst")
                                newRow("Bnew") = myRow("Bnew")
                                newRow("ExtendTime") = myRow("ExtendTime")
                                newRow("Duration") = myRow("Duration")
                                newRow("HrsToStart") = myRow("HrsToStart")
                                newRow("PicCount") = myRow("PicCount")
                                newRow("BuyNow") = myRow("BuyNow")
                                newRow("AutoRelist") = myRow("AutoRelist")
                                newRow("SubTitle") = myRow("SubTitle")
                                newRow("BuyNowOnly") = myRow("BuyNowOnly")
                                newRow("Quantity") = myRow("Quantity")
                                newRow("AutoResell") = myRow("AutoResell")
                                newRow("PicFileName") = myRow("PicFileName")
                                newRow("PicLoc") = myRow("PicLoc")
                                newRow("bidcount2") = myRow("Bidcount2")
                                newRow("currentbid2") = myRow("Currentbid2")
                                newRow("CatID") = myRow("CatID")
                                newRow("CatTree") = myRow("CatTree")
                                newRow("ItemID") = myRow("ItemID")
                                newRow("Detail") = myRow("Detail")
                                newRow("Reference") = myRow("Reference")
                                newRow("PicData1") = myRow("PicData1")
                                newRow("PicData1b") = myRow("PicData1b")
                                newRow("PicData2") = myRow("PicData2")
                                newRow("PicData2b") = myRow("PicData2b")
                                newRow("PicData3") = myRow("PicData3")
                                newRow("PicData3b") = myRow("PicData3b")
                                newRow("IsValid") = myRow("IsValid")
                                newRow("IsCategorised") = myRow("IsCategorised")
                                newRow("SellingFormat") = myRow("SellingFormat")
                                newRow("DateModified") = myRow("DateModified")
                                cTable.Rows.Add(newRow)
                                im.RemoveItemToRecycleBin(myRow("ItemID"), MyLogin)
                                Exit For
                            End If
                        Next
                    Next
                    ' As in the all-items branch, the grid is rebound from sListName after every
                    ' selected row has been processed.
                    UploadedListTable = im.GetItemMan.Tables(sListName)
                    MapDataTable(UploadedListTable)
                    dgOverView.DataSource = cMappedTable
                    HideColsMappedTable()
                    dgOverView.ClearSelection()
                End If
            End If
        Catch ex As Exception
            ' Any exception is reported by its message only. Rows already added to the recycle bin
            ' and items already passed to RemoveItemToRecycleBin stay as they are, and the grid is
            ' not rebound.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' This uses the current user's uploaded-list table name, with False so that RenewItems works
    ''' on the selection only.
    ''' </summary>
    Private Sub RenewItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenewItemToolStripMenuItem.Click
        RenewItems("tbl_UploadedList_" & MyLogin.GetUserName, False)


    End Sub

    ''' <summary>
    ''' Same table name as the single-item handler, with True so that RenewItems acts on all items.
    ''' </summary>
    Private Sub RenewAllItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenewAllItemsToolStripMenuItem.Click
        RenewItems("tbl_UploadedList_" & MyLogin.GetUserName, True)


    End Sub
End Class
