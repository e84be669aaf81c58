' Handles the main form's upload, save, preview and help-link commands. An upload starts in the
' "all items" handler, which checks the account state and listing policy, then copies every item
' shown in dgOverView, with its detail text and encoded pictures, into dsSelectedItemsToUpload. It
' then hands off to UploadItems. UploadItems compares the client version with the service version,
' and may save data and lock the form through UpdateControl3 instead of uploading. SaveData writes
' the item dataset to an encrypted temporary file, reloads it, and copies it over sys.bin. The
' preview handlers differ only in which browser executable they pass to Preview.
Partial Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the upload set from every grid row, not just the selected ones, then calls
    ''' UploadItems. Any exception raised after the user check hides the wait form and shows its
    ''' message.
    ''' </summary>
    Private Sub AllItemsToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AllItemsToolStripMenuItem3.Click
        '# If Item List is empty, exit sub
        Dim bChangeUN As Integer = 0
        Dim msg_YesNo As String

        ' The Try covers the user check too, so that an unreachable service is reported, as in
        ' SelectedItemsToolStripMenuItem3_Click, instead of ending the program.
        Try
        ' The user is asked to accept a username change before anything else is read. Accepting it
        ' applies the new name through ChangeUN and then signs out below, so no upload runs under
        ' the old name in this call.
        bChangeUN = CheckUserIDChange()

        msg_YesNo = "Your Username has been changed to '" & UserIDChange & "' on TorviVio." & vbCrLf & "Click OK to update the Username in Express Lister."

        If bChangeUN = -1 Then
            MsgBox("You are not authorised to do this action.", MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        ElseIf bChangeUN = -2 Then
            If MsgBox(msg_YesNo, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ChangeUN(UserIDChange)
            Else
                Exit Sub
            End If
        End If


        ' Only the OK branch of a -2 result reaches this point, because Cancel has already exited.
        ' The listing policy is offered only when the username is unchanged, and a False answer
        ' stops the upload.
        If bChangeUN = -2 Then
            SignOut()
            Exit Sub
        Else
            If AcceptListingPolicy() = False Then
                Exit Sub
            End If
        End If


            ' A grid with no bound source, or one whose source prints as an empty string, ends the
            ' upload silently. Only an empty bound grid shows a message.
            If dgOverView.DataSource Is Nothing Then
                Exit Sub
            ElseIf dgOverView.DataSource.ToString = "" Then
                Exit Sub

            ElseIf dgOverView.Rows.Count <= 0 Then
                MsgBox("You have no items to upload!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            ElseIf dgOverView.Rows.Count > 100 Then
                Dim msg_YesNo1 As String
                msg_YesNo1 = "You are trying to upload more than 100 items at once." & vbCrLf
                msg_YesNo1 = msg_YesNo1 & "This may take a while and Express Lister may appear non-responsive." & vbCrLf
                msg_YesNo1 = msg_YesNo1 & "Do you want to continue?"
                If MsgBox(msg_YesNo1, MsgBoxStyle.Critical + vbYesNo + vbQuestion, "Express Lister") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' The wait form is hidden again either after the copy finishes or in the Catch, so it
            ' does not stay open after an error.
            frmWait.Visible = True

            Dim xmlread As String
            Dim dsDetail As New System.Data.DataSet()
            Dim dtDetail As System.Data.DataTable
            Dim drDetail As System.Data.DataRow


            ' Details.xml sits in the signed-in user's folder. It is read with its own schema, and
            ' only its first table is used.
            xmlread = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml"

            dsDetail.ReadXml(xmlread, XmlReadMode.ReadSchema)
            dtDetail = dsDetail.Tables(0)

            Dim detail As String = ""
            Dim PicData1 As String = ""
            Dim PicData1b As String = ""
            Dim PicData2 As String = ""
            Dim PicData2b As String = ""
            Dim PicData3 As String = ""
            Dim PicData3b As String = ""
            Dim drow As DataGridViewRow


            Dim dr As DataRow
            Dim dr_cl As DataRow
            Dim dT As DataTable
            Dim dT_cl As DataTable
            Dim img As ImageEncoder
            Dim picPath As String
            Dim vItemID As String

            ' Each upload replaces dsSelectedItemsToUpload with a new dataset, so rows from an
            ' earlier upload are never carried over.
            If Not (dsSelectedItemsToUpload Is Nothing) Then
                dsSelectedItemsToUpload = Nothing
            End If

            dsSelectedItemsToUpload = New DataSet("Upload List")

            dT_cl = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName)
            ' The table is copied so the user's stored upload list is left untouched. Clear then
            ' removes the copied rows but keeps every column, so the loop below can fill the same
            ' schema.
            dT = dT_cl.Copy
            dsSelectedItemsToUpload.Tables.Add(dT)

            dT.Clear()

            vItemID = ""
            picPath = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Pics\"
            img = New ImageEncoder
            ' Upload rows are added in grid order. A grid row whose ItemID has no match in the
            ' stored upload list adds nothing.
            For Each drow In dgOverView.Rows

                vItemID = drow.Cells("ItemID").Value
                detail = ""
                PicData1 = ""
                PicData1b = ""
                PicData2 = ""
                PicData2b = ""
                PicData3 = ""
                PicData3b = ""


                ' Both sides go through CStr, so ItemIDs compare as text. An item with no row in
                ' Details.xml is uploaded with an empty Detail.
                For Each drDetail In dtDetail.Rows
                    If CStr(drDetail("ItemID")) = vItemID Then
                        detail = drDetail("Detail")
                        Exit For
                    End If
                Next

                ' Rows are read from the original stored table, dT_cl, not the cleared copy. Only
                ' the first row with a matching ItemID is used, because of the Exit For below.
                For Each dr_cl In dT_cl.Rows
                    If CStr(dr_cl("ItemID")) = vItemID Then
                        ' Each picture column holds a file path. A path whose file is missing
                        ' leaves that slot as the empty string set at the top of the loop, so one
                        ' missing picture does not stop the item.
                        If System.IO.File.Exists(dr_cl("PicData1")) Then
                            PicData1 = img.Encode(dr_cl("PicData1"))
                        End If


                        If System.IO.File.Exists(dr_cl("PicData1b")) Then
                            PicData1b = img.Encode(dr_cl("PicData1b"))
                        End If


                        If System.IO.File.Exists(dr_cl("PicData2")) Then
                            PicData2 = img.Encode(dr_cl("PicData2"))
                        End If

                        If System.IO.File.Exists(dr_cl("PicData2b")) Then
                            PicData2b = img.Encode(dr_cl("PicData2b"))
                        End If

                        If System.IO.File.Exists(dr_cl("PicData3")) Then
                            PicData3 = img.Encode(dr_cl("PicData3"))
                        End If

                        If System.IO.File.Exists(dr_cl("PicData3b")) Then
                            PicData3b = img.Encode(dr_cl("PicData3b"))
                        End If

                        ' The new row copies the stored row column by column, except Detail, which
                        ' comes from Details.xml, and the six picture columns, which hold encoded
                        ' file data instead of paths.
                        dr = dT.NewRow()

                        dr("Seller") = dr_cl("Seller")
                        dr("StartTime") = dr_cl("StartTime")
                        dr("EndTime") = dr_cl("EndTime")
                        dr("Title") = dr_cl("Title")
                        dr("StartPrice") = dr_cl("StartPrice")
                        dr("BidIncre") = dr_cl("BidIncre")
                        dr("Viewed") = dr_cl("Viewed")

                        dr("Status") = dr_cl("Status")
                        dr("ShowEndTime") = dr_cl("ShowEndTime")
                        dr("ShowHighlight") = dr_cl("ShowHighlight")
                        dr("Suburb") = dr_cl("Suburb")
                        dr("State") = dr_cl("State")
                        dr("Postcode") = dr_cl("Postcode")
                        dr("ShowF1") = dr_cl("ShowF1")
                        dr("ShowF2") = dr_cl("ShowF2")
                        dr("ShowF3") = dr_cl("ShowF3")
                        dr("ShowF4") = dr_cl("ShowF4")
                        dr("ShowF5") = dr_cl("ShowF5")
                        dr("ShowF6") = dr_cl("ShowF6")
                        dr("PayMethod") = dr_cl("PayMethod")
                        dr("PayInst") = dr_cl("PayInst")
                        dr("Postage") = dr_cl("Postage")
                        dr("PostLoc") = dr_cl("PostLoc")
                        dr("PostInst") = dr_cl("PostInst")
                        dr("Bnew") = dr_cl("Bnew")
                        dr("ExtendTime") = dr_cl("ExtendTime")
                        dr("Duration") = dr_cl("Duration")
                        dr("HrsToStart") = dr_cl("HrsToStart")
                        dr("PicCount") = dr_cl("PicCount")
                        dr("BuyNow") = dr_cl("BuyNow")
                        dr("AutoRelist") = dr_cl("AutoRelist")
                        dr("SubTitle") = dr_cl("SubTitle")
                        dr("BuyNowOnly") = dr_cl("BuyNowOnly")
                        dr("Quantity") = dr_cl("Quantity")
                        dr("AutoResell") = dr_cl("AutoResell")
                        dr("PicFileName") = dr_cl("PicFileName")
                        dr("PicLoc") = dr_cl("PicLoc")
                        dr("bidcount2") = dr_cl("bidcount2")
                        dr("currentbid2") = dr_cl("currentbid2")
                        dr("CatID") = dr_cl("CatID")
                        dr("CatTree") = dr_cl("CatTree")
                        dr("ItemID") = dr_cl("ItemID")
                        dr("Detail") = detail
                        dr("Reference") = dr_cl("Reference")

                        dr("PicData1") = PicData1
                        dr("PicData1b") = PicData1b
                        dr("PicData2") = PicData2
                        dr("PicData2b") = PicData2b
                        dr("PicData3") = PicData3
                        dr("PicData3b") = PicData3b
                        dr("IsValid") = dr_cl("IsValid")
                        dr("IsCategorised") = dr_cl("IsCategorised")
                        dr("SellingFormat") = dr_cl("SellingFormat")
                        dr("DateModified") = dr_cl("DateModified")
                        dT.Rows.Add(dr)
                        Exit For
                    End If
                Next
            Next 'For Each drow In dgOverView.Rows

            ' The local references are dropped here. The rows already added to dT stay in
            ' dsSelectedItemsToUpload.
            dT_cl = Nothing
            dsDetail = Nothing

            ' Fees are calculated only when cShowFee is set, and always before the wait form
            ' closes and UploadItems runs.
            If cShowFee = True Then
                CalculateFees(True)
            End If

            frmWait.Visible = False

            ' The flag is set before UploadItems is called.
            UploadAllItems = True
            UploadItems()


        Catch exp As Exception
            frmWait.Visible = False
            MsgBox(exp.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Checks the service version first. A forced newer version saves data, shows the download
    ''' dialog and locks the form, and does not upload. Otherwise it checks connectivity and the
    ''' user, then starts AutoUpdate_CheckCatVer2 on a worker thread and shows the waiting form.
    ''' </summary>
    Public Sub UploadItems()

        'here we update the value of 'StartTime' var everytime activation type is changed
        StartTime = tsbActivationType.SelectedIndex
        Dim ListerForceUpdate As String
        Dim ListerMajorVer, ListerMinorVer As Integer
        Dim UpdateMsg As String
        Dim bIsValidListerUser As Boolean
        Dim myElInternet As TorviVioWS_Stage.EL2 = New TorviVioWS_Stage.EL2
        Dim Updating As Boolean = False


        ' The client version is read from the two version labels. These conversions and the three
        ' version calls run outside the Try below.
        MajorVer_CLient = CInt(lblMajorVer.Text)
        MinorVer_Client = CInt(lblMinorVer.Text)

        ListerMajorVer = myElInternet.GetListerMajorVer()
        ListerMinorVer = myElInternet.GetListerMinorVer()

        ListerForceUpdate = myElInternet.GetListerForceUpdate(ListerMajorVer, ListerMinorVer, "L")

        ' A Nothing reply is turned into the empty string, so the "Y" test below counts it as not
        ' forced.
        If ListerForceUpdate Is Nothing Then
            ListerForceUpdate = ""
        End If

        UpdateMsg = ""
        ' A newer version means a higher major number, or the same major with a higher minor. For
        ' example, a client at 2.3 with the service at 2.5 updates. A client at 2.0 with the
        ' service at 1.9 does nothing.
        If ListerForceUpdate = "Y" Then
            If ListerMajorVer > MajorVer_CLient Then
                Updating = True
                SaveData()
                frmListerDownloadInstructions.ShowDialog(Me)
            ElseIf (ListerMajorVer = MajorVer_CLient And ListerMinorVer > MinorVer_Client) Then
                Updating = True
                SaveData()
                frmListerDownloadInstructions.ShowDialog(Me)
            End If
        Else
            ' When the update is not forced, a newer version only produces a notice, and the
            ' upload continues.
            If ListerMajorVer > MajorVer_CLient Then
                UpdateMsg = "A newer version is available, please update to the latest version " & ListerMajorVer & "." & ListerMinorVer & " as soon as possible."
                MsgBox(UpdateMsg, MsgBoxStyle.Information, "New Version Available")

            ElseIf (ListerMajorVer = MajorVer_CLient And ListerMinorVer > MinorVer_Client) Then
                UpdateMsg = "A newer version is available, please update to the latest version " & ListerMajorVer & "." & ListerMinorVer & " as soon as possible."
                MsgBox(UpdateMsg, MsgBoxStyle.Information, "New Version Available")

            End If
        End If


        ' Only a forced update that was actually triggered locks the form. Any other outcome goes
        ' on to the connection check.
        If Updating = True Then
            UpdateControl3()
        Else
            Dim Online As Boolean = False

            Try

                '***** FIRST CHECK INTERNET CONNECTION VIA A WEBSERVICE                *****
                Online = myElInternet.checkInternet()
                '***** SECONDLY CHECK USERNAME / PASSWORD
                bIsValidListerUser = myElInternet.IsValidListerUser2(MyLogin.GetUserName)

                ' The worker thread is started only after the user is confirmed. DownloadComplete
                ' is reset first, and WaitingForm runs next on the UI thread.
                If bIsValidListerUser = True Then
                    DownloadComplete = False
                    thd = New System.Threading.Thread(AddressOf AutoUpdate_CheckCatVer2)
                    thd.Start()
                    WaitingForm()
                Else
                    MsgBox("Service not available at the moment! Please try again later", MsgBoxStyle.Information, "Express Lister")
                    Exit Sub
                End If
            Catch exp As Exception
                ' Any exception from the connection check, the user check or starting the thread
                ' is reported here as a connection failure.
                MsgBox("Internet connection is not currently available! Please try later", MsgBoxStyle.Information, "Internet Connection Failed")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Leaves only the File and Exit items, Help, How Do I, About and the menu strip enabled.
    ''' Editing, importing, exporting, previewing, the toolbars, the tree, both list views and the
    ''' grid are all turned off while the update is pending.
    ''' </summary>
    Public Sub UpdateControl3()
        FileToolStripMenuItem.Enabled = True
        NewItemToolStripMenuItem.Enabled = False
        ChangeLoginToolStripMenuItem.Enabled = False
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
        QuickViewToolStripMenuItem.Enabled = False
        InternetExplorerToolStripMenuItem2.Enabled = False
        FirefoxToolStripMenuItem3.Enabled = False
        ChooseAWebBrowserToolStripMenuItem1.Enabled = False
        MenuStrip1.Enabled = True
        ToolStrip1.Enabled = False
        tvItemMan.Enabled = False
        lvItemContainer.Enabled = False
        lvActLog.Enabled = False
        ToolStrip2.Enabled = False
        dgOverView.Enabled = False

    End Sub

    ''' <summary>
    ''' Double-clicking a row opens the editor, except on the uploaded list or the recycle bin.
    ''' </summary>
    Private Sub dgOverView_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgOverView.CellDoubleClick
        Try
            If dgOverView.DataSource Is Nothing Then
                Exit Sub
            ElseIf dgOverView.DataSource.ToString.Contains("tbl_UploadedList") Or dgOverView.DataSource.ToString.Contains("tbl_RecycleBin") Then
                Exit Sub
            End If

            ' A row index of -1 is the column header row, so header double-clicks do nothing.
            If e.RowIndex <= -1 Then
                Exit Sub
            End If

            ' The wait form appears only for a single selected row. EditMultipleItems runs for any
            ' selection count.
            If dgOverView.SelectedRows.Count() = 1 Then frmWait.Show()
            EditMultipleItems()
        Catch exp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Requires at least one selected row, then previews it in Internet Explorer using its fixed
    ''' install path.
    ''' </summary>
    Private Sub InternetExplorerToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InternetExplorerToolStripMenuItem2.Click
        If dgOverView.SelectedRows.Count <= 0 Then
            MsgBox("Please select an item to preview!", MsgBoxStyle.Information, "Express Lister")
        Else
            Preview("c:\program files\internet explorer\iexplore.exe")
        End If
    End Sub

    ''' <summary>
    ''' Works the same as the Internet Explorer item, with the Firefox path.
    ''' </summary>
    Private Sub FirefoxToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirefoxToolStripMenuItem3.Click
        If dgOverView.SelectedRows.Count <= 0 Then
            MsgBox("Please select an item to preview!", MsgBoxStyle.Information, "Express Lister")
        Else
            Preview("C:\Program Files\Mozilla Firefox\firefox.exe")
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick any executable as the preview browser. Errors from the dialog or from
    ''' Preview show one generic message.
    ''' </summary>
    Private Sub ChooseAWebBrowserToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChooseAWebBrowserToolStripMenuItem1.Click
        Try

            Dim BrowserPath As String
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select an item to preview!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If

            ' The file name is reset so the dialog does not open with the previous choice filled
            ' in.
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "Executable files(*.exe)|*.exe"
            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                ' The check ignores letter case, so a file ending in ".EXE" is opened too. Any other
                ' name opens nothing and shows no message.
                If OpenFileDialog1.FileName.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                    BrowserPath = OpenFileDialog1.FileName
                    Preview(BrowserPath)
                End If
            End If
        Catch exp As Exception
            MsgBox("Could not open the file. Please try again!", MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub tsbActivationType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbActivationType.SelectedIndexChanged
        Dim iTrigger As Integer = tsbActivationType.SelectedIndex
        If iTrigger >= 1 And iTrigger <= 3 Then
        End If
    End Sub

    ''' <summary>
    ''' Returns a new, empty table with the given name and 15 typed columns, with no rows or keys.
    ''' On failure it shows the error and returns Nothing, so callers must allow for a Nothing
    ''' result.
    ''' </summary>
    Public Function CreateMappedTable(ByVal TableName As String) As DataTable
        'create virtual columns
        Dim dT As DataTable
        dT = New DataTable(TableName)
        Try
            Dim cTitle As DataColumn = New DataColumn("Title", Type.GetType("System.String"))
            dT.Columns.Add(cTitle)
            Dim cSubTitle As DataColumn = New DataColumn("SubTitle", Type.GetType("System.String"))
            dT.Columns.Add(cSubTitle)
            Dim cStartPrice As DataColumn = New DataColumn("StartPrice", Type.GetType("System.Decimal"))
            dT.Columns.Add(cStartPrice)
            Dim cBuyNow As DataColumn = New DataColumn("BuyNow", Type.GetType("System.Decimal"))
            dT.Columns.Add(cBuyNow)
            ' Quantity is Int16, so values are limited to -32768..32767.
            Dim cQuantity As DataColumn = New DataColumn("Quantity", Type.GetType("System.Int16"))
            dT.Columns.Add(cQuantity)
            Dim cStartTime As DataColumn = New DataColumn("StartTime", Type.GetType("System.DateTime"))
            dT.Columns.Add(cStartTime)
            ' Duration is a Byte, so only 0..255 can be stored.
            Dim cDuration As DataColumn = New DataColumn("Duration", Type.GetType("System.Byte"))
            dT.Columns.Add(cDuration)
            Dim cCatID As DataColumn = New DataColumn("CatID", Type.GetType("System.String"))
            dT.Columns.Add(cCatID)
            Dim cCatTree As DataColumn = New DataColumn("CatTree", Type.GetType("System.String"))
            dT.Columns.Add(cCatTree)
            ' ItemID is typed Int32 here, while the upload code compares ItemIDs as text through
            ' CStr.
            Dim cItemID As DataColumn = New DataColumn("ItemID", Type.GetType("System.Int32"))
            dT.Columns.Add(cItemID)
            Dim cReference As DataColumn = New DataColumn("Reference", Type.GetType("System.String"))
            dT.Columns.Add(cReference)
            Dim cIsValid As DataColumn = New DataColumn("IsValid", Type.GetType("System.Boolean"))
            dT.Columns.Add(cIsValid)
            Dim cIsCategorised As DataColumn = New DataColumn("IsCategorised", Type.GetType("System.Boolean"))
            dT.Columns.Add(cIsCategorised)
            Dim cSellingFormat As DataColumn = New DataColumn("SellingFormat", Type.GetType("System.String"))
            dT.Columns.Add(cSellingFormat)
            Dim cDateModified As DataColumn = New DataColumn("DateModified", Type.GetType("System.DateTime"))
            dT.Columns.Add(cDateModified)

            Return dT

        Catch exp As Exception
            MsgBox(exp.Message)
            Return Nothing
        End Try
    End Function

    Private Sub SaveToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        SaveData()
    End Sub

    ''' <summary>
    ''' Saves only when a user is signed in, with a non-empty name, and authorised. Otherwise it
    ''' does nothing, without a message.
    ''' </summary>
    Public Sub SaveData()
        If MyLogin.GetUserName.Length > 0 And MyLogin.IsAuthorised Then
            Dim UserNameFolderPath As String = Application.StartupPath
            Try
                Dim tempFile As String = Application.StartupPath & "\sys_temp.bin"
                Dim xml As XMLEncryptor
                xml = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_SALT")
                ' The dataset is written to a temporary file and read back. If writing or reading
                ' fails, the Catch skips the copy, so sys.bin is left as it was.
                xml.WriteEncryptedXML(im.GetItemMan, tempFile)
                im.GetItemMan = xml.ReadEncryptedXML(tempFile)

                ' The copy overwrites sys.bin, and the in-memory dataset is then reloaded from the
                ' copied file.
                FileIO.FileSystem.CopyFile(tempFile, Application.StartupPath & "\sys.bin", True)
                im.GetItemMan = xml.ReadEncryptedXML(Application.StartupPath & "\sys.bin")
            Catch exp As Exception
                MsgBox("An unexpected error happened when trying to save data! Please try again later.", MsgBoxStyle.Information, "Express Lister")
            End Try
            ' The tree view is saved outside the Try. It is written even when the encrypted save
            ' failed, and an error here is not caught in this method.
            UserNameFolderPath = UserNameFolderPath & "\UserDat\" & MyLogin.GetUserName & "\fs.xml"
            TreeViewDataAccess.TreeViewDataAccess.SaveTreeViewData(tvItemMan, UserNameFolderPath)
        End If
    End Sub

    ''' <summary>
    ''' Opens the listing page for exactly one selected row. Zero or several selected rows show a
    ''' message instead.
    ''' </summary>
    Private Sub ViewLiveItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLiveItemToolStripMenuItem.Click
        Try
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("You have no item to view", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            ElseIf dgOverView.SelectedRows.Count > 1 Then
                MsgBox("Please select only one item to view", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If

            Dim drow As DataGridViewRow
            Dim dr_cl As DataRow
            Dim dT_cl As DataTable

            drow = dgOverView.SelectedRows(0)
            ' Looks up the row in the user's uploaded-list table, not the upload list. The ItemID
            ' comparison is late-bound between the stored value and the cell value.
            dT_cl = im.GetItemMan.Tables("tbl_UploadedList_" & MyLogin.GetUserName)
            Dim detail As String = ""

            ' Only the first matching row is used. With no match, the Detail value stays empty.
            For Each dr_cl In dT_cl.Rows
                If dr_cl("ItemID") = drow.Cells("ItemID").Value Then
                    detail = dr_cl("Detail")
                    Exit For
                End If
            Next

            If Not (drow Is Nothing) Then
                Dim pViewItemlive As New Process()
                pViewItemlive.StartInfo = New ProcessStartInfo("iexplore")
                ' The matched row's Detail text is escaped and placed in the page address.
                ' Process.Start opens the address with the system's default handler.
                Process.Start("http://www.auctionsite.example/buy/auction.aspx?itemid=" & Uri.EscapeDataString(detail))
            End If
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the forum page with the default handler and shows any start error.
    ''' </summary>
    Private Sub ExpressListerForumToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpressListerForumToolStripMenuItem.Click
        Try
            Dim pViewItemlive As New Process()
            pViewItemlive.StartInfo = New ProcessStartInfo("iexplore")
            Process.Start("http://www.auctionsite.example/Community/forum.aspx?t=expresslister")
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the news page in the same way as the forum item.
    ''' </summary>
    Private Sub LatestNewsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LatestNewsToolStripMenuItem.Click
        Try
            Dim pViewItemlive As New Process()
            pViewItemlive.StartInfo = New ProcessStartInfo("iexplore")
            Process.Start("http://www.auctionsite.example/services/sellingtools/expresslister2.aspx")
        Catch exp As Exception
            MsgBox(exp.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

End Class
