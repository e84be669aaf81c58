' Handles the main form's menu and toolbar commands: XML import, browser preview, copy, cut,
' paste, delete, the About box and fee calculation. Copy and cut share the ItemCopied buffer and
' the IsCopied flag, which paste reads afterwards. With 0 the buffer survives a paste, so the same
' items can be pasted again; with 1 it is emptied after one paste. Import builds a tree node and a
' per-user table, binds the grid, then runs ImportFromEL2 on a worker thread. Category lookups
' load the encrypted category file into dsCatV2 once and reuse it for every later call.
Imports System.Threading
Imports System.Net

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Menu Bar"

    ''' <summary>
    ''' Imports an XML file as a new item group. It adds a tree node, creates and binds a matching
    ''' table, saves, then fills the table on a background thread.
    ''' </summary>
    Private Sub ExpressListerVer20ToolStripMenuItem_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) _
               Handles ExpressListerVer20ToolStripMenuItem.Click
        Try
            ' Clearing the name stops the dialog from offering the previously chosen file.
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "All XML files(*.xml)|*.xml"
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The check ignores case, so a file name ending in ".XML" is accepted too.
                If Not OpenFileDialog1.FileName.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then
                    MsgBox("Sorry, this is not xml format file! Please try again!", MsgBoxStyle.Critical, "Express Lister")
                    Exit Sub
                End If

                Dim TableName As String = ""
                ' The label carries the date and the time to the second, so imports started at
                ' different times get distinct captions.
                Dim nItem As TreeNode = New TreeNode("Imported Items (" & System.DateTime.Now.ToShortDateString & " " & System.DateTime.Now.ToLongTimeString & ")")
                ' NodeTagID is used as the node's tag and then advanced, so the next node gets the
                ' next number and the table name built below stays unique per node.
                nItem.Tag = NodeTagID
                NodeTagID = NodeTagID + 1
                ' The group goes under the first root node of the item tree.
                tvItemMan.Nodes(0).Nodes.Add(nItem)
                ' Every other node's highlight is cleared before the new node is shaded, so only
                ' the new group shows as current.
                ClearTreeNodeBackColor(tvItemMan.Nodes)
                nItem.BackColor = Color.LightGray
                ClearItemContainerBackColor()
                SortTreeView()
                tvItemMan.SelectedNode = nItem
                ' For example, tag 5 and user name "bob" give "Table5_bob". The same name is then
                ' used to create the table and to fetch it from im.GetItemMan.
                TableName = "Table" & CStr(nItem.Tag) & "_" & MyLogin.GetUserName
                im.CreateTable(TableName)
                Dim dt As DataTable = im.GetItemMan.Tables(TableName)
                MapDataTable(dt)
                dgOverView.DataSource = cMappedTable
                ' The bound source's string form is kept in TargetImportTable. Other handlers in
                ' this file also use dgOverView.DataSource.ToString() as the table name to look
                ' up.
                TargetImportTable = dgOverView.DataSource.ToString()
                HideColsMappedTable()
                ' Data is saved before the worker thread starts and the grid's columns are hidden
                ' beforehand, so the grid is ready when rows arrive.
                SaveData()
                ImportFrom = 2
                ' ImportFromEL2 runs on thdImport while this thread goes on to ImportWaitingForm.
                thdImport = New Thread(New ThreadStart(AddressOf ImportFromEL2))
                thdImport.Start()
                ImportWaitingForm()

                ' Missing images are reported only when dtMissingImg exists and has rows. The
                ' report window opens modeless.
                If Not dtMissingImg Is Nothing Then
                    If dtMissingImg.Rows.Count > 0 Then
                        Dim frmMissingImg As New frmMissingImage
                        frmMissingImg.ShowMissingImage(dtMissingImg)
                        frmMissingImg.Show()
                    End If
                End If
            End If
        Catch exT As System.Threading.ThreadAbortException
            ' When a thread abort reaches this handler, it is treated as the end of the import by
            ' setting ImportComplete rather than shown as an error.
            ImportComplete = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Express Lister")
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Opens the online help page. Process.Start with a URL hands the address to the system's
    ''' default handler.
    ''' </summary>
    Private Sub HowDoIToolStripMenuItem_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) _
                Handles HowDoIToolStripMenuItem.Click
        Try
            Dim proc As New System.Diagnostics.Process
            proc.StartInfo = New ProcessStartInfo("iexplore")
            Dim ALink As String = "http://www.helpsite.example/content/0012005/help/"
            System.Diagnostics.Process.Start(ALink)
        Catch ex As Exception
            MsgBox(ex.Message, , "Express Lister")
        End Try
    End Sub

    Private Sub NewToolStripButton_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles NewToolStripButton.Click
        ' The shared dialog is reset to create mode before each showing, so a previous edit
        ' session does not carry over.
        frmAddNewItem2.Text = "Create New Item"
        frmAddNewItem2.IsEditMode = False
        frmAddNewItem2.ShowDialog(Me)
    End Sub

    Private Sub InternetExplorerToolStripMenuItem1_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles btnInternetExplorer.Click
        ' Preview needs at least one selected grid row and is started with a fixed Internet
        ' Explorer path.
        If dgOverView.SelectedRows.Count <= 0 Then
            MsgBox("Please select an item to preview!", MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        Else
            Preview("c:\program files\internet explorer\iexplore.exe")
        End If
    End Sub

    Private Sub FirefoxToolStripMenuItem2_Click(ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles FirefoxToolStripMenuItem.Click
        ' Same as the Internet Explorer preview but with a fixed Firefox path.
        If dgOverView.SelectedRows.Count <= 0 Then
            MsgBox("Please select an item to preview!", MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        Else
            Preview("c:\program files\mozilla firefox\firefox.exe")
        End If
    End Sub

    ''' <summary>
    ''' Copy marks the buffer as copy (IsCopied = 0) and enables all three paste controls.
    ''' </summary>
    Private Sub CopyToolStripButton_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) Handles CopyToolStripButton.Click
        If dgOverView.SelectedRows.Count <= 0 Then
            Exit Sub
        Else
            Try
                IsCopied = 0
                PasteToolStripMenuItem.Enabled = True
                PasteToolStripMenuItem1.Enabled = True
                btnPasteItem.Enabled = True
                ' The buffer is emptied before CopyItems, so it holds only the current selection
                ' and not earlier copies.
                ItemCopied.Clear()
                CopyItems()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Express Lister")
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Cut works the same as copy except that IsCopied = 1, so the buffer is cleared after the next
    ''' paste.
    ''' </summary>
    Private Sub CutToolStripButton_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles CutToolStripButton.Click
        If dgOverView.SelectedRows.Count <= 0 Then
            Exit Sub
        Else
            Try
                IsCopied = 1
                PasteToolStripMenuItem.Enabled = True
                PasteToolStripMenuItem1.Enabled = True
                btnPasteItem.Enabled = True
                ItemCopied.Clear()
                CopyItems()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Express Lister")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Paste runs only while the grid is bound. After a cut the buffer is emptied, so a second
    ''' paste adds nothing.
    ''' </summary>
    Private Sub PasteToolStripButton_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles PasteToolStripButton.Click
        Try
            If Not dgOverView.DataSource Is Nothing Then
                PasteItems()
                If IsCopied = 1 Then
                    ItemCopied.Clear()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Deletion needs a bound grid with rows and at least one selected row. Only the
    ''' missing-selection case shows a message; the other two cases exit silently.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem2_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) _
               Handles DeleteToolStripMenuItem2.Click
        Try
            If dgOverView.DataSource Is Nothing Then Exit Sub
            If dgOverView.Rows.Count <= 0 Then Exit Sub
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select item to delete", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Express Lister")
                Exit Sub
            End If
            ' The selected items are moved to the recycle area before the grid is refreshed.
            RemoveItemsToRecycle()
            ' The grid is re-bound, as the other delete entries do, so the removed rows leave it.
            RefreshDataGridView(dgOverView.DataSource.ToString())
            HideColsMappedTable()
        Catch ex As Exception
            MsgBox(ex.Message(), MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' Same as the cut menu entry: sets IsCopied = 1, enables paste and refills the buffer.
    ''' </summary>
    Private Sub btnCutItem_Click(ByVal sender As System.Object, _
                                          ByVal e As System.EventArgs) _
                                          Handles btnCutItem.Click
        If dgOverView.SelectedRows.Count <= 0 Then
            Exit Sub
        Else
            Try
                IsCopied = 1
                PasteToolStripMenuItem.Enabled = True
                PasteToolStripMenuItem1.Enabled = True
                btnPasteItem.Enabled = True
                ItemCopied.Clear()
                CopyItems()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Express Lister")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same as the copy menu entry: sets IsCopied = 0, so the buffer survives later pastes.
    ''' </summary>
    Private Sub btnCopyItem_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles btnCopyItem.Click
        If dgOverView.SelectedRows.Count <= 0 Then
            Exit Sub
        Else
            Try
                IsCopied = 0
                PasteToolStripMenuItem.Enabled = True
                PasteToolStripMenuItem1.Enabled = True
                btnPasteItem.Enabled = True
                ItemCopied.Clear()
                CopyItems()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "Express Lister")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same as the paste menu entry, including emptying the buffer after a cut.
    ''' </summary>
    Private Sub btnPasteItem_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles btnPasteItem.Click
        Try
            If Not dgOverView.DataSource Is Nothing Then
                PasteItems()
                If IsCopied = 1 Then
                    ItemCopied.Clear()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Same guards and steps as the delete menu entry: recycle the selected items, rebind by table
    ''' name, then hide the mapped columns again.
    ''' </summary>
    Private Sub btnDeleteItem_Click(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles btnDeleteItem.Click
        Try
            If dgOverView.DataSource Is Nothing Then Exit Sub
            If dgOverView.Rows.Count <= 0 Then Exit Sub
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select item to delete", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Express Lister")
                Exit Sub
            End If
            RemoveItemsToRecycle()
            RefreshDataGridView(dgOverView.DataSource.ToString())
            HideColsMappedTable()

        Catch ex As Exception
            MsgBox(ex.Message(), MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

#End Region

#Region "Help NAV Bar"

    ''' <summary>
    ''' Reuses the splash screen as the About box, at 90% opacity, modeless and not kept above other
    ''' windows.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        SplashScreen1.Opacity = 0.9
        SplashScreen1.TopMost = False
        SplashScreen1.Show()
    End Sub

#End Region

#Region "User Function"

    ''' <summary>
    ''' Checks every grid row before computing fees. A row fails when either its IsValid or its
    ''' IsCategorised cell converts to False.
    ''' </summary>
    Private Sub AllItemsToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllItemsToolStripMenuItem2.Click
        If dgOverView.DataSource Is Nothing Then Exit Sub
        If dgOverView.Rows.Count <= 0 Then
            MsgBox("You have no items!", MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        End If
        Dim cMsg As String
        cMsg = ""
        Dim isValid As Boolean
        isValid = True
        Dim count As Integer = 0
        ' Each failing row's title is appended and counted, so the message can list all of them at
        ' once.
        For Each drow As DataGridViewRow In dgOverView.Rows
            If Not Convert.ToBoolean(drow.Cells("IsValid").Value) Or Not Convert.ToBoolean(drow.Cells("IsCategorised").Value) Then
                cMsg = cMsg & "Item{" & drow.Cells("Title").Value & "}" & vbCrLf
                isValid = False
                count = count + 1
            End If
        Next
        If Not isValid Then
            ' The count picks the wording. For example, one failing row gives "The following item
            ' is invalid:" and two give "The following items are invalid:".
            If count = 1 Then
                cMsg = "The following item is invalid:" & vbCrLf & cMsg & vbCrLf
                cMsg = cMsg & "Please edit the item or remove it from the upload list before calculating fees." & vbCrLf
                cMsg = cMsg & "Category or other information missing."
            Else
                cMsg = "The following items are invalid:" & vbCrLf & cMsg & vbCrLf
                cMsg = cMsg & "Please edit the items or remove them from the upload list before calculating fees." & vbCrLf
                cMsg = cMsg & "Category or other information missing."
            End If
            MsgBox(cMsg, MsgBoxStyle.Critical, "Express Lister")
            Exit Sub
        Else
            ' Fees are computed only when every row passed, and then for all rows.
            CalculateFees(True)
        End If
    End Sub

    ''' <summary>
    ''' Adds up listing fees for every grid row when all is True, otherwise only for the selected
    ''' rows, and shows the breakdown in frmShowFees.
    ''' </summary>
    Sub CalculateFees(ByVal all As Boolean)
        ' Any fee key the service does not return leaves its variable at the Decimal default of 0,
        ' so that option then adds nothing.
        Dim fees, config_fees_frontPage, config_fees_ClassifiedSpecial, config_fees_highlight, config_fees_bold, config_fees_EL, config_fees_RelistTillSold As Decimal
        Dim dr As DataRow
        Dim ds As DataSet
        Dim dt As DataTable
        Dim objEL As New TorviVioWS_Stage.EL2
        Dim isOnline As Boolean = False
        Dim ShowFee, ShowMsg As String
        ShowFee = ""
        ShowMsg = ""
        Dim isAllValid As Boolean = True
        Dim vCount As Integer = 0
        Try
            isOnline = objEL.checkInternet()
            ' The fee settings arrive as rows of KeyID and KeyValue pairs. If a key appears twice,
            ' the later row wins.
            ds = objEL.GetAllFeesForEL()
            ' When the service returns no data set, nothing is shown at all.
            If Not ds Is Nothing Then
                dt = ds.Tables(0)
                For Each dr In dt.Rows
                    If CStr(dr("KeyID")) = "Fees_Frontpage" Then config_fees_frontPage = dr("KeyValue")
                    If CStr(dr("KeyID")) = "Fees_CategorySpecial" Then config_fees_ClassifiedSpecial = dr("KeyValue")
                    If CStr(dr("KeyID")) = "Fees_Highlight" Then config_fees_highlight = dr("KeyValue")
                    If CStr(dr("KeyID")) = "Fees_Bold" Then config_fees_bold = dr("KeyValue")
                    If CStr(dr("KeyID")) = "Fees_EL" Then config_fees_EL = dr("KeyValue")
                    If CStr(dr("KeyID")) = "Fees_RelistTillSold" Then config_fees_RelistTillSold = dr("KeyValue")
                Next
                ' The item table is found under the name of the grid's bound source, the same name
                ' that was used when the table was created.
                Dim im_table As DataTable = im.GetItemMan.Tables(dgOverView.DataSource.ToString)
                Dim dRow As DataGridViewRow
                Dim ItemID, ItemTitle, CatNum, CatID As String
                CatNum = "" : ItemID = "" : ItemTitle = ""
                Dim itemFee As Decimal = 0
                Dim classifiedFee As Decimal = 0
                Dim img_fee As Decimal = 0
                If all = True Then
                    For Each dRow In dgOverView.Rows
                        ItemID = dRow.Cells("ItemID").Value
                        ItemTitle = dRow.Cells("Title").Value
                        ' Each grid row is matched to the item table by comparing ItemID strings;
                        ' the scan stops at the first match. A row with no match adds no item fee
                        ' but is still counted in the upload fee.
                        For Each dtrow As DataRow In im_table.Rows
                            If ItemID = CStr(dtrow("ItemID")) Then
                                ' Each flag set to "Y" adds its configured amount to both the item
                                ' total and the grand total. For example, front page 2 and bold
                                ' 0.5 give an item fee of 2.5.
                                If CStr(dtrow("ShowF1")) = "Y" Then
                                    ShowFee &= "Frontpage $" & config_fees_frontPage.ToString() & ", "
                                    fees = fees + config_fees_frontPage
                                    itemFee = itemFee + config_fees_frontPage
                                End If

                                If CStr(dtrow("ShowF2")) = "Y" Then
                                    ShowFee &= "Category Special: $" & config_fees_ClassifiedSpecial.ToString() & ", "
                                    fees = fees + config_fees_ClassifiedSpecial
                                    itemFee = itemFee + config_fees_ClassifiedSpecial
                                End If

                                If CStr(dtrow("ShowHighlight")) = "Y" Then
                                    ShowFee &= "Highlight: $" & config_fees_highlight.ToString() & ", "
                                    fees = fees + config_fees_highlight
                                    itemFee = itemFee + config_fees_highlight
                                End If

                                If CStr(dtrow("ShowF3")) = "Y" Then
                                    ShowFee &= "Bold: $" & config_fees_bold.ToString() & ", "
                                    fees = fees + config_fees_bold
                                    itemFee = itemFee + config_fees_bold
                                End If
                                ' The item's category number is mapped to a CatID. An unknown
                                ' number yields "", which is passed on to the service unchanged.
                                CatID = GetCatIDFromCatV2(dtrow("CatID"))
                                classifiedFee = objEL.GetFees_ClassifiedFee(CatID)
                                ' The category fee is added only when it is positive, so a free
                                ' category leaves no line in the breakdown.
                                If classifiedFee > 0 Then
                                    ShowFee &= "Classified Category Fee: $" & classifiedFee.ToString() & ", "
                                    fees = fees + classifiedFee
                                    itemFee = itemFee + classifiedFee
                                End If
                                ' Items listed in the user's ListTillSold table get only a note
                                ' about a future charge; no amount is added.
                                If im.GetItemMan.Tables("tbl_ListTillSold_" & MyLogin.GetUserName).Select("ItemID = " & ItemID).Length > 0 Then
                                    ShowFee &= "Note: 'Auto-Relist Until Sold' future fee will apply (first 60 days free), "
                                End If
                                ' This removes the trailing ", ", so "Bold: $0.5, " becomes "Bold:
                                ' $0.5". An item with no charges keeps an empty string.
                                If ShowFee.Length >= 2 Then
                                    ShowFee = ShowFee.Substring(0, ShowFee.Length - 2)
                                End If
                                ShowMsg &= "Item {" & ItemTitle & "}: " & ShowFee & ". Total item fee = $" & itemFee.ToString() & vbCrLf
                                ' The per-item total and text are reset so they do not carry into
                                ' the next row.
                                itemFee = 0
                                ShowFee = ""
                                Exit For
                            End If
                        Next
                    Next
                    ' The upload fee is charged once per grid row. For example, 0.25 for 2 rows
                    ' adds 0.5, so the totals above give 2.5 + 0.5 = 3.0.
                    fees = fees + config_fees_EL * dgOverView.Rows.Count
                    ShowMsg &= "Express Lister Upload Fee: " & config_fees_EL & "x" & dgOverView.Rows.Count & " = $" & config_fees_EL * dgOverView.Rows.Count & vbCrLf
                    ShowMsg &= "-------------------------------------------------------" & vbCrLf
                    ShowMsg &= "Total Fee: $" & fees.ToString & vbCrLf
                    frmShowFees.RichTextBox1.Text = ShowMsg
                    ' The wait form is hidden before the modal dialog opens, so it does not stay
                    ' on screen behind the fee list.
                    frmWait.Visible = False
                    frmShowFees.ShowDialog(Me)
                    ' frmShowFees ends itself with Dispose; Mono then leaves its owner disabled,
                    ' where Windows enables it again when the modal loop ends.
                    Me.Enabled = True
                Else
                    ' Same per-item sum over the selected rows only. Here the upload fee below
                    ' multiplies by SelectedRows.Count.
                    For Each dRow In dgOverView.SelectedRows
                        ItemID = dRow.Cells("ItemID").Value
                        ItemTitle = dRow.Cells("Title").Value
                        For Each dtrow As DataRow In im_table.Rows
                            If ItemID = CStr(dtrow("ItemID")) Then
                                If CStr(dtrow("ShowF1")) = "Y" Then
                                    ShowFee &= "Frontpage $" & config_fees_frontPage.ToString() & ", "
                                    fees = fees + config_fees_frontPage
                                    itemFee = itemFee + config_fees_frontPage
                                End If

                                If CStr(dtrow("ShowF2")) = "Y" Then
                                    ShowFee &= "Category Special: $" & config_fees_ClassifiedSpecial.ToString() & ", "
                                    fees = fees + config_fees_ClassifiedSpecial
                                    itemFee = itemFee + config_fees_ClassifiedSpecial
                                End If

                                If CStr(dtrow("ShowHighlight")) = "Y" Then
                                    ShowFee &= "Highlight: $" & config_fees_highlight.ToString() & ", "
                                    fees = fees + config_fees_highlight
                                    itemFee = itemFee + config_fees_highlight
                                End If

                                If CStr(dtrow("ShowF3")) = "Y" Then
                                    ShowFee &= "Bold: $" & config_fees_bold.ToString() & ", "
                                    fees = fees + config_fees_bold
                                    itemFee = itemFee + config_fees_bold
                                End If

                                CatID = GetCatIDFromCatV2(dtrow("CatID"))
                                classifiedFee = objEL.GetFees_ClassifiedFee(CatID)
                                If classifiedFee > 0 Then
                                    ShowFee &= "Classified Category Fee: $" & classifiedFee.ToString() & ", "
                                    fees = fees + classifiedFee
                                    itemFee = itemFee + classifiedFee
                                End If

                                If im.GetItemMan.Tables("tbl_ListTillSold_" & MyLogin.GetUserName).Select("ItemID = " & ItemID).Length > 0 Then
                                    ShowFee &= "Note: 'Auto-Relist Until Sold' future fee will apply (first 60 days free), "
                                End If

                                If ShowFee.Length >= 2 Then
                                    ShowFee = ShowFee.Substring(0, ShowFee.Length - 2)
                                End If

                                ShowMsg &= "Item {" & ItemTitle & "}: " & ShowFee & ". Total item fee = $" & itemFee.ToString() & vbCrLf
                                itemFee = 0
                                ShowFee = ""
                                Exit For
                            End If
                        Next
                    Next
                    fees = fees + config_fees_EL * dgOverView.SelectedRows.Count
                    ShowMsg &= "Express Lister Upload Fee: " & config_fees_EL & "x" & dgOverView.SelectedRows.Count & " = $" & config_fees_EL * dgOverView.SelectedRows.Count & vbCrLf
                    ShowMsg &= "-------------------------------------------------------" & vbCrLf
                    ShowMsg &= "Total Fee: $" & fees.ToString & vbCrLf
                    frmShowFees.RichTextBox1.Text = ShowMsg
                    frmWait.Visible = False
                    frmShowFees.ShowDialog(Me)
                    ' frmShowFees ends itself with Dispose; Mono then leaves its owner disabled,
                    ' where Windows enables it again when the modal loop ends.
                    Me.Enabled = True
                End If
            End If
        Catch notConnect As WebException
            ' A WebException from any of the service calls is reported as a lost connection rather
            ' than with its raw message.
            MsgBox("Internet connection is not currently available. Please try later", MsgBoxStyle.Information, "Internet Connection Failed")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the CatID of the first category row whose CatNum matches, or "" if none matches.
    ''' </summary>
    Public Function GetCatIDFromCatV2(ByVal CatNum As String) As String
        If dsCatV2 Is Nothing Then
            ' The category file is read from the startup folder only while dsCatV2 is still empty.
            ' The cached data set is also used by GetCatTreeByCatID.
            Dim XMLP As String = Application.StartupPath & "\CTV2.bin"
            Dim xENC As XMLEncryptor
            xENC = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
            dsCatV2 = xENC.ReadEncryptedXML(XMLP)
        End If
        For Each dr As DataRow In dsCatV2.Tables(0).Rows
            If CStr(dr("CatNum")) = CatNum Then
                Return dr("CatID")
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Uses the same lazy load as GetCatIDFromCatV2 but returns the CatTree column, matching on
    ''' CatNum, or "" when no row matches.
    ''' </summary>
    Public Function GetCatTreeByCatID(ByVal CatNum As String) As String
        If dsCatV2 Is Nothing Then
            Dim XMLP As String = Application.StartupPath & "\CTV2.bin"
            Dim xENC As XMLEncryptor
            xENC = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
            dsCatV2 = xENC.ReadEncryptedXML(XMLP)
        End If
        For Each dr As DataRow In dsCatV2.Tables(0).Rows
            If CStr(dr("CatNum")) = CatNum Then
                Return dr("CatTree")
            End If
        Next
        Return ""
    End Function

#End Region

End Class
