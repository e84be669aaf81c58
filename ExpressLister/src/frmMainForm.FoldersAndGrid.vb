' Lets the main form's folder tree pick, create, rename and delete item folders, and shows the
' chosen folder's items in the overview grid. Each tree node's Tag names a table in im.GetItemMan:
' tag "0" means the user's tbl_OA_ table, a tag equal to "tbl_ImportedItems_" plus the user name
' means that table, and any other tag N means "TableN_" plus the user name. To show a folder,
' MapDataTable copies its rows into the shared cMappedTable, which is then bound to dgOverView,
' and HideColsMappedTable hides the bookkeeping columns. Because the mapped table takes the source
' table's name, dgOverView.DataSource.ToString yields that name; it is kept in dgvTableSourceName
' and used to skip reloading the folder already shown. New folders take their tag from the
' NodeTagID counter, and deleted folders have their rows moved to the user's recycle bin table
' before the data is saved.
Imports TreeViewDataAccess

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Deletes the selected folder from the tree and its table from the data set, after the user
    ''' confirms, then shows the tbl_OA_ folder in the grid again.
    ''' </summary>
    Public Sub DeleteTreeNode()
        Try
            Dim oRow, nRow As DataRow
            Dim oTable, nTable, oDt As DataTable
            Dim sTable As String
            Dim msg As String
            Dim SelectedNode As TreeNode = tvItemMan.SelectedNode
            If SelectedNode Is Nothing Then Exit Sub
            ' The root folder, tagged "0", is never deleted.
            If CStr(SelectedNode.Tag) = "0" Then Exit Sub
            ' Only a folder with no subfolders can be deleted; the items it holds do not block the
            ' delete, because they are moved to the recycle bin below.
            If SelectedNode.Nodes.Count > 0 Then
                MsgBox("Cannot delete this folder as it is not empty!", MsgBoxStyle.Information, "Delete Error")
                Exit Sub
            Else
                msg = "Are you sure you want to delete this folder?"
                If MsgBox(msg, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    If CStr(SelectedNode.Tag) = "tbl_ImportedItems_" & MyLogin.GetUserName Then
                        sTable = "tbl_ImportedItems_" & MyLogin.GetUserName
                    Else
                        ' For example, a folder tagged 5 maps to the table "Table5_" followed by
                        ' the user name.
                        sTable = "Table" & SelectedNode.Tag & "_" & MyLogin.GetUserName
                    End If
                    oTable = im.GetItemMan.Tables(sTable)
                    nTable = im.GetItemMan.Tables("tbl_RecycleBin_" & MyLogin.GetUserName)
                    ' A folder whose table was never created has no rows to move; its node is
                    ' still removed below.
                    If Not oTable Is Nothing Then
                        ' Each row is copied column by column into a new recycle bin row. The
                        ' source and recycle bin tables must both have every column named here. A
                        ' missing column throws, which jumps to the Catch, so the folder node
                        ' stays in the tree and SaveData is not called.
                        For Each oRow In oTable.Rows
                            nRow = nTable.NewRow
                            nRow("Seller") = oRow.Item("Seller")
                            nRow("StartTime") = oRow.Item("StartTime")
                            nRow("EndTime") = oRow.Item("EndTime")
                            nRow("Title") = oRow.Item("Title")
                            nRow("StartPrice") = oRow.Item("StartPrice")
                            nRow("BidIncre") = oRow.Item("BidIncre")
                            nRow("Viewed") = oRow.Item("Viewed")
                            nRow("Status") = oRow.Item("Status")
                            nRow("ShowEndTime") = oRow.Item("ShowEndTime")
                            nRow("ShowHighlight") = oRow.Item("ShowHighlight")
                            nRow("Suburb") = oRow.Item("Suburb")
                            nRow("State") = oRow.Item("State")
                            nRow("Postcode") = oRow.Item("Postcode")
                            nRow("ShowF1") = oRow.Item("ShowF1")
                            nRow("ShowF2") = oRow.Item("ShowF2")
                            nRow("ShowF3") = oRow.Item("ShowF3")
                            nRow("ShowF4") = oRow.Item("ShowF4")
                            nRow("ShowF5") = oRow.Item("ShowF5")
                            nRow("ShowF6") = oRow.Item("ShowF6")
                            nRow("PayMethod") = oRow.Item("PayMethod")
                            nRow("PayInst") = oRow.Item("PayInst")
                            nRow("Postage") = oRow.Item("Postage")
                            nRow("PostLoc") = oRow.Item("PostLoc")
                            nRow("PostInst") = oRow.Item("PostInst")
                            nRow("Bnew") = oRow.Item("Bnew")
                            nRow("ExtendTime") = oRow.Item("ExtendTime")
                            nRow("Duration") = oRow.Item("Duration")
                            nRow("HrsToStart") = oRow.Item("HrsToStart")
                            nRow("PicCount") = oRow.Item("PicCount")
                            nRow("BuyNow") = oRow.Item("BuyNow")
                            nRow("AutoRelist") = oRow.Item("AutoRelist")
                            nRow("SubTitle") = oRow.Item("SubTitle")
                            nRow("BuyNowOnly") = oRow.Item("BuyNowOnly")
                            nRow("Quantity") = oRow.Item("Quantity")
                            nRow("AutoResell") = oRow.Item("AutoResell")
                            nRow("PicFileName") = oRow.Item("PicFileName")
                            nRow("PicLoc") = oRow.Item("PicLoc")
                            nRow("bidcount2") = oRow.Item("Bidcount2")
                            nRow("currentbid2") = oRow.Item("Currentbid2")
                            nRow("CatID") = oRow.Item("CatID")
                            nRow("CatTree") = oRow.Item("CatTree")
                            nRow("ItemID") = oRow.Item("ItemID")
                            nRow("Detail") = oRow.Item("Detail")
                            nRow("Reference") = oRow.Item("Reference")
                            nRow("PicData1") = oRow.Item("PicData1")
                            nRow("PicData1b") = oRow.Item("PicData1b")
                            nRow("PicData2") = oRow.Item("PicData2")
                            nRow("PicData2b") = oRow.Item("PicData2b")
                            nRow("PicData3") = oRow.Item("PicData3")
                            nRow("PicData3b") = oRow.Item("PicData3b")
                            nRow("IsValid") = oRow.Item("IsValid")
                            nRow("IsCategorised") = oRow.Item("IsCategorised")
                            nRow("SellingFormat") = oRow.Item("SellingFormat")
                            nRow("DateModified") = oRow.Item("DateModified")
                            nTable.Rows.Add(nRow)
                        Next oRow
                        ' The folder's table is dropped only after all its rows have been copied
                        ' into the recycle bin.
                        im.GetItemMan.Tables.Remove(oTable)
                    End If
                    SaveData()
                    tvItemMan.Nodes.Remove(SelectedNode)
                    ' With the folder gone, the grid is rebound to the user's tbl_OA_ table, and
                    ' the first root node becomes the selected node.
                    oDt = im.ItemMan.Tables("tbl_OA_" & MyLogin.GetUserName)
                    MapDataTable(oDt)
                    dgOverView.DataSource = cMappedTable
                    HideColsMappedTable()
                    dgvTableSourceName = dgOverView.DataSource.ToString
                    tvItemMan.SelectedNode = tvItemMan.Nodes(0)
                End If
            End If

        Catch ex As Exception
            ' Any failure is reported in a message box, and the remaining steps of the delete are
            ' skipped.
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub tvItemMan_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvItemMan.MouseClick
    End Sub

    ''' <summary>
    ''' Recurses through the whole subtree, so every node at every depth goes back to white. The
    ''' click and new-folder handlers call it before marking one node light gray.
    ''' </summary>
    Sub ClearTreeNodeBackColor(ByVal tnc As TreeNodeCollection)
        For Each treeNode As TreeNode In tnc
            treeNode.BackColor = Color.White
            ClearTreeNodeBackColor(treeNode.Nodes)
        Next treeNode
    End Sub


    ''' <summary>
    ''' Adds the overview grid's visible columns in display order. Each column is bound by
    ''' DataPropertyName to a column of the same name in cMappedTable, and its width is in pixels.
    ''' </summary>
    Public Sub FormatDGVView()
        Dim cell1 As DataGridViewCell
        Dim oCol As New DataGridViewTextBoxColumn
        ' One currency-formatted, right-aligned cell template is shared by the StartPrice and
        ' BuyNow columns.
        cell1 = New DataGridViewTextBoxCell
        cell1.Style.Format = "$0.00"
        cell1.Style.Alignment = DataGridViewContentAlignment.BottomRight
        'AddColumn to DataGridView


        oCol.DataPropertyName = "Title"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "Title"
        oCol.HeaderText = "Title"
        oCol.Width = CInt("300")
        dgOverView.Columns.Add(oCol)
        oCol = New DataGridViewTextBoxColumn

        oCol.DataPropertyName = "SubTitle"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "SubTitle"
        oCol.HeaderText = "Subtitle"
        oCol.Width = CInt("170")
        dgOverView.Columns.Add(oCol)
        oCol = New DataGridViewTextBoxColumn

        ' Setting CellTemplate makes every cell in this column use cell1's "$0.00" style.
        oCol.CellTemplate = cell1

        oCol.DataPropertyName = "StartPrice"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "StartPrice"
        oCol.HeaderText = "Start Price"
        oCol.Width = CInt("70")
        dgOverView.Columns.Add(oCol)
        oCol = New DataGridViewTextBoxColumn

        oCol.CellTemplate = cell1
        oCol.DataPropertyName = "BuyNow"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "BuyNow"
        oCol.HeaderText = "BuyNow Price"
        oCol.Width = CInt("60")
        dgOverView.Columns.Add(oCol)
        ' The StartTime column takes cell2 as its template, with its value type set to String.
        cell2.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        cell2.ValueType = Type.GetType("System.String")
        cell2.Style.Format = "ASAP"
        oCol = New DataGridViewTextBoxColumn
        oCol.CellTemplate = cell2
        oCol.DataPropertyName = "StartTime"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "StartTime"
        oCol.HeaderText = "Schedule Start Time"
        oCol.Width = CInt("70")
        dgOverView.Columns.Add(oCol)
        oCol = New DataGridViewTextBoxColumn

        oCol.DataPropertyName = "Quantity"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "Quantity"
        oCol.HeaderText = "Qty"
        oCol.Width = CInt("30")
        ' Quantity and Duration align their cells to the right through DefaultCellStyle instead of
        ' a shared template.
        oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        dgOverView.Columns.Add(oCol)
        oCol = New DataGridViewTextBoxColumn

        oCol.DataPropertyName = "Duration"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "Duration"
        oCol.HeaderText = "Duration"
        oCol.Width = CInt("50")
        oCol.DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        dgOverView.Columns.Add(oCol)
        oCol = New DataGridViewTextBoxColumn

        oCol.DataPropertyName = "CatTree"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "CatTree"
        oCol.HeaderText = "Category"
        oCol.Width = CInt("180")
        dgOverView.Columns.Add(oCol)
        oCol = New DataGridViewTextBoxColumn

        oCol.DataPropertyName = "DateModified"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "DateModified"
        oCol.HeaderText = "Date Modified"
        oCol.Width = CInt("120")
        dgOverView.Columns.Add(oCol)
        oCol = New DataGridViewTextBoxColumn

        oCol.DataPropertyName = "Reference"
        oCol.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
        oCol.Name = "Reference"
        oCol.HeaderText = "Reference"
        oCol.Width = CInt("70")
        dgOverView.Columns.Add(oCol)

    End Sub
    ''' <summary>
    ''' Hides the key and status columns, but keeps them in the grid so their values can still be
    ''' read. For example, RowPrePaint reads the IsValid and IsCategorised cells. Each lookup is
    ''' checked for Nothing, so a grid without one of these columns is left unchanged.
    ''' </summary>
    Public Sub HideColsMappedTable()
        If Not dgOverView.Columns("ItemID") Is Nothing Then dgOverView.Columns("ItemID").Visible = False
        If Not dgOverView.Columns("IsValid") Is Nothing Then dgOverView.Columns("IsValid").Visible = False
        If Not dgOverView.Columns("IsCategorised") Is Nothing Then dgOverView.Columns("IsCategorised").Visible = False
        If Not dgOverView.Columns("SellingFormat") Is Nothing Then dgOverView.Columns("SellingFormat").Visible = False
        If Not dgOverView.Columns("CatID") Is Nothing Then dgOverView.Columns("CatID").Visible = False
    End Sub
    ''' <summary>
    ''' Refills the shared cMappedTable with a copy of the 15 named columns from each row of
    ''' SourceTable. The grid shows these copies, so changing a grid cell does not change
    ''' SourceTable. Copying TableName lets later code read the source table's name back through
    ''' dgOverView.DataSource.ToString.
    ''' </summary>
    Public Sub MapDataTable(ByVal SourceTable As DataTable)
        Try

            Dim oRow, cRow As DataRow
            ' Old rows are cleared first, so the mapped table only ever holds the rows of one
            ' folder.
            cMappedTable.Rows.Clear()
            cMappedTable.TableName = SourceTable.TableName
            ' If a source row lacks one of these columns, the exception ends the loop early, and
            ' cMappedTable keeps only the rows copied up to that point.
            For Each oRow In SourceTable.Rows
                cRow = cMappedTable.NewRow
                cRow("Title") = oRow.Item("Title")
                cRow("SubTitle") = oRow.Item("SubTitle")
                cRow("StartPrice") = oRow.Item("StartPrice")
                cRow("BuyNow") = oRow.Item("BuyNow")
                cRow("Quantity") = oRow.Item("Quantity")
                cRow("StartTime") = oRow.Item("StartTime")
                cRow("Duration") = oRow.Item("Duration")
                cRow("CatID") = oRow.Item("CatID")
                cRow("CatTree") = oRow.Item("CatTree")
                cRow("ItemID") = oRow.Item("ItemID")
                cRow("Reference") = oRow.Item("Reference")
                cRow("IsValid") = oRow.Item("IsValid")
                cRow("IsCategorised") = oRow.Item("IsCategorised")
                cRow("SellingFormat") = oRow.Item("SellingFormat")
                cRow("DateModified") = oRow.Item("DateModified")
                cMappedTable.Rows.Add(cRow)
            Next oRow
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Every showing of a folder or list paints its rows. A row whose item is not valid or not
    ''' categorised, and that no code has coloured yet, is shown blue; FormatDGVDateModified
    ''' turns it white again.
    ''' </summary>
    Private Sub dgOverView_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgOverView.RowPrePaint
        Dim dgvr As DataGridViewRow = dgOverView.Rows(e.RowIndex)
        ' Only a row with no back colour set yet is coloured, so a colour set elsewhere is not
        ' overwritten here.
        If dgvr.DefaultCellStyle.BackColor.IsEmpty Then
            ' Or evaluates both sides, so both cells must hold values that Convert.ToBoolean can
            ' convert. The row turns blue if either value is False.
            If Not Convert.ToBoolean(dgvr.Cells("IsValid").Value) Or Not Convert.ToBoolean(dgvr.Cells("IsCategorised").Value) Then
                dgvr.DefaultCellStyle.BackColor = Color.LightBlue
            End If
        End If
    End Sub

    ''' <summary>
    ''' On any mouse button, marks the clicked node light gray and resets the toolbar and menu
    ''' state. A right click also selects the node and attaches the tree's context menu. A left
    ''' click loads the node's folder into the grid.
    ''' </summary>
    Private Sub tvItemMan_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvItemMan.NodeMouseClick
        Dim dt As DataTable
        Dim TableName As String
        Try
            ClearTreeNodeBackColor(tvItemMan.Nodes)
            e.Node.BackColor = Color.LightGray
            ClearItemContainerBackColor()
            btnAction.Enabled = True
            EditToolStripMenuItem.Enabled = True
            btnPreviewItem.Enabled = True
            PreviewToolStripMenuItem2.Enabled = True
            tsbScheduleStartTime.Enabled = False
            ExitToolStripMenuItem.Enabled = True
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Selecting the node on a right click makes the context-menu actions (delete,
                ' rename, new folder) work on the node that was clicked, not on the one selected
                ' before.
                tvItemMan.SelectedNode = e.Node
                e.Node.ContextMenuStrip = ctxMnuTv
            End If


            If e.Button = MouseButtons.Left Then
                TableName = ""
                tsbUpload.Enabled = False
                AddToUploadListToolStripMenuItem.Enabled = True
                btnAddToUpload.Enabled = True
                ToolStripDropDownButton1.Enabled = False
                tsbActivationType.Enabled = False
                ' A left click on a folder always turns off activation-type choice and resets it
                ' to its first entry.
                tsbActivationType.SelectedIndex = 0
                NewToolStripButton.Enabled = True
                btnAddItem.Enabled = True
                NewItemToolStripMenuItem.Enabled = True
                NewItemToolStripMenuItem1.Enabled = True
                If CStr(e.Node.Tag) = "0" Then
                    dt = im.GetItemMan.Tables("tbl_OA_" & MyLogin.GetUserName)
                    If Not dt Is Nothing Then
                        ' DataSource.ToString returns the mapped table's name, copied from its
                        ' source. If that name already contains "tbl_OA", this folder is the one
                        ' shown, and the copy is skipped.
                        If dgOverView.DataSource.ToString.Contains("tbl_OA") = False Then
                            frmWait.Show()
                            MapDataTable(dt)
                            dgOverView.DataSource = cMappedTable
                            HideColsMappedTable()
                            dgOverView.ClearSelection()
                            frmWait.Hide()
                        End If
                        ' The fixed folders (root and imported items) turn label editing off; user
                        ' folders turn it on below.
                        tvItemMan.LabelEdit = False
                    End If
                ElseIf CStr(e.Node.Tag) = "tbl_ImportedItems_" & MyLogin.GetUserName Then
                    dt = im.GetItemMan.Tables("tbl_ImportedItems_" & MyLogin.GetUserName)
                    If Not dt Is Nothing Then
                        If dgOverView.DataSource.ToString.Contains("tbl_ImportedItems") = False Then
                            frmWait.Show()
                            MapDataTable(dt)
                            dgOverView.DataSource = cMappedTable
                            HideColsMappedTable()
                            dgOverView.ClearSelection()
                            frmWait.Hide()
                        End If
                        tvItemMan.LabelEdit = False
                    End If
                Else
                    dt = im.ItemMan.Tables("Table" & CStr(e.Node.Tag) & "_" & MyLogin.GetUserName)
                    If Not dt Is Nothing Then
                        ' The underscore keeps tags apart. For example, with "Table12_" plus the
                        ' user name shown, clicking tag 1 tests for "Table1_", which is not found,
                        ' so folder 1 is loaded.
                        If dgOverView.DataSource.ToString.Contains("Table" & CStr(e.Node.Tag) & "_") = False Then
                            frmWait.Show()
                            MapDataTable(dt)
                            dgOverView.DataSource = cMappedTable
                            HideColsMappedTable()
                            dgOverView.ClearSelection()
                            frmWait.Hide()

                        End If

                        tvItemMan.LabelEdit = True
                    Else
                        TableName = "Table" & CStr(e.Node.Tag) & "_" & MyLogin.GetUserName
                        im.CreateTable(TableName)
                        NodeTagID = NodeTagID + 1
                        dt = im.GetItemMan.Tables(TableName)
                        MapDataTable(dt)
                        dgOverView.DataSource = cMappedTable
                        HideColsMappedTable()
                        tvItemMan.LabelEdit = True
                        dgOverView.ClearSelection()
                    End If
                End If

                ' Records which table the grid now shows, and writes the node's path under Item
                ' Explorer into the path label.
                dgvTableSourceName = dgOverView.DataSource.ToString
                lblPath.Text = "Current Folder:\Item Explorer\" & e.Node.FullPath
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Asks for a name and adds a new folder under the selected node, with its own new table. The
    ''' folder is then selected, shown empty in the grid and saved.
    ''' </summary>
    Private Sub NewFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewFolderToolStripMenuItem.Click
        Dim tNode As TreeNode
        Dim dt As DataTable
        Try
            Dim FolderName As String = InputBox("Enter folder name:", "Create New Folder", "New Folder")
            ' InputBox returns an empty string when the user cancels or enters nothing, so no
            ' folder is created in either case.
            If FolderName = "" Then
                Exit Sub
            End If
            tNode = New TreeNode(FolderName)
            ' When IsChildNodeExisting returns True for this name under the selected node, the
            ' user is told, and nothing is added.
            If IsChildNodeExisting(tNode, tvItemMan.SelectedNode) = True Then
                MsgBox("The folder " & FolderName & " already exists. Choose a different name", MsgBoxStyle.Critical, "Express Lister")
                Exit Sub
            Else
                ' A folder must be selected; with no selected node this line throws, and the Catch
                ' reports the error.
                tvItemMan.SelectedNode.Nodes.Add(tNode)
                ' The tag comes from the NodeTagID counter, which is then advanced. For example,
                ' with NodeTagID at 7, the new folder gets tag 7 and table "Table7_" plus the user
                ' name, and the counter becomes 8.
                tNode.Tag = NodeTagID
                NodeTagID = NodeTagID + 1
                ' The tree is sorted and its highlights cleared before the new node is marked
                ' light gray and selected, so the new node is the only one highlighted.
                SortTreeView()
                ClearTreeNodeBackColor(tvItemMan.Nodes)
                tNode.BackColor = Color.LightGray
                tvItemMan.SelectedNode = tNode
                Dim newTableName As String = "Table" & CStr(tNode.Tag) & "_" & MyLogin.GetUserName
                im.CreateTable(newTableName)
                dt = im.GetItemMan.Tables(newTableName)
                MapDataTable(dt)
                dgOverView.DataSource = cMappedTable
                ' The new folder becomes the target table for imports.
                TargetImportTable = dgOverView.DataSource.ToString
                ' and as the folder the grid shows, which a drag of its rows starts from.
                dgvTableSourceName = dgOverView.DataSource.ToString

                HideColsMappedTable()
                ' Saves the new folder and its table straight away, as DeleteTreeNode does after a
                ' delete.
                SaveData()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Starts in-place editing of the selected folder's label, unless it is the root or the
    ''' imported-items folder, which cannot be renamed.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        Try
            ' And evaluates both comparisons, and a missing selected node throws at this line,
            ' which the Catch reports.
            If CStr(tvItemMan.SelectedNode.Tag) <> "0" And CStr(tvItemMan.SelectedNode.Tag) <> "tbl_ImportedItems_" & MyLogin.GetUserName Then
                tvItemMan.LabelEdit = True
                tvItemMan.SelectedNode.BeginEdit()
                ' Keeps the label text as it was before the edit in strUniqueName.
                strUniqueName = tvItemMan.SelectedNode.Text
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

End Class
