' Builds and tears down the modal waiting dialogs for upload and import, and moves every change to
' the main form's controls onto the thread that owns them. Worker threads call the Do… methods,
' which pass a delegate to Invoke so that the matching plain method (a control toggle, grid
' rebind, label text or dispose) runs on the owning thread while the caller waits for it to
' finish. The lblStatus field is shared: each dialog builder replaces it, so label updates go to
' the label of whichever waiting form was built last. Cancelling ends a dialog by disposing it,
' aborts the worker held in thd or thdUpload, then resets the grid and the controls.
' IsWritingToFile decides whether a download or import may be cancelled at all.
Imports System.Threading
Imports System.Windows.Forms
Imports ExpressLister.ItemManager
Imports ExpressLister.GlobalVariables
Imports ExpressLister.InventoryManager
Imports Microsoft.Win32
Imports TreeViewDataAccess

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clicks arrive on the thread that owns the button, which is the upload dialog's thread; there
    ''' InvokeRequired is False, so the button's own Invoke runs DoCancelUpload synchronously on
    ''' that thread. All exceptions, a thread abort included, are swallowed.
    ''' </summary>
    Private Sub btnCancelUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Me.btnCancelUpload.InvokeRequired Then
                Me.Invoke(New CancelUpload(AddressOf Me.DoCancelUpload))
            Else
                Me.btnCancelUpload.Invoke(New CancelUpload(AddressOf Me.DoCancelUpload))
            End If
        Catch thdEx As ThreadAbortException
        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The button does nothing while IsWritingToFile is True, so an import cannot be stopped
    ''' mid-write; otherwise DoCancelImport runs on the button's thread. All exceptions are
    ''' swallowed.
    ''' </summary>
    Private Sub btnCancelImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If IsWritingToFile = False Then
                If Me.btnCancelImport.InvokeRequired Then
                    Me.Invoke(New CancelImport(AddressOf Me.DoCancelImport))
                Else
                    Me.btnCancelImport.Invoke(New CancelImport(AddressOf Me.DoCancelImport))
                End If
            End If
        Catch thdEx As ThreadAbortException
        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Refuses every close request, so the import dialog, which also has no control box, ends only
    ''' when CloseWaitingImportForm disposes it.
    ''' </summary>
    Private Sub frmWaitingImport_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            e.Cancel = True
        Catch thdEx As ThreadAbortException
        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Any attempt to close the upload dialog becomes a full upload cancel; the close itself is not
    ''' refused here.
    ''' </summary>
    Private Sub frmWaitingUpload_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            If Me.frmWaitingUpload.InvokeRequired = True Then
                Me.Invoke(New CancelUpload(AddressOf Me.DoCancelUpload))
            Else
                Me.frmWaitingUpload.Invoke(New CancelUpload(AddressOf Me.DoCancelUpload))
            End If
        Catch thdEx As ThreadAbortException
        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Acts only while IsWritingToFile is True: the close is refused and DoCancelDownload is
    ''' called, which then skips its abort branch (that branch needs the flag False) and only starts
    ''' the DisableControls3 update from its Finally.
    ''' </summary>
    Private Sub frmWaiting_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Try
            If IsWritingToFile = True Then
                If Me.frmWaiting.InvokeRequired = True Then
                    Me.Invoke(New CancelDownload(AddressOf Me.DoCancelDownload))
                Else
                    Me.frmWaiting.Invoke(New CancelDownload(AddressOf Me.DoCancelDownload))
                End If
                e.Cancel = True
            End If
        Catch thdEx As ThreadAbortException
            Exit Sub
        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' The thread that calls this owns the dialog, its label and its cancel button, and stays
    ''' blocked in ShowDialog until CloseWaitingUploadForm disposes the form.
    ''' </summary>
    Sub UploadWaitingForm()
        Try

            frmWaitingUpload = New Form()

            Dim pb As New ProgressBar()
            ' lblStatus is a shared field, so building this dialog redirects every later
            ' DoUpdateLabel and DoUpdateUploadLabel to this label.
            lblStatus = New Label()
            Me.btnCancelUpload = New Button()
            Me.btnCancelUpload.Text = "Cancel"
            lblStatus.Text = "Initializing data... Please wait"

            ' Set properties of form
            frmWaitingUpload.Width = 300
            frmWaitingUpload.Height = 150
            frmWaitingUpload.StartPosition = FormStartPosition.CenterScreen
            ' The dialog is shown without an owner, so TopMost is what keeps it above the main
            ' form.
            frmWaitingUpload.TopMost = True
            frmWaitingUpload.Cursor = Cursors.WaitCursor

            frmWaitingUpload.Text = "Uploading... Please wait"
            frmWaitingUpload.MinimizeBox = False
            frmWaitingUpload.MaximizeBox = False
            ' With no control box there is no close button; the user cancels through
            ' btnCancelUpload.
            frmWaitingUpload.ControlBox = False

            frmWaitingUpload.Controls.Add(lblStatus)
            frmWaitingUpload.Controls.Add(pb)
            frmWaitingUpload.Controls.Add(Me.btnCancelUpload)

            ' The form is not shown yet, so its Top and Left are read before CenterScreen
            ' positions it, and the controls are offset from those values.
            lblStatus.Top = frmWaitingUpload.Top + 20
            lblStatus.Left = frmWaitingUpload.Left + 10
            lblStatus.Width = 270

            pb.Width = 270
            pb.Top = lblStatus.Top + lblStatus.Height
            pb.Left = frmWaitingUpload.Left + 10
            pb.Value = 10
            ' In Marquee style the bar animates continuously and the Value set above is not
            ' displayed.
            pb.Style = ProgressBarStyle.Marquee

            Me.btnCancelUpload.Top = pb.Top + pb.Height + 10
            ' Centres the button in the 300-pixel form width: with the default 75-pixel button,
            ' (300 - 75) / 2 = 112.5, which CInt rounds to even, giving 112.
            Me.btnCancelUpload.Left = CInt((frmWaitingUpload.Width - Me.btnCancelUpload.Width) / 2)
            ' The button keeps a normal pointer while the rest of the form shows the wait cursor.
            Me.btnCancelUpload.Cursor = Cursors.Default

            AddHandler Me.btnCancelUpload.Click, AddressOf btnCancelUpload_Click
            AddHandler frmWaitingUpload.FormClosing, New FormClosingEventHandler(AddressOf frmWaitingUpload_FormClosing)

            If frmWaitingUpload.Visible = False Then
                frmWaitingUpload.ShowDialog()
            End If
            ' Runs only after ShowDialog returns, that is once the dialog has been disposed, so it
            ' can clear the flag after the cancel path has already set it True.
            UploadComplete = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the import dialog like the upload one, except that it is not TopMost, has a fixed
    ''' dialog border and is owned by the main form; the calling thread blocks in ShowDialog until
    ''' CloseWaitingImportForm disposes it.
    ''' </summary>
    Sub ImportWaitingForm()
        Try

            frmWaitingImport = New Form()

            Dim pb As New ProgressBar()
            lblStatus = New Label()
            Me.btnCancelImport = New Button()
            Me.btnCancelImport.Text = "Cancel"
            lblStatus.Text = "Importing... Please wait"

            ' Set properties of form
            frmWaitingImport.Width = 300
            frmWaitingImport.Height = 150
            frmWaitingImport.StartPosition = FormStartPosition.CenterScreen
            frmWaitingImport.Cursor = Cursors.WaitCursor

            frmWaitingImport.Text = "Importing... Please wait"
            frmWaitingImport.MinimizeBox = False
            frmWaitingImport.MaximizeBox = False
            frmWaitingImport.ControlBox = False

            frmWaitingImport.FormBorderStyle = FormBorderStyle.FixedDialog

            frmWaitingImport.Controls.Add(lblStatus)
            frmWaitingImport.Controls.Add(pb)
            frmWaitingImport.Controls.Add(Me.btnCancelImport)

            lblStatus.Top = frmWaitingImport.Top + 20
            lblStatus.Left = frmWaitingImport.Left + 10
            lblStatus.Width = 270

            pb.Width = 270
            pb.Top = lblStatus.Top + lblStatus.Height
            pb.Left = frmWaitingImport.Left + 10
            pb.Value = 10
            pb.Style = ProgressBarStyle.Marquee

            Me.btnCancelImport.Top = pb.Top + pb.Height + 10
            Me.btnCancelImport.Left = CInt((frmWaitingImport.Width - Me.btnCancelImport.Width) / 2)
            Me.btnCancelImport.Cursor = Cursors.Default

            AddHandler Me.btnCancelImport.Click, AddressOf btnCancelImport_Click
            AddHandler frmWaitingImport.FormClosing, New FormClosingEventHandler(AddressOf frmWaitingImport_FormClosing)

            If frmWaitingImport.Visible = False Then
                ' Owned by the main form, unlike the upload dialog. The dialog ends by Dispose,
                ' without a close; Mono then leaves the forms it disabled disabled, so the main
                ' form gets back the state it had.
                Dim bEnabled As Boolean = Me.Enabled
                frmWaitingImport.ShowDialog(Me)
                Me.Enabled = bEnabled
            End If
            ImportComplete = False
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the menus, toolbars, tree, lists and grid to value, while the three upload toolbar
    ''' buttons (tsbUpload, ToolStripDropDownButton1, tsbActivationType) take the opposite state;
    ''' with True the views are enabled and those three disabled. Me.Enabled is set last, so with
    ''' False the whole form stops taking input.
    ''' </summary>
    Sub DisableControls2(ByVal value As Boolean)
        FileToolStripMenuItem.Enabled = value
        NewItemToolStripMenuItem.Enabled = value
        ChangeLoginToolStripMenuItem.Enabled = value
        ExitToolStripMenuItem.Enabled = value
        EditToolStripMenuItem.Enabled = value
        ImportItemsToolStripMenuItem.Enabled = value
        FromEBayToolStripMenuItem.Enabled = value
        FromTorviVioToolStripMenuItem.Enabled = value
        ExportToolStripMenuItem.Enabled = value
        ToXMLFileToolStripMenuItem.Enabled = value
        TurnOffAutoUpdateToolStripMenuItem.Enabled = value
        HelpToolStripMenuItem.Enabled = value
        HowDoIToolStripMenuItem.Enabled = value
        AboutToolStripMenuItem.Enabled = value

        MenuStrip1.Enabled = value
        ToolStrip1.Enabled = value
        tvItemMan.Enabled = value
        lvItemContainer.Enabled = value
        lvActLog.Enabled = value
        ToolStrip2.Enabled = value
        dgOverView.Enabled = value
        tsbUpload.Enabled = Not value
        ToolStripDropDownButton1.Enabled = Not value
        tsbActivationType.Enabled = Not value
        btnAddToUpload.Enabled = value
        ToolsToolStripMenuItem.Enabled = value
        Me.Enabled = value
    End Sub

    ''' <summary>
    ''' Like DisableControls2, but the upload toolbar buttons follow value and only btnAddToUpload
    ''' is inverted; ToolsToolStripMenuItem is left untouched. With True everything is enabled
    ''' except btnAddToUpload.
    ''' </summary>
    Sub DisableControls22(ByVal value As Boolean)
        FileToolStripMenuItem.Enabled = value
        NewItemToolStripMenuItem.Enabled = value
        ChangeLoginToolStripMenuItem.Enabled = value
        ExitToolStripMenuItem.Enabled = value
        EditToolStripMenuItem.Enabled = value
        ImportItemsToolStripMenuItem.Enabled = value
        FromEBayToolStripMenuItem.Enabled = value
        FromTorviVioToolStripMenuItem.Enabled = value
        ExportToolStripMenuItem.Enabled = value
        ToXMLFileToolStripMenuItem.Enabled = value
        TurnOffAutoUpdateToolStripMenuItem.Enabled = value
        HelpToolStripMenuItem.Enabled = value
        HowDoIToolStripMenuItem.Enabled = value
        AboutToolStripMenuItem.Enabled = value

        MenuStrip1.Enabled = value
        ToolStrip1.Enabled = value
        tvItemMan.Enabled = value
        lvItemContainer.Enabled = value
        lvActLog.Enabled = value
        ToolStrip2.Enabled = value
        dgOverView.Enabled = value
        tsbUpload.Enabled = value
        ToolStripDropDownButton1.Enabled = value
        tsbActivationType.Enabled = value
        btnAddToUpload.Enabled = Not value
        Me.Enabled = value
    End Sub

    ''' <summary>
    ''' Leaves the File menu's login and exit entries and the Help menu usable, and disables item
    ''' creation, editing, import, export, the toolbars and every view; the Tools menu, the upload
    ''' buttons and the form's own Enabled are left as they were. Any error is shown in a message
    ''' box.
    ''' </summary>
    Sub DisableControls3()
        Try
            FileToolStripMenuItem.Enabled = True
            NewItemToolStripMenuItem.Enabled = False
            ChangeLoginToolStripMenuItem.Enabled = True
            ExitToolStripMenuItem.Enabled = True
            EditToolStripMenuItem.Enabled = False
            ImportItemsToolStripMenuItem.Enabled = False
            FromEBayToolStripMenuItem.Enabled = False
            FromTorviVioToolStripMenuItem.Enabled = False
            ExportToolStripMenuItem.Enabled = False
            ToXMLFileToolStripMenuItem.Enabled = False
            TurnOffAutoUpdateToolStripMenuItem.Enabled = False
            HelpToolStripMenuItem.Enabled = True
            HowDoIToolStripMenuItem.Enabled = True
            AboutToolStripMenuItem.Enabled = True

            MenuStrip1.Enabled = True
            ToolStrip1.Enabled = False
            tvItemMan.Enabled = False
            lvItemContainer.Enabled = False
            lvActLog.Enabled = False
            ToolStrip2.Enabled = False
            dgOverView.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub EnableUpload(ByVal value As Boolean)
        Me.tsbUpload.Enabled = value
    End Sub

    Sub ChangeDGVDataSource()
        ' Nothing unbinds the grid (a string is no list: the grid throws on ""), and the columns
        ' are cleared so that FormatDGVView does not add its columns a second time.
        Me.dgOverView.DataSource = Nothing
        Me.dgOverView.Columns.Clear()
        FormatDGVView()
    End Sub

    Sub ChangeDGVDataSource2(ByVal obj As DataTable)
        Me.dgOverView.DataSource = obj
    End Sub

    Sub AddActivity(ByVal lvItem As ListViewItem)
        Me.lvActLog.Items.Add(lvItem)
    End Sub

    ''' <summary>The activity log's list entry for a row of tbl_ActivityLog_: its date, action and ActID (tag).</summary>
    Function ActivityItem(ByVal dr As DataRow) As ListViewItem
        Dim lvItem As New ListViewItem(CStr(dr("OnDate")))
        lvItem.SubItems.Add(CStr(dr("Action")))
        lvItem.Tag = dr("ActID")
        Return lvItem
    End Function

    ''' <summary>
    ''' Records an activity: a row in the user's log table and its entry in the list, added
    ''' through UpdateActivity when a worker thread calls.
    ''' </summary>
    Sub RecordActivity(ByVal sAction As String)
        ' The counter is raised before the row is added, so each new row gets the next ID.
        MaxActID = MaxActID + 1
        ' Rows.Add fills columns by position, so the log table's first three columns must take the
        ' ID, the timestamp and the action in that order, matching the ActID, OnDate and Action
        ' columns that ActivityItem reads back. The row is added on the calling thread; only the
        ' list entry is moved to the UI thread.
        Dim dr As DataRow = im.GetItemMan.Tables("tbl_ActivityLog_" & MyLogin.GetUserName).Rows.Add(MaxActID, Now, sAction)
        Dim lvItem As ListViewItem = ActivityItem(dr)
        If Me.lvActLog.InvokeRequired Then
            Me.Invoke(New UpdateActivity(AddressOf AddActivity), lvItem)
        Else
            AddActivity(lvItem)
        End If
    End Sub

    ''' <summary>
    ''' Adds under the first root node, so the tree must already have one; Nodes(0) on an empty tree
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Sub AddTreeNode(ByVal NewNode As TreeNode)
        Me.tvItemMan.Nodes(0).Nodes.Add(NewNode)
        tvItemMan.SelectedNode = NewNode
    End Sub

    ''' <summary>
    ''' Invoke blocks the calling worker until DisableControls2(True) has run on the UI thread,
    ''' enabling the views and disabling the three upload toolbar buttons.
    ''' </summary>
    Sub DoUpdateControl11()
        Me.Invoke(New UpdateControl(AddressOf Me.DisableControls2), True)
    End Sub

    ''' <summary>
    ''' Same wait, but runs DisableControls22(True), which enables the upload buttons and disables
    ''' only btnAddToUpload.
    ''' </summary>
    Sub DoUpdateControl()
        Me.Invoke(New UpdateControl(AddressOf Me.DisableControls22), True)
    End Sub

    ''' <summary>
    ''' DisableControls2(False) disables the form and its views while setting the upload buttons
    ''' enabled.
    ''' </summary>
    Sub DoUpdateControl2()
        Me.Invoke(New UpdateControl(AddressOf Me.DisableControls2), False)
    End Sub

    ''' <summary>
    ''' The parameterless CancelDownload delegate type is reused here just to run DisableControls3.
    ''' </summary>
    Sub DoUpdateControl3()
        Me.Invoke(New CancelDownload(AddressOf Me.DisableControls3))
    End Sub

    ''' <summary>
    ''' Disables the upload toolbar button; DoUpdateUploadState2 enables it again.
    ''' </summary>
    Sub DoUpdateUploadState()
        Me.Invoke(New UpdateUploadState(AddressOf Me.EnableUpload), False)
    End Sub

    Sub DoUpdateUploadState2()
        Me.Invoke(New UpdateUploadState(AddressOf Me.EnableUpload), True)
    End Sub

    ''' <summary>
    ''' Both branches run ChangeDGVDataSource synchronously on the grid's thread: Me.Invoke from
    ''' another thread, and otherwise the grid's own Invoke, which on the owning thread runs the
    ''' delegate directly. The methods below use the same pattern.
    ''' </summary>
    Sub DoUpdateDGV()
        If Me.dgOverView.InvokeRequired Then
            Me.Invoke(New UpdateDGV(AddressOf Me.ChangeDGVDataSource))
        Else
            Me.dgOverView.Invoke(New UpdateDGV(AddressOf Me.ChangeDGVDataSource))
        End If
    End Sub

    ''' <summary>
    ''' A Nothing table unbinds the grid.
    ''' </summary>
    Sub DoUpdateDGV2(ByVal obj As DataTable)
        If Me.dgOverView.InvokeRequired Then
            Me.Invoke(New UpdateDGV2(AddressOf Me.ChangeDGVDataSource2), obj)
        Else
            Me.dgOverView.Invoke(New UpdateDGV2(AddressOf Me.ChangeDGVDataSource2), obj)
        End If
    End Sub

    Sub DoFormatScheduleStartTime(ByVal strTableToFormat As String)
        If Me.dgOverView.InvokeRequired Then
            Me.Invoke(New FormatScheduleStartTime(AddressOf Me.DisplayScheduleStartTime), strTableToFormat)
        Else
            Me.dgOverView.Invoke(New FormatScheduleStartTime(AddressOf Me.DisplayScheduleStartTime), strTableToFormat)
        End If
    End Sub


    Sub DoUpdateHideCols()
        If Me.dgOverView.InvokeRequired Then
            Me.Invoke(New UpdateHideCols(AddressOf Me.HideCols))
        Else
            Me.dgOverView.Invoke(New UpdateHideCols(AddressOf Me.HideCols))
        End If
    End Sub

    ''' <summary>
    ''' Used by DoCancelUpload after cMappedTable is bound, instead of HideCols.
    ''' </summary>
    Sub DoUpdateHideColsMappedTable()
        If Me.dgOverView.InvokeRequired Then
            Me.Invoke(New UpdateHideCols(AddressOf Me.HideColsMappedTable))
        Else
            Me.dgOverView.Invoke(New UpdateHideCols(AddressOf Me.HideColsMappedTable))
        End If
    End Sub

    ''' <summary>
    ''' Disposes rather than closes, so the dialog ends without raising FormClosing. Errors from
    ''' Dispose are swallowed, and the field is not set to Nothing, so later calls still see the
    ''' disposed form.
    ''' </summary>
    Sub CloseWaitingDownloadForm()
        Try
            If frmWaiting Is Nothing Then
            Else
                frmWaiting.Dispose()
            End If
        Catch disEx As System.ObjectDisposedException
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' If frmWaiting is Nothing, reading InvokeRequired throws and the Catch ends the call quietly.
    ''' </summary>
    Sub DoDisposeWaitingDownloadForm()
        Try
            If Me.frmWaiting.InvokeRequired Then
                Me.Invoke(New DisposeWaitingDownloadForm(AddressOf Me.CloseWaitingDownloadForm))
            Else
                Me.frmWaiting.Invoke(New DisposeWaitingDownloadForm(AddressOf Me.CloseWaitingDownloadForm))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Sub CloseWaitingUploadForm()
        Try
            If frmWaitingUpload Is Nothing Then
            Else
                frmWaitingUpload.Dispose()
            End If
        Catch disEx As System.ObjectDisposedException
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' From another thread the dialog's Invoke blocks until the dialog's thread has disposed it; a
    ''' Nothing field is caught as in DoDisposeWaitingDownloadForm.
    ''' </summary>
    Sub DoDisposeWaitingUploadForm()
        Try
            ' The upload dialog runs on its own thread (UploadWaitingForm on thdWaitingUpload), so
            ' it is disposed on that thread, not on the main form's.
            If Me.frmWaitingUpload.InvokeRequired Then
                Me.frmWaitingUpload.Invoke(New DisposeWaitingUploadForm(AddressOf Me.CloseWaitingUploadForm))
            Else
                Me.frmWaitingUpload.Invoke(New DisposeWaitingUploadForm(AddressOf Me.CloseWaitingUploadForm))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Sub CloseWaitingImportForm()
        Try
            If frmWaitingImport Is Nothing Then
            Else
                ' The import dialog refuses every close in its FormClosing handler, so Dispose is
                ' how it ends; as with the other dialogs, the field keeps the disposed form.
                frmWaitingImport.Dispose()
            End If
        Catch disEx As System.ObjectDisposedException
        Catch ex As Exception

        End Try
    End Sub

    Sub DoDisposeWaitingImportForm()
        ' Activates the main form before its owned dialog is disposed; this call sits outside the
        ' Try, so an error here reaches the caller.
        Me.Select()

        Try
            If Me.frmWaitingImport.InvokeRequired Then
                Me.Invoke(New DisposeWaitingImportForm(AddressOf Me.CloseWaitingImportForm))
            Else
                Me.frmWaitingImport.Invoke(New DisposeWaitingImportForm(AddressOf Me.CloseWaitingImportForm))
            End If
        Catch ex As Exception

        End Try
    End Sub

    Sub RefreshDataSource(ByVal s As String)
        ' The string indexer returns Nothing for an unknown table name, which unbinds the grid.
        Me.dgOverView.DataSource = im.GetItemMan.Tables(s)
    End Sub

    Sub DoChangeDataSource(ByVal s As String)
        If Me.dgOverView.InvokeRequired Then
            Me.Invoke(New ChangeDataSource(AddressOf Me.RefreshDataSource), s)
        Else
            Me.dgOverView.Invoke(New ChangeDataSource(AddressOf Me.RefreshDataSource), s)
        End If
    End Sub

    ''' <summary>
    ''' The text is s followed directly by the counts, so s must carry its own trailing space:
    ''' "Uploading " with 3 and 10 gives "Uploading 3 of 10 items".
    ''' </summary>
    Sub DoUpdateUploadLabel(ByVal s As String, ByVal NoOfItemsUploaded As Integer, ByVal TotalItems As Integer)
        If Me.lblStatus.InvokeRequired Then
            Me.Invoke(New UpdateUploadLabel(AddressOf UpdateUploadWaitingFormLable), s, NoOfItemsUploaded, TotalItems)
        Else
            Me.lblStatus.Invoke(New UpdateUploadLabel(AddressOf UpdateUploadWaitingFormLable), s, NoOfItemsUploaded, TotalItems)
        End If
    End Sub

    ''' <summary>
    ''' Writes s unchanged to whichever waiting form's label lblStatus currently refers to.
    ''' </summary>
    Sub DoUpdateLabel(ByVal s As String)
        If Me.lblStatus.InvokeRequired Then
            Me.Invoke(New UpdateLabel(AddressOf UpdateDownloadLabel), s)
        Else
            Me.lblStatus.Invoke(New UpdateLabel(AddressOf UpdateDownloadLabel), s)
        End If
    End Sub

    Sub UpdateDownloadLabel(ByVal s As String)
        Me.lblStatus.Text = s
    End Sub

    Sub UpdateUploadWaitingFormLable(ByVal s As String, ByVal NoOfItemsUploaded As Integer, ByVal TotalItems As Integer)
        lblStatus.Text = s & NoOfItemsUploaded & " of " & TotalItems & " items"
    End Sub

    ''' <summary>
    ''' Same format as the upload label: "Importing " with 25 and 100 gives "Importing 25 of 100
    ''' items".
    ''' </summary>
    Sub DoUpdateImportLable(ByVal s As String, ByVal NoOfItemsImported As Integer, ByVal TotalItems As Integer)
        If Me.lblStatus.InvokeRequired Then
            Me.Invoke(New UpdateImportLabel(AddressOf UpdateImportWaitingFormLable), s, NoOfItemsImported, TotalItems)
        Else
            Me.lblStatus.Invoke(New UpdateImportLabel(AddressOf UpdateImportWaitingFormLable), s, NoOfItemsImported, TotalItems)
        End If
    End Sub

    Sub UpdateImportWaitingFormLable(ByVal s As String, ByVal NoOfItemsImported As Integer, ByVal TotalItems As Integer)
        lblStatus.Text = s & NoOfItemsImported & " of " & TotalItems & " items"
    End Sub

    ''' <summary>
    ''' Acts only while no file is being written: it marks the download complete, disposes the
    ''' waiting dialog on the UI thread and aborts thd if it is alive. The Finally runs in every
    ''' case, even when nothing was cancelled.
    ''' </summary>
    Sub DoCancelDownload()
        Try
            If IsWritingToFile = False Then
                DownloadComplete = True
                If Me.frmWaiting.InvokeRequired Then
                    Me.Invoke(New DisposeWaitingDownloadForm(AddressOf Me.DoDisposeWaitingDownloadForm))
                Else
                    Me.frmWaiting.Invoke(New DisposeWaitingDownloadForm(AddressOf Me.DoDisposeWaitingDownloadForm))
                End If
                Try
                    ' A live thread is stopped, also while it waits for the service.
                    If thd.IsAlive Then
                        thd.Abort()
                    End If
                Catch thdEx As ThreadAbortException
                    MsgBox("The download has been aborted!", MsgBoxStyle.Information, "Express Lister")
                End Try
            End If

        Catch ex As Exception

        Finally
            ' From a new thread, the Invoke in DoUpdateControl3 must wait for the main form's
            ' message loop, so when this method runs on the UI thread, DisableControls3 runs only
            ' after control returns to that loop.
            Dim thdCancelDownload As New Thread(AddressOf Me.DoUpdateControl3)
            thdCancelDownload.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Marks the upload complete, disposes its dialog and aborts the upload thread; the Finally
    ''' then waits for that thread, rebuilds the grid from the user's upload list and re-enables the
    ''' controls.
    ''' </summary>
    Sub DoCancelUpload()
        Try
            UploadComplete = True
            If Me.frmWaitingUpload.InvokeRequired Then
                ' DoDisposeWaitingUploadForm in turn invokes onto the dialog's own thread, so this
                ' call returns only once the dialog is gone.
                Me.Invoke(New DisposeWaitingUploadForm(AddressOf Me.DoDisposeWaitingUploadForm))
            Else
                Me.frmWaitingUpload.Invoke(New DisposeWaitingUploadForm(AddressOf Me.DoDisposeWaitingUploadForm))
            End If

            Try
                ' Any live upload thread is stopped: while it waits for the service its state is
                ' WaitSleepJoin, not Running.
                If thdUpload.IsAlive Then
                    thdUpload.Abort()
                End If
            Catch thdEx As ThreadAbortException
                MsgBox("The upload has been aborted!", MsgBoxStyle.Information, "Express Lister")
            End Try

        Catch ex As Exception

        Finally
            ' Join blocks until the aborted upload thread has ended, so the upload list table is
            ' no longer being changed when the grid is rebuilt from it.
            thdUpload.Join()
            ' Set again because UploadWaitingForm clears the flag once its dialog has ended, which
            ' can happen after the first assignment.
            UploadComplete = True
            ' The grid is unbound and its columns rebuilt first, so the bind, column hiding and
            ' start-time formatting below act on the new columns.
            If Me.dgOverView.InvokeRequired Then
                Me.Invoke(New UpdateDGV(AddressOf Me.DoUpdateDGV))
            Else
                Me.dgOverView.Invoke(New UpdateDGV(AddressOf Me.DoUpdateDGV))
            End If

            ' The user's upload list table is passed to MapDataTable; cMappedTable is what the
            ' grid then shows.
            MapDataTable(im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName))
            If Me.dgOverView.InvokeRequired Then
                Me.Invoke(New UpdateDGV2(AddressOf Me.DoUpdateDGV2), cMappedTable)
                Me.Invoke(New UpdateHideCols(AddressOf Me.DoUpdateHideColsMappedTable))
            Else
                Me.dgOverView.Invoke(New UpdateDGV2(AddressOf Me.DoUpdateDGV2), cMappedTable)
                Me.dgOverView.Invoke(New UpdateHideCols(AddressOf Me.DoUpdateHideColsMappedTable))
            End If
            If Me.dgOverView.InvokeRequired Then
                Me.Invoke(New FormatScheduleStartTime(AddressOf Me.DoFormatScheduleStartTime), "tbl_UploadList_" & MyLogin.GetUserName)
            Else
                Me.dgOverView.Invoke(New FormatScheduleStartTime(AddressOf Me.DoFormatScheduleStartTime), "tbl_UploadList_" & MyLogin.GetUserName)
            End If

            ' Started on its own thread for the same reason as in DoCancelDownload;
            ' DisableControls22(True) leaves every control it sets enabled except btnAddToUpload.
            Dim thdEnableUploadBtn As New Thread(AddressOf Me.DoUpdateControl)
            thdEnableUploadBtn.Start()
        End Try
    End Sub

End Class
