' Handles the main form's item menu and toolbar actions. These cover cancelling a background
' import and reloading the grid, creating and editing items, previewing the selected item in a
' browser, adding items to the upload list, and moving selected items to the recycle bin. Item
' data sits in the DataSet from im.GetItemMan, whose per-user tables are named by a prefix plus
' MyLogin.GetUserName. The grid dgOverView shows one of those tables, and its DataSource text is
' used as the table name. Import-side grid updates go through Invoke with delegate types. Delete
' handlers check the grid, call RemoveItemsToRecycle, then refresh the grid from the same table
' and hide mapped columns again.
Option Strict Off
Imports System.Xml
Imports System.IO
Imports Keyoti.RapidSpell
Imports ExpressLister.Data.ColumnMapping
Imports System.ComponentModel
Imports System.Threading
Imports ExpressLister.MappingLibrary.cMappedItem.cCategory

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

#Region "Global Variables"
    
    ''' <summary>
    ''' Waiting form shown while an import runs; DoCancelImport closes it through
    ''' DoDisposeWaitingImportForm.
    ''' </summary>
    Private WithEvents frmWaitingImport As Form

#End Region
#Region "Import Events"
    'this method cancels the running import
    Public Sub DoCancelImport()
        ' The Finally block below runs in every case, including when IsWritingToFile is True or a
        ' Catch returns early, so the grid reload and the FolderInUse reset happen whether or not
        ' this call cancelled anything.
        Try
            ' While the import is writing to file, the ImportComplete flag, the form close and the
            ' thread abort are all skipped; only the Finally work runs.
            If Not IsWritingToFile Then
                'set import complete to "true"
                ImportComplete = True
                'close the import form
                If frmWaitingImport.InvokeRequired Then
                    ' Both branches close the waiting form through Invoke; when it needs invoking,
                    ' the call is marshalled through this form instead.
                    Me.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                Else
                    frmWaitingImport.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                End If
                Try
                    'if the thread for importing is running
                    If thdImport.IsAlive Then
                        ' Abort raises ThreadAbortException in the import thread; that exception
                        ' is ignored here, and any other error is reported as an aborted import.
                        thdImport.Abort()
                    End If
                Catch ex As ThreadAbortException
                    'do nothing
                Catch ex As Exception
                    MsgBox("The import has been aborted!", MsgBoxStyle.Information, "Express Lister")
                End Try
            End If
        Catch ex As ThreadAbortException
            Return
        Catch ex As Exception
            Return
        Finally
            ' Join blocks until the import thread has ended, so the target table read below is no
            ' longer being filled.
            thdImport.Join()
            If dgOverView.InvokeRequired Then
                Me.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
            Else
                dgOverView.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
            End If
            Dim dt As DataTable = im.GetItemMan.Tables(TargetImportTable)
            ' MapDataTable is called before cMappedTable is handed to DoUpdateDGV2 on the
            ' control's thread, followed by hiding the mapped columns.
            MapDataTable(dt)

            If dgOverView.InvokeRequired Then
                Me.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), New Object() {cMappedTable})
                Me.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
            Else
                dgOverView.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), New Object() {cMappedTable})
                dgOverView.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
            End If
            ' FolderInUse is cleared only after the grid has been reloaded.
            FolderInUse = False
            ' When ImportFrom is 0, xmldoc is saved to EbayMapItems.xml in the application folder,
            ' and a Yes answer starts MapeBayCat with the current login and im; other values skip
            ' this step.
            If ImportFrom = 0 Then
                Dim fpath As String = Application.StartupPath + "\EbayMapItems.xml"
                xmldoc.Save(fpath)

                Dim bResponse As MsgBoxResult = MsgBox("Please match eBay categories to TorviVio categories.", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Match Categories")
                If bResponse = MsgBoxResult.Yes Then
                    MapeBayCat(MyLogin, im)
                End If
            End If

        End Try

    End Sub

    ''' <summary>
    ''' if the use clicks the new item button on the toolbar, open the addnewitem form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NewItemToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewItemToolStripMenuItem1.Click, btnAddItem.Click
        ' Shared by the menu item and btnAddItem; title and IsEditMode are set before ShowDialog
        ' because the dialog is modal and owned by this form.
        frmAddNewItem2.Text = "Create New Item"
        frmAddNewItem2.IsEditMode = False
        frmAddNewItem2.ShowDialog(Me)
    End Sub
    ''' <summary>
    ''' preview the selected item with IE
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub InternetExplorerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InternetExplorerToolStripMenuItem.Click
        ' A preview needs a selected row; with none, the user is told and Preview is not called.
        If dgOverView.SelectedRows.Count <= 0 Then
            MsgBox("Please select an item to preview!", MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        End If
        ' Fixed install path of the browser executable; Preview receives only this path.
        Preview("c:\program files\internet explorer\iexplore.exe")
    End Sub
    ''' <summary>
    ''' preview the selected item with Firefox
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FirefoxToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirefoxToolStripMenuItem1.Click
        If dgOverView.SelectedRows.Count <= 0 Then
            MsgBox("Please select an item to preview!", MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        End If
        Preview("C:\Program Files\Mozilla Firefox\firefox.exe")
    End Sub
    ''' <summary>
    ''' user specified browser to preview
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ChooseABrowserToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChooseABrowserToolStripMenuItem1.Click, ChooseABrowserToolStripMenuItem.Click
        Dim strBrowser As String
        Try
            If Me.dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select an item to preview!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            ' Clearing FileName stops the dialog offering the previous choice; the filter only
            ' narrows the list, since a typed name can still have another extension, which the
            ' check below catches.
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "Executable files(*.exe)|*.exe"
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Only names ending in ".exe", in any letter case, reach Preview. Any other name is
                ' dropped without a message.
                If OpenFileDialog1.FileName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                    strBrowser = OpenFileDialog1.FileName
                    Preview(strBrowser)
                End If
            End If
        Catch ex As Exception
            ' Errors from the dialog or from Preview both end in this one generic message.
            MsgBox("Could not open the file. Please try again!", MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' add items to upload list
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AddToUploadListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToUploadListToolStripMenuItem.Click, btnAddToUpload.Click
        ' Shared by the menu item and the btnAddToUpload button.
        AddToUploadList()
    End Sub
    ''' <summary>
    ''' open the dialog to edit the selected items
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub EditItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditItemsToolStripMenuItem.Click
        Try
            If Me.dgOverView.SelectedRows.Count <= 0 Then
                Exit Sub
            Else
                ' The category data set is read once from CTV2.bin through XMLEncryptor and kept
                ' in dsCatV2 for later edits.
                If dsCatV2 Is Nothing Then
                    Dim fpath As String = Application.StartupPath + "\CTV2.bin"
                    Dim encryptor As New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
                    dsCatV2 = encryptor.ReadEncryptedXML(fpath)
                End If
                Dim strCatID As String = ""
                Dim strMsg As String = ""
                ' A single selection goes straight to EditMultipleItems; with several, the first
                ' row whose CatID passes CheckClassified stops the whole edit, naming that row's
                ' Title. For example, with three rows selected and the second classified, the loop
                ' stops at the second and no item is edited.
                If Me.dgOverView.SelectedRows.Count > 1 Then
                    For Each r As DataGridViewRow In dgOverView.SelectedRows
                        strCatID = r.Cells("CatID").Value
                        If CheckClassified(strCatID) Then
                            strMsg = "Classified ads can only be edited individually. The following Item{" & r.Cells("Title").Value & _
                            "} has a classified category selected." & vbNewLine
                            strMsg += "Please remove it from edit list or change the category."
                            MsgBox(strMsg, MsgBoxStyle.Information, "Express Lister")
                            Exit Sub
                        End If
                    Next
                End If
                EditMultipleItems()
            End If
        Catch ex As Exception
            ' Any failure, including loading CTV2.bin, is shown as the raw exception message.
            MsgBox(ex.Message, , "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' add selected items to the delete list (recycle bin)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DeleteToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem1.Click, DeleteToolStripMenuItem4.Click, DeleteToolStripMenuItem5.Click, DeleteToolStripMenuItem6.Click
        Try
            ' Guard order: no bound source, an empty grid and no selection each end the handler,
            ' and only the last tells the user.
            If dgOverView.DataSource Is Nothing Then Exit Sub
            If dgOverView.Rows.Count <= 0 Then Exit Sub
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select item to delete", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If

            ' RemoveItemsToRecycle may move or delete rows, so the grid is then rebuilt from the
            ' same table name, mapped columns are hidden again and the selection is cleared.
            RemoveItemsToRecycle()
            'refresh the dgOverView
            RefreshDataGridView(dgOverView.DataSource.ToString)
            HideColsMappedTable()
            dgOverView.ClearSelection()
        Catch ex As Exception
            MsgBox(ex.Message, , "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' this method send the selected items to recycle bin
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RemoveItemsToRecycle()
        Try
            ' The selection and the source table name are read once up front and used by every
            ' branch below.
            Dim SelectedRows As DataGridViewSelectedRowCollection = dgOverView.SelectedRows
            Dim dtSource As String = dgOverView.DataSource.ToString
            Dim strItemID As String = ""
            Dim rowNew As DataRow
            Dim dtOrig As DataTable = im.GetItemMan.Tables(dtSource)
            ' The recycle bin table for the current user; the dtOrig Is dtTarget test below
            ' compares object references, so it is true only when the grid shows this same table
            ' instance.
            Dim dtTarget As DataTable = im.ItemMan.Tables("tbl_RecycleBin_" + MyLogin.GetUserName)
            'this array list holds all the items that go to recycle bin temporarily
            Dim alDeleteItems As New ArrayList

            ' These ItemIDs are used only by the permanent delete from the recycle bin; the copy
            ' branch reads the selection again.
            For Each s As DataGridViewRow In SelectedRows
                alDeleteItems.Add(s.Cells("ItemID").Value)
            Next

            ' Three outcomes follow. Rows shown from the recycle bin are removed for good after a
            ' Yes. Rows from the upload or uploaded list go to DeleteSelectedItems with False.
            ' Rows from any other table are copied into the recycle bin after a Yes.
            If dtOrig Is dtTarget Then
                'the item is going to delete from Recycle bin permanently, 
                'need to show a confirmation message
                If MsgBox("Are you sure you want to delete these items from Recycle Bin?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Express Lister") = vbYes Then
                    im.RemoveItemFromTable(alDeleteItems, dtSource, MyLogin)
                    ' Data is saved here only after a confirmed permanent delete.
                    SaveData()
                End If
            Else
                'Move items from uploadlist to recyclebin
                If dtOrig Is im.GetItemMan.Tables("tbl_UploadList_" + MyLogin.GetUserName) Then
                    DeleteSelectedItems("tbl_UploadList_" + MyLogin.GetUserName, False)
                    Dim itemcounts2 As Integer = im.GetItemMan.Tables("tbl_RecycleBin_" + MyLogin.GetUserName).Rows.Count
                    ' 500 rows is the warning threshold. For example, a bin holding 499 rows
                    ' reaches 500 after one item moves, and the warning shows. The move has
                    ' already happened either way.
                    If itemcounts2 >= 500 Then
                        MsgBox("Your Recycle Bin is getting full! Please delete items or empty the recycle bin.", MsgBoxStyle.Information, "Recycle Bin Full")
                    End If
                ElseIf dtOrig Is im.GetItemMan.Tables("tbl_UploadedList_" + MyLogin.GetUserName) Then
                    DeleteSelectedItems("tbl_UploadedList_" + MyLogin.GetUserName, False)
                    Dim itemcounts2 As Integer = im.GetItemMan.Tables("tbl_RecycleBin_" + MyLogin.GetUserName).Rows.Count
                    If itemcounts2 >= 500 Then
                        MsgBox("Your Recycle Bin is getting full! Please delete items or empty the recycle bin.", MsgBoxStyle.Information, "Recycle Bin Full")
                    End If
                Else
                    ' This confirmation covers every table that is neither the recycle bin nor the
                    ' upload or uploaded list.
                    If MsgBox("Are you sure you want to send these items to Recycle Bin?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Express Lister") = vbYes Then
                        ' Each selected ItemID scans the source table from the start until it
                        ' finds a match, so the work grows with selected rows times table rows.
                        For Each s As DataGridViewRow In SelectedRows

                            strItemID = s.Cells("ItemID").Value
                            rowNew = dtTarget.NewRow

                            For Each drOrig As DataRow In dtOrig.Rows
                                ' Both sides are compared as strings, so the grid value and the
                                ' column value must format the same way to match.
                                If strItemID = CStr(drOrig.Item("ItemID")) Then

                                    ' Columns are copied one by one by name, so both the source
                                    ' table and the recycle bin table must have every one of them.
                                    ' A missing column throws, the outer Catch shows the message,
                                    ' and items handled earlier in the loop stay moved.
                                    rowNew.Item("Seller") = drOrig.Item("Seller")
                                    rowNew.Item("StartTime") = drOrig.Item("StartTime")
                                    rowNew.Item("EndTime") = drOrig.Item("EndTime")
                                    rowNew.Item("Title") = drOrig.Item("Title")
                                    rowNew.Item("StartPrice") = drOrig.Item("StartPrice")
                                    rowNew.Item("BidIncre") = drOrig.Item("BidIncre")
                                    rowNew.Item("Viewed") = drOrig.Item("Viewed")
                                    rowNew.Item("Status") = drOrig.Item("Status")
                                    rowNew.Item("ShowEndTime") = drOrig.Item("ShowEndTime")
                                    rowNew.Item("ShowHighlight") = drOrig.Item("ShowHighlight")
                                    rowNew.Item("Suburb") = drOrig.Item("Suburb")
                                    rowNew.Item("State") = drOrig.Item("State")
                                    rowNew.Item("Postcode") = drOrig.Item("Postcode")
                                    rowNew.Item("ShowF1") = drOrig.Item("ShowF1")
                                    rowNew.Item("ShowF2") = drOrig.Item("ShowF2")
                                    rowNew.Item("ShowF3") = drOrig.Item("ShowF3")
                                    rowNew.Item("ShowF4") = drOrig.Item("ShowF4")
                                    rowNew.Item("ShowF5") = drOrig.Item("ShowF5")
                                    rowNew.Item("ShowF6") = drOrig.Item("ShowF6")
                                    rowNew.Item("PayMethod") = drOrig.Item("PayMethod")
                                    rowNew.Item("PayInst") = drOrig.Item("PayInst")
                                    rowNew.Item("Postage") = drOrig.Item("Postage")
                                    rowNew.Item("PostLoc") = drOrig.Item("PostLoc")
                                    rowNew.Item("PostInst") = drOrig.Item("PostInst")
                                    rowNew.Item("Bnew") = drOrig.Item("Bnew")
                                    rowNew.Item("ExtendTime") = drOrig.Item("ExtendTime")
                                    rowNew.Item("Duration") = drOrig.Item("Duration")
                                    rowNew.Item("HrsToStart") = drOrig.Item("HrsToStart")
                                    rowNew.Item("PicCount") = drOrig.Item("PicCount")
                                    rowNew.Item("BuyNow") = drOrig.Item("BuyNow")
                                    rowNew.Item("AutoRelist") = drOrig.Item("AutoRelist")
                                    rowNew.Item("SubTitle") = drOrig.Item("SubTitle")
                                    rowNew.Item("BuyNowOnly") = drOrig.Item("BuyNowOnly")
                                    rowNew.Item("Quantity") = drOrig.Item("Quantity")
                                    rowNew.Item("AutoResell") = drOrig.Item("AutoResell")
                                    rowNew.Item("PicFileName") = drOrig.Item("PicFileName")
                                    rowNew.Item("PicLoc") = drOrig.Item("PicLoc")
                                    rowNew.Item("bidcount2") = drOrig.Item("bidcount2")
                                    rowNew.Item("currentbid2") = drOrig.Item("currentbid2")
                                    rowNew.Item("CatID") = drOrig.Item("CatID")
                                    rowNew.Item("CatTree") = drOrig.Item("CatTree")
                                    rowNew.Item("ItemID") = drOrig.Item("ItemID")
                                    rowNew.Item("Detail") = drOrig.Item("Detail")
                                    rowNew.Item("Reference") = drOrig.Item("Reference")
                                    rowNew.Item("PicData1") = drOrig.Item("PicData1")
                                    rowNew.Item("PicData1b") = drOrig.Item("PicData1b")
                                    rowNew.Item("PicData2") = drOrig.Item("PicData2")
                                    rowNew.Item("PicData2b") = drOrig.Item("PicData2b")
                                    rowNew.Item("PicData3") = drOrig.Item("PicData3")
                                    rowNew.Item("PicData3b") = drOrig.Item("PicData3b")
                                    rowNew.Item("IsValid") = drOrig.Item("IsValid")
                                    rowNew.Item("IsCategorised") = drOrig.Item("IsCategorised")
                                    rowNew.Item("SellingFormat") = drOrig.Item("SellingFormat")
                                    rowNew.Item("DateModified") = drOrig.Item("DateModified")

                                    ' The copy is added to the bin before the source row is
                                    ' removed by ItemID, and Exit For ends the scan once this item
                                    ' is handled.
                                    dtTarget.Rows.Add(rowNew)
                                    im.RemoveItemFromTable(CStr(drOrig.Item("ItemID")), dtSource)
                                    Exit For
                                End If
                            Next
                        Next
                    End If

                    ' This count check runs even when the user answered No above.
                    Dim itemcounts As Integer = im.GetItemMan.Tables("tbl_RecycleBin_" + MyLogin.GetUserName).Rows.Count
                    If itemcounts >= 500 Then
                        MsgBox("Your Recycle Bin is getting full! Please delete items or empty the recycle bin.", MsgBoxStyle.Information, "Recycle Bin Full")
                    End If
                End If
                
            End If
        Catch ex As Exception
            ' Any error in the branches above ends the whole move here; rows already moved are not
            ' put back.
            MsgBox(ex.Message, , "Express Lister")
        End Try
    End Sub
#End Region
End Class
