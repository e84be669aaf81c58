Imports System.Threading
Imports System.ComponentModel
Imports ExpressLister.TorviVioWS_Stage
Imports System.IO
Imports System.Linq
Imports TreeViewDataAccess.TreeViewDataAccess
Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    'in the CartItemsToUpload count are available and causes the listing product loop to skip

    Public Sub AutoUpdate_CheckCatVer2()

        Try
            Thread.Sleep(100)
            Dim MySync As New TorviVioWS_Stage.EL2
            Dim CatVer As Integer = 0
            Dim CatVer2 As Integer
            Dim R As DataRow
            Dim rCatVer As DataRow
            Dim NewCatVer As Integer = 1
            Dim tblCatVer As DataTable

            Dim res As Boolean = False
            Dim CurrUser As DataRow
            Dim UN As String
            Dim thdCat2 As System.Threading.Thread
            Dim tblUpLoadList As DataTable
            Dim DS As DataSet
            ' Reset so that only flags raised in this run choose between the fix prompt and the
            ' upload.
            HasCatUpdate = False

            el.WriteToErrorLog("Start checking for category update", "", "MainForm")

            CatVer2 = MySync.GetCatVer() 'get the latest catalogue version
            Dim tblUsers As DataTable = im.GetItemMan.Tables("tbl_Users")


            ' res becomes True as soon as any one user's stored version is at least the server
            ' version. One current user skips the download for all users. Exit For leaves only the
            ' inner loop.
            For Each CurrUser In tblUsers.Rows

                UN = CurrUser("UN").ToString

                ' DataTableCollection returns Nothing for a missing "CatVer_" table. The For Each
                ' then throws, the general Catch ends the method, and Finally still runs.
                tblCatVer = im.GetItemMan.Tables("CatVer_" & UN) ' Get catalogue version for the current user

                For Each rCatVer In tblCatVer.Rows

                    CatVer = CInt(rCatVer("CatVer"))
                    If CatVer >= CatVer2 Then

                        res = True
                        Exit For
                    End If

                Next

            Next

            If res = True Then

                For Each CurrUser In tblUsers.Rows

                    UN = CurrUser("UN").ToString

                    tblCatVer = im.GetItemMan.Tables("CatVer_" & UN) ' Get catalogue version for the current user

                    ' Each user's version table holds exactly one row afterwards, with CatVerID 1
                    ' and the server version. CurrUser is reused for the new row, but the next
                    ' iteration still takes the next user.
                    tblCatVer.Rows.Clear()
                    CurrUser = tblCatVer.NewRow
                    CurrUser("CatVerID") = NewCatVer
                    CurrUser("CatVer") = CatVer2
                    CurrUser("OnDate") = Now()
                    tblCatVer.Rows.Add(CurrUser)

                Next

                'Retrieve ebay catalogue differences from server

                DS = MySync.GetMappedCatNum(CatVer2) ' Get mapped cat num
                ' Only the logged-in user's upload list is checked, although every user's version
                ' row was rewritten.
                tblUpLoadList = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName) 'User upload list
                'There is a time when the MySyncResultList is comming back with out a value

                If UploadAllItems = True Then
                    ' A Nothing result or an empty first table leaves HasCatUpdate False, so the
                    ' upload starts instead of the fix prompt.
                    If Not DS Is Nothing Then

                        If DS.Tables(0).Rows.Count > 0 Then


                            ' This method will compare the old ebay catalogue to the
                            ' new ebay catalogue using ItemID and Cat Num.

                            For Each R In DS.Tables(0).Rows

                                For Each rr As DataRow In tblUpLoadList.Rows

                                    ' Matching is by string, so CatID 1234 matches OldCatNum
                                    ' "1234". Every listing in an old category is flagged, not
                                    ' just the first. A DBNull CatID makes CStr throw.
                                    If CStr(rr("CatID")) = CStr(R("OldCatNum")) Then

                                        rr("IsCategorised") = False
                                        HasCatUpdate = True

                                    End If

                                Next

                            Next
                        End If
                    End If


                Else
                    'determine if the ebay catalogue
                    'is different for the selected items in the overview grid.
                    Dim sItemID As String = ""

                    If Not DS Is Nothing Then

                        If DS.Tables(0).Rows.Count > 0 Then

                            For Each R In DS.Tables(0).Rows

                                For Each r0 As DataGridViewRow In dgOverView.SelectedRows

                                    sItemID = CStr(r0.Cells("ItemID").Value)

                                    For Each rr As DataRow In tblUpLoadList.Rows

                                        If sItemID = CStr(rr("ItemID")) Then

                                            If CStr(rr("CatID")) = CStr(R("OldCatNum")) Then

                                                rr("IsCategorised") = False
                                                HasCatUpdate = True

                                                ' Only the upload-list loop is left, since one grid
                                                ' row should match one ItemID.
                                                Exit For
                                            End If
                                        End If

                                    Next

                                Next

                            Next

                        End If

                    End If

                End If


                Try
                    ' Both branches marshal to the UI thread. Exceptions are ignored so an already
                    ' closed waiting form does not stop the check.
                    If frmWaiting.InvokeRequired Then
                        Me.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                    Else
                        frmWaiting.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                    End If
                Catch ex As Exception
                End Try
            
            Else
                DownloadComplete = False
                ' DoUpdateControl2 runs alongside the blocking download below.
                thdCat2 = New System.Threading.Thread(AddressOf DoUpdateControl2)
                thdCat2.Start()

                Try
                    If Me.lblStatus.InvokeRequired Then
                        Me.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), "Downloading update...Please wait.")
                    Else
                        lblStatus.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), "Downloading update...Please wait.")
                    End If
                Catch ex As Exception
                End Try

                ' Downloading new catalog version

                Dim MyConverter As New XMLConverter


                Dim DLCatStatus As Integer = MyConverter.DownloadCompressedCatV2()
                If Me.lblStatus.InvokeRequired Then
                    Me.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), "Download complete.")
                Else
                    lblStatus.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), "Download complete.")
                End If
                ' A status of 1 is handled as a failed download. The message is shown and nothing
                ' is written. The version rows stay unchanged, so the next check downloads again.
                ' Execution then continues below, and with HasCatUpdate False the upload thread
                ' still starts.
                If DLCatStatus = 1 Then
                    DownloadComplete = True
                    ' whether this command has been completed or the thread has been aborted, we are done so turn off
                    ' both of these controls.

                    Try
                        If frmWaiting.InvokeRequired Then
                            Me.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                        Else
                            frmWaiting.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                        End If
                    Catch ex As Exception
                    End Try
                    MsgBox("Unable to download updates. Please try again later!", MsgBoxStyle.Critical, "Express Lister")
                Else

                    'Dist Cat File
                    Dim GetCatV2 As New GetCatV2
                    ' Stays True while the tree is built and saved. Finally clears it on every
                    ' exit.
                    IsWritingToFile = True

                    Try
                        If Me.lblStatus.InvokeRequired Then
                            Me.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), "Writing update to the application...Please wait.")
                        Else
                            lblStatus.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), "Writing update to the application...Please wait.")
                        End If
                    Catch ex As Exception
                    End Try

                    Dim newLoc As String = Application.StartupPath
                    tvCatV2 = New TreeView
                    GetCatV2.ReadXMLData(tvCatV2)
                    ' The tree is saved beside the executable, e.g. StartupPath "C:\App" gives
                    ' "C:\App\CatV2.tbl".
                    TreeViewDataAccess.TreeViewDataAccess.SaveTreeViewData(tvCatV2, newLoc & "\CatV2.tbl")
                    ' whether this command has been completed or the thread has been aborted, we are done so turn off
                    ' both of these controls.
                    IsCatV2ReadFromFileYet = False

                    Try
                        If frmWaiting.InvokeRequired Then
                            Me.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                        Else
                            frmWaiting.Invoke(New DisposeWaitingDownloadForm(AddressOf DoDisposeWaitingDownloadForm))
                        End If
                    Catch ex As Exception
                    End Try

                    el.WriteToErrorLog("Category download complete", "", "MainForm")

                    ' Version rows are rewritten only after CatV2.tbl has been saved. If reading
                    ' or saving throws, the old version remains and the next check downloads
                    ' again.
                    For Each CurrUser In tblUsers.Rows

                        UN = CurrUser("UN").ToString

                        tblCatVer = im.GetItemMan.Tables("CatVer_" & UN) ' Get catalogue version for the current user

                        tblCatVer.Rows.Clear()
                        CurrUser = tblCatVer.NewRow
                        CurrUser("CatVerID") = NewCatVer
                        CurrUser("CatVer") = CatVer2
                        CurrUser("OnDate") = Now()
                        tblCatVer.Rows.Add(CurrUser)

                    Next

                    'Download new Cat v2 then compare it to the catalogue in userData

                    'Retrieve ebay catalogue differences from server

                    tblUpLoadList = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName) 'User upload list
                    ' After a fresh download, remapped categories are flagged for every item,
                    ' whatever UploadAllItems is.
                    DS = MySync.GetMappedCatNum(CatVer2) ' Get mapped cat num

                    If Not DS Is Nothing Then

                        If DS.Tables(0).Rows.Count > 0 Then


                            ' This method will compare the old ebay catalogue to the
                            ' new ebay catalogue using ItemID and Cat Num.

                            For Each R In DS.Tables(0).Rows

                                For Each rr As DataRow In tblUpLoadList.Rows

                                    If CStr(rr("CatID")) = CStr(R("OldCatNum")) Then

                                        rr("IsCategorised") = False
                                        HasCatUpdate = True

                                    End If

                                Next

                            Next
                        End If
                    End If

                    DownloadComplete = True
                    IsWritingToFile = False
                    MsgBox("Update complete!", MsgBoxStyle.Information, "Express Lister")

                End If
            End If

            ' Set on every path that reaches here, including the failed download.
            DownloadComplete = True
            If HasCatUpdate Then
                Dim msg As String = ""

                msg = "There is an update for this category. " & vbCrLf & _
                     "Please change the category for item(s) " & vbCrLf & _
                     "highlighted in blue in your upload list"

                MsgBox(msg, MsgBoxStyle.Information, "Category Update")

                Dim dtUploadList As DataTable
                dtUploadList = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName)

                If dgOverView.InvokeRequired Then
                    Me.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                Else
                    dgOverView.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                End If

                ' Runs on this worker thread between the two grid updates. cMappedTable is passed
                ' only after it returns.
                MapDataTable(dtUploadList)

                If dgOverView.InvokeRequired Then
                    Me.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                    Me.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
                Else
                    dgOverView.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                    dgOverView.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
                End If
            Else
                el.WriteToErrorLog("Start uploading items...", "", "MainForm")

                ' Uploading starts only when no listing was flagged. Flagged items must be
                ' recategorised first.
                thdUpload = New Thread(AddressOf StartUploading)
                thdUpload.Start()

                HasCatUpdate = False
               
            End If

        Catch thexp As System.Threading.ThreadAbortException

            ' defined UploadComplete so if Cart Items Count is greater than those available uploading will be finished
            ' and we can re-set the screen form
            ' MODULE JOB_NUMBER 217 START
            UploadComplete = True
            ' MODULE JOB_NUMBER 217 END
            DownloadComplete = True
            ' Reached when this thread is aborted. Both flags are set first so code waiting on
            ' them can reset the form. The runtime re-raises the abort when this Catch ends, after
            ' Finally runs.
            MsgBox("The update has been aborted!", MsgBoxStyle.Critical, "Express Lister")
            Exit Sub
        Catch ex As Exception
            ' Any other exception ends the check with no message; it is written to the error log.
            ' Finally still resets IsWritingToFile and starts DoUpdateControl.
            el.WriteToErrorLog(ex.Message, ex.StackTrace, "MainForm")
            DownloadComplete = True
            Exit Sub
        Finally

            IsWritingToFile = False
            ' Finally runs on every exit, so DoUpdateControl is started once whichever way the
            ' check ends.
            thd3 = New System.Threading.Thread(AddressOf DoUpdateControl)
            thd3.Start()

        End Try
    End Sub

    ''' <summary>
    ''' With force True the instructions dialog is modal, and UpdateControl3 runs only after it
    ''' closes. Otherwise only a notice is shown and the program continues.
    ''' </summary>
    Public Sub ForceUpdate(ByVal force As Boolean)
        If force = True Then
            frmListerDownloadInstructions.ShowDialog()

            UpdateControl3()

        Else
            Dim msg As String = "A newer version is available, please update to the latest version as soon as possible."
            MsgBox(msg, MsgBoxStyle.Information, "Update")
        End If
    End Sub
End Class
