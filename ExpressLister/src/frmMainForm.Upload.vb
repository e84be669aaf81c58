' Uploads the user's pending listings to a remote web service from the main form, moving each
' accepted item from the per-user upload table into the per-user uploaded table. StartUploading
' first checks the grid rows it is about to act on, then asks for confirmation, starts helper
' threads, and submits items one at a time. Progress, grid refreshes and closing the waiting form
' all go through Invoke so the controls are touched on their owning thread. The shared flag
' UploadComplete is set to False before the state-update thread starts and back to True on the
' paths that end the upload.
Imports System.Threading
Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read after the loop through InvokeRequired; if it is still Nothing at that point, the
    ''' resulting exception is swallowed by the surrounding Try.
    ''' </summary>
    Private WithEvents frmWaitingUpload As Form

    ''' <summary>
    ''' Items are submitted one per service call and are removed from the upload table only after
    ''' the service returns something other than "-1", so a stopped upload leaves every unsent item
    ''' where it was.
    ''' </summary>
    Sub StartUploading()
        Try
            'Check that all items are actually valid before commencing
            Dim invalidItems As String = ""
            ' Stays True only if no checked row fails, so an empty selection passes the check and
            ' reaches the confirmation prompt.
            Dim uploadfine As Boolean = True
            Dim invalidcount As Integer = 0
            Dim msg As String = ""
            ' Passed unchanged as the third argument of every SubmitItem3 call.
            Dim uploadspace As String = "testuser"

            ' Chooses between checking every grid row and only the selected rows; the same flag
            ' later picks the wording of the confirmation prompt.
            If UploadAllItems Then
                For Each dgvr As DataGridViewRow In dgOverView.Rows
                    ' A row fails when either flag converts to False; an empty (Nothing) cell
                    ' converts to False, so such a row is reported. Or evaluates both conversions
                    ' even when the first already fails.
                    If Not Convert.ToBoolean(dgvr.Cells("IsValid").Value) Or Not Convert.ToBoolean(dgvr.Cells("IsCategorised").Value) Then
                        invalidItems &= "Item{" & dgvr.Cells("Title").Value & "}" & vbNewLine
                        uploadfine = False
                        invalidcount = invalidcount + 1

                    End If
                Next
                If Not uploadfine Then
                    ' Picks singular or plural wording; for example two failing rows titled A and
                    ' B give "The following items are invalid:" followed by "Item{A}" and
                    ' "Item{B}" on separate lines.
                    If invalidcount = 1 Then
                        invalidItems = "The following item is invalid:" & vbNewLine & invalidItems & vbNewLine
                        invalidItems &= "Please edit the item or remove it from the Upload list." & vbNewLine
                        invalidItems &= "Category or other information missing."
                    Else
                        invalidItems = "The following items are invalid:" & vbNewLine & invalidItems & vbNewLine
                        invalidItems &= "Please edit the items or remove them from the Upload list." & vbNewLine
                        invalidItems &= "Category or other information missing."
                    End If

                    MsgBox(invalidItems, MsgBoxStyle.Critical, "Express Lister")
                    ' Leaves before any service call or thread start, so nothing is uploaded while
                    ' any checked row fails.
                    Exit Sub
                End If

            Else
                ' Same check as above, limited to the rows the user has selected in the grid.
                For Each dgvr As DataGridViewRow In dgOverView.SelectedRows
                    If Not Convert.ToBoolean(dgvr.Cells("IsValid").Value) Or Not Convert.ToBoolean(dgvr.Cells("IsCategorised").Value) Then
                        invalidItems &= "Item{" & dgvr.Cells("Title").Value & "}" & vbNewLine
                        uploadfine = False
                        invalidcount = invalidcount + 1


                    End If
                Next

                If Not uploadfine Then

                    If invalidcount = 1 Then
                        invalidItems = "The following item is invalid:" & vbNewLine & invalidItems & vbNewLine
                        invalidItems &= "Please edit the item or remove it from the Upload list." & vbNewLine
                        invalidItems &= "Category or other information missing."
                    Else
                        invalidItems = "The following items are invalid:" & vbNewLine & invalidItems & vbNewLine
                        invalidItems &= "Please edit the items or remove them from the Upload list." & vbNewLine
                        invalidItems &= "Category or other information missing."
                    End If

                    MsgBox(invalidItems, MsgBoxStyle.Critical, "Express Lister")
                    Exit Sub
                End If
            End If
            If UploadAllItems Then
                msg = "This action will upload all items in your Upload list. Are you ready to proceed?"
            Else
                msg = "This action will upload selected items in your Upload list. Are you ready to proceed?"
            End If
            ' Only a Yes answer proceeds; No falls through to the Finally block, which still
            ' starts DoUpdateControl.
            If MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Express Lister") = MsgBoxResult.Yes Then
                'write to error log
                el.WriteToErrorLog("1. Start uploading at time:" & DateTime.Now.ToString, "", "")
                'Upload all items

                Dim UploadWS As New TorviVioWS_Stage.EL2
                Dim dsUploadItems As New DataSet("Upload List")
                Dim detail As String = ""
                Dim calUploadCount As Integer = 0
                Dim uploadSessionId As Integer = 0

                'Obtain current list of items
                thdWaitingUpload = New Thread(AddressOf UploadWaitingForm)
                ' The waiting form is created on its own thread; it is closed after the loop
                ' through DoDisposeWaitingUploadForm.
                thdWaitingUpload.Start()

                ' Per-user table named "tbl_UploadList_" plus the login name; items are removed
                ' from it as they are accepted.
                Dim tblSource As DataTable = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName)

                ' Reset before DoUpdateUploadState starts so that thread sees the upload as
                ' running.
                UploadComplete = False

                Dim thdUpdate As Thread
                thdUpdate = New Thread(AddressOf DoUpdateUploadState)
                thdUpdate.Start()

                Dim dsDataForUploading As New DataSet("Uploaded Item")
                Dim tblSourceDataForUploading As DataTable
                ' The items submitted come from dsSelectedItemsToUpload, not from the grid rows
                ' validated above.
                tblSourceDataForUploading = dsSelectedItemsToUpload.Tables(0)
                Dim tblDestinationDataForUploading As DataTable
                ' Copy keeps the column schema; clearing the rows leaves an empty table so the
                ' dataset sent to the service holds only the item currently being submitted.
                tblDestinationDataForUploading = tblSourceDataForUploading.Copy
                tblDestinationDataForUploading.Rows.Clear()
                dsDataForUploading.Tables.Add(tblDestinationDataForUploading)

                Dim i As Integer = 0
                Dim iCount As Integer = 0
                ' Total used for the progress label ("Uploaded i of iCount") and passed to
                ' AddUploadFees before any item is sent.
                iCount = tblSourceDataForUploading.Rows.Count
                el.WriteToErrorLog("Start uploading " & iCount & " items", "", "MainForm")
                ' The returned session id is sent as a string with every submission and, on
                ' success, with the final upload count.
                uploadSessionId = UploadWS.ELUpload_AddNew(MyLogin.GetUserName)
                ' Called with the full item count before the loop, regardless of how many items
                ' the service later accepts.
                UploadWS.AddUploadFees(MyLogin.GetUserName, iCount)
                Dim tblMoveTo As DataTable = im.GetItemMan.Tables("tbl_UploadedList_" & MyLogin.GetUserName)
                Dim status As String = ""
                Dim picstart As Integer = 0
                Dim piccount As Integer = 0
                Dim hasPicValue As Boolean = False
                Dim s As Integer = 0
                Dim stw As New Stopwatch
                stw.Start()
                For Each dr As DataRow In tblSourceDataForUploading.Rows

                    el.WriteToErrorLog("Uploading item: " & i + 1, "", "MainForm")
                    Dim drNew As DataRow = tblDestinationDataForUploading.NewRow

                    ' Uses the form-level StartTime, not the row's column: -1 or 0 marks the row
                    ' "GO", 1 marks it "NA", and any other value leaves Status as it was.
                    Select Case StartTime
                        Case -1, 0
                            dr("Status") = "GO"
                        Case 1
                            dr("Status") = "NA"
                    End Select

                    ' End time is the row's StartTime plus Duration days; a start of 10:00 on a
                    ' Monday with Duration 7 gives 10:00 the following Monday.
                    dr("EndTime") = DateAdd(DateInterval.Day, CDbl(dr("Duration")), CDate(dr("StartTime")))
                    ' Copies every column the service receives from the source row into the
                    ' outgoing row.
                    drNew("Seller") = dr("Seller")
                    drNew("StartTime") = dr("StartTime")
                    drNew("EndTime") = dr("EndTime")
                    drNew("Title") = dr("Title")
                    drNew("StartPrice") = dr("StartPrice")
                    drNew("BidIncre") = dr("BidIncre")
                    drNew("Viewed") = dr("Viewed")
                    drNew("Status") = dr("Status")
                    drNew("ShowEndTime") = dr("ShowEndTime")
                    drNew("ShowHighlight") = dr("ShowHighlight")
                    drNew("Suburb") = dr("Suburb")
                    drNew("State") = dr("State")
                    drNew("Postcode") = dr("Postcode")
                    drNew("ShowF1") = dr("ShowF1")
                    drNew("ShowF2") = dr("ShowF2")
                    drNew("ShowF3") = dr("ShowF3")
                    drNew("ShowF4") = dr("ShowF4")
                    drNew("ShowF5") = dr("ShowF5")
                    drNew("ShowF6") = dr("ShowF6")
                    drNew("PayMethod") = dr("PayMethod")
                    drNew("PayInst") = dr("PayInst")
                    drNew("Postage") = dr("Postage")
                    drNew("PostLoc") = dr("PostLoc")
                    drNew("PostInst") = dr("PostInst")
                    drNew("Bnew") = dr("Bnew")
                    drNew("ExtendTime") = dr("ExtendTime")

                    drNew("Duration") = dr("Duration")
                    drNew("HrsToStart") = dr("HrsToStart")
                    drNew("PicCount") = dr("PicCount")

                    drNew("BuyNow") = dr("BuyNow")
                    drNew("AutoRelist") = dr("AutoRelist")
                    drNew("SubTitle") = dr("SubTitle")
                    drNew("BuyNowOnly") = dr("BuyNowOnly")
                    drNew("Quantity") = dr("Quantity")
                    drNew("AutoResell") = dr("AutoResell")
                    drNew("PicFileName") = dr("PicFileName")
                    drNew("PicLoc") = dr("PicLoc")


                    ' The source names differ only in case; DataRow name lookup falls back to a
                    ' case-insensitive match when there is no exact match.
                    drNew("bidcount2") = dr("Bidcount2")
                    drNew("currentbid2") = dr("Currentbid2")

                    drNew("CatID") = dr("CatID")
                    drNew("CatTree") = dr("CatTree")
                    drNew("ItemID") = dr("ItemID")
                    drNew("Detail") = dr("Detail")
                    drNew("Reference") = dr("Reference")
                    drNew("PicData1") = dr("PicData1") : drNew("PicData1b") = dr("PicData1b")
                    drNew("PicData2") = dr("PicData2") : drNew("PicData2b") = dr("PicData2b")
                    drNew("PicData3") = dr("PicData3") : drNew("PicData3b") = dr("PicData3b")
                    drNew("IsValid") = dr("IsValid")
                    drNew("IsCategorised") = dr("IsCategorised")
                    drNew("SellingFormat") = dr("SellingFormat")
                    drNew("DateModified") = dr("DateModified")

                    ' Each picture slot whose data is at least five characters long counts as one
                    ' picture; slots 1 and 3 filled and slot 2 empty give a PicCount of 2.
                    If CType(drNew("PicData1"), String).Length >= 5 Then piccount += 1
                    If CType(drNew("PicData2"), String).Length >= 5 Then piccount += 1
                    If CType(drNew("PicData3"), String).Length >= 5 Then piccount += 1
                    ' The recomputed count goes only to the outgoing row; the uploaded-list row
                    ' below copies PicCount from the source row.
                    drNew("PicCount") = piccount
                    ' Reset so the next item's count starts from zero.
                    piccount = 0

                    ' After this Add the dataset holds exactly one row, because the previous
                    ' item's row was cleared at the end of the last pass.
                    tblDestinationDataForUploading.Rows.Add(drNew)
                    '- Submit each item and obtain a Detail ID. Do not remove items from original table until confirmed upload
                    detail = UploadWS.SubmitItem3(dsDataForUploading, uploadSessionId.ToString, uploadspace)

                    '- Once uploaded successfully, fill in details into the Uploaded List tbl_UploadedList
                    If detail = "-1" Then Exit For 'Service is unavailable so exit loop

                    ' Built only after the service accepted the item, so the uploaded list never
                    ' gets a row for an item that was refused.
                    Dim dr3 As DataRow = tblMoveTo.NewRow

                    dr3("Seller") = dr("Seller")
                    dr3("StartTime") = dr("StartTime")
                    dr3("EndTime") = dr("EndTime")
                    dr3("Title") = dr("Title")
                    dr3("StartPrice") = dr("StartPrice")
                    dr3("BidIncre") = dr("BidIncre")
                    dr3("Viewed") = dr("Viewed")
                    dr3("Status") = dr("Status")
                    dr3("ShowEndTime") = dr("ShowEndTime")
                    dr3("ShowHighlight") = dr("ShowHighlight")
                    dr3("Suburb") = dr("Suburb")
                    dr3("State") = dr("State")
                    dr3("Postcode") = dr("Postcode")
                    dr3("ShowF1") = dr("ShowF1")
                    dr3("ShowF2") = dr("ShowF2")
                    dr3("ShowF3") = dr("ShowF3")
                    dr3("ShowF4") = dr("ShowF4")
                    dr3("ShowF5") = dr("ShowF5")
                    dr3("ShowF6") = dr("ShowF6")
                    dr3("PayMethod") = dr("PayMethod")
                    dr3("PayInst") = dr("PayInst")
                    dr3("Postage") = dr("Postage")
                    dr3("PostLoc") = dr("PostLoc")
                    dr3("PostInst") = dr("PostInst")

                    dr3("Bnew") = dr("Bnew")
                    dr3("ExtendTime") = dr("ExtendTime")

                    dr3("Duration") = dr("Duration")
                    dr3("HrsToStart") = dr("HrsToStart")
                    dr3("PicCount") = dr("PicCount")

                    dr3("BuyNow") = dr("BuyNow")
                    dr3("AutoRelist") = dr("AutoRelist")
                    dr3("SubTitle") = dr("SubTitle")
                    dr3("BuyNowOnly") = dr("BuyNowOnly")
                    dr3("Quantity") = dr("Quantity")
                    dr3("AutoResell") = dr("AutoResell")
                    dr3("PicFileName") = dr("PicFileName")
                    dr3("PicLoc") = dr("PicLoc")

                    dr3("bidcount2") = dr("bidcount2")
                    dr3("currentbid2") = dr("currentbid2")

                    dr3("CatID") = dr("CatID")
                    dr3("CatTree") = dr("CatTree")
                    dr3("ItemID") = dr("ItemID")
                    ' Stores the value returned by SubmitItem3 instead of the source row's Detail.
                    dr3("Detail") = detail
                    dr3("Reference") = dr("Reference")
                    ' Picture data is blanked in the uploaded copy; only the file name and
                    ' location columns are kept.
                    dr3("PicData1") = "" : dr3("PicData1b") = ""
                    dr3("PicData2") = "" : dr3("PicData2b") = ""
                    dr3("PicData3") = "" : dr3("PicData3b") = ""
                    dr3("IsValid") = dr("IsValid")
                    dr3("IsCategorised") = dr("IsCategorised")
                    dr3("SellingFormat") = dr("SellingFormat")
                    dr3("DateModified") = dr("DateModified")

                    tblMoveTo.Rows.Add(dr3)
                    ' Counts accepted items; it drives the progress label, the final message and
                    ' the count reported to the service.
                    i += 1
                    Try
                        ' Either branch marshals DoUpdateUploadLabel onto the thread that owns the
                        ' label; any failure is ignored so a label problem cannot stop the upload.
                        If lblStatus.InvokeRequired() Then
                            Invoke(New UpdateUploadLabel(AddressOf DoUpdateUploadLabel), "Uploaded ", i, iCount)
                        Else
                            lblStatus.Invoke(New UpdateUploadLabel(AddressOf DoUpdateUploadLabel), "Uploaded ", i, iCount)
                        End If
                    Catch ex As Exception

                    End Try

                    'remove items from original list only if upload suceeds
                    '- Remove item from OZ List
                    im.RemoveItemFromTable(dr("ItemID"), tblSource.TableName)

                    ' Logged only after the item was moved and removed from the upload table.
                    el.WriteToErrorLog("Uploaded Item: " & dr("ItemID"), "", "MainForm")

                    ' Empties the outgoing table so the next SubmitItem3 call sends only the next
                    ' item.
                    tblDestinationDataForUploading.Rows.Clear()
                Next

                ' Set after the loop whether it finished or stopped on "-1".
                UploadComplete = True
                Try
                    ' Both branches close the waiting form through Invoke; errors are ignored so
                    ' the results below are still shown.
                    If frmWaitingUpload.InvokeRequired Then
                        Me.Invoke(New DisposeWaitingUploadForm(AddressOf DoDisposeWaitingUploadForm))
                    Else
                        frmWaitingUpload.Invoke(New DisposeWaitingUploadForm(AddressOf DoDisposeWaitingUploadForm))
                    End If
                Catch ex As Exception

                End Try
                Dim thdUpdateState2 As Thread
                thdUpdateState2 = New Thread(AddressOf DoUpdateUploadState2)
                ' Started on both the success and the service-unavailable paths.
                thdUpdateState2.Start()
                Dim msg2 As String = ""
                ' detail holds the result of the last call; if the source table had no rows it is
                ' still "", so the success branch runs.
                If detail = "-1" Then
                    'do not do anything with this item, leave it as invalid in the OZList where it came from
                    el.WriteToErrorLog("Upload incomplete. Service unavailable", "", "MainForm")
                    ' Reloads the upload table, which still holds the refused item and every item
                    ' after it, and redisplays it in the grid.
                    Dim tblSource2 As DataTable = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName)
                    If dgOverView.InvokeRequired() Then
                        Me.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                    Else
                        dgOverView.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                    End If
                    ' Must run before cMappedTable is handed to DoUpdateDGV2, which shows the
                    ' freshly mapped table.
                    MapDataTable(tblSource2)
                    If dgOverView.InvokeRequired() Then
                        Me.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                        Me.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
                    Else
                        dgOverView.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                        dgOverView.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
                    End If
                    If dgOverView.InvokeRequired() Then
                        Me.Invoke(New FormatScheduleStartTime(AddressOf DoFormatScheduleStartTime), "tbl_UploadList_" & MyLogin.GetUserName)
                    Else
                        dgOverView.Invoke(New FormatScheduleStartTime(AddressOf DoFormatScheduleStartTime), "tbl_UploadList_" & MyLogin.GetUserName)
                    End If
                    ' Reports how many items were accepted before the service stopped; one item
                    ' gives "item", any other count gives "items".
                    If i = 1 Then msg2 = "You have uploaded " & CStr(i) & " item." Else msg2 = "You have uploaded " & CStr(i) & " items."
                    msg2 &= vbNewLine
                    msg2 &= "Service not available at the moment! Please try again later"
                    MsgBox(msg2, MsgBoxStyle.Information, "Service Unvailable")
                Else
                    ' Reports the accepted count to the session only on this path; a stopped
                    ' upload never calls it.
                    UploadWS.ELUpload_SetUploadCount(uploadSessionId.ToString, i)

                    el.WriteToErrorLog("Upload complete.", "", "MainForm")
                    If dgOverView.InvokeRequired() Then
                        Me.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                    Else
                        dgOverView.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                    End If
                    el.WriteToErrorLog("1. End uploading at time:" & DateTime.Now.ToString, "", "")

                    RecordActivity("Upload completed!")
                    MsgBox("Upload completed!", MsgBoxStyle.Information, "Express Lister")


                    ' Reloads the upload table after the accepted items were removed, then maps
                    ' and shows it the same way as the stopped path.
                    Dim tblSource3 As DataTable = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName)
                    MapDataTable(tblSource3)
                    If dgOverView.InvokeRequired() Then
                        Me.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                        Me.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
                    Else
                        dgOverView.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                        dgOverView.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
                    End If
                    If dgOverView.InvokeRequired() Then
                        Me.Invoke(New FormatScheduleStartTime(AddressOf DoFormatScheduleStartTime), "tbl_UploadList_" & MyLogin.GetUserName)
                    Else
                        dgOverView.Invoke(New FormatScheduleStartTime(AddressOf DoFormatScheduleStartTime), "tbl_UploadList_" & MyLogin.GetUserName)
                    End If
                End If
            End If


        Catch ex As System.Threading.ThreadAbortException
            ' Marks the upload finished; the runtime raises this exception again after the Catch
            ' block, so the Finally block still runs.
            UploadComplete = True
            Dim wrp As New Thread(AddressOf DoUpdateControl)
            wrp.Start()


        Catch ex As Exception
            ' Any other failure stops at the current item; items already moved stay moved and the
            ' rest stay in the upload table.
            UploadComplete = True
            el.WriteToErrorLog("Upload stopped: " & ex.Message, ex.StackTrace, "MainForm")
            MsgBox("Upload stopped before all items were uploaded." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Express Lister")
            ' DoUpdateControl is started here and again in Finally, so on this path it runs twice.
            Dim wrp As New Thread(AddressOf DoUpdateControl)
            wrp.Start()
        Finally
            ' Runs on every exit, including a No answer and an early Exit Sub after validation.
            thd3 = New Thread(AddressOf DoUpdateControl)
            thd3.Start()
        End Try


    End Sub


End Class
