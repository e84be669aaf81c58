' Drives the per-user folder list (upload list, uploaded items, recycle bin), the dgOverView grid
' that shows the chosen folder, grid refreshes after edits, copy/cut/paste of items and the
' per-user Details.xml file. Each folder maps to a DataTable in im.GetItemMan named
' "tbl_<folder>_" plus the login name, and every method below looks its table up by that name.
' Clicking a folder binds the grid, then calls DisplayScheduleStartTime, which needs the bound
' rows, and records the table name in dgvTableSourceName. Copy and cut fill ItemCopied with the
' source table name followed by the selected ItemIDs, and paste consumes it. UI handlers report
' exceptions in a message box, while HasDesc and SyncDesc pass them to their caller.
Imports System.Data.OleDb
Imports System.Math
Imports System.Xml
Imports Microsoft.Win32

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' On a right click, picks the context menu for the selected folder entry and enables its
    ''' commands only when that folder's table has rows. For example, an empty recycle bin leaves
    ''' Restore, Restore All, Empty and Delete disabled.
    ''' </summary>
    Private Sub lvItemContainer_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvItemContainer.MouseClick

        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Entries 0, 1 and 2 are fixed positions for the three folders. If the list has
                ' fewer items, the index lookup throws and the catch shows the message.
                If lvItemContainer.Items(0).Selected = True Then
                    lvItemContainer.ContextMenuStrip = CtxMnuStripUpload
                    ' DataTableCollection returns Nothing for an unknown table name, so a missing
                    ' per-user table makes the Rows access throw, and that lands in the message
                    ' box.
                    Dim UploadListTable As DataTable = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName)
                    If UploadListTable.Rows.Count <= 0 Then
                        EmptyUploadListToolStripMenuItem.Enabled = False
                        DeleteToolStripMenuItem5.Enabled = False
                    Else
                        EmptyUploadListToolStripMenuItem.Enabled = True
                        DeleteToolStripMenuItem5.Enabled = True
                    End If
                End If
                ' These are separate Ifs, not ElseIf. If more than one entry were selected, the
                ' menu assigned by the last matching block is the one left on the control.
                If lvItemContainer.Items(1).Selected = True Then
                    lvItemContainer.ContextMenuStrip = CtxMnuStripUploaded
                    Dim UploadedListTable As DataTable = im.GetItemMan.Tables("tbl_UploadedList_" & MyLogin.GetUserName)
                    If UploadedListTable.Rows.Count <= 0 Then
                        RenewItemToolStripMenuItem.Enabled = False
                        RenewAllItemsToolStripMenuItem.Enabled = False
                        EmptyUploadedListToolStripMenuItem.Enabled = False
                        DeleteToolStripMenuItem4.Enabled = False
                    Else
                        RenewItemToolStripMenuItem.Enabled = True
                        RenewAllItemsToolStripMenuItem.Enabled = True
                        EmptyUploadedListToolStripMenuItem.Enabled = True
                        DeleteToolStripMenuItem4.Enabled = True
                    End If

                End If

                If lvItemContainer.Items(2).Selected = True Then
                    lvItemContainer.ContextMenuStrip = CtxMnuStripRecycle
                    Dim RecycleBinTable As DataTable = im.GetItemMan.Tables("tbl_RecycleBin_" & MyLogin.GetUserName)
                    If RecycleBinTable.Rows.Count <= 0 Then
                        RestoreItemToolStripMenuItem.Enabled = False
                        RestoreAllItemsToolStripMenuItem.Enabled = False
                        EmptyRecycleBinToolStripMenuItem.Enabled = False
                        DeleteToolStripMenuItem6.Enabled = False
                    Else
                        RestoreItemToolStripMenuItem.Enabled = True
                        RestoreAllItemsToolStripMenuItem.Enabled = True
                        EmptyRecycleBinToolStripMenuItem.Enabled = True
                        DeleteToolStripMenuItem6.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Resets every folder entry to white so that only the entry lvItemContainer_Click marks
    ''' LightGray stands out afterwards.
    ''' </summary>
    Public Sub ClearItemContainerBackColor()
        For Each lv As ListViewItem In lvItemContainer.Items
            lv.BackColor = Color.White
        Next
    End Sub

    ''' <summary>
    ''' Returns the index of the first folder entry whose BackColor equals c, or -1 when none does.
    ''' Color equality also compares whether a color is a named known color, so Color.LightGray
    ''' matches only an entry colored with Color.LightGray, not one built from the same ARGB values.
    ''' </summary>
    Public Function GetListViewIndexByBackColor(ByVal c As Color) As Integer

        For i As Integer = 0 To lvItemContainer.Items.Count - 1
            If Me.lvItemContainer.Items.Item(i).BackColor = c Then
                Return i
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Copies the current DataTable values of each listed item into its grid row, converting each
    ''' column to its display type. It also turns the row white when the item is both valid and
    ''' categorised. Items missing from the grid or the table are skipped.
    ''' </summary>
    Public Sub FormatDGVDateModified(ByVal ItemIDs() As String, ByVal strTableName As String)
        Dim CellDateModified As DataGridViewCell
        Dim CellCatID As DataGridViewCell
        Dim CellCatTree As DataGridViewCell
        Dim CellTitle As DataGridViewCell
        Dim CellSubTile As DataGridViewCell
        Dim CellStartPrice As DataGridViewCell
        Dim CellBuyNow As DataGridViewCell
        Dim CellStartTime As DataGridViewCell
        Dim CellDuration As DataGridViewCell
        Dim CellQuantity As DataGridViewCell
        Dim CellReference As DataGridViewCell
        Dim CellIsValid As DataGridViewCell
        Dim CellIsCategorised As DataGridViewCell
        Dim CellSellingFormat As DataGridViewCell
        Dim dgvRow As DataGridViewRow
        Dim dRow As DataRow
        Dim dTable As DataTable
        Dim Counter As Integer = 0
        Dim sCurrentID As String = ""

        Try
            sCurrentID = ""
            Counter = 0
            ' If the named table does not exist, the method returns quietly and leaves the grid
            ' unchanged.
            dTable = im.GetItemMan.Tables(strTableName)

            If dTable Is Nothing Then
                Exit Sub
            End If

            ' For each ID, the grid row is located first, and then the matching DataRow supplies
            ' the values. Both inner loops stop at the first match, so a duplicate ItemID after
            ' the first is never updated.
            For Counter = 0 To ItemIDs.Length - 1
                sCurrentID = ItemIDs(Counter)
                For Each dgvRow In dgOverView.Rows
                    If sCurrentID = dgvRow.Cells("ItemID").Value Then
                        CellDateModified = dgvRow.Cells("DateModified")
                        CellTitle = dgvRow.Cells("Title")
                        CellSubTile = dgvRow.Cells("SubTitle")
                        CellStartPrice = dgvRow.Cells("StartPrice")
                        CellBuyNow = dgvRow.Cells("BuyNow")
                        CellStartTime = dgvRow.Cells("StartTime")
                        CellQuantity = dgvRow.Cells("Quantity")
                        CellDuration = dgvRow.Cells("Duration")
                        CellCatID = dgvRow.Cells("CatID")
                        CellCatTree = dgvRow.Cells("CatTree")
                        CellReference = dgvRow.Cells("Reference")
                        CellIsValid = dgvRow.Cells("IsValid")
                        CellIsCategorised = dgvRow.Cells("IsCategorised")
                        CellSellingFormat = dgvRow.Cells("SellingFormat")
                        Exit For
                    End If
                Next

                For Each dRow In dTable.Rows
                    If dRow.Item("ItemID") = sCurrentID Then
                        ' Each cell variable is set back to Nothing once written. This keeps a
                        ' later ID that has no grid row from writing into the previous item's
                        ' cells, because the variables outlive each pass of the loop.
                        If Not CellDateModified Is Nothing Then
                            CellDateModified.Value = CDate(dRow.Item("DateModified"))
                            CellDateModified = Nothing
                        End If
                        If Not CellTitle Is Nothing Then
                            CellTitle.Value = CStr(dRow.Item("Title"))
                            CellTitle = Nothing
                        End If
                        If Not CellSubTile Is Nothing Then
                            CellSubTile.Value = CStr(dRow.Item("SubTitle"))
                            CellSubTile = Nothing
                        End If
                        If Not CellStartPrice Is Nothing Then
                            CellStartPrice.Value = CDec(dRow.Item("StartPrice"))
                            CellStartPrice = Nothing
                        End If
                        If Not CellBuyNow Is Nothing Then
                            CellBuyNow.Value = CDec(dRow.Item("BuyNow"))
                            CellBuyNow = Nothing
                        End If
                        If Not CellStartTime Is Nothing Then
                            CellStartTime.Value = CDate(dRow.Item("StartTime"))
                            CellStartTime = Nothing
                        End If
                        If Not CellQuantity Is Nothing Then
                            ' CShort and CByte throw on DBNull or on values outside their range,
                            ' for example a Duration of 300. The exception aborts the remaining
                            ' IDs, but cells already written keep their new values.
                            CellQuantity.Value = CShort(dRow.Item("Quantity"))
                            CellQuantity = Nothing
                        End If
                        If Not CellDuration Is Nothing Then
                            CellDuration.Value = CByte(dRow.Item("Duration"))
                            CellDuration = Nothing
                        End If
                        If Not CellCatID Is Nothing Then
                            CellCatID.Value = CStr(dRow.Item("CatID"))
                            CellCatID = Nothing
                        End If
                        If Not CellCatTree Is Nothing Then
                            CellCatTree.Value = CStr(dRow.Item("CatTree"))
                            CellCatTree = Nothing
                        End If
                        If Not CellReference Is Nothing Then
                            CellReference.Value = CStr(dRow.Item("Reference"))
                            CellReference = Nothing
                        End If
                        If Not CellIsValid Is Nothing Then
                            ' IsValid and IsCategorised are not cleared here because the
                            ' back-color check below still needs both cell values.
                            CellIsValid.Value = Convert.ToBoolean(dRow.Item("IsValid"))
                        End If
                        If Not CellIsCategorised Is Nothing Then
                            CellIsCategorised.Value = Convert.ToBoolean(dRow.Item("IsCategorised"))
                        End If
                        If Not CellSellingFormat Is Nothing Then
                            CellSellingFormat.Value = CStr(dRow.Item("SellingFormat"))
                            CellSellingFormat = Nothing
                        End If
                        ' The row only ever changes to white here. An item that is not both valid
                        ' and categorised keeps whatever row color it already had.
                        If Not CellIsValid Is Nothing And Not CellIsCategorised Is Nothing Then
                            If Convert.ToBoolean(CellIsValid.Value) = True And Convert.ToBoolean(CellIsCategorised.Value) = True Then
                                CellIsValid.OwningRow.DefaultCellStyle.BackColor = Color.White
                            End If
                            CellIsCategorised = Nothing
                            CellIsValid = Nothing
                        End If
                        Exit For
                    End If
                Next dRow
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes one grid row after a single item is edited. The values come from the DataRow at
    ''' position RowToEdit, not from a search by ItemID, so the caller must pass the index of the
    ''' row that holds sItemID. Every column is written without null checks.
    ''' </summary>
    Public Sub FormatDGVDateModified(ByVal sItemID As String, ByVal strTableName As String, ByVal RowToEdit As Integer)
        Dim Cell As DataGridViewCell
        Dim dgvRow As DataGridViewRow
        Dim dRow As DataRow
        Dim dTable As DataTable
        Dim Counter As Integer = 0
        Dim sCurrentID As String = ""

        Try
            sCurrentID = ""
            Counter = 0
            sCurrentID = sItemID
            dTable = im.GetItemMan.Tables(strTableName)

            If dTable Is Nothing Then
                Exit Sub
            End If
            ' An index beyond the table's row count throws here, before any cell is touched, and
            ' the message box reports it.
            dRow = dTable.Rows(RowToEdit)

            ' Only the first grid row with a matching ItemID is updated. No row color is set,
            ' unlike the array overload.
            For Each dgvRow In dgOverView.Rows
                If sCurrentID = dgvRow.Cells("ItemID").Value Then
                    Cell = dgvRow.Cells("Title")
                    Cell.Value = CStr(dRow.Item("Title"))

                    Cell = dgvRow.Cells("SubTitle")
                    Cell.Value = CStr(dRow.Item("SubTitle"))

                    Cell = dgvRow.Cells("StartPrice")
                    Cell.Value = CDec(dRow.Item("StartPrice"))

                    Cell = dgvRow.Cells("BuyNow")
                    Cell.Value = CDec(dRow.Item("BuyNow"))

                    Cell = dgvRow.Cells("StartTime")
                    Cell.Value = CDate(dRow.Item("StartTime"))

                    Cell = dgvRow.Cells("Quantity")
                    Cell.Value = CShort(dRow.Item("Quantity"))

                    Cell = dgvRow.Cells("Duration")
                    Cell.Value = CByte(dRow.Item("Duration"))

                    Cell = dgvRow.Cells("CatID")
                    Cell.Value = CStr(dRow.Item("CatID"))

                    Cell = dgvRow.Cells("CatTree")
                    Cell.Value = CStr(dRow.Item("CatTree"))

                    Cell = dgvRow.Cells("Reference")
                    Cell.Value = CStr(dRow.Item("Reference"))

                    Cell = dgvRow.Cells("IsValid")
                    Cell.Value = Convert.ToBoolean(dRow.Item("IsValid"))

                    Cell = dgvRow.Cells("IsCategorised")
                    Cell.Value = Convert.ToBoolean(dRow.Item("IsCategorised"))

                    Cell = dgvRow.Cells("SellingFormat")
                    Cell.Value = CStr(dRow.Item("SellingFormat"))

                    Cell = dgvRow.Cells("DateModified")
                    Cell.Value = CDate(dRow.Item("DateModified"))
                    Exit For
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Gives each row's StartTime cell a text to show. Times already past show as ASAP, the
    ''' rest as dd/MM/yyyy HH:mm:ss.
    ''' </summary>
    Public Sub DisplayScheduleStartTime(ByVal strTableName As String)
        Try
            Dim CellStartTime As DataGridViewCell
            Dim sShow As String
            Dim CurrentDateTime As DateTime = New DateTime()
            ' The current time is read once, so every row is judged against the same instant.
            CurrentDateTime = DateTime.Now
            Dim ListItemStartTime As DateTime = New DateTime()
            Dim dgvr As DataGridViewRow
            Dim dr As DataRow
            Dim ItemID As String
            Dim TableItemMan As DataTable
            TableItemMan = im.GetItemMan.Tables(strTableName)
            If TableItemMan Is Nothing Then
                Exit Sub
            End If
            ItemID = ""
            ' Each grid row scans the whole table for its ItemID. Grid rows whose ItemID is not in
            ' the table keep their existing StartTime display.
            For Each dgvr In dgOverView.Rows
                ItemID = dgvr.Cells("ItemID").Value
                For Each dr In TableItemMan.Rows
                    If dr.Item("ItemID") = ItemID Then
                        ListItemStartTime = dr.Item("StartTime")
                        ' The field-by-field chain is the same as asking whether now is later than
                        ' the start time with both cut to whole seconds. For example, a start of
                        ' 10:29:59 when now is 10:30:05 on the same day gives ASAP through the
                        ' minute test. A start of 10:30:05.9 matches through the seconds and is
                        ' shown as a date.
                        If CurrentDateTime.Year > ListItemStartTime.Year Then
                            sShow = "ASAP"
                        ElseIf CurrentDateTime.Year = ListItemStartTime.Year And CurrentDateTime.Month > ListItemStartTime.Month Then
                            sShow = "ASAP"
                        ElseIf CurrentDateTime.Year = ListItemStartTime.Year And CurrentDateTime.Month = ListItemStartTime.Month And CurrentDateTime.Day > ListItemStartTime.Day Then
                            sShow = "ASAP"
                        ElseIf CurrentDateTime.Year = ListItemStartTime.Year And CurrentDateTime.Month = ListItemStartTime.Month And CurrentDateTime.Day = ListItemStartTime.Day And CurrentDateTime.Hour > ListItemStartTime.Hour Then
                            sShow = "ASAP"
                        ElseIf CurrentDateTime.Year = ListItemStartTime.Year And CurrentDateTime.Month = ListItemStartTime.Month And CurrentDateTime.Day = ListItemStartTime.Day And CurrentDateTime.Hour = ListItemStartTime.Hour And CurrentDateTime.Minute > ListItemStartTime.Minute Then
                            sShow = "ASAP"
                        ElseIf CurrentDateTime.Year = ListItemStartTime.Year And CurrentDateTime.Month = ListItemStartTime.Month And CurrentDateTime.Day = ListItemStartTime.Day And CurrentDateTime.Hour = ListItemStartTime.Hour And CurrentDateTime.Minute = ListItemStartTime.Minute And CurrentDateTime.Second > ListItemStartTime.Second Then
                            sShow = "ASAP"
                        Else
                            ' The start time is shown day first with a 24-hour clock, whatever the
                            ' user's regional settings are.
                            sShow = CDate(dr.Item("StartTime")).ToString("dd/MM/yyyy HH:mm:ss")
                        End If
                        ' The row's own cell gets a new style whose Format is the text to show.
                        ' Assigning a new cell would, under Mono, insert it and shift the cells
                        ' after it, and there the row's cells share their template's style, so the
                        ' style is replaced rather than changed.
                        CellStartTime = dgvr.Cells("StartTime")
                        CellStartTime.Style = New DataGridViewCellStyle()
                        CellStartTime.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        CellStartTime.ValueType = Type.GetType("System.String")
                        CellStartTime.Style.Format = sShow
                        Exit For
                    End If
                Next dr
            Next dgvr
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the clicked folder. It highlights the entry LightGray, binds the grid to that folder's
    ''' mapped table if it is not already shown, sets which toolbar and menu commands apply, formats
    ''' the start times and records the source table name.
    ''' </summary>
    Private Sub lvItemContainer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvItemContainer.Click
        Try
            ClearItemContainerBackColor()
            ClearTreeNodeBackColor(tvItemMan.Nodes)
            If lvItemContainer.Items(0).Selected = True Then
                lvItemContainer.Items(0).BackColor = Color.LightGray

                ' DataSource.ToString is expected to carry the bound table's name. Clicking the
                ' folder already on show therefore skips the remapping. A grid with no DataSource
                ' makes ToString throw, and the message box reports it.
                If Not dgOverView.DataSource.ToString.Contains("tbl_UploadList") Then
                    frmWait.Show()
                    btnAction.Enabled = True
                    EditToolStripMenuItem.Enabled = True
                    Dim tblItemUpload As DataTable
                    tblItemUpload = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName)
                    ' MapDataTable fills cMappedTable from the folder table, and that mapped
                    ' table, not the folder table itself, becomes the grid's source.
                    ' HideColsMappedTable runs only after binding because the grid columns exist
                    ' only then.
                    MapDataTable(tblItemUpload)
                    dgOverView.DataSource = cMappedTable
                    Call HideColsMappedTable()

                    dgOverView.ClearSelection()
                    Call frmWait.Hide()
                End If
                ' Unlike btnAction and the Edit menu, these states are applied on every click,
                ' even when no remapping happened.
                btnPreviewItem.Enabled = True
                PreviewToolStripMenuItem2.Enabled = True
                tsbUpload.Enabled = True
                AddToUploadListToolStripMenuItem.Enabled = False
                btnAddToUpload.Enabled = False
                ToolStripDropDownButton1.Enabled = True
                tsbActivationType.Enabled = True
                ' Switching folders always resets the activation type choice to its first entry.
                tsbActivationType.SelectedIndex = 0

                NewToolStripButton.Enabled = False
                btnAddItem.Enabled = False
                NewItemToolStripMenuItem.Enabled = False
                NewItemToolStripMenuItem1.Enabled = False
                tsbScheduleStartTime.Enabled = True
                ' Start-time formatting runs after the binding step so that it works on the rows
                ' of the folder now on show.
                DisplayScheduleStartTime("tbl_UploadList_" & MyLogin.GetUserName)
                ' dgvTableSourceName holds the full per-user table name of the folder on show.
                dgvTableSourceName = "tbl_UploadList_" & MyLogin.GetUserName
                lblPath.Text = "Current Folder:\Items To Upload\Items To Upload"
            End If

            If lvItemContainer.Items(1).Selected = True Then
                lvItemContainer.Items(1).BackColor = Color.LightGray
                ' Uploaded items can't be previewed, uploaded, scheduled or added, so most
                ' commands are switched off for this folder.
                If Not dgOverView.DataSource.ToString.Contains("tbl_UploadedList") Then
                    frmWait.Show()
                    btnAction.Enabled = False
                    EditToolStripMenuItem.Enabled = False
                    Dim tblItemUploaded As DataTable
                    tblItemUploaded = im.GetItemMan.Tables("tbl_UploadedList_" & MyLogin.GetUserName)
                    MapDataTable(tblItemUploaded)
                    dgOverView.DataSource = cMappedTable
                    Call HideColsMappedTable()

                    dgOverView.ClearSelection()
                    Call frmWait.Hide()
                End If
                btnPreviewItem.Enabled = False
                PreviewToolStripMenuItem2.Enabled = False
                tsbUpload.Enabled = False
                AddToUploadListToolStripMenuItem.Enabled = False
                btnAddToUpload.Enabled = False
                ToolStripDropDownButton1.Enabled = False
                tsbActivationType.Enabled = False
                tsbActivationType.SelectedIndex = 0

                NewToolStripButton.Enabled = False
                btnAddItem.Enabled = False
                NewItemToolStripMenuItem.Enabled = False
                NewItemToolStripMenuItem1.Enabled = False
                tsbScheduleStartTime.Enabled = False
                DisplayScheduleStartTime("tbl_UploadedList_" & MyLogin.GetUserName)
                dgvTableSourceName = "tbl_UploadedList_" & MyLogin.GetUserName
                lblPath.Text = "Current Folder:\Items To Upload\Uploaded Items"
            End If

            If lvItemContainer.Items(2).Selected = True Then
                lvItemContainer.Items(2).BackColor = Color.LightGray
                ' The recycle bin disables the same commands as the uploaded folder. Its items are
                ' handled through the CtxMnuStripRecycle menu.
                If Not dgOverView.DataSource.ToString.Contains("tbl_RecycleBin") Then
                    frmWait.Show()
                    btnAction.Enabled = False
                    EditToolStripMenuItem.Enabled = False
                    Dim tblRecycleBin As DataTable
                    tblRecycleBin = im.GetItemMan.Tables("tbl_RecycleBin_" & MyLogin.GetUserName)
                    MapDataTable(tblRecycleBin)
                    dgOverView.DataSource = cMappedTable
                    Call HideColsMappedTable()

                    dgOverView.ClearSelection()
                    Call frmWait.Hide()
                End If
                btnPreviewItem.Enabled = False
                PreviewToolStripMenuItem2.Enabled = False
                tsbUpload.Enabled = False

                AddToUploadListToolStripMenuItem.Enabled = False
                btnAddToUpload.Enabled = False
                ToolStripDropDownButton1.Enabled = False
                tsbActivationType.Enabled = False
                tsbActivationType.SelectedIndex = 0

                NewToolStripButton.Enabled = False
                btnAddItem.Enabled = False
                NewItemToolStripMenuItem.Enabled = False
                NewItemToolStripMenuItem1.Enabled = False
                tsbScheduleStartTime.Enabled = False
                DisplayScheduleStartTime("tbl_RecycleBin_" & MyLogin.GetUserName)
                dgvTableSourceName = "tbl_RecycleBin_" & MyLogin.GetUserName
                lblPath.Text = "Current Folder:\Items To Upload\Recycle Bin"
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a copy. IsCopied = 0 marks a copy, so ItemCopied survives a paste and the same items
    ''' can be pasted again.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click

        ' With no selected rows, this returns before anything changes, so an earlier copy or cut
        ' stays available for pasting.
        If dgOverView.SelectedRows.Count <= 0 Then Exit Sub

        Try
            IsCopied = 0
            PasteToolStripMenuItem.Enabled = True
            PasteToolStripMenuItem1.Enabled = True
            btnPasteItem.Enabled = True
            ItemCopied.Clear()
            Call CopyItems()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try


    End Sub

    ''' <summary>
    ''' Starts a cut. IsCopied = 1 tells the paste handler to clear ItemCopied after one paste.
    ''' </summary>
    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click

        If dgOverView.SelectedRows.Count <= 0 Then Exit Sub


        Try
            IsCopied = 1
            PasteToolStripMenuItem.Enabled = True
            PasteToolStripMenuItem1.Enabled = True
            btnPasteItem.Enabled = True
            ItemCopied.Clear()
            Call CopyItems()


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Fills ItemCopied with the source first and then the IDs, for example {table name, "12",
    ''' "15"} for two selected rows. Callers clear the list beforehand, and the paste side depends
    ''' on the table name being at position 0.
    ''' </summary>
    Public Sub CopyItems()

        Dim dgvSelectedRows As DataGridViewSelectedRowCollection = dgOverView.SelectedRows
        Dim dgvr As DataGridViewRow
        Dim strID As String = ""
        ItemCopied.Add(dgOverView.DataSource.ToString)
        For Each dgvr In dgvSelectedRows
            strID = dgvr.Cells("ItemID").Value
            ItemCopied.Add(strID)
        Next
    End Sub

    ''' <summary>
    ''' Pastes only when the grid has a source. The pasting itself happens in PasteItems, which uses
    ''' the list built by CopyItems.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click

        Try
            If Not dgOverView.DataSource Is Nothing Then
                PasteItems()

                ' After a cut, the list is emptied so the moved items can't be pasted a second
                ' time, although the paste controls stay enabled.
                If IsCopied = 1 Then 'If user used CUT, clear the collection
                    ItemCopied.Clear()
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether Details.xml for the logged-in user has any row whose ItemID is at or above
    ''' sItemID, the same threshold SyncDesc removes from. The file is read in full on each call. A
    ''' missing file or a non-numeric sItemID throws to the caller.
    ''' </summary>
    Public Function HasDesc(ByVal sItemID As String) As Boolean
        Dim filepath As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml"
        Dim dsDetails As DataSet
        dsDetails = New DataSet
        dsDetails.ReadXml(filepath, XmlReadMode.ReadSchema)

        Dim drFound() As DataRow
        ' The ID is joined into the filter text unquoted. With a numeric ItemID column and rows 3,
        ' 7 and 20, sItemID "15" makes the filter "ItemID >= 15", which matches 20 and returns
        ' True.
        drFound = dsDetails.Tables(0).Select("ItemID >= " & sItemID)
        dsDetails = Nothing
        If drFound.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Removes from the user's Details.xml every row whose ItemID is at or above sItemID, then
    ''' writes the whole file back with its schema. Exceptions from reading, parsing or CInt reach
    ''' the caller, and the file is rewritten only if the scan finishes.
    ''' </summary>
    Public Sub SyncDesc(ByVal sItemID As String)
        Dim filepath As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml"
        Dim dsDetails As DataSet
        dsDetails = New DataSet

        Dim dTableDetails As DataTable
        Dim mCount As Integer = 0
        dsDetails.ReadXml(filepath, XmlReadMode.ReadSchema)
        dTableDetails = dsDetails.Tables(0)
        mCount = 0
        ' The index advances only when a row is kept, because RemoveAt shifts the following rows
        ' down. For IDs 5, 20, 21 and 8 with sItemID "10", index 1 removes 20 and then 21, then
        ' keeps 8 and ends.
        Do While mCount < dTableDetails.Rows.Count
            If CInt(dTableDetails.Rows(mCount).Item("ItemID").ToString) >= CInt(sItemID) Then
                dTableDetails.Rows.RemoveAt(mCount)
            Else
                mCount = mCount + 1
            End If
        Loop
        ' Writing the schema along with the data keeps the column types that ReadSchema loads on
        ' the next read.
        dsDetails.WriteXml(filepath, XmlWriteMode.WriteSchema)
        dsDetails = Nothing
    End Sub

End Class
