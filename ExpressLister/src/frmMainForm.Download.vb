' Downloads listings from a remote service and imports them as local items for the current user,
' in RetrieveItems. The service returns compressed XML, which is decompressed, parsed into a
' DataSet and walked row by row. Each row becomes an Item with a newly generated local ID, and its
' pictures are fetched into a per-item folder. Optional postage details and list-till-sold flags
' go into per-user tables, and the row's detail text is appended to the user's Details.xml, which
' is rewritten after every item. Progress and completion are reported through Invoke, and the grid
' is then refreshed from the mapped import table, while the two menu handlers set the download
' type and sold flag, show the selection dialog, and start a download only when the dialog clears
' the cancel flag.
Imports System
Imports System.IO
Imports System.text
Imports System.Data
Imports System.Data.OleDb
Imports ExpressLister.DateManager.ConvertTime
Imports System.Threading
Imports System.Web.Services
Imports System.Windows.Forms
Imports System.Xml

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads sDownloadType and sItemArray, which must be set beforehand, and adds every returned
    ''' row to TargetImportTable. Exceptions from the service calls, decompression, parsing or any
    ''' per-row field read end the whole run in the outer catch, while failures of picture downloads
    ''' and label updates are swallowed one step at a time.
    ''' </summary>
    Public Sub RetrieveItems()
        Dim mydataset As New DataSet
        Dim myRateCardDS As DataSet
        Dim ExOz As New TorviVioWS_Stage.EL2
        Dim RateCardData() As Byte
        Dim detailsFilePath As String
        Dim CompressedPostageData() As Byte
        Dim PostageData As DataSet
        Dim ConvertXML As XMLConverter
        Dim myRow As DataRow
        Dim detailRow As DataRow
        Dim myItem As Item
        Dim curDataSet As DataSet = New DataSet
        Dim targetTable, srcTable As DataTable
        Dim lastRow As Integer
        Dim currentRowIndex As Integer
        Dim itemDetail As String
        Dim picPath As String
        Dim picSaveAs As String
        ' One WebClient is reused for every picture download in the loop.
        Dim wc As New Net.WebClient
        Dim ftpAddress As String
        Dim ftpAddressUrlEncoded As String
        Dim sLoginStatus As String
        Dim myLoginName As String
        Dim countBuyNowOnly As Integer
        Dim xmlSettings As New XmlReaderSettings()
        ' Both XML parses below use these settings, so a DTD in a service response raises an error
        ' instead of being processed, and no external resources are resolved.
        xmlSettings.DtdProcessing = DtdProcessing.Prohibit
        xmlSettings.XmlResolver = Nothing


        Dim UserName As String = MyLogin.GetUserName
        ' The per-user details file must already exist with a schema, because it is read with
        ' ReadSchema and its first table receives one row per downloaded item.
        Dim detailsFileXML As String = Application.StartupPath + "\UserDat\" + UserName + "\Details.xml"

        ' This fixed name, not UserName, is passed as the login argument to both download calls;
        ' UserName is used as the extra argument of the single-item call and for every local path.
        myLoginName = "demo_user"
        ftpAddress = ""
        countBuyNowOnly = 0
        Threading.Thread.Sleep(100)
        Try
            ' This is the base for every picture URL. It is joined directly to "pic/", so any
            ' separator must already be part of the returned value.
            ftpAddress = ExOz.Key_Get("FS_URL")
            ConvertXML = New XMLConverter
            Try
                ' Both branches send the status text through Invoke. The empty catch keeps a
                ' failed label update from stopping the download.
                If lblStatus.InvokeRequired Then
                    Me.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), "Downloading " + sDownloadType + " items...Please wait.")
                Else
                    lblStatus.Invoke(New UpdateLabel(AddressOf DoUpdateLabel), "Downloading " + sDownloadType + " items...Please wait.")
                End If
            Catch ex As Exception

            End Try
            Dim CompressedData() As Byte

            ' "Specified" downloads go through GetValidSingleItemSeller, which also receives
            ' UserName; every other type goes through DownloadItemsByArray with the same item
            ' array.
            If sDownloadType = "Specified" Then
                CompressedData = ExOz.GetValidSingleItemSeller(myLoginName, UserName, sItemArray)
            Else
                CompressedData = ExOz.DownloadItemsByArray(myLoginName, sItemArray)
            End If
            ' A Nothing or empty response counts as a failure: the waiting form is closed, a
            ' message chosen by download type is shown, and the method returns before any table is
            ' touched.
            If Not CompressedData Is Nothing Then
                If CompressedData.Length > 0 Then
                    Dim RealData() As Byte = ConvertXML.Decompress(CompressedData)
                    ' The bytes are decoded as UTF-8, which reads ASCII unchanged and keeps
                    ' characters above 127.
                    mydataset.ReadXml(XmlReader.Create(New StringReader(Encoding.UTF8.GetString(RealData)), xmlSettings))
                    ' When the response has no tables, nothing is imported, but control still
                    ' reaches the completion message below.
                    If mydataset.Tables.Count > 0 Then
                        ' Loaded once before the loop. Rows added to targetTable accumulate here,
                        ' and the whole set is written back after each item.
                        curDataSet.ReadXml(detailsFileXML, XmlReadMode.ReadSchema)
                        targetTable = curDataSet.Tables(0)
                        srcTable = mydataset.Tables(0)
                        lastRow = srcTable.Rows.Count
                        currentRowIndex = 0
                        countBuyNowOnly = 0
                        For Each myRow In srcTable.Rows
                            myItem = New Item
                            ' Each column read here must exist in the response. A missing column
                            ' or a failed conversion throws out of the loop into the outer catch,
                            ' so items already processed stay added and the remaining rows are
                            ' skipped.
                            myItem.Seller = myRow("Seller")
                            myItem.StartTime = myRow("StartTime")
                            myItem.EndTime = myRow("EndTime")
                            myItem.Title = myRow("Title").ToString.Trim
                            myItem.BidIncre = myRow("BidIncre")
                            myItem.ShowEndTime = myRow("ShowEndTime")
                            myItem.ShowHighlight = myRow("ShowHighlight")
                            myItem.ShowF1 = myRow("ShowF1")
                            myItem.ShowF2 = myRow("ShowF2")
                            myItem.ShowF3 = myRow("ShowF3")
                            myItem.PayMethod = myRow("PayMethod").ToString.Trim
                            myItem.PayInstruction = myRow("PayInstruction").ToString.Trim
                            myItem.Postage = myRow("Postage")

                            ' For these two postage codes, an extra service call fetches the
                            ' item's postage detail as compressed XML, which is parsed with the
                            ' same settings. It is copied into the item details table only after
                            ' the item itself has been added.
                            If CDec(myItem.Postage) = -2 Or CDec(myItem.Postage) = -3 Then
                                'postage is TBA or Rate Card case
                                CompressedPostageData = ExOz.GetCompressedPostageDetail(myRow("ItemID"))
                                Dim PostageRealData() As Byte = ConvertXML.Decompress(CompressedPostageData)
                                PostageData = New DataSet()
                                PostageData.ReadXml(XmlReader.Create(New StringReader(Encoding.UTF8.GetString(PostageRealData)), xmlSettings))
                            Else
                                ' Cleared for every other code, so the previous row's postage data
                                ' is never attached to this item.
                                PostageData = Nothing

                            End If
                            myItem.PostLoc = myRow("PostLoc")
                            myItem.PostInstruction = myRow("PostInstruction").ToString.Trim
                            myItem.Bnew = myRow("Bnew")
                            myItem.Extime = myRow("Extime")
                            myItem.Duration = myRow("Duration")
                            myItem.BuyNow = myRow("BuyNow")
                            myItem.AutoRelist = myRow("AutoRelist")
                            myItem.SubTitle = myRow("SubTitle").ToString.Trim
                            myItem.BuyNowOnly = myRow("BuyNowOnly")

                            ' BuyNowOnly items are forced to a 60-day duration with a zero start
                            ' price and bid increment, and the counter counts only items whose
                            ' duration actually changed. For example, three such rows with
                            ' durations 30, 60 and 10 give countBuyNowOnly = 2, the number shown
                            ' in the final warning.
                            Select Case myItem.BuyNowOnly
                                Case "Y"
                                    If myItem.Duration <> 60 Then
                                        countBuyNowOnly += 1
                                    End If
                                    myItem.Duration = 60
                                    myItem.StartPrice = 0
                                    myItem.BidIncre = 0
                                Case Else
                                    myItem.StartPrice = myRow("StartPrice")
                            End Select


                            myItem.Quantity = myRow("Quantity")
                            myItem.AutoResell = myRow("AutoResell")
                            myItem.CatID = myRow("CatNum")

                            ' Classified categories set the selling format to "CA"; other items
                            ' keep whatever SellingFormat the new Item already holds.
                            If CheckClassified(myItem.CatID) Then
                                myItem.SellingFormat = "CA"
                            End If

                            Dim catTree As String
                            catTree = ""
                            'Find CatTree
                            catTree = GetCatTreeByCatID(myItem.CatID)
                            ' An empty tree leaves CatTree unset. For CatID "123" and tree "A>>B",
                            ' CatTree becomes "123-->A\B".
                            If catTree.Length > 0 Then
                                catTree = catTree.Replace(">>", "\")
                                myItem.CatTree = myItem.CatID + "-->" + catTree
                            End If

                            ' The item takes the form's current ItemID before AutoGenerateID runs,
                            ' and Detail keeps the service's ItemID. The local ID names the
                            ' picture folder and files and keys every table row added below, while
                            ' the service ID builds the picture URLs.
                            myItem.ItemID = Me.ItemID
                            AutoGenerateID()
                            myItem.Detail = myRow("ItemID")

                            ' If the service reports the item as list-till-sold, its new local ID
                            ' is added to the user's list-till-sold table, unless a row with that
                            ' ID is already there.
                            If ExOz.ListTillSold_Has(myRow("ItemID")) Then
                                If Not im.GetItemMan.Tables("tbl_ListTillSold_" + MyLogin.GetUserName).Select("ItemID = " + CStr(myItem.ItemID)).Length > 0 Then
                                    Dim dtTillSold As DataTable = im.GetItemMan.Tables("tbl_ListTillSold_" + MyLogin.GetUserName)
                                    Dim drNewRowTillSold As DataRow = Nothing
                                    drNewRowTillSold = dtTillSold.NewRow()
                                    drNewRowTillSold("ItemID") = myItem.ItemID

                                    dtTillSold.Rows.Add(drNewRowTillSold)
                                End If
                            End If


                            'DOWNLOAD PICS
                            picPath = myRow("PicLoc")
                            myItem.PicCount = myRow("PicCount")
                            ' The folder is created before any download because DownloadFile does
                            ' not create missing directories; CreateDirectory does nothing if the
                            ' folder already exists.
                            System.IO.Directory.CreateDirectory(Application.StartupPath + "\userdat\" + UserName + "\pics\" + CStr(myItem.ItemID))
                            'B images

                            'pic1b
                            Try
                                ' For each n from 1 to 3 with PicCount at least n, two files are
                                ' fetched: Detail_n.jpg from folder picPath, saved as
                                ' localID_nb.jpg, and Detail_n_md.jpg from folder picPath + "s",
                                ' saved as localID_n.jpg. With PicCount = 2 four files are fetched
                                ' and the third pair is skipped. A failed download is swallowed
                                ' and leaves that PicData field unset.
                                If myItem.PicCount > 0 Then
                                    ftpAddressUrlEncoded = ftpAddress + "pic/" + picPath + "/" + myItem.Detail + "_1.jpg"
                                    picSaveAs = Application.StartupPath & "\userdat\" & UserName + "\pics\" + CStr(myItem.ItemID) & "\" & myItem.ItemID & "_1b.jpg"
                                    wc.DownloadFile(ftpAddressUrlEncoded, picSaveAs)

                                    myItem.PicData1b = picSaveAs
                                End If
                            Catch ex As Net.WebException
                            Catch ex As Exception
                            End Try

                            'pic1
                            Try
                                If myItem.PicCount > 0 Then
                                    ftpAddressUrlEncoded = ftpAddress + "pic/" + picPath + "s/" + myItem.Detail + "_1_md.jpg"
                                    picSaveAs = Application.StartupPath & "\userdat\" & UserName + "\pics\" + CStr(myItem.ItemID) & "\" & myItem.ItemID & "_1.jpg"
                                    wc.DownloadFile(ftpAddressUrlEncoded, picSaveAs)

                                    myItem.PicData1 = picSaveAs
                                End If
                            Catch ex As Net.WebException
                            Catch ex As Exception
                            End Try

                            'pic2b
                            Try
                                If myItem.PicCount > 1 Then
                                    ftpAddressUrlEncoded = ftpAddress + "pic/" + picPath + "/" + myItem.Detail + "_2.jpg"
                                    picSaveAs = Application.StartupPath & "\userdat\" & UserName + "\pics\" + CStr(myItem.ItemID) & "\" & myItem.ItemID & "_2b.jpg"
                                    wc.DownloadFile(ftpAddressUrlEncoded, picSaveAs)
                                    myItem.PicData2b = picSaveAs
                                End If
                            Catch ex As Net.WebException
                            Catch ex As Exception
                            End Try

                            'pic2
                            Try
                                If myItem.PicCount > 1 Then
                                    ftpAddressUrlEncoded = ftpAddress + "pic/" + picPath + "s/" + myItem.Detail + "_2_md.jpg"
                                    picSaveAs = Application.StartupPath & "\userdat\" & UserName + "\pics\" + CStr(myItem.ItemID) & "\" & myItem.ItemID & "_2.jpg"
                                    wc.DownloadFile(ftpAddressUrlEncoded, picSaveAs)

                                    myItem.PicData2 = picSaveAs
                                End If
                            Catch ex As Net.WebException
                            Catch ex As Exception
                            End Try

                            'pic3b
                            Try
                                If myItem.PicCount > 2 Then
                                    ftpAddressUrlEncoded = ftpAddress + "pic/" + picPath + "/" + myItem.Detail + "_3.jpg"
                                    picSaveAs = Application.StartupPath & "\userdat\" & UserName + "\pics\" + CStr(myItem.ItemID) & "\" & myItem.ItemID & "_3b.jpg"
                                    wc.DownloadFile(ftpAddressUrlEncoded, picSaveAs)

                                    myItem.PicData3b = picSaveAs
                                End If
                            Catch ex As Net.WebException
                            Catch ex As Exception
                            End Try

                            'pic3
                            Try
                                If myItem.PicCount > 2 Then
                                    ftpAddressUrlEncoded = ftpAddress + "pic/" + picPath + "s/" + myItem.Detail + "_3_md.jpg"
                                    picSaveAs = Application.StartupPath & "\userdat\" & UserName + "\pics\" + CStr(myItem.ItemID) & "\" & myItem.ItemID & "_3.jpg"
                                    wc.DownloadFile(ftpAddressUrlEncoded, picSaveAs)

                                    myItem.PicData3 = picSaveAs
                                End If
                            Catch ex As Net.WebException
                            Catch ex As Exception
                            End Try


                            'SHIT CODE FOR STOP WRITING TO THE FILE
                            Me.IsWritingToFile = True
                            ' Both flags end up True for every downloaded item, so each one is
                            ' added as valid and categorised.
                            Dim postageIsCalculated As Boolean = False

                            postageIsCalculated = True

                            myItem.IsValid = postageIsCalculated
                            myItem.IsCategorised = postageIsCalculated

                            ' The item is added to TargetImportTable before its postage details
                            ' row, which uses the same local ItemID as its key.
                            im.AddItemToTable(myItem, TargetImportTable)

                            If Not PostageData Is Nothing Then
                                ' Only the first row of the postage detail is used. Dimensions are
                                ' converted with CInt and rates with CDec, and a value that cannot
                                ' be converted throws into the outer catch.
                                If PostageData.Tables(0).Rows.Count > 0 Then
                                    Dim dtItemDetails As DataTable = im.GetItemMan.Tables("tbl_ItemDetails_" + MyLogin.GetUserName)

                                    Dim drNewRowDetails As DataRow = dtItemDetails.NewRow()
                                    drNewRowDetails("ItemID") = myItem.ItemID
                                    drNewRowDetails("Weight") = CInt(PostageData.Tables(0).Rows(0)("Weight"))
                                    drNewRowDetails("Length") = CInt(PostageData.Tables(0).Rows(0)("Length"))
                                    drNewRowDetails("Height") = CInt(PostageData.Tables(0).Rows(0)("Height"))
                                    drNewRowDetails("Width") = CInt(PostageData.Tables(0).Rows(0)("Width"))
                                    drNewRowDetails("OfferAPRegular") = PostageData.Tables(0).Rows(0)("OfferAPRegular")
                                    drNewRowDetails("FixedRateAPRegular") = CDec(PostageData.Tables(0).Rows(0)("FixedRateAPRegular"))
                                    drNewRowDetails("OfferAPExpress") = PostageData.Tables(0).Rows(0)("OfferAPExpress")
                                    drNewRowDetails("FixedRateAPExpress") = CDec(PostageData.Tables(0).Rows(0)("FixedRateAPExpress"))
                                    drNewRowDetails("ACT") = CDec(PostageData.Tables(0).Rows(0)("ACT"))
                                    drNewRowDetails("VIC") = CDec(PostageData.Tables(0).Rows(0)("VIC"))
                                    drNewRowDetails("NSW") = CDec(PostageData.Tables(0).Rows(0)("NSW"))
                                    drNewRowDetails("QLD") = CDec(PostageData.Tables(0).Rows(0)("QLD"))
                                    drNewRowDetails("WA") = CDec(PostageData.Tables(0).Rows(0)("WA"))
                                    drNewRowDetails("NT") = CDec(PostageData.Tables(0).Rows(0)("NT"))
                                    drNewRowDetails("SA") = CDec(PostageData.Tables(0).Rows(0)("SA"))
                                    drNewRowDetails("TAS") = CDec(PostageData.Tables(0).Rows(0)("TAS"))

                                    dtItemDetails.Rows.Add(drNewRowDetails)
                                End If
                            End If


                            ' One Details row per item, keyed by the local ID, holds the trimmed
                            ' detail text from the service.
                            detailRow = targetTable.NewRow
                            detailRow("ItemID") = myItem.ItemID
                            detailRow("Detail") = myRow("Detail").ToString.Trim
                            targetTable.Rows.Add(detailRow)

                            ' Rewriting the file after each item keeps every finished item on disk
                            ' even if a later row fails.
                            curDataSet.WriteXml(detailsFileXML, XmlWriteMode.WriteSchema)
                            Me.IsWritingToFile = False
                            ' Progress reads as item currentRowIndex of lastRow, for example 3 of
                            ' 10 after the third row.
                            currentRowIndex += 1
                            Try
                                If lblStatus.InvokeRequired Then
                                    Me.Invoke(New UpdateImportLabel(AddressOf DoUpdateImportLable), "Downloaded ", currentRowIndex, lastRow)
                                Else
                                    lblStatus.Invoke(New UpdateImportLabel(AddressOf DoUpdateImportLable), "Downloaded ", currentRowIndex, lastRow)
                                End If
                            Catch ex As Exception

                            End Try

                        Next
                    End If
                Else
                    Try
                        If frmWaitingImport.InvokeRequired Then
                            Me.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                        Else
                            frmWaitingImport.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                        End If
                    Catch ex As Exception

                    End Try

                    If sDownloadType = "Specified" Then
                        MsgBox("You don't have permission to download this item or internet service is interrupted.", MsgBoxStyle.Information, "Express Lister")

                    Else
                        MsgBox("Internet service is currently unavailable, please try again later.", MsgBoxStyle.Information, "Express Lister")
                    End If

                    ' Returning here skips the completion block, so no activity is recorded and
                    ' the grid is not refreshed.
                    Exit Sub
                End If
            Else
                Try
                    If frmWaitingImport.InvokeRequired Then
                        Me.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                    Else
                        frmWaitingImport.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                    End If
                Catch ex As Exception

                End Try
                If sDownloadType = "Specified" Then
                    MsgBox("You don't have permission to download this item or internet service is interrupted.", MsgBoxStyle.Information, "Express Lister")

                Else
                    MsgBox("Internet service is currently unavailable, please try again later.", MsgBoxStyle.Information, "Express Lister")
                End If

                Exit Sub
            End If

            ' Errors in this completion block are swallowed, so a failure while refreshing the
            ' grid shows no message and never reaches the outer catch.
            Try
                Try
                    If frmWaitingImport.InvokeRequired Then
                        Me.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                    Else
                        frmWaitingImport.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                    End If
                Catch ex As Exception

                End Try
                RecordActivity("Download " + sDownloadType + " items complete!")
                ' The extra note appears only when at least one BuyNowOnly item had its duration
                ' changed.
                If countBuyNowOnly <= 0 Then
                    MsgBox("Download " + sDownloadType + " items complete!", MsgBoxStyle.Information, "Express Lister")
                Else
                    Dim strWarning As String = "(Note: " + CStr(countBuyNowOnly) + " BuyNow Only listing(s) with less than '60 days' duration found. BuyNow Only listings now have a duration of 60 days. " + CStr(countBuyNowOnly) + " listing(s) were updated to a duration of 60 days)"
                    MsgBox("Download " + sDownloadType + " items complete!" + vbNewLine + strWarning, MsgBoxStyle.Information, "Express Lister")
                End If

                ' The grid is refreshed first. Then TargetImportTable is passed to MapDataTable,
                ' and the resulting cMappedTable is bound and its columns hidden, all through
                ' Invoke.
                If Me.dgOverView.InvokeRequired Then
                    Me.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                Else
                    dgOverView.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                End If

                Dim dtMapped As DataTable = im.GetItemMan.Tables(TargetImportTable)

                MapDataTable(dtMapped)

                If Me.dgOverView.InvokeRequired Then
                    Me.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), Me.cMappedTable)
                    Me.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))

                Else
                    dgOverView.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), Me.cMappedTable)
                    dgOverView.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
                End If



            Catch ex As Exception

            End Try

        Catch ex As Exception
            ' Any failure outside the swallowed steps lands here. The waiting form is closed, the
            ' exception message is shown, and ShowImportTarget is called.
            Try
                If frmWaitingImport.InvokeRequired Then
                    Me.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                Else
                    frmWaitingImport.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                End If
            Catch ex2 As Exception

            End Try
            MsgBox(ex.Message)
            ShowImportTarget()
        End Try
    End Sub
    ''' <summary>
    ''' bDownloadCancel is set True before the dialog opens, so the download runs only if it is
    ''' False once the dialog closes. iIsSold is 0 here and 1 in the sold handler, and it is set
    ''' before the dialog so it is in place while the dialog runs.
    ''' </summary>
    Private Sub SellingItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SellingItemsToolStripMenuItem.Click

        Try
            Call frmWait.Show()

            bDownloadCancel = True
            iIsSold = 0
            Call frmSelectDownloadItemIDs.ShowDialog(Me)
            If bDownloadCancel = False Then
                sDownloadType = "Selling"
                Me.DownloadItems()
            End If

        Catch ex As Exception
            ' frmWait is hidden here only when an exception occurs.
            Call frmWait.Hide()
        End Try

    End Sub
    ''' <summary>
    ''' Follows the same flow as the selling handler, with iIsSold = 1 and download type "Sold".
    ''' </summary>
    Private Sub SoldItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SoldItemsToolStripMenuItem.Click

        Try
            Call frmWait.Show()
            bDownloadCancel = True
            iIsSold = 1
            Call frmSelectDownloadItemIDs.ShowDialog(Me)
            If bDownloadCancel = False Then
                sDownloadType = "Sold"
                Me.DownloadItems()
            End If
        Catch ex As Exception
            Call frmWait.Hide()
        End Try

    End Sub

End Class
