Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

#Region "Empty the Upload List, the Uploaded List and the Recycle Bin"

    ''' <summary>
    ''' Sends every item of the upload list to the recycle bin; the grid shows the upload list.
    ''' </summary>
    Private Sub EmptyUploadListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmptyUploadListToolStripMenuItem.Click
        Try
            ShowUploadList()
            DeleteSelectedItems("tbl_UploadList_" & MyLogin.GetUserName, True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Sends every item of the uploaded list to the recycle bin; the grid shows the uploaded list.
    ''' </summary>
    Private Sub EmptyUploadedListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmptyUploadedListToolStripMenuItem.Click
        Try
            ShowItemContainerList(1)
            DeleteSelectedItems("tbl_UploadedList_" & MyLogin.GetUserName, True)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every item of the recycle bin for good (rows, postage details, descriptions and
    ''' pictures) once the user confirms; the grid shows the empty bin.
    ''' </summary>
    Private Sub EmptyRecycleBinToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmptyRecycleBinToolStripMenuItem.Click
        Try
            Dim sBin As String = "tbl_RecycleBin_" & MyLogin.GetUserName
            ShowItemContainerList(2)
            Dim dtBin As DataTable = im.GetItemMan.Tables(sBin)
            If dtBin.Rows.Count <= 0 Then
                MsgBox("You have no items to delete!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            If MsgBox("Are you sure you want to delete all items from Recycle Bin?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Express Lister") = MsgBoxResult.Yes Then
                Dim alDeleteItems As New ArrayList
                For Each dr As DataRow In dtBin.Rows
                    alDeleteItems.Add(CStr(dr("ItemID")))
                Next
                im.RemoveItemFromTable(alDeleteItems, sBin, MyLogin)
                SaveData()
                RefreshDataGridView(sBin)
                HideColsMappedTable()
                dgOverView.ClearSelection()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Shows list iIndex of lvItemContainer (0 upload list, 1 uploaded list, 2 recycle bin) as a
    ''' click on it does.
    ''' </summary>
    Private Sub ShowItemContainerList(ByVal iIndex As Integer)
        lvItemContainer.Items(iIndex).Selected = True
        lvItemContainer_Click(lvItemContainer, EventArgs.Empty)
    End Sub

#End Region

#Region "Grid selection"

    ''' <summary>
    ''' Keeps the number of selected rows for the right-click in dgOverview_MouseDown, which keeps a
    ''' selection of more than one row for the context menu.
    ''' </summary>
    Private Sub dgOverView_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgOverView.SelectionChanged
        DGVNoItemsSelected = dgOverView.SelectedRows.Count
    End Sub

#End Region

End Class
