Imports System.IO
Imports System.Threading

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The full heights of the lists pane and the activity log pane, taken from the layout the
    ''' first time AutoCollapse finds all three panes; 0 until then.
    ''' </summary>
    Private iListPaneHeight As Integer = 0
    Private iLogPaneHeight As Integer = 0

#Region "Copy, Paste, Duplicate and Add to Upload List"

    ''' <summary>
    ''' Pastes what CopyItems recorded (ItemCopied(0) is the source table, the ItemIDs follow) into
    ''' the folder the grid shows. After a cut (IsCopied 1) the rows move; after a copy (IsCopied 0)
    ''' each item is added again under a new ItemID, with its description, pictures, postage
    ''' details and list-till-sold flag. Nothing is pasted into the upload, uploaded or recycle
    ''' lists.
    ''' </summary>
    Public Sub PasteItems()
        Try
            If ItemCopied.Count < 2 Then Exit Sub
            If dgOverView.DataSource Is Nothing Then Exit Sub

            Dim sSource As String = CStr(ItemCopied(0))
            Dim sTarget As String = dgOverView.DataSource.ToString

            If sTarget.Contains("tbl_UploadList") Or sTarget.Contains("tbl_UploadedList") Or sTarget.Contains("tbl_RecycleBin") Then
                MsgBox("Items can only be pasted into a folder of My Items.", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            ' The source folder may have been deleted since the copy.
            If im.GetItemMan.Tables(sSource) Is Nothing Or im.GetItemMan.Tables(sTarget) Is Nothing Then Exit Sub

            Dim i As Integer
            If IsCopied = 1 Then
                ' A cut pasted back into its own folder leaves everything as it is.
                If sSource = sTarget Then Exit Sub
                For i = 1 To ItemCopied.Count - 1
                    im.MoveItem(CStr(ItemCopied(i)), sSource, sTarget)
                Next
            Else
                CopyItemRows(ItemCopied.GetRange(1, ItemCopied.Count - 1), sSource, sTarget, 1)
            End If

            RefreshDataGridView(sTarget)
            HideColsMappedTable()
            dgOverView.ClearSelection()
            SaveData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Adds iCopies copies of each item of alItemIDs in sSourceTable to sTargetTable through
    ''' CopyItemRow; Details.xml is read once and written once with all the new descriptions.
    ''' Returns the number of copies made.
    ''' </summary>
    Private Function CopyItemRows(ByVal alItemIDs As ArrayList, ByVal sSourceTable As String, ByVal sTargetTable As String, ByVal iCopies As Integer) As Integer
        Dim sDetailsPath As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml"
        Dim dsDetails As New DataSet
        dsDetails.ReadXml(sDetailsPath, XmlReadMode.ReadSchema)
        Dim iCount As Integer = 0
        For Each sItemID As String In alItemIDs
            For i As Integer = 1 To iCopies
                If CopyItemRow(sItemID, sSourceTable, sTargetTable, dsDetails.Tables(0)) Then iCount += 1
            Next
        Next
        dsDetails.WriteXml(sDetailsPath, XmlWriteMode.WriteSchema)
        Return iCount
    End Function

    ''' <summary>
    ''' Adds a copy of the item sItemID of sSourceTable to sTargetTable under the form's current
    ''' ItemID, then moves the counter on. The description row goes into dtDetail (the caller writes
    ''' Details.xml); the pictures are copied into the new item's folder; the postage details row and
    ''' the list-till-sold flag are copied under the new ItemID. Returns False if no row has sItemID.
    ''' </summary>
    Private Function CopyItemRow(ByVal sItemID As String, ByVal sSourceTable As String, ByVal sTargetTable As String, ByVal dtDetail As DataTable) As Boolean
        Dim dtSource As DataTable = im.GetItemMan.Tables(sSourceTable)
        Dim dtTarget As DataTable = im.GetItemMan.Tables(sTargetTable)
        Dim sUser As String = MyLogin.GetUserName
        Dim sPicPath As String = Application.StartupPath & "\UserDat\" & sUser & "\Pics\"
        Dim sPic As String

        Dim drFound() As DataRow = dtSource.Select("ItemID = " & sItemID)
        If drFound.Length = 0 Then Return False
        Dim drSource As DataRow = drFound(0)

        Dim drNew As DataRow = dtTarget.NewRow
        For Each dc As DataColumn In dtTarget.Columns
            If dtSource.Columns.Contains(dc.ColumnName) Then
                drNew(dc.ColumnName) = drSource(dc.ColumnName)
            End If
        Next
        drNew("ItemID") = ItemID
        drNew("DateModified") = Now

        'copy pics: Pics\<old>\<old>_1.jpg becomes Pics\<new>\<new>_1.jpg
        If Not FileIO.FileSystem.DirectoryExists(sPicPath & ItemID) Then
            FileIO.FileSystem.CreateDirectory(sPicPath & ItemID)
        End If
        For Each sSuffix As String In New String() {"1", "1b", "2", "2b", "3", "3b"}
            sPic = drSource("PicData" & sSuffix).ToString
            If sPic <> "" AndAlso File.Exists(sPic) Then
                File.Copy(sPic, sPicPath & ItemID & "\" & ItemID & "_" & sSuffix & ".jpg", True)
                drNew("PicData" & sSuffix) = sPicPath & ItemID & "\" & ItemID & "_" & sSuffix & ".jpg"
            Else
                drNew("PicData" & sSuffix) = ""
            End If
        Next
        dtTarget.Rows.Add(drNew)

        'description
        Dim drNewDesc As DataRow = dtDetail.NewRow
        drNewDesc("ItemID") = ItemID
        drNewDesc("Detail") = DetailOf(dtDetail, sItemID)
        dtDetail.Rows.Add(drNewDesc)

        'postage details
        Dim dtPostage As DataTable = im.GetItemMan.Tables("tbl_ItemDetails_" & sUser)
        If Not dtPostage Is Nothing Then
            Dim drPostage() As DataRow = dtPostage.Select("ItemID = " & sItemID)
            If drPostage.Length > 0 Then
                Dim drNewPostage As DataRow = dtPostage.NewRow
                drNewPostage.ItemArray = drPostage(0).ItemArray
                drNewPostage("ItemID") = ItemID
                dtPostage.Rows.Add(drNewPostage)
            End If
        End If

        'list till sold
        If im.HasAutoRelistUntilSold(sItemID, MyLogin) Then
            im.GetItemMan.Tables("tbl_ListTillSold_" & sUser).Rows.Add(ItemID)
        End If

        AutoGenerateID()
        Return True
    End Function

    ''' <summary>
    ''' Called by frmDuplicateItem: adds iCopies copies of each selected item to the folder the grid
    ''' shows, as a copy and paste into the same folder would.
    ''' </summary>
    Public Sub DuplicateSelectedItems(ByVal iCopies As Integer)
        Try
            If dgOverView.DataSource Is Nothing Then Exit Sub
            Dim sTable As String = dgOverView.DataSource.ToString
            If sTable.Contains("tbl_UploadList") Or sTable.Contains("tbl_UploadedList") Or sTable.Contains("tbl_RecycleBin") Then
                MsgBox("Items can only be duplicated in a folder of My Items.", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            If im.GetItemMan.Tables(sTable) Is Nothing Then Exit Sub
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select an item to duplicate!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If

            Dim alItemIDs As New ArrayList
            For Each r As DataGridViewRow In dgOverView.SelectedRows
                alItemIDs.Add(CStr(r.Cells("ItemID").Value))
            Next

            Dim iCount As Integer = CopyItemRows(alItemIDs, sTable, sTable, iCopies)

            RefreshDataGridView(sTable)
            HideColsMappedTable()
            dgOverView.ClearSelection()
            SaveData()
            If iCount = 1 Then
                MsgBox("1 copy has been created.", MsgBoxStyle.Information, "Express Lister")
            Else
                MsgBox(iCount & " copies have been created.", MsgBoxStyle.Information, "Express Lister")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected rows of the folder the grid shows into the user's upload list.
    ''' </summary>
    Public Sub AddToUploadList()
        Try
            If dgOverView.DataSource Is Nothing Then Exit Sub
            Dim sSource As String = dgOverView.DataSource.ToString
            If sSource.Contains("tbl_UploadList") Or sSource.Contains("tbl_UploadedList") Or sSource.Contains("tbl_RecycleBin") Then Exit Sub
            If im.GetItemMan.Tables(sSource) Is Nothing Then Exit Sub
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select item(s) to add to the upload list!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If

            ' The IDs are collected first, since each move changes the source table.
            Dim alItemIDs As New ArrayList
            For Each r As DataGridViewRow In dgOverView.SelectedRows
                alItemIDs.Add(CStr(r.Cells("ItemID").Value))
            Next
            For Each sItemID As String In alItemIDs
                im.MoveItem(sItemID, sSource, "tbl_UploadList_" & MyLogin.GetUserName)
            Next

            RefreshDataGridView(sSource)
            HideColsMappedTable()
            dgOverView.ClearSelection()
            SaveData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

#End Region

#Region "Import from Express Lister 1.xx and 2.0"

    ''' <summary>
    ''' Import thread for an Express Lister 1.xx file (started by ExpressListerV1xxToolStripMenuItem):
    ''' a DataSet XML file whose item rows carry the description in Detail and their pictures as
    ''' Base64 JPEG data in PicData1..3 / PicData1b..3b (a file path is taken as well). Older
    ''' column names (PayInstruction, PostInstruction, Extime, CatNum) are read as PayInst,
    ''' PostInst, ExtendTime and CatID. Each item is added to TargetImportTable under a new ItemID
    ''' and must be checked before upload (IsValid False).
    ''' </summary>
    Public Sub ImportFromEL1()
        Dim sFile As String = OpenFileDialog1.FileName
        Dim sUser As String = MyLogin.GetUserName
        Dim sDetailsPath As String = Application.StartupPath & "\UserDat\" & sUser & "\Details.xml"
        Dim sPicPath As String = Application.StartupPath & "\UserDat\" & sUser & "\Pics\"
        Dim dsImport As New DataSet
        Dim dsDetails As New DataSet
        Dim dt As DataTable
        Dim dr As DataRow
        Dim drNew As DataRow
        Dim iTotal As Integer = 0
        Dim iDone As Integer = 0
        Dim iNewID As Integer
        Dim sMessage As String = "Import complete!"

        Thread.Sleep(100)
        Try
            ImportComplete = False
            If FileIO.FileSystem.DirectoryExists("C:\Temp") = False Then
                FileIO.FileSystem.CreateDirectory("C:\Temp")
            End If
            dsImport.ReadXml(sFile)
            dsDetails.ReadXml(sDetailsPath, XmlReadMode.ReadSchema)
            Dim dtTarget As DataTable = im.GetItemMan.Tables(TargetImportTable)

            For Each dt In dsImport.Tables
                If dt.Columns.Contains("Title") Then iTotal += dt.Rows.Count
            Next

            For Each dt In dsImport.Tables
                If dt.Columns.Contains("Title") Then
                    For Each dr In dt.Rows
                        IsWritingToFile = True
                        iNewID = ItemID
                        AutoGenerateID()
                        drNew = AddImportedRow(dr, dtTarget, iNewID, True)
                        drNew("IsValid") = False

                        ' The category tree is looked up when the file gives only the number,
                        ' as RetrieveItems does.
                        If drNew("CatTree").ToString = "" And drNew("CatID").ToString <> "" Then
                            Try
                                Dim sCatTree As String = GetCatTreeByCatID(drNew("CatID").ToString)
                                If sCatTree.Length > 0 Then
                                    drNew("CatTree") = drNew("CatID").ToString & "-->" & sCatTree.Replace(">>", "\")
                                End If
                            Catch ex As Exception
                            End Try
                        End If

                        'pictures: one picture per slot, made into the 120x90 and the 500x375 files
                        FileIO.FileSystem.CreateDirectory(sPicPath & iNewID)
                        For iPic As Integer = 1 To 3
                            Dim sData As String = ""
                            If dt.Columns.Contains("PicData" & iPic & "b") Then sData = dr("PicData" & iPic & "b").ToString.Trim
                            If sData = "" And dt.Columns.Contains("PicData" & iPic) Then sData = dr("PicData" & iPic).ToString.Trim
                            If sData <> "" Then
                                Try
                                    Dim sImage As String
                                    If File.Exists(sData) Then
                                        sImage = sData
                                    Else
                                        sImage = GetImageForItem(sData, CStr(iPic))
                                    End If
                                    Dim b As New Aurigma.GraphicsMill.Bitmap()
                                    b.LoadThumbnail(sImage, 120, 90)
                                    b.Save(sPicPath & iNewID & "\" & iNewID & "_" & iPic & ".jpg")
                                    drNew("PicData" & iPic) = sPicPath & iNewID & "\" & iNewID & "_" & iPic & ".jpg"
                                    b.LoadThumbnail(sImage, 500, 375)
                                    b.Save(sPicPath & iNewID & "\" & iNewID & "_" & iPic & "b.jpg")
                                    drNew("PicData" & iPic & "b") = sPicPath & iNewID & "\" & iNewID & "_" & iPic & "b.jpg"
                                    b.Dispose()
                                Catch ex As Exception
                                    ' A picture that cannot be read is left out.
                                End Try
                            End If
                        Next

                        AddImportedDetail(dsDetails.Tables(0), iNewID, dr)
                        dsDetails.WriteXml(sDetailsPath, XmlWriteMode.WriteSchema)
                        IsWritingToFile = False

                        iDone += 1
                        ReportImportProgress(iDone, iTotal)
                    Next
                End If
            Next
            ImportComplete = True
        Catch ex As ThreadAbortException
            ImportComplete = True
        Catch ex As Exception
            sMessage = ex.Message
        Finally
            IsWritingToFile = False
            FolderInUse = False
        End Try
        ' Not reached after a cancel: DoCancelImport then refreshes the grid itself.
        FinishImport(sMessage)
    End Sub

    ''' <summary>
    ''' Import thread for an Express Lister 2.0 file (started by ExpressListerVer20ToolStripMenuItem):
    ''' the DataSet XML with schema that ExportItemsXML and BackupEntireDB write. Every item table
    ''' (one with a Title column) is added to TargetImportTable under new ItemIDs, with the
    ''' description from Detail and copies of the pictures; the postage details and list-till-sold
    ''' rows of a backup follow their items. Pictures whose files are missing are recorded with
    ''' AddMissingImg before the waiting form closes, so the handler can show them.
    ''' </summary>
    Public Sub ImportFromEL2()
        Dim sFile As String = OpenFileDialog1.FileName
        Dim sUser As String = MyLogin.GetUserName
        Dim sDetailsPath As String = Application.StartupPath & "\UserDat\" & sUser & "\Details.xml"
        Dim sPicPath As String = Application.StartupPath & "\UserDat\" & sUser & "\Pics\"
        Dim dsImport As New DataSet
        Dim dsDetails As New DataSet
        Dim htNewIDs As New Hashtable
        Dim dt As DataTable
        Dim dr As DataRow
        Dim drNew As DataRow
        Dim iTotal As Integer = 0
        Dim iDone As Integer = 0
        Dim iNewID As Integer
        Dim sPic As String
        Dim sMissing As String
        Dim sMessage As String = "Import complete!"

        InitMissingImg()
        Thread.Sleep(100)
        Try
            ImportComplete = False
            dsImport.ReadXml(sFile, XmlReadMode.ReadSchema)
            dsDetails.ReadXml(sDetailsPath, XmlReadMode.ReadSchema)
            Dim dtTarget As DataTable = im.GetItemMan.Tables(TargetImportTable)

            For Each dt In dsImport.Tables
                If dt.Columns.Contains("Title") Then iTotal += dt.Rows.Count
            Next

            For Each dt In dsImport.Tables
                If dt.Columns.Contains("Title") Then
                    For Each dr In dt.Rows
                        IsWritingToFile = True
                        iNewID = ItemID
                        AutoGenerateID()
                        htNewIDs(dr("ItemID").ToString) = iNewID
                        drNew = AddImportedRow(dr, dtTarget, iNewID, False)

                        'pictures
                        sMissing = ""
                        FileIO.FileSystem.CreateDirectory(sPicPath & iNewID)
                        For Each sSuffix As String In New String() {"1", "1b", "2", "2b", "3", "3b"}
                            sPic = ""
                            If dt.Columns.Contains("PicData" & sSuffix) Then sPic = dr("PicData" & sSuffix).ToString
                            If sPic = "" Then
                                drNew("PicData" & sSuffix) = ""
                            ElseIf File.Exists(sPic) Then
                                File.Copy(sPic, sPicPath & iNewID & "\" & iNewID & "_" & sSuffix & ".jpg", True)
                                drNew("PicData" & sSuffix) = sPicPath & iNewID & "\" & iNewID & "_" & sSuffix & ".jpg"
                            Else
                                drNew("PicData" & sSuffix) = ""
                                If sMissing <> "" Then sMissing &= ", "
                                sMissing &= Path.GetFileName(sPic)
                            End If
                        Next
                        If sMissing <> "" Then
                            AddMissingImg(CStr(iNewID), drNew("Title").ToString, "Image not found: " & sMissing)
                        End If

                        AddImportedDetail(dsDetails.Tables(0), iNewID, dr)
                        dsDetails.WriteXml(sDetailsPath, XmlWriteMode.WriteSchema)
                        IsWritingToFile = False

                        iDone += 1
                        ReportImportProgress(iDone, iTotal)
                    Next
                End If
            Next

            'postage details and list-till-sold flags of the imported items (backup files)
            Dim dtPostage As DataTable = im.GetItemMan.Tables("tbl_ItemDetails_" & sUser)
            Dim dtTillSold As DataTable = im.GetItemMan.Tables("tbl_ListTillSold_" & sUser)
            For Each dt In dsImport.Tables
                If dt.Columns.Contains("Weight") And Not dtPostage Is Nothing Then
                    For Each dr In dt.Rows
                        If htNewIDs.ContainsKey(dr("ItemID").ToString) Then
                            drNew = dtPostage.NewRow
                            For Each dc As DataColumn In dtPostage.Columns
                                If dt.Columns.Contains(dc.ColumnName) Then drNew(dc.ColumnName) = dr(dc.ColumnName)
                            Next
                            drNew("ItemID") = htNewIDs(dr("ItemID").ToString)
                            dtPostage.Rows.Add(drNew)
                        End If
                    Next
                ElseIf dt.TableName.StartsWith("tbl_ListTillSold") And Not dtTillSold Is Nothing Then
                    For Each dr In dt.Rows
                        If htNewIDs.ContainsKey(dr("ItemID").ToString) Then
                            drNew = dtTillSold.NewRow
                            drNew("ItemID") = htNewIDs(dr("ItemID").ToString)
                            dtTillSold.Rows.Add(drNew)
                        End If
                    Next
                End If
            Next
            ImportComplete = True
        Catch ex As ThreadAbortException
            ImportComplete = True
        Catch ex As Exception
            sMessage = ex.Message
        Finally
            IsWritingToFile = False
            FolderInUse = False
        End Try
        ' Not reached after a cancel: DoCancelImport then refreshes the grid itself.
        FinishImport(sMessage)
    End Sub

    ''' <summary>
    ''' Adds a row for iNewID to dtTarget (item defaults from a new Item, seller = this user) and
    ''' fills it from drSource column by column. Empty, missing and unconvertible values keep the
    ''' default; ItemID, Seller, Detail and the picture columns are left to the caller. With bEL1
    ''' the older column names stand in for the current ones.
    ''' </summary>
    Private Function AddImportedRow(ByVal drSource As DataRow, ByVal dtTarget As DataTable, ByVal iNewID As Integer, ByVal bEL1 As Boolean) As DataRow
        Dim aItem As New Item
        aItem.ItemID = iNewID
        aItem.Seller = MyLogin.GetUserName
        im.AddItemToTable(aItem, dtTarget.TableName)
        Dim drNew As DataRow = dtTarget.Select("ItemID = " & iNewID)(0)
        Dim sSourceCol As String
        Dim oValue As Object

        For Each dc As DataColumn In dtTarget.Columns
            Select Case dc.ColumnName.ToLower
                Case "itemid", "seller", "detail", "picdata1", "picdata1b", "picdata2", "picdata2b", "picdata3", "picdata3b"
                    Continue For
            End Select
            sSourceCol = dc.ColumnName
            If bEL1 And Not drSource.Table.Columns.Contains(sSourceCol) Then
                Select Case dc.ColumnName.ToLower
                    Case "payinst" : sSourceCol = "PayInstruction"
                    Case "postinst" : sSourceCol = "PostInstruction"
                    Case "extendtime" : sSourceCol = "Extime"
                    Case "catid" : sSourceCol = "CatNum"
                End Select
            End If
            If drSource.Table.Columns.Contains(sSourceCol) Then
                oValue = drSource(sSourceCol)
                If Not IsDBNull(oValue) Then
                    If Not (TypeOf oValue Is String AndAlso CStr(oValue) = "" AndAlso Not dc.DataType Is GetType(String)) Then
                        Try
                            drNew(dc.ColumnName) = oValue
                        Catch ex As Exception
                            ' A value of the wrong type keeps the default.
                        End Try
                    End If
                End If
            End If
        Next
        drNew("Detail") = ""
        Return drNew
    End Function

    ''' <summary>
    ''' Adds the description of drSource (its Detail column, "" without one) to dtDetail under
    ''' iNewID.
    ''' </summary>
    Private Sub AddImportedDetail(ByVal dtDetail As DataTable, ByVal iNewID As Integer, ByVal drSource As DataRow)
        Dim drDetail As DataRow = dtDetail.NewRow
        drDetail("ItemID") = iNewID
        If drSource.Table.Columns.Contains("Detail") Then
            drDetail("Detail") = drSource("Detail").ToString.Trim
        Else
            drDetail("Detail") = ""
        End If
        dtDetail.Rows.Add(drDetail)
    End Sub

    Private Sub ReportImportProgress(ByVal iDone As Integer, ByVal iTotal As Integer)
        Try
            If lblStatus.InvokeRequired Then
                Me.Invoke(New UpdateImportLabel(AddressOf DoUpdateImportLable), "Imported ", iDone, iTotal)
            Else
                lblStatus.Invoke(New UpdateImportLabel(AddressOf DoUpdateImportLable), "Imported ", iDone, iTotal)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Ends an import thread as RetrieveItems does: closes the waiting form, tells the user, and
    ''' shows the import folder in the grid.
    ''' </summary>
    Private Sub FinishImport(ByVal sMessage As String)
        Try
            ' The waiting form is shown right after the thread starts; a very short import waits
            ' for it so that it can be closed.
            Dim iWait As Integer = 0
            Do While (frmWaitingImport Is Nothing OrElse frmWaitingImport.IsDisposed OrElse Not frmWaitingImport.IsHandleCreated) And iWait < 100
                Thread.Sleep(50)
                iWait += 1
            Loop
            If frmWaitingImport.InvokeRequired Then
                Me.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
            Else
                frmWaitingImport.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
            End If
        Catch ex As Exception

        End Try

        RecordActivity(sMessage)
        MsgBox(sMessage, MsgBoxStyle.Information, "Express Lister")

        ShowImportTarget()
    End Sub

    ''' <summary>
    ''' Shows the import or download folder (TargetImportTable) in the grid, from any thread.
    ''' </summary>
    Private Sub ShowImportTarget()
        Try
            If Me.dgOverView.InvokeRequired Then
                Me.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
            Else
                dgOverView.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
            End If

            MapDataTable(im.GetItemMan.Tables(TargetImportTable))

            If Me.dgOverView.InvokeRequired Then
                Me.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), Me.cMappedTable)
                Me.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
            Else
                dgOverView.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), Me.cMappedTable)
                dgOverView.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Starts an empty list of items whose pictures could not be imported (read by
    ''' frmMissingImage.ShowMissingImage: ItemID, Title, Reason).
    ''' </summary>
    Public Sub InitMissingImg()
        dtMissingImg = New DataTable("MissingImgItems")
        dtMissingImg.Columns.Add(New DataColumn("ItemID", Type.GetType("System.Int32")))
        dtMissingImg.Columns.Add(New DataColumn("Title", Type.GetType("System.String")))
        dtMissingImg.Columns.Add(New DataColumn("Reason", Type.GetType("System.String")))
    End Sub

    Public Sub AddMissingImg(ByVal sItemID As String, ByVal sTitle As String, ByVal sReason As String)
        If dtMissingImg Is Nothing Then InitMissingImg()
        Dim dr As DataRow = dtMissingImg.NewRow
        dr("ItemID") = CInt(sItemID)
        dr("Title") = sTitle
        dr("Reason") = sReason
        dtMissingImg.Rows.Add(dr)
    End Sub

#End Region

#Region "Download Waiting Form"

    ''' <summary>
    ''' The modal form shown while the category update (AutoUpdate_CheckCatVer2) runs; the thread
    ''' writes to lblStatus and closes it through DoDisposeWaitingDownloadForm, and it ends once
    ''' DownloadComplete is True. Cancel goes through DoCancelDownload.
    ''' </summary>
    Sub WaitingForm()
        Try

            frmWaiting = New Form()

            Dim pb As New ProgressBar()
            lblStatus = New Label()
            Me.btnCancelDownload = New Button()
            Me.btnCancelDownload.Text = "Cancel"
            lblStatus.Text = "Checking for updates... Please wait"

            ' Set properties of form
            frmWaiting.Width = 300
            frmWaiting.Height = 150
            frmWaiting.StartPosition = FormStartPosition.CenterScreen
            frmWaiting.Cursor = Cursors.WaitCursor

            frmWaiting.Text = "Updating... Please wait"
            frmWaiting.MinimizeBox = False
            frmWaiting.MaximizeBox = False
            frmWaiting.ControlBox = False
            frmWaiting.FormBorderStyle = FormBorderStyle.FixedDialog

            frmWaiting.Controls.Add(lblStatus)
            frmWaiting.Controls.Add(pb)
            frmWaiting.Controls.Add(Me.btnCancelDownload)

            lblStatus.Top = frmWaiting.Top + 20
            lblStatus.Left = frmWaiting.Left + 10
            lblStatus.Width = 270

            pb.Width = 270
            pb.Top = lblStatus.Top + lblStatus.Height
            pb.Left = frmWaiting.Left + 10
            pb.Value = 10
            pb.Style = ProgressBarStyle.Marquee

            Me.btnCancelDownload.Top = pb.Top + pb.Height + 10
            Me.btnCancelDownload.Left = CInt((frmWaiting.Width - Me.btnCancelDownload.Width) / 2)
            Me.btnCancelDownload.Cursor = Cursors.Default

            AddHandler Me.btnCancelDownload.Click, AddressOf btnCancelDownload_Click
            AddHandler frmWaiting.FormClosing, New FormClosingEventHandler(AddressOf frmWaiting_FormClosing)

            ' The check sets DownloadComplete on every path, failures included; the dialog ends then.
            Dim tmrComplete As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler tmrComplete.Tick, Sub()
                                             If DownloadComplete Then
                                                 tmrComplete.Dispose()
                                                 CloseWaitingDownloadForm()
                                             End If
                                         End Sub
            tmrComplete.Start()

            If frmWaiting.Visible = False Then
                frmWaiting.ShowDialog(Me)
                ' The thread ends the dialog with Dispose, not Close; Mono then leaves its owner
                ' disabled, where Windows enables it again when the modal loop ends.
                Me.Enabled = True
            End If
            DownloadComplete = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnCancelDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Me.btnCancelDownload.InvokeRequired Then
                Me.Invoke(New CancelDownload(AddressOf Me.DoCancelDownload))
            Else
                Me.btnCancelDownload.Invoke(New CancelDownload(AddressOf Me.DoCancelDownload))
            End If
        Catch thdEx As ThreadAbortException
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Export"

    ''' <summary>
    ''' Writes all rows, or the selected rows, of the folder the grid shows to sPath through
    ''' ExportItemsXML, each with its description from Details.xml in Detail.
    ''' </summary>
    Public Sub ExportItemsToXML(ByVal all As Boolean, ByVal sPath As String)
        Try
            If dgOverView.DataSource Is Nothing Then Exit Sub
            Dim dtSource As DataTable = im.GetItemMan.Tables(dgOverView.DataSource.ToString)
            If dtSource Is Nothing Then Exit Sub

            ' A copy is written, so the Detail column of the item tables stays as it is.
            Dim ds As New DataSet("Items")
            Dim dtExport As DataTable = dtSource.Clone
            ds.Tables.Add(dtExport)
            For Each dr As DataRow In GetRowsToExport(dtSource, all)
                dtExport.ImportRow(dr)
            Next

            Dim DetailFile As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName() & "\Details.xml"
            Dim dsDetails As New DataSet
            dsDetails.ReadXml(DetailFile, XmlReadMode.ReadSchema)
            If dtExport.Columns.Contains("Detail") Then
                For Each dr As DataRow In dtExport.Rows
                    dr("Detail") = DetailOf(dsDetails.Tables(0), dr("ItemID"))
                Next
            End If

            ExportItemsXML(ds, sPath)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' The rows of dtSource to export: all of them, or those of the selected grid rows in the
    ''' order the grid shows them.
    ''' </summary>
    Private Function GetRowsToExport(ByVal dtSource As DataTable, ByVal all As Boolean) As ArrayList
        Dim alRows As New ArrayList
        If all Then
            For Each dr As DataRow In dtSource.Rows
                alRows.Add(dr)
            Next
        Else
            For Each r As DataGridViewRow In dgOverView.Rows
                If r.Selected Then
                    For Each dr As DataRow In dtSource.Select("ItemID = " & CStr(r.Cells("ItemID").Value))
                        alRows.Add(dr)
                    Next
                End If
            Next
        End If
        Return alRows
    End Function

    ''' <summary>
    ''' The description dtDetail (the table of Details.xml) holds for the item: the Detail of the
    ''' first row with its ItemID, "" when there is none.
    ''' </summary>
    Private Function DetailOf(ByVal dtDetail As DataTable, ByVal oItemID As Object) As Object
        Dim drFound() As DataRow = dtDetail.Select("ItemID = " & oItemID)
        If drFound.Length > 0 Then Return drFound(0)("Detail")
        Return ""
    End Function

    ''' <summary>
    ''' The value of one frmExportCSV field for an item row: sDetail is its description, drPostage
    ''' its postage details row (Nothing without one), sVShopCat its vShop category.
    ''' </summary>
    Private Function GetCSVValue(ByVal sField As String, ByVal dr As DataRow, ByVal sDetail As String, ByVal drPostage As DataRow, ByVal sVShopCat As String) As String
        Select Case sField
            Case "Selling Format" : Return dr("SellingFormat").ToString
            Case "Title" : Return dr("Title").ToString
            Case "Subtitle" : Return dr("SubTitle").ToString
            Case "Bnew" : Return dr("Bnew").ToString
            Case "Start Price" : Return dr("StartPrice").ToString
            Case "BuyNow Price" : Return dr("BuyNow").ToString
            Case "Bid Increment" : Return dr("BidIncre").ToString
            Case "Category" : Return dr("CatTree").ToString
            Case "vShop Category" : Return sVShopCat
            Case "Quantity" : Return dr("Quantity").ToString
            Case "Description" : Return sDetail
            Case "Duration" : Return dr("Duration").ToString
            Case "Show Highlight Feature" : Return dr("ShowHighlight").ToString
            Case "Show EndTime" : Return dr("ShowEndTime").ToString
            Case "Show Frontpage Feature" : Return dr("ShowF1").ToString
            Case "Show Special Category Feature" : Return dr("ShowF2").ToString
            Case "Show Bold Feature" : Return dr("ShowF3").ToString
            Case "AutoResell" : Return dr("AutoResell").ToString
            Case "AutoRelist" : Return dr("AutoRelist").ToString
            Case "ExTime" : Return dr("ExtendTime").ToString
            Case "Accept PayPal" : Return HasListEntry(dr("PayMethod").ToString, "PayPal")
            Case "Accept Paymate" : Return HasListEntry(dr("PayMethod").ToString, "Paymate")
            Case "Accept Bank Deposit" : Return HasListEntry(dr("PayMethod").ToString, "Bank Deposit")
            Case "Accept Money Order" : Return HasListEntry(dr("PayMethod").ToString, "Money Order")
            Case "Accept C.O.D" : Return HasListEntry(dr("PayMethod").ToString, "COD")
            Case "Accept CC" : Return HasListEntry(dr("PayMethod").ToString, "Credit Card")
            Case "Accept Personal Cheque" : Return HasListEntry(dr("PayMethod").ToString, "Personal Cheque")
            Case "Accept Bank Cheque" : Return HasListEntry(dr("PayMethod").ToString, "Bank Cheque")
            Case "Accept Escrow" : Return HasListEntry(dr("PayMethod").ToString, "Escrow")
            Case "Accept Cash" : Return HasListEntry(dr("PayMethod").ToString, "Cash")
            Case "Accept Other" : Return HasListEntry(dr("PayMethod").ToString, "Other")
            Case "Payment Instructions" : Return dr("PayInst").ToString
            Case "ShippingTo-Worldwide" : Return HasListEntry(dr("PostLoc").ToString, "Worldwide")
            Case "ShippingTo-Nationwide" : Return HasListEntry(dr("PostLoc").ToString, "National")
            Case "ShippingTo-Statewide" : Return HasListEntry(dr("PostLoc").ToString, "Statewide")
            Case "ShippingTo-Local Pickup" : Return HasListEntry(dr("PostLoc").ToString, "Local-pickup")
            Case "Postage Instructions" : Return dr("PostInst").ToString
            Case "Postage Fee" : Return dr("Postage").ToString
            Case "PicCount" : Return dr("PicCount").ToString
            Case "PicLoc" : Return dr("PicLoc").ToString
        End Select
        ' "Item-Weight", "Item-OfferAPRegular", "Item-PostToACT" and so on: the postage details.
        If sField.StartsWith("Item-") Then
            If drPostage Is Nothing Then Return ""
            Return drPostage(sField.Substring(5).Replace("PostTo", "")).ToString
        End If
        Return ""
    End Function

    ''' <summary>
    ''' "Y" when sEntry is one of the comma-separated entries of sList (as PayMethod and PostLoc
    ''' are stored), else "N".
    ''' </summary>
    Private Function HasListEntry(ByVal sList As String, ByVal sEntry As String) As String
        For Each s As String In sList.Split(","c)
            If s.Trim = sEntry Then Return "Y"
        Next
        Return "N"
    End Function

    ''' <summary>
    ''' One CSV field: quoted, with quotes doubled.
    ''' </summary>
    Private Function CSVField(ByVal s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function

#End Region

#Region "Layout and Quick View"

    ''' <summary>
    ''' Lays out the three left panes (folder tree, lists, activity log) to fit the height: the
    ''' lists and the log keep their full heights while the tree keeps at least 100 pixels; below
    ''' that the log, then the lists, collapse to their header buttons. The Resize event also fires
    ''' during InitializeComponent, before the panes exist, and then nothing is done.
    ''' </summary>
    Public Sub AutoCollapse()
        Try
            If tvItemMan Is Nothing Or lvItemContainer Is Nothing Or lvActLog Is Nothing Then Exit Sub
            If btnIE Is Nothing Or btnIWU Is Nothing Or btnAL Is Nothing Then Exit Sub
            If Me.WindowState = FormWindowState.Minimized Then Exit Sub
            Dim pTree As Control = tvItemMan.Parent
            Dim pList As Control = lvItemContainer.Parent
            Dim pLog As Control = lvActLog.Parent
            If pTree Is Nothing Or pList Is Nothing Or pLog Is Nothing Then Exit Sub
            If pTree.Parent Is Nothing Then Exit Sub
            ' Only a change of height needs a new layout.
            If Me.Height = h And iListPaneHeight > 0 Then
                w = Me.Width
                Exit Sub
            End If

            If iListPaneHeight = 0 Then
                iListPaneHeight = Math.Max(pList.Height, btnIWU.Height)
                iLogPaneHeight = Math.Max(pLog.Height, btnAL.Height)
            End If

            ' The height the three panes share: the container less the splitters beside them.
            Dim iAvail As Integer = pTree.Parent.ClientSize.Height
            For Each c As Control In pTree.Parent.Controls
                If TypeOf c Is Splitter And c.Visible Then iAvail -= c.Height
            Next

            Dim iMinTree As Integer = btnIE.Height + 100
            Dim iList As Integer = iListPaneHeight
            Dim iLog As Integer = iLogPaneHeight
            If iAvail - iList - iLog < iMinTree Then
                iLog = btnAL.Height
            End If
            If iAvail - iList - iLog < iMinTree Then
                iList = btnIWU.Height
            End If
            Dim iTree As Integer = Math.Max(iAvail - iList - iLog, btnIE.Height)

            ' A pane docked Fill takes the rest by itself.
            If pTree.Dock <> DockStyle.Fill Then pTree.Height = iTree
            If pList.Dock <> DockStyle.Fill Then pList.Height = iList
            If pLog.Dock <> DockStyle.Fill Then pLog.Height = iLog

            w = Me.Width
            h = Me.Height
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills frmQuickView with the selected items of the grid: title, prices, quantity, category,
    ''' pictures and description.
    ''' </summary>
    Public Sub DisplayItemsInQuickView()
        Try
            Dim dtView As New DataTable("QuickView")
            For Each sCol As String In New String() {"Title", "SubTitle", "StartPrice", "BuyNow", "Quantity", "CatTree", "Pic1", "Pic2", "Pic3", "Detail"}
                dtView.Columns.Add(New DataColumn(sCol, Type.GetType("System.String")))
            Next

            Dim dtSource As DataTable = Nothing
            If Not dgOverView.DataSource Is Nothing Then
                dtSource = im.GetItemMan.Tables(dgOverView.DataSource.ToString)
            End If
            If Not dtSource Is Nothing Then
                Dim dsDetails As New DataSet
                dsDetails.ReadXml(Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml", XmlReadMode.ReadSchema)
                For Each dr As DataRow In GetRowsToExport(dtSource, False)
                    Dim drView As DataRow = dtView.NewRow
                    drView("Title") = dr("Title").ToString
                    drView("SubTitle") = dr("SubTitle").ToString
                    drView("StartPrice") = Format(If(IsDBNull(dr("StartPrice")), 0, dr("StartPrice")), "$0.00")
                    drView("BuyNow") = Format(If(IsDBNull(dr("BuyNow")), 0, dr("BuyNow")), "$0.00")
                    drView("Quantity") = dr("Quantity").ToString
                    drView("CatTree") = dr("CatTree").ToString
                    ' The large picture where there is one, else the thumbnail.
                    For iPic As Integer = 1 To 3
                        If File.Exists(dr("PicData" & iPic & "b").ToString) Then
                            drView("Pic" & iPic) = dr("PicData" & iPic & "b").ToString
                        Else
                            drView("Pic" & iPic) = dr("PicData" & iPic).ToString
                        End If
                    Next
                    drView("Detail") = DetailOf(dsDetails.Tables(0), dr("ItemID")).ToString
                    dtView.Rows.Add(drView)
                Next
            End If

            frmQuickView.ShowItems(dtView)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

#End Region

End Class
