' Drives the item-explorer part of the main form: a folder tree (tvItemMan) whose node tags name
' per-user item tables, and a grid (dgOverView) that shows one table at a time through
' MapDataTable, cMappedTable and HideColsMappedTable. Dragging grid rows onto a folder moves the
' listed item IDs between tables. Dragging a folder onto another folder re-parents it. During a
' grid drag, DragOver selects the node under the cursor, and DragDrop then reads SelectedNode as
' the drop target, so the two handlers depend on that order. Recursive searches find nodes by
' text, tag or back colour, and renames are refused when the name already exists among the
' parent's descendants.
Partial Public Class frmMainForm
    Inherits Form

    ''' <summary>
    ''' Hides every listed field column of the grid. Each name is checked first because the column
    ''' collection's name indexer returns Nothing for a column the bound table does not have, so
    ''' tables with different schemas can share this routine.
    ''' </summary>
    Public Sub HideCols()
        'Hide All Columns
        If Not dgOverView.Columns("Seller") Is Nothing Then dgOverView.Columns("Seller").Visible = False
        If Not dgOverView.Columns("StartTime") Is Nothing Then dgOverView.Columns("StartTime").Visible = False
        If Not dgOverView.Columns("EndTime") Is Nothing Then dgOverView.Columns("EndTime").Visible = False
        If Not dgOverView.Columns("BidIncre") Is Nothing Then dgOverView.Columns("BidIncre").Visible = False
        If Not dgOverView.Columns("Viewed") Is Nothing Then dgOverView.Columns("Viewed").Visible = False
        If Not dgOverView.Columns("Status") Is Nothing Then dgOverView.Columns("Status").Visible = False
        If Not dgOverView.Columns("ShowEndTime") Is Nothing Then dgOverView.Columns("ShowEndTime").Visible = False
        If Not dgOverView.Columns("ShowHighlight") Is Nothing Then dgOverView.Columns("ShowHighlight").Visible = False
        If Not dgOverView.Columns("Suburb") Is Nothing Then dgOverView.Columns("Suburb").Visible = False
        If Not dgOverView.Columns("State") Is Nothing Then dgOverView.Columns("State").Visible = False
        If Not dgOverView.Columns("Postcode") Is Nothing Then dgOverView.Columns("Postcode").Visible = False
        If Not dgOverView.Columns("ShowF1") Is Nothing Then dgOverView.Columns("ShowF1").Visible = False
        If Not dgOverView.Columns("ShowF2") Is Nothing Then dgOverView.Columns("ShowF2").Visible = False
        If Not dgOverView.Columns("ShowF3") Is Nothing Then dgOverView.Columns("ShowF3").Visible = False
        If Not dgOverView.Columns("ShowF4") Is Nothing Then dgOverView.Columns("ShowF4").Visible = False
        If Not dgOverView.Columns("ShowF5") Is Nothing Then dgOverView.Columns("ShowF5").Visible = False
        If Not dgOverView.Columns("ShowF6") Is Nothing Then dgOverView.Columns("ShowF6").Visible = False
        If Not dgOverView.Columns("PayMethod") Is Nothing Then dgOverView.Columns("PayMethod").Visible = False
        If Not dgOverView.Columns("PayInst") Is Nothing Then dgOverView.Columns("PayInst").Visible = False
        If Not dgOverView.Columns("Postage") Is Nothing Then dgOverView.Columns("Postage").Visible = False
        If Not dgOverView.Columns("PostLoc") Is Nothing Then dgOverView.Columns("PostLoc").Visible = False
        If Not dgOverView.Columns("PostInst") Is Nothing Then dgOverView.Columns("PostInst").Visible = False
        If Not dgOverView.Columns("Bnew") Is Nothing Then dgOverView.Columns("Bnew").Visible = False
        If Not dgOverView.Columns("ExtendTime") Is Nothing Then dgOverView.Columns("ExtendTime").Visible = False
        If Not dgOverView.Columns("HrsToStart") Is Nothing Then dgOverView.Columns("HrsToStart").Visible = False
        If Not dgOverView.Columns("PicCount") Is Nothing Then dgOverView.Columns("PicCount").Visible = False
        If Not dgOverView.Columns("AutoRelist") Is Nothing Then dgOverView.Columns("AutoRelist").Visible = False
        If Not dgOverView.Columns("BuyNowOnly") Is Nothing Then dgOverView.Columns("BuyNowOnly").Visible = False
        If Not dgOverView.Columns("AutoResell") Is Nothing Then dgOverView.Columns("AutoResell").Visible = False
        If Not dgOverView.Columns("PicFileName") Is Nothing Then dgOverView.Columns("PicFileName").Visible = False
        If Not dgOverView.Columns("PicLoc") Is Nothing Then dgOverView.Columns("PicLoc").Visible = False
        If Not dgOverView.Columns("bidcount2") Is Nothing Then dgOverView.Columns("bidcount2").Visible = False
        If Not dgOverView.Columns("currentbid2") Is Nothing Then dgOverView.Columns("currentbid2").Visible = False
        If Not dgOverView.Columns("Detail") Is Nothing Then dgOverView.Columns("Detail").Visible = False
        If Not dgOverView.Columns("PicData1") Is Nothing Then dgOverView.Columns("PicData1").Visible = False
        If Not dgOverView.Columns("PicData1b") Is Nothing Then dgOverView.Columns("PicData1b").Visible = False
        If Not dgOverView.Columns("PicData2") Is Nothing Then dgOverView.Columns("PicData2").Visible = False
        If Not dgOverView.Columns("PicData2b") Is Nothing Then dgOverView.Columns("PicData2b").Visible = False
        If Not dgOverView.Columns("PicData3") Is Nothing Then dgOverView.Columns("PicData3").Visible = False
        If Not dgOverView.Columns("PicData3b") Is Nothing Then dgOverView.Columns("PicData3b").Visible = False
        If Not dgOverView.Columns("CatTree") Is Nothing Then dgOverView.Columns("CatTree").Visible = False
        If Not dgOverView.Columns("ItemID") Is Nothing Then dgOverView.Columns("ItemID").Visible = False
        If Not dgOverView.Columns("IsValid") Is Nothing Then dgOverView.Columns("IsValid").Visible = False
        If Not dgOverView.Columns("IsCategorised") Is Nothing Then dgOverView.Columns("IsCategorised").Visible = False
        If Not dgOverView.Columns("SellingFormat") Is Nothing Then dgOverView.Columns("SellingFormat").Visible = False
    End Sub

    Private Sub btnIE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIE.Click

    End Sub

    Private Sub btnIWU_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIWU.Click

    End Sub

    ''' <summary>
    ''' Shows the current user's upload list in the grid and switches the toolbar and menus into
    ''' upload mode: upload, scheduling and activation type are turned on, while adding to the
    ''' upload list and creating new items are turned off.
    ''' </summary>
    Public Sub ShowUploadList()

        Dim cUploadListTable As DataTable

        ' The table name is built per user, e.g. user "u1" gives "tbl_UploadList_u1".
        cUploadListTable = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName)

        MapDataTable(cUploadListTable)
        Me.dgOverView.DataSource = cMappedTable

        HideColsMappedTable()
        ' DisplayScheduleStartTime is given the same per-user table name that was just bound.
        DisplayScheduleStartTime("tbl_UploadList_" & MyLogin.GetUserName)

        ' The first entry of the item container list is highlighted to mark the upload list as the
        ' active view.
        Me.lvItemContainer.Items(0).BackColor = Color.LightGray

        ' A folder may still be selected in the tree, so its selection is cleared and focus moves
        ' to the first list entry, leaving only one view marked.
        If Me.tvItemMan.SelectedNode IsNot Nothing Then
            Me.tvItemMan.SelectedNode = Nothing
            Me.lvItemContainer.Select()
            Me.lvItemContainer.Items(0).Selected = True
        End If

        Me.tsbUpload.Enabled = True
        Me.tsbScheduleStartTime.Enabled = True

        Me.AddToUploadListToolStripMenuItem.Enabled = False
        Me.btnAddToUpload.Enabled = False

        Me.ToolStripDropDownButton1.Enabled = True
        Me.tsbActivationType.Enabled = True
        ' The activation type drop-down is reset to its first choice each time the list is shown.
        Me.tsbActivationType.SelectedIndex = 0

        Me.NewToolStripButton.Enabled = False
        Me.btnAddItem.Enabled = False


        Me.NewItemToolStripMenuItem.Enabled = False


        Me.NewItemToolStripMenuItem1.Enabled = False


    End Sub

    Private Sub btnAL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAL.Click

    End Sub

    Private Sub frmMainForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' AutoCollapse is re-run on every resize of the form.
        AutoCollapse()
    End Sub

    Private Sub NewItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewItemToolStripMenuItem.Click

        frmAddNewItem2.Text = "Create New Item"
        ' Opens the item dialog modally, owned by this form, so the code after it does not run
        ' until the dialog closes.
        frmAddNewItem2.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Declared without a type, so it reads and writes tvCatV2 as Object.
    ''' </summary>
    Public Property GetCatV2()
        Get
            Return tvCatV2
        End Get
        Set(ByVal value)
            tvCatV2 = value
        End Set
    End Property

    ''' <summary>
    ''' Untyped flag backed by blnRead; callers set it and read it to track whether the category
    ''' tree has been loaded.
    ''' </summary>
    Public Property IsCatV2ReadFromFileYet()
        Get
            Return blnRead
        End Get
        Set(ByVal value)
            blnRead = value
        End Set
    End Property

    ''' <summary>
    ''' Checks a folder rename against existing names. e.Label holds the new text, while e.Node.Text
    ''' still holds the old one.
    ''' </summary>
    Private Sub tvItemMan_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvItemMan.AfterLabelEdit
        Try
            Dim nd As New TreeNode()
            Dim str As String
            str = e.Label()
            ' The root folder has no parent and keeps its name (Rename skips it as well).
            If e.Node.Parent Is Nothing Then
                e.CancelEdit = True
                Exit Sub
            End If
            ' Searches the parent's whole subtree, not just the direct siblings, so a match
            ' anywhere under the parent blocks the new name.
            nd = GetNodeByText(If(e.Node.Parent Is Nothing, Me.tvItemMan.Nodes, e.Node.Parent.Nodes), str)

            If nd Is Nothing Then
                ' No clash, so label editing is switched back on, undoing the False set by an
                ' earlier clash.
                Me.tvItemMan.LabelEdit = True
                Exit Sub
            End If

            ' A match means the name is taken. The edit is cancelled and label editing is turned
            ' off until a later rename that does not clash turns it back on.
            If nd.Text = str Then
                MsgBox("The folder " & str & " already exists. Operation failed!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Express Lister")
                e.CancelEdit = True
                Me.tvItemMan.LabelEdit = False
            End If

            Exit Sub

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Depth-first, pre-order search that returns the first node whose text equals s exactly. For
    ''' nodes A (child B) and C, searching "B" checks A, then B under A, and returns B before C is
    ''' looked at. Returns Nothing when no node matches or the collection is empty.
    ''' </summary>
    Public Function GetNodeByText(ByVal tNodes As TreeNodeCollection, ByVal s As String) As TreeNode
        Dim t As TreeNode
        Dim s1 As TreeNode

        For Each t In tNodes
            If t.Text = s Then
                Return t
            Else
                s1 = GetNodeByText(t.Nodes, s)
                If Not s1 Is Nothing Then Return s1
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Same depth-first search as GetNodeByText, but compares each tag as a string. Tags such as
    ''' "0" or a table number are the keys DragDrop uses to pick a table.
    ''' </summary>
    Public Function GetNodeByTag(ByVal tNodes As TreeNodeCollection, ByVal s As String) As TreeNode
        Dim t As TreeNode
        Dim s1 As TreeNode

        For Each t In tNodes
            If CStr(t.Tag) = s Then
                Return t
            Else
                s1 = GetNodeByTag(t.Nodes, s)
                If Not s1 Is Nothing Then Return s1
            End If
        Next

        Return Nothing
    End Function


    ''' <summary>
    ''' Same depth-first search, using Color equality. That equality also compares whether a colour
    ''' is a named colour, so Color.LightGray and an ARGB colour with the same channels do not
    ''' match.
    ''' </summary>
    Public Function GetNodeByBackColor(ByVal tNodes As TreeNodeCollection, ByVal c As System.Drawing.Color) As TreeNode
        Dim t As TreeNode
        Dim s1 As TreeNode

        For Each t In tNodes
            If t.BackColor = c Then
                Return t
            Else
                s1 = GetNodeByBackColor(t.Nodes, c)


                If Not s1 Is Nothing Then Return s1
            End If
        Next

        Return Nothing
    End Function


    Private Sub tvItemMan_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvItemMan.AfterSelect
    End Sub

    ''' <summary>
    ''' Handles two kinds of drop: a tree node being moved to another folder, and a grid drag marked
    ''' by the string "DataGridView" whose item IDs move into the table of the selected folder.
    ''' </summary>
    Private Sub tvItemMan_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvItemMan.DragDrop
        Try
            'Move Tree Node
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                Dim tv As TreeView = CType(sender, TreeView)
                Dim myTreeNode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                'Target Tree Node
                Dim targetNode As TreeNode = tv.SelectedNode
                ' The target is the node DragOver selected under the cursor. With no selection the
                ' drop is ignored.
                If targetNode Is Nothing Then Exit Sub

                'First Check target Node already present in treenode
                If IsChildNodeExisting(myTreeNode, targetNode) = True Then
                    MsgBox("The folder " & myTreeNode.Text & " already exists. Operation failed!", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Express Lister")
                    Exit Sub
                End If

                'Remove the drag node from its current location
                myTreeNode.Remove()

                'Add the node to its new location
                If targetNode Is Nothing Then
                    tv.Nodes.Add(myTreeNode)
                Else
                    targetNode.Nodes.Add(myTreeNode)
                End If
                ' Expands the path to the moved node and selects it so the user sees where it
                ' landed.
                myTreeNode.EnsureVisible()
                tv.SelectedNode = myTreeNode
            End If

            'Move Items To Treeview/DataGridview
            If e.Data.GetData("System.String", True) = "DataGridView" Then
                Dim trgtNode As TreeNode = Me.tvItemMan.SelectedNode                'target node
                Dim SrcTable, TrgtTable As DataTable                                'target data table
                If Not (trgtNode Is Nothing) Then

                    ' Maps the drop folder's tag to its table. The imported-items tag is already a
                    ' table name, "0" means the orphan table, and any other tag t gives "Table" &
                    ' t & "_" & user, e.g. tag "5" for user "u1" gives "Table5_u1".
                    If CStr(trgtNode.Tag) = "tbl_ImportedItems_" & MyLogin.GetUserName Then                      'If drop target is Imported Item
                        SrcTable = im.GetItemMan.Tables(CStr(trgtNode.Tag))
                    ElseIf CStr(trgtNode.Tag) = "0" Then                                                    'If drop target is Orphan Item
                        SrcTable = im.GetItemMan.Tables("tbl_OA_" & MyLogin.GetUserName)
                    Else
                        SrcTable = im.GetItemMan.Tables("Table" & CStr(trgtNode.Tag) & "_" & MyLogin.GetUserName)
                    End If

                    ' The table currently shown in the grid, named by dgvTableSourceName.
                    TrgtTable = im.GetItemMan.Tables(dgvTableSourceName)        'From

                    ' Dropping onto the table already shown, or with no shown table, does nothing.
                    If (TrgtTable Is SrcTable) Or TrgtTable Is Nothing Then Exit Sub

                    ' Each dragged ID is moved on its own, passing the shown table's name and then
                    ' the drop folder's table name. A failure on one ID is reported and the loop
                    ' goes on with the rest.
                    For counter As Integer = 0 To dgvItems.Count - 1
                        Try
                            im.MoveItem(CStr(dgvItems(counter)), TrgtTable.TableName, SrcTable.TableName)
                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
                        End Try
                    Next

                    ' The grid is re-bound to the shown table so it reflects the moves. The tree
                    ' selection is then cleared so the drop target does not stay highlighted.
                    MapDataTable(TrgtTable)
                    Me.dgOverView.DataSource = cMappedTable
                    HideColsMappedTable()

                    Me.tvItemMan.SelectedNode = Nothing                         'to deselect the treenode
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Searches the node's subtree for a node whose trimmed text equals the dragged node's, calls
    ''' Remove on the tree's root collection for that match and returns 1.
    ''' </summary>
    Private Function ExistInTreeView(ByVal node As TreeNode, ByVal nddrag As TreeNode) As Integer
        Try
            Dim nd As New TreeNode()
            For Each nd In node.Nodes
                If Trim(nd.Text) = Trim(nddrag.Text) Then
                    Me.tvItemMan.Nodes.Remove(nd)
                    Return 1
                End If

                If nd.Nodes.Count > 0 Then
                    If ExistInTreeView(nd, nddrag) = 1 Then Return 1
                End If

                If Trim(nd.Text) = Trim(nddrag.Text) Then
                    Me.tvItemMan.Nodes.Remove(nd)
                    Return 1
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sets the drag effect for the tree. A string payload means a drag from the grid, which is
    ''' marked through IsDataGridItemDragged.
    ''' </summary>
    Private Sub tvItemMan_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvItemMan.DragEnter
        Try
            'Move TreeNode
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) = True Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If

            'If Drag From Datagridview
            If e.Data.GetDataPresent(GetType(System.String)) Then
                e.Effect = DragDropEffects.Copy
                Me.IsDataGridItemDragged = True
            Else
                e.Effect = DragDropEffects.None
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every mouse move during a drag. It gives the tree focus so the selection shown below
    ''' stays visible.
    ''' </summary>
    Private Sub tvItemMan_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles tvItemMan.DragOver
        Try
            Me.tvItemMan.Select()

            ' For grid drags, the node under the cursor becomes the selected node. DragDrop reads
            ' that selection as the drop target.
            If e.Data.GetData("System.String", True) = "DataGridView" Then
                Dim trgtNode As TreeNode
                ' Drag coordinates are in screen space and must be converted to tree client space
                ' before GetNodeAt.
                Dim pt As Point = Me.tvItemMan.PointToClient(New Point(e.X, e.Y))
                trgtNode = Me.tvItemMan.GetNodeAt(pt)

                If Not (trgtNode Is Nothing) Then
                    Me.tvItemMan.SelectedNode = trgtNode
                End If

            Else
                Dim Treeview1 As TreeView
                Treeview1 = CType(sender, TreeView)

                ' Retrieve the node at the drop location.
                Dim targetPoint As Point = CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))
                Dim targetNode As TreeNode = Treeview1.GetNodeAt(targetPoint)


                ' Set the target drop node to the one at the drop location.
                If Treeview1 Is targetNode Then Exit Sub
                Treeview1.SelectedNode = targetNode

                ' Retrieve the node that was dragged.


                If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                    Dim droppedNode As TreeNode = _
                        CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                    ' Confirm that the node at the drop location is not 
                    ' the dragged node or a descendant of the dragged node.
                    Do Until targetNode Is Nothing
                        If targetNode Is droppedNode Then
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        End If
                        targetNode = targetNode.Parent
                    Loop

                    ' If it is not a descendant, you can move the dragged node.
                    e.Effect = DragDropEffects.Move
                End If

            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub tvItemMan_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles tvItemMan.ItemDrag
        Try
            Dim dragNode As TreeNode = CType(e.Item, TreeNode) 'Get Current Drag Item

            ' Folders tagged "0" start their drag with no allowed effect, so they can never be
            ' moved.
            If CStr(dragNode.Tag) <> "0" Then
                DoDragDrop(e.Item, DragDropEffects.Move)
            Else                                                        'Drag Move action not allowed for OA folder
                DoDragDrop(e.Item, DragDropEffects.None)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
            Exit Sub
        End Try
    End Sub

    Private Sub tvItemMan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvItemMan.KeyDown
        Try
            ' The Delete key hands off to DeleteTreeNode, and any error from it is shown in a
            ' message box.
            If e.KeyCode = Keys.Delete Then
                DeleteTreeNode()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub
End Class
