' Handles the main form's grid context menu and keyboard shortcuts: restoring from the recycle
' bin, copy, cut and paste, editing, quick view, deletion, and importing an XML file into a new
' folder. Copy and cut share two pieces of state. IsCopied is 0 for copy and 1 for cut, and
' ItemCopied is the collection CopyItems fills and PasteItems works from. The current table's name
' is always read as dgOverView.DataSource.ToString and used as the key into im.GetItemMan.Tables.
' Import must create its folder node and table and bind the grid before it starts the background
' thread.
Imports System.Xml
Imports System.Data.OleDb
Imports System.diagnostics
Imports System.Windows.Forms
Imports System.Collections
Imports System.Data
Imports System.Data.SqlClient


Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Differs from Restore All only in the False flag passed to RenewItems, for the per-user
    ''' recycle bin table.
    ''' </summary>
    Private Sub RestoreItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreItemToolStripMenuItem.Click
        RenewItems("tbl_RecycleBin_" & MyLogin.GetUserName, False)
    End Sub

    Private Sub RestoreAllItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RestoreAllItemsToolStripMenuItem.Click
        RenewItems("tbl_RecycleBin_" & MyLogin.GetUserName, True)
    End Sub

    ''' <summary>
    ''' Does nothing when the grid has no data source. After a paste, a cut (IsCopied = 1) empties
    ''' ItemCopied so the same items are not pasted twice, while a copy leaves ItemCopied intact.
    ''' </summary>
    Private Sub PasteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem1.Click
        Try
            If Not dgOverView.DataSource Is Nothing Then
                PasteItems()
                If IsCopied = 1 Then
                    ItemCopied.Clear()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Returns unchanged when no rows are selected. ItemCopied is cleared before CopyItems so it
    ''' holds only the current selection, and all three paste controls are enabled.
    ''' </summary>
    Private Sub CopyToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem1.Click
        If dgOverView.SelectedRows.Count <= 0 Then
            Exit Sub
        End If
        Try
            'RightClickMenu
            IsCopied = 0
            PasteToolStripMenuItem.Enabled = True
            PasteToolStripMenuItem1.Enabled = True
            btnPasteItem.Enabled = True
            ItemCopied.Clear()
            CopyItems()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Identical to Copy except IsCopied = 1, which makes the next paste clear ItemCopied.
    ''' </summary>
    Private Sub CutToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem1.Click
        If dgOverView.SelectedRows.Count <= 0 Then
            Exit Sub
        End If
        Try
            'RightClickMenu
            IsCopied = 1
            PasteToolStripMenuItem.Enabled = True
            PasteToolStripMenuItem1.Enabled = True
            btnPasteItem.Enabled = True
            ItemCopied.Clear()
            CopyItems()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try

    End Sub

    Private Sub ReplaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReplaceToolStripMenuItem.Click
        frmSearch.Show()
        ' Opens the search form on its second tab (index 1).
        frmSearch.TabControl1.SelectTab(1)
    End Sub


    Private Sub EditToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditToolStripMenuItem1.Click
        Try
            Dim path3 As String
            Dim encryptor3 As XMLEncryptor
            Dim ItemGridRow As DataGridViewRow
            If dgOverView.SelectedRows.Count <= 0 Then
                Exit Sub
            End If
            ' CTV2.bin in the startup folder is reloaded only when dsCatV2 is already loaded; if
            ' it is Nothing it stays Nothing.
            If Not dsCatV2 Is Nothing Then
                path3 = Application.StartupPath & "\CTV2.bin"
                encryptor3 = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
                dsCatV2 = encryptor3.ReadEncryptedXML(path3)
            End If
            ''-- edit multiple selected rows.
            Dim strItemID, strBox4 As String
            strItemID = ""
            strBox4 = ""
            ' The classified check runs only for multi-row edits. A single selected row skips it,
            ' so a classified item can still be edited alone. The first classified row found
            ' aborts the whole edit and names that row's Title.
            If dgOverView.SelectedRows.Count > 1 Then
                For Each ItemGridRow In dgOverView.SelectedRows
                    strItemID = ItemGridRow.Cells("CatID").Value
                    If CheckClassified(strItemID) Then
                        strBox4 = "Classified ads can only be edited individually. The following Item{" & ItemGridRow.Cells("Title").Value & "} has a classified category selected." & vbCrLf
                        strBox4 += "Please remove it from edit list or change the category."
                        MsgBox(strBox4, MsgBoxStyle.Information, "Express Lister")
                        Exit Sub
                    End If
                Next
            End If
            EditMultipleItems()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")

        End Try

    End Sub

    ''--------------------------------
    ''  Quick View Item Details
    ''--------------------------------
    Private Sub QuickViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickViewToolStripMenuItem.Click
        Try
            ' The window is shown before DisplayItemsInQuickView fills it.
            frmQuickView.Show()
            DisplayItemsInQuickView()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try

    End Sub


    ''' <summary>
    ''' strTable must name a table held in im.GetItemMan. MapDataTable leaves its result in
    ''' cMappedTable, which is then bound. Callers pass dgOverView.DataSource.ToString, so the bound
    ''' object's text must stay a valid table name.
    ''' </summary>
    Public Sub RefreshDataGridView(ByVal strTable As String)
        Dim dt As DataTable

        dt = im.GetItemMan.Tables.Item(strTable)
        MapDataTable(dt)
        dgOverView.DataSource = cMappedTable
    End Sub
    Private Sub dgOverView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgOverView.KeyDown
        ' Shift and Ctrl are read from the Keyboard device at the time of the event, not from
        ' e.Modifiers.
        Dim myKeyboard As New Microsoft.VisualBasic.Devices.Keyboard
        Dim selCounter As Integer = 0
        Dim strMessage As String = ""
        Try
            ' Delete without Shift moves the selection to the recycle bin, then rebinds the same
            ' table and clears the selection.
            If Not myKeyboard.ShiftKeyDown And e.KeyCode = Keys.Delete Then
                If dgOverView.SelectedRows.Count > 0 Then
                    RemoveItemsToRecycle()
                    RefreshDataGridView(dgOverView.DataSource.ToString)
                    dgOverView.ClearSelection()
                End If
            End If
            ' The count drives the confirmation text: 1 row gives the singular wording, 2 or more
            ' the plural. With 0 rows strMessage stays empty, but every branch below then does
            ' nothing.
            selCounter = dgOverView.SelectedRows.Count
            If selCounter = 1 Then strMessage = "Are you sure you want to permanently delete this item?"
            If selCounter > 1 Then strMessage = "Are you sure you want to permanently delete these items?"

            ' Shift+Delete collects each selected row's ItemID and removes them from the current
            ' table. SaveData persists the change before the grid is rebound.
            If myKeyboard.ShiftKeyDown And e.KeyCode = Keys.Delete Then
                If selCounter > 0 Then
                    If MsgBox(strMessage, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete") = MsgBoxResult.Yes Then
                        Dim RowID As DataGridViewRow
                        Dim ItemID As New ArrayList
                        For Each RowID In dgOverView.SelectedRows
                            ItemID.Add(RowID.Cells("ItemID").Value)
                        Next
                        im.RemoveItemFromTable(ItemID, dgOverView.DataSource.ToString, MyLogin)
                        SaveData()
                        RefreshDataGridView(dgOverView.DataSource.ToString)
                        dgOverView.ClearSelection()
                    End If
                End If

            End If


            If myKeyboard.CtrlKeyDown And e.KeyCode = Keys.C Then
                ' Copy is refused in upload-list, uploaded-list and recycle-bin tables, matched by
                ' substring. Exit Sub also ends handling of this key press.
                If dgOverView.DataSource.ToString.Contains("tbl_UploadList") Or dgOverView.DataSource.ToString.Contains("tbl_UploadedList") Or dgOverView.DataSource.ToString.Contains("tbl_RecycleBin") Then
                    Exit Sub
                Else
                    If selCounter > 0 Then
                        IsCopied = 0
                        ItemCopied.Clear()
                        CopyItems()
                    End If

                End If

            End If

            ' Same table restrictions as Ctrl+C; only IsCopied differs.
            If myKeyboard.CtrlKeyDown And e.KeyCode = Keys.X Then
                If dgOverView.DataSource.ToString.Contains("tbl_UploadList") Or dgOverView.DataSource.ToString.Contains("tbl_UploadedList") Or dgOverView.DataSource.ToString.Contains("tbl_RecycleBin") Then
                    Exit Sub
                Else
                    If selCounter > 0 Then
                        IsCopied = 1
                        ItemCopied.Clear()
                        CopyItems()
                    End If
                End If

            End If

            If myKeyboard.CtrlKeyDown And e.KeyCode = Keys.V Then
                ' Paste is allowed into the upload list but not into uploaded or recycle-bin
                ' tables. No selection is required to paste.
                If dgOverView.DataSource.ToString.Contains("tbl_UploadedList") Or dgOverView.DataSource.ToString.Contains("tbl_RecycleBin") Then
                    Exit Sub
                Else
                    PasteItems()
                    If IsCopied = 1 Then ItemCopied.Clear()
                End If
            End If

        Catch ex As Exception
            ' Every error in this handler, including copy and paste failures, is shown under the
            ' "Delete Error" title.
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Delete Error")
        End Try
    End Sub

    Private Sub ExpressListerV1xxToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpressListerV1xxToolStripMenuItem.Click
        Try
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "All XML files(*.xml)|*.xml"
            ' The helper dialog must report Result True before the file picker is shown; otherwise
            ' nothing happens.
            frmHowToImportEL1.ShowDialog(Me)
            If frmHowToImportEL1.Result Then
                If OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' EndsWith ignores case here, so a name ending in ".XML" is accepted.
                    If Not OpenFileDialog1.FileName.EndsWith(".xml", System.StringComparison.OrdinalIgnoreCase) Then
                        MsgBox("Sorry, this is not xml format file! Please try again!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Express Lister")
                        Exit Sub
                    End If
                    Dim strXMLImportPath As String = ""
                    Dim folderNode As TreeNode
                    ' The folder name carries the current date and time. Its Tag takes NodeTagID,
                    ' which is then incremented, so successive folders get successive tags.
                    folderNode = New TreeNode("Imported Items (" & DateTime.Now.ToShortDateString & " " & DateTime.Now.ToLongTimeString & ")")
                    folderNode.Tag = NodeTagID
                    NodeTagID = NodeTagID + 1

                    ' The folder is added under the first root node. All highlights are cleared
                    ' before the new node is shaded grey and selected.
                    tvItemMan.Nodes.Item(0).Nodes.Add(folderNode)
                    Call ClearTreeNodeBackColor(tvItemMan.Nodes)
                    folderNode.BackColor = Color.LightGray
                    Call ClearItemContainerBackColor()
                    SortTreeView()
                    tvItemMan.SelectedNode = folderNode
                    ' The table name is built from the tag and the login. For example, tag 7 gives
                    ' "Table7_" followed by the user name.
                    strXMLImportPath = "Table" & CStr(folderNode.Tag) & "_" & MyLogin.GetUserName
                    im.CreateTable(strXMLImportPath)
                    Dim dt As DataTable
                    dt = im.GetItemMan.Tables.Item(strXMLImportPath)

                    MapDataTable(dt)
                    dgOverView.DataSource = cMappedTable
                    ' The bound table's name is stored in TargetImportTable for the import thread.
                    ' SaveData persists the new empty table before the thread starts.
                    TargetImportTable = dgOverView.DataSource.ToString
                    HideColsMappedTable()
                    SaveData()
                    FolderInUse = True
                    ImportFrom = 1
                    ' ImportFrom = 1 and FolderInUse are set before ImportFromEL1 starts.
                    ' ImportWaitingForm then runs on the UI thread while the import proceeds.
                    thdImport = New System.Threading.Thread(AddressOf ImportFromEL1)
                    thdImport.Start()
                    ImportWaitingForm()
                Else
                    Exit Sub
                End If
            End If
        Catch ex As Threading.ThreadAbortException
            ' An aborted import is treated as finished by setting ImportComplete.
            ImportComplete = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

#Region " Windows Form Designer generated code "

#End Region

End Class
