Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

#Region "Import From eBay"

    ''' <summary>
    ''' Starts the import of a CSV file exported from eBay's listing tool, as the Express Lister
    ''' imports start theirs: the notice (frmShowMeHowToImport), the file choice, a new "Imported
    ''' Items" folder, the default values ImportFromEbay reads, the import thread and the waiting
    ''' form; then the items whose pictures could not be imported. No defaults dialog exists, so
    ''' no default is set: each item keeps the Item's initial values for what the file does not
    ''' give, no postage details are added and no item is listed until sold.
    ''' </summary>
    Private Sub FromEBayToolStripMenuItem_Click(ByVal sender As System.Object, _
               ByVal e As System.EventArgs) _
               Handles FromEBayToolStripMenuItem.Click
        Try
            ' A new notice each time, so that closing it by its title bar reads as Cancel.
            Dim frmHowTo As New frmShowMeHowToImport
            frmHowTo.ShowDialog(Me)
            If Not frmHowTo.Result Then
                Exit Sub
            End If

            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "All CSV files(*.csv)|*.csv"
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Not OpenFileDialog1.FileName.EndsWith(".csv", StringComparison.OrdinalIgnoreCase) Then
                    MsgBox("Sorry, this is not csv format file! Please try again!", MsgBoxStyle.Critical, "Express Lister")
                    Exit Sub
                End If
                FileNameToImport = OpenFileDialog1.FileName

                Dim TableName As String = ""
                Dim nItem As TreeNode = New TreeNode("Imported Items (" & System.DateTime.Now.ToShortDateString & " " & System.DateTime.Now.ToLongTimeString & ")")
                nItem.Tag = NodeTagID
                NodeTagID = NodeTagID + 1
                tvItemMan.Nodes(0).Nodes.Add(nItem)
                ClearTreeNodeBackColor(tvItemMan.Nodes)
                nItem.BackColor = Color.LightGray
                ClearItemContainerBackColor()
                SortTreeView()
                tvItemMan.SelectedNode = nItem
                TableName = "Table" & CStr(nItem.Tag) & "_" & MyLogin.GetUserName
                im.CreateTable(TableName)
                Dim dt As DataTable = im.GetItemMan.Tables(TableName)
                MapDataTable(dt)
                dgOverView.DataSource = cMappedTable
                TargetImportTable = dgOverView.DataSource.ToString()
                ' EbayMapItems.xml records this table for each item, so that the category
                ' matching finds the items again.
                sTargetMappingTable = TargetImportTable
                HideColsMappedTable()
                SaveData()

                cDefaultValues = New Collection
                cItemDetails = Nothing
                bHasAutoRelist = False

                FolderInUse = True
                ImportFrom = 0
                thdImport = New System.Threading.Thread(AddressOf ImportFromEbay)
                thdImport.Start()
                ImportWaitingForm()

                If Not dtMissingImg Is Nothing Then
                    If dtMissingImg.Rows.Count > 0 Then
                        Dim frmMissingImg As New frmMissingImage
                        frmMissingImg.ShowMissingImage(dtMissingImg)
                        frmMissingImg.Show()
                    End If
                End If
            End If
        Catch exT As System.Threading.ThreadAbortException
            ImportComplete = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

#End Region

End Class
