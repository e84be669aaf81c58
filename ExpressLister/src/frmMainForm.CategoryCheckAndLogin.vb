' Checks the local category version against a web service and, when no stored version is current,
' downloads and rebuilds the category tree. In both cases it clears the category flag on the
' logged-in user's listings whose category was remapped. It also sets menu state, switches login,
' numbers items and checks for classified categories before a bulk edit. The update routine
' expects to run off the UI thread, so every status label and waiting-form change goes through
' Invoke, and it shares DownloadComplete, IsWritingToFile and HasCatUpdate with the rest of the
' form. CheckClassified and the edit button both fill dsCatV2 from the encrypted category file,
' and the edit button calls CheckClassified for each selected row before handing off to
' EditMultipleItems.
Imports System.IO
Imports System.Resources
Imports System.Xml
Imports TreeViewDataAccess.TreeViewDataAccess
Imports System.Security.Cryptography
Imports System.Web.Services
Imports ExpressLister.TorviVioWS_Stage


Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overlay shown while the category update runs; the update routine closes it through
    ''' DoDisposeWaitingDownloadForm, and any failure in doing so is ignored.
    ''' </summary>
    Private WithEvents frmWaiting As Form

    ''' <summary>
    ''' Meant for a worker thread: the ThreadAbortException handler and the Invoke calls for every
    ''' UI change rely on that. DownloadComplete ends up True on every exit path, the Finally
    ''' included, so whatever waits on it is released.
    ''' </summary>
    Public Sub AutoUpdate_CheckCatVer()
        Try
            System.Threading.Thread.Sleep(100)

            Dim ws_ver As New TorviVioWS_Stage.EL2

            Dim localVer As Integer = 0

            ' j is never changed, so every rewritten version table gets one row with CatVerID 1.
            Dim j As Integer = 1
            Dim bo As Boolean = False

            HasCatUpdate = False

            ' The server's current category version; every comparison and every rewritten row use
            ' this one number.
            Dim serversidever As Integer = ws_ver.GetCatVer()

            Dim dt_user_Table As DataTable = im.GetItemMan.Tables("tbl_Users")

            ' bo turns True once any row of any user's CatVer table is at or above the server
            ' version, e.g. local 12 against server 12. Exit For leaves only the inner loop, so
            ' later users are still read but cannot turn it back. The download branch runs only
            ' when no stored version reaches the server's.
            For Each dr_user As DataRow In dt_user_Table.Rows
                'get the user cat ver
                Dim user_name As String = dr_user("UN")

                Dim dt_ver_Table As DataTable = im.GetItemMan.Tables("CatVer_" & user_name)

                For Each dr_ver As DataRow In dt_ver_Table.Rows
                    localVer = dr_ver("CatVer")

                    If localVer >= serversidever Then
                        bo = True
                        Exit For
                    End If

                Next
            Next

            ' Check the ver id

            If bo = True Then
                'GoTo to tbl_UserS to get username

                For Each dr_user As DataRow In dt_user_Table.Rows

                    Dim user_name As String = dr_user("UN")

                    Dim dt_ver_Table As DataTable = im.GetItemMan.Tables("CatVer_" & user_name)
                    ' Clearing first leaves exactly one row per user, holding the server version
                    ' and the time of this check.
                    dt_ver_Table.Rows.Clear()
                    'Coz the insert will only raise the cat ver if AU is triggered
                    Dim dr_ver_new As DataRow = dt_ver_Table.NewRow()

                    dr_ver_new("CatVerID") = j
                    dr_ver_new("CatVer") = serversidever
                    dr_ver_new("OnDate") = Now

                    dt_ver_Table.Rows.Add(dr_ver_new)
                Next

                DownloadComplete = True

                'Download is finished. Dispose the waiting message
                Try
                    ' Both branches marshal to the UI thread; if frmWaiting is Nothing, reading
                    ' InvokeRequired throws and the empty Catch lets the update carry on.
                    If Me.frmWaiting.InvokeRequired Then
                        Me.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                    Else
                        Me.frmWaiting.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                    End If
                Catch ex As Exception

                End Try

                ' The service returns mapping rows for this version. Any item of the logged-in
                ' user whose CatID equals an OldCatNum loses its IsCategorised flag, e.g. CatID
                ' 305 against a mapping row with OldCatNum 305, so that item has to be categorised
                ' again. HasCatUpdate records that at least one row changed.
                Dim ds_map As DataSet = ws_ver.GetMappedCatNum(serversidever)
                If ds_map IsNot Nothing Then
                    If ds_map.Tables(0).Rows.Count > 0 Then
                        For Each dr_map As DataRow In ds_map.Tables(0).Rows
                            For Each dt_item As DataTable In im.GetItemMan.Tables
                                ' A table belongs to the user when its name ends with the user
                                ' name. Its tables that hold no listings are left out
                                ' (IsItemTable), so only item tables get scanned for CatID.
                                If dt_item.TableName.EndsWith(MyLogin.GetUserName) Then
                                    If im.IsItemTable(dt_item.TableName, MyLogin.GetUserName) Then
                                        For Each dr_item As DataRow In dt_item.Rows
                                            If CStr(dr_item("CatID")) = CStr(dr_map("OldCatNum")) Then
                                                dr_item("IsCategorised") = False
                                                HasCatUpdate = True
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        Next
                    End If
                End If

            Else
                ' No user is on the current version, so the category file is fetched again before
                ' any table is rewritten.
                DownloadComplete = False

                Try
                    If lblStatus.InvokeRequired Then
                        Me.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), _
                                 "Downloading update...Please wait.")
                    Else
                        lblStatus.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), _
                                         "Downloading update...Please wait.")
                    End If
                Catch ex As Exception

                End Try

                Dim xmlD As New XMLConverter
                ' A return of 1 is the only value treated as failure; any other value goes on to
                ' rebuild the tree.
                Dim ret As Integer = xmlD.DownloadCompressedCatV2()

                If lblStatus.InvokeRequired Then
                    Me.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), _
                             "Download complete.")
                Else
                    lblStatus.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), _
                                     "Download complete.")
                End If

                ' On failure the version tables and item flags are left untouched, so bo stays
                ' False and the next check tries the download again.
                If ret = 1 Then 'unable to download file
                    DownloadComplete = True 'Stop the Downloading over-lay form.
                    Try
                        If Me.frmWaiting.InvokeRequired Then
                            Me.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                        Else
                            Me.frmWaiting.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                        End If
                    Catch ex As Exception

                    End Try
                    MsgBox("Unable to download updates. Please try again later!", _
           MsgBoxStyle.Information, "Express Lister")
                Else 'Download file finished

                    Dim rc As New GetCatV2

                    ' Stays True while the tree is rebuilt and saved; the Finally clears it even
                    ' if this part throws.
                    IsWritingToFile = True

                    Try
                        If lblStatus.InvokeRequired Then
                            Me.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), _
                                     "Writing update to the application...Please wait.")
                        Else
                            lblStatus.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), _
                                             "Writing update to the application...Please wait.")
                        End If
                    Catch ex As Exception

                    End Try

                    Dim CatV2FilePath As String = System.Windows.Forms.Application.StartupPath
                    ' A fresh TreeView is filled from the downloaded data and saved as CatV2.tbl
                    ' in the startup folder; resetting IsCatV2ReadFromFileYet marks that file as
                    ' not yet read.
                    tvCatV2 = New Windows.Forms.TreeView
                    rc.ReadXMLData(tvCatV2)
                    SaveTreeViewData(tvCatV2, CatV2FilePath & "\CatV2.tbl")
                    IsCatV2ReadFromFileYet = False

                    Try
                        If Me.frmWaiting.InvokeRequired Then
                            Me.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                        Else
                            Me.frmWaiting.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))

                        End If
                    Catch ex As Exception

                    End Try

                    ' The version tables are rewritten only after the new file is saved, so a
                    ' throw above keeps the old version and the download is retried on the next
                    ' check.
                    For Each dr_user As DataRow In dt_user_Table.Rows

                        Dim user_name As String = dr_user("UN")

                        Dim dt_ver_Table As DataTable = im.GetItemMan.Tables("CatVer_" & user_name)
                        dt_ver_Table.Rows.Clear()
                        'Coz the insert will only raise the cat ver if AU is triggered
                        Dim dr_ver_new As DataRow = dt_ver_Table.NewRow()

                        dr_ver_new("CatVerID") = j
                        dr_ver_new("CatVer") = serversidever
                        dr_ver_new("OnDate") = Now

                        dt_ver_Table.Rows.Add(dr_ver_new)
                    Next

                    ' Same remapping as in the up-to-date branch, run after the new category tree
                    ' is saved.
                    Dim ds_map As DataSet = ws_ver.GetMappedCatNum(serversidever)
                    If ds_map IsNot Nothing Then
                        If ds_map.Tables(0).Rows.Count > 0 Then
                            For Each dr_map As DataRow In ds_map.Tables(0).Rows
                                For Each dt_item As DataTable In im.GetItemMan.Tables
                                    If dt_item.TableName.EndsWith(MyLogin.GetUserName) Then
                                        If im.IsItemTable(dt_item.TableName, MyLogin.GetUserName) Then
                                            For Each dr_item As DataRow In dt_item.Rows
                                                If CStr(dr_item("CatID")) = CStr(dr_map("OldCatNum")) Then
                                                    dr_item("IsCategorised") = False
                                                    HasCatUpdate = True
                                                End If
                                            Next
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End If

                    DownloadComplete = True
                    IsWritingToFile = False
                    MsgBox("Update complete!", _
                   MsgBoxStyle.Information, "Express Lister")
                End If
            End If
            ' The grid still holds the rows as mapped before the check; mapped again, the flagged
            ' ones show.
            If HasCatUpdate Then Me.Invoke(New ChangeDataSource(AddressOf RefreshDataGridView), dgOverView.DataSource.ToString)

            DownloadComplete = True

        Catch ex As System.Threading.ThreadAbortException
            ' An aborted thread still releases the waiters; the runtime raises the abort again
            ' once this handler ends.
            DownloadComplete = True
            MsgBox("The update has been aborted!", _
           MsgBoxStyle.Information, "Express Lister")
        Catch ex As Exception
            ' Any other failure is dropped without a message; the message boxes above are the only
            ' feedback the user gets.
            DownloadComplete = True

        Finally
            DownloadComplete = True
            IsWritingToFile = False
        End Try
    End Sub


    Public Sub DisableControls()
        FileToolStripMenuItem.Enabled = True
        NewItemToolStripMenuItem.Enabled = False
        ChangeLoginToolStripMenuItem.Enabled = False
        ExitToolStripMenuItem.Enabled = False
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
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The status bar is set to disconnected before the dialog opens, whether or not the user is
    ''' then changed.
    ''' </summary>
    Private Sub ChangeLoginToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeLoginToolStripMenuItem.Click
        Try
            Me.ToolStripStatusLabel4.Text = "| Status: Disconnected"
            Me.ToolStripStatusLabel5.Image = My.Resources.ftperror

            ' The folder tree is saved to UserDat, under the user's name, as fs.xml only for a
            ' named, authorised user; And evaluates both sides.
            If MyLogin.GetUserName <> "" And MyLogin.IsAuthorised Then
                Dim SaveFolderStructure As String = Application.StartupPath

                SaveFolderStructure = SaveFolderStructure & "\UserDat\" & MyLogin.GetUserName & _
                                     "\fs.xml"

                SaveTreeViewData(Me.tvItemMan, SaveFolderStructure)
            End If
            ' Shown modally with this form as owner, so the main form waits until the login dialog
            ' closes.
            frmLogin.ShowDialog(Me)
        Catch ex As Exception
            MsgBox(ex.Message, _
                MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    'Auto generate an id for an item.
    Public Sub AutoGenerateID()
        ' Each call moves the shared counter up by one, e.g. 41 to 42; callers read the new value
        ' from ItemID.
        ItemID = ItemID + 1
    End Sub

    ''' <summary>
    ''' Returns True only when the first row whose CatNum matches has IsClassified of Y or 1. An
    ''' unknown number leaves is_cls empty and gives False, as does any exception, a failed load of
    ''' the file included.
    ''' </summary>
    Public Function CheckClassified(ByVal catnum As String) As Boolean
        Try
            Dim is_cls As String = ""
            ' Loaded on first use and kept in dsCatV2 for later calls.
            If dsCatV2 Is Nothing Then
                'Load the catv2 file      
                Dim FilePath As String = Application.StartupPath & "\CTV2.bin"
                Dim xmlE As New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")

                dsCatV2 = xmlE.ReadEncryptedXML(FilePath)
            End If
            ' Linear scan of the first table; only the first matching row counts.
            For Each dr As DataRow In dsCatV2.Tables(0).Rows
                If catnum = dr("CatNum") Then
                    is_cls = dr("IsClassified")
                    Exit For
                End If
            Next
            If is_cls = "Y" Or is_cls = "1" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Blocks a bulk edit when any selected item has a classified category, naming the first one
    ''' found; a single selection skips the check and goes straight to EditMultipleItems.
    ''' </summary>
    Private Sub btnEditItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditItem.Click
        Try
            If dgOverView.SelectedRows.Count <= 0 Then
                Exit Sub
            End If
            ' Data already loaded is read again from CTV2.bin, so the checks below see the file's
            ' current content; when nothing is loaded, CheckClassified loads it on first use.
            If dsCatV2 IsNot Nothing Then
                'Load the catv2 file      
                Dim FilePath As String = Application.StartupPath & "\CTV2.bin"
                Dim xmlE As New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")

                dsCatV2 = xmlE.ReadEncryptedXML(FilePath)
            End If
            Dim catnum As String = ""
            Dim msg As String
            msg = ""
            Dim dr As DataGridViewRow
            If dgOverView.SelectedRows.Count > 1 Then
                For Each dr In dgOverView.SelectedRows
                    ' Each row's CatID cell is the category number passed to CheckClassified.
                    catnum = dr.Cells("CatID").Value
                    If CheckClassified(catnum) = True Then
                        msg = "Classified ads can only be edited individually. The following Item{" & dr.Cells("Title").Value & "} has a classified category selected." & vbCrLf
                        msg = msg & "Please remove it from edit list or change the category."
                        MsgBox(msg, _
MsgBoxStyle.Information, "Express Lister")
                        ' Leaving here skips EditMultipleItems, so none of the selected items is
                        ' edited until the classified one is removed or recategorised.
                        Exit Sub
                    End If
                Next
            End If
            Call EditMultipleItems()
        Catch ex As Exception

        End Try
    End Sub


End Class
