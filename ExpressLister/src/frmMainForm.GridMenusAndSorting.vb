' Manages the item-management tree and the overview grid of the main form. Deleting an empty
' folder node copies its table's rows into the per-user recycle-bin table, then removes the table,
' saves, and rebinds the grid to the per-user overview table. Mouse handling on the grid either
' starts a drag of the selected item IDs or attaches a context menu, chosen by the string form of
' the grid's data source. Every table name is built by appending MyLogin.GetUserName, so these
' handlers depend on a logged-in user. The file also exposes the item manager and a stored item
' ID, resets overview start and end times, and opens the login dialog when the form is first
' shown.
Imports Aurigma.GraphicsMill
#Region "Application and connectivity imports"
Imports System.Data.SqlClient
Imports ExpressLister.clsItemManagement
Imports ExpressLister.frmSiteMesSelector

#End Region
Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

#Region "Dim variables"
#Region "Generic Objects"
#End Region
#End Region

    ''' <summary>
    ''' Deletes the selected folder node after confirmation, moving its rows into the recycle bin;
    ''' any exception is shown in a message box and stops the remaining steps.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            Dim msg As String = ""
            Dim cNode As TreeNode = tvItemMan.SelectedNode

            ' A node tagged "0" is never deleted; the handler returns without a message.
            If CStr(cNode.Tag) = "0" Then
                Exit Sub
            End If
            ' Only folders with no child nodes can be deleted.
            If cNode.Nodes.Count > 0 Then
                MsgBox("Cannot delete this folder as it is not empty!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            msg = "Are you sure you want to delete this folder?"
            If MsgBox(msg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Dim myTableName As String
                ' The imported-items node's tag is already the full table name; other folders hold
                ' a value that is wrapped as "Table<tag>_<user>", so tag 7 for user bob gives
                ' "Table7_bob".
                If CStr(tvItemMan.SelectedNode.Tag) = "tbl_ImportedItems_" & MyLogin.GetUserName Then
                    myTableName = "tbl_ImportedItems_" & MyLogin.GetUserName
                Else
                    myTableName = "Table" & tvItemMan.SelectedNode.Tag & "_" & MyLogin.GetUserName
                End If
                Dim myTable As DataTable = im.GetItemMan.Tables(myTableName)
                Dim myUploaded As DataTable = im.GetItemMan.Tables("tbl_RecycleBin_" & MyLogin.GetUserName)
                ' When no table has that name, nothing is copied, but the node is still removed
                ' and the data saved.
                If Not myTable Is Nothing Then
                    For Each row As DataRow In myTable.Rows
                        'Put data into the recyle bin.
                        Dim newrowrecyle As DataRow = myUploaded.NewRow
                        ' Each column is copied by name, so both tables must contain every one of
                        ' these columns; a missing column throws, leaving the rows copied so far
                        ' in the recycle bin and the folder table and node unchanged.
                        newrowrecyle("Seller") = row("Seller")
                        newrowrecyle("StartTime") = row("StartTime")
                        newrowrecyle("EndTime") = row("EndTime")
                        newrowrecyle("Title") = row("Title")
                        newrowrecyle("StartPrice") = row("StartPrice")
                        newrowrecyle("BidIncre") = row("BidIncre")
                        newrowrecyle("Viewed") = row("Viewed")
                        newrowrecyle("Status") = row("Status")
                        newrowrecyle("ShowEndTime") = row("ShowEndTime")
                        newrowrecyle("ShowHighlight") = row("ShowHighlight")
                        newrowrecyle("Suburb") = row("Suburb")
                        newrowrecyle("State") = row("State")
                        newrowrecyle("Postcode") = row("Postcode")
                        newrowrecyle("ShowF1") = row("ShowF1")
                        newrowrecyle("ShowF2") = row("ShowF2")
                        newrowrecyle("ShowF3") = row("ShowF3")
                        newrowrecyle("ShowF4") = row("ShowF4")
                        newrowrecyle("ShowF5") = row("ShowF5")
                        newrowrecyle("ShowF6") = row("ShowF6")
                        newrowrecyle("PayMethod") = row("PayMethod")
                        newrowrecyle("PayInst") = row("PayInst")
                        newrowrecyle("Postage") = row("Postage")
                        newrowrecyle("PostLoc") = row("PostLoc")
                        newrowrecyle("PostInst") = row("PostInst")
                        newrowrecyle("Bnew") = row("Bnew")
                        newrowrecyle("ExtendTime") = row("ExtendTime")
                        newrowrecyle("Duration") = row("Duration")
                        newrowrecyle("HrsToStart") = row("HrsToStart")
                        newrowrecyle("PicCount") = row("PicCount")
                        newrowrecyle("BuyNow") = row("BuyNow")
                        newrowrecyle("AutoRelist") = row("AutoRelist")
                        newrowrecyle("SubTitle") = row("SubTitle")
                        newrowrecyle("BuyNowOnly") = row("BuyNowOnly")
                        newrowrecyle("Quantity") = row("Quantity")
                        newrowrecyle("AutoResell") = row("AutoResell")
                        newrowrecyle("PicFileName") = row("PicFileName")
                        newrowrecyle("PicLoc") = row("PicLoc")
                        newrowrecyle("bidcount2") = row("Bidcount2")
                        newrowrecyle("currentbid2") = row("Currentbid2")
                        newrowrecyle("CatID") = row("CatID")
                        newrowrecyle("CatTree") = row("CatTree")
                        newrowrecyle("ItemID") = row("ItemID")
                        newrowrecyle("Detail") = row("Detail")
                        newrowrecyle("Reference") = row("Reference")
                        newrowrecyle("PicData1") = row("PicData1")
                        newrowrecyle("PicData1b") = row("PicData1b")
                        newrowrecyle("PicData2") = row("PicData2")
                        newrowrecyle("PicData2b") = row("PicData2b")
                        newrowrecyle("PicData3") = row("PicData3")
                        newrowrecyle("PicData3b") = row("PicData3b")
                        newrowrecyle("IsValid") = row("IsValid")
                        newrowrecyle("IsCategorised") = row("IsCategorised")
                        newrowrecyle("SellingFormat") = row("SellingFormat")
                        newrowrecyle("DateModified") = row("DateModified")
                        myUploaded.Rows.Add(newrowrecyle)
                    Next
                    ' The source table is dropped only after all of its rows have been copied.
                    im.GetItemMan.Tables.Remove(myTable)
                End If
                ' Data is saved before the node is removed, then the grid is rebound to the mapped
                ' overview table with its hidden columns reapplied.
                SaveData()
                tvItemMan.SelectedNode.Remove()
                Dim cMyTable As DataTable = im.ItemMan.Tables("tbl_OA_" & MyLogin.GetUserName)
                MapDataTable(cMyTable)
                dgOverView.DataSource = cMappedTable
                HideColsMappedTable()
                ' Other handlers compare the data source's string form against table names, so
                ' this stored name has to be kept in step with the rebinding.
                dgvTableSourceName = dgOverView.DataSource.ToString
                ' Selection returns to the first root node, because the deleted node no longer
                ' exists.
                tvItemMan.SelectedNode = tvItemMan.Nodes(0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' After a header click re-sorts the grid, the schedule start-time display is reapplied for the
    ''' three list tables; matching is by substring of the data source's string form.
    ''' </summary>
    Private Sub dgOverView_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgOverView.ColumnHeaderMouseClick
        Try
            If dgOverView.DataSource Is Nothing Then
                Exit Sub
            Else
                If dgOverView.DataSource.ToString.Contains("tbl_UploadList") Then DisplayScheduleStartTime("tbl_UploadList_" & MyLogin.GetUserName)
                If dgOverView.DataSource.ToString.Contains("tbl_UploadedList") Then DisplayScheduleStartTime("tbl_UploadedList_" & MyLogin.GetUserName)
                If dgOverView.DataSource.ToString.Contains("tbl_RecycleBin") Then DisplayScheduleStartTime("tbl_RecycleBin_" & MyLogin.GetUserName)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub dgOverview_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgOverView.MouseDown
        Try
            Dim hiHitInfo As DataGridView.HitTestInfo = dgOverView.HitTest(e.X, e.Y)
            ' Clicks on headers or empty space (RowIndex -1) are ignored for both buttons.
            If hiHitInfo.RowIndex = -1 Then Exit Sub
            ' The flag is reset on every row click and set again only when a drag begins.
            IsMouseDown = False
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Rows in the upload, uploaded and recycle-bin lists are not draggable.
                If dgOverView.DataSource.ToString.Contains("tbl_UploadList") _
                Or dgOverView.DataSource.ToString.Contains("tbl_UploadedList") _
                Or dgOverView.DataSource.ToString.Contains("tbl_RecycleBin") Then
                    Exit Sub
                End If
                If dgOverView.SelectedRows.Count > 0 Then
                    IsMouseDown = True
                    ' The drag carries only the literal text "DataGridView"; the ItemID of each
                    ' selected row is collected into dgvItems, which is where the item IDs are
                    ' passed.
                    dgvItems.Clear()
                    Dim dRow As DataGridViewRow
                    For Each dRow In dgOverView.SelectedRows
                        dgvItems.Add(dRow.Cells("ItemID").Value)
                    Next
                    ' A double-click (Clicks = 2) does not start a drag.
                    If e.Clicks <= 1 Then dgOverView.DoDragDrop("DataGridView", DragDropEffects.Copy)
                End If
            End If
            Dim cntSelectedRows As Integer = 0
            Dim enumX As Integer = 0
            Dim enumY As Integer = 0
            If e.Button = Windows.Forms.MouseButtons.Right Then
                cntSelectedRows = dgOverView.SelectedRows.Count
                Dim strDataSourceName As String
                If dgOverView.DataSource Is Nothing Then
                Else
                    strDataSourceName = dgOverView.DataSource.ToString
                    ' Exact names match the overview, upload and imported lists; the "Table"
                    ' substring matches the folder tables named "Table<tag>_<user>".
                    If strDataSourceName = "tbl_OA_" & MyLogin.GetUserName _
                    Or strDataSourceName = "tbl_UploadList_" & MyLogin.GetUserName _
                    Or strDataSourceName = "tbl_ImportedItems_" & MyLogin.GetUserName _
                    Or strDataSourceName.Contains("Table") Then
                        Dim ht As DataGridView.HitTestInfo
                        ht = dgOverView.HitTest(e.X, e.Y)
                        ' With more than one item selected, the selection is kept so the menu acts
                        ' on all of them; otherwise the right-clicked row becomes the only
                        ' selection.
                        If DGVNoItemsSelected > 1 Then
                            dgOverView.ContextMenuStrip = ctxMnuDGV
                        Else
                            dgOverView.ClearSelection()

                            If ht.RowIndex > -1 Then
                                dgOverView.Rows(ht.RowIndex).Selected = True

                                dgOverView.ContextMenuStrip = ctxMnuDGV
                            End If
                        End If
                    End If
                    ' The uploaded list and the recycle bin each get their own menu rather than
                    ' ctxMnuDGV.
                    If strDataSourceName = "tbl_UploadedList_" & MyLogin.GetUserName Then
                        dgOverView.ContextMenuStrip = CtxMnuStripUploaded
                    End If
                    If strDataSourceName = "tbl_RecycleBin_" & MyLogin.GetUserName Then
                        dgOverView.ContextMenuStrip = CtxMnuStripRecycle
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' Detaches whatever context menu the mouse-down handler last attached to the grid.
    ''' </summary>
    Public Sub ClearConTextMenu()
        dgOverView.ContextMenuStrip = Nothing
    End Sub

    ''' <summary>
    ''' Returns True when a direct child of ParentNode has the same text as ChildNode after
    ''' trimming, so "Shoes " matches "Shoes"; deeper descendants are not checked.
    ''' </summary>
    Private Function IsChildNodeExisting(ByVal ChildNode As TreeNode, ByVal ParentNode As TreeNode) As Boolean
        If ParentNode.Nodes.Count = 0 Then
            Return False
        Else
            Dim myNode As New TreeNode
            For Each myNode In ParentNode.Nodes
                If Trim(myNode.Text) = Trim(ChildNode.Text) Then
                    Return True
                End If
            Next
            Return False
        End If
    End Function


    ''' <summary>
    ''' Gives other code access to the form's ItemManager instance, which the handlers here use to
    ''' look up tables.
    ''' </summary>
    Public Property ItemMan() As ItemManager
        Get
            Return im
        End Get
        Set(ByVal value As ItemManager)
            im = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the form's ItemID value untyped.
    ''' </summary>
    Public Property GetItemID() As Object
        Get
            Return ItemID
        End Get
        Set(ByVal value As Object)
            ItemID = value
        End Set
    End Property
    ''' <summary>
    ''' Restarts every overview row from the current time. For Duration 7, EndTime becomes seven
    ''' days after StartTime. Now() is read twice, so the two values can differ slightly, and CInt
    ''' throws if Duration is null or not numeric.
    ''' </summary>
    Public Sub ModifyStartTime()
        For Each row As DataRow In im.ItemMan.Tables("tbl_OA_" & MyLogin.GetUserName).Rows
            row("StartTime") = Now()
            row("EndTime") = Now().AddDays(CInt(row("Duration")))
        Next
    End Sub
    ''' <summary>
    ''' The login dialog opens modally, owned by the main form, once the form is first displayed.
    ''' </summary>
    Private Sub frmMainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            frmLogin.ShowDialog(Me)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' Re-sorts the item tree using the TreeView's sort, which is alphabetical by node text unless
    ''' a TreeViewNodeSorter is set.
    ''' </summary>
    Public Sub SortTreeView()
        tvItemMan.Sort()
    End Sub

End Class
