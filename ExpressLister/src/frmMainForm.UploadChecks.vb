' Handles the main form's actions on selected grid rows: opening search, checking rows before fee
' calculation, checking the signed-in username against a web service, asking for listing-policy
' acceptance, and building the upload set. The upload path runs from
' SelectedItemsToolStripMenuItem3_Click through CheckUserIDChange, which may store a new name in
' the shared UserIDChange field, then AcceptListingPolicy, then GetItemsToUpload. GetItemsToUpload
' joins each selected grid row to its upload-list row and its Details.xml text. It writes the
' results into the shared dsSelectedItemsToUpload, then clears UploadAllItems and calls
' UploadItems.
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Xml
Imports Aurigma.GraphicsMill
Imports Aurigma.GraphicsMill.Codecs
Imports Aurigma.GraphicsMill.Transforms
Imports Keyoti.RapidSpell


Partial Public Class frmMainForm

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception from showing the search form is shown in a message box and goes no further.
    ''' </summary>
    Private Sub tsbSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSearch.Click
        Try
            frmSearch.Show()
        Catch ex As Exception
            MsgBox(ex.Message, , "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' Calculates fees for the selection only if every selected row is both valid and categorised;
    ''' otherwise it lists the failing titles and stops. A missing or empty data source exits
    ''' without a message.
    ''' </summary>
    Private Sub SelectedItemsToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedItemsToolStripMenuItem2.Click

        If dgOverView.DataSource Is Nothing Then
            Exit Sub
        End If
        If dgOverView.DataSource.ToString = "" Then
            Exit Sub
        End If

        If dgOverView.SelectedRows.Count <= 0 Then
            MsgBox("Please select item(s) to calculate fees!", MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        End If

        Dim oErrMessage As String = ""
        Dim r As DataGridViewRow
        Dim bOK As Boolean = True
        Dim iInvalidItemNo As Integer = 0

        For Each r In dgOverView.SelectedRows
            ' Or does not short-circuit, so both flag cells are converted for every row. A row
            ' fails if either flag is false, and its title is added as Item{title} on its own
            ' line.
            If Convert.ToBoolean(r.Cells("IsValid").Value) = False Or Convert.ToBoolean(r.Cells("IsCategorised").Value) = False Then
                oErrMessage = oErrMessage & "Item{" & r.Cells("Title").Value & "}" & vbNewLine
                bOK = False

                iInvalidItemNo += 1
            End If

        Next

        If bOK = False Then
            ' The count only chooses singular or plural wording. With one bad row the message
            ' starts "The following item is invalid:" and with three rows it uses the "items"
            ' text.
            If iInvalidItemNo = 1 Then
                oErrMessage = "The following item is invalid:" & vbNewLine & oErrMessage & vbNewLine
                oErrMessage &= "Please edit the item or remove it from the upload list before calculating fees." & vbNewLine
                oErrMessage &= "Category or other information missing."
            Else
                oErrMessage = "The following items are invalid:" & vbNewLine & oErrMessage & vbNewLine
                oErrMessage &= "Please edit the items or remove them from the upload list before calculating fees." & vbNewLine
                oErrMessage &= "Category or other information missing."
            End If
            MsgBox(oErrMessage, MsgBoxStyle.Critical, "Express Lister")
            Exit Sub
        End If

        ' Reached only when no selected row failed the checks.
        CalculateFees(False)

    End Sub

    ''' <summary>
    ''' Maps the service reply for the current username to a code. A reply of "-2" gives -1 (not
    ''' authorised). A reply of "-1" gives 0 (unchanged). Any other reply is taken as the new
    ''' username: it is stored in UserIDChange and the method returns -2. For example, a reply of
    ''' "newname" sets UserIDChange to "newname" and returns -2.
    ''' </summary>
    Public Function CheckUserIDChange() As Integer

        Dim RealUN As String

        Dim myEL2 As New TorviVioWS_Stage.EL2

        RealUN = ""

        RealUN = myEL2.HasUser(MyLogin.GetUserName)

        If RealUN = "-2" Then
            Return -1
        ElseIf RealUN <> "-1" And RealUN <> "-2" Then
            UserIDChange = RealUN
            Return -2

        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Shows the policy dialog modally with this form as owner, then selects the main form again.
    ''' Returns True only when the dialog ended with OK, so Cancel or closing the window returns
    ''' False.
    ''' </summary>
    Public Function AcceptListingPolicy() As Boolean

        Dim oDia As New frmListingPolicy()
        oDia.ShowDialog(Me)
        Me.Select()

        Dim iResult As Integer = 0

        iResult = oDia.DialogResult   '=== Ok = 1, Cancel = 2

        If iResult = System.Windows.Forms.DialogResult.OK Then
            Return True
        Else
            Return False

        End If

    End Function


    ''' <summary>
    ''' Upload entry point. The rename prompt text is built for every code, but UserIDChange is only
    ''' fresh when the code is -2.
    ''' </summary>
    Private Sub SelectedItemsToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedItemsToolStripMenuItem3.Click
        Dim i As Integer
        Try
            i = 0

            i = CheckUserIDChange()

            Dim msgresult As String = "Your Username has been changed to '" & UserIDChange & "' on TorviVio." & vbNewLine & _
                    "Click OK to update the Username in Express Lister."

            ' Code -1 stops here. Code 0 falls through to the policy check and upload.
            If i = -1 Then
                MsgBox("You are not authorised to do this action.", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            ElseIf i = -2 Then
                ' When the user accepts, the stored name is applied. Cancel leaves everything
                ' unchanged and uploads nothing.
                If MsgBox(msgresult, MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                    ChangeUN(UserIDChange)
                Else
                    Exit Sub
                End If
            End If
            ' After a rename the user is signed out, and the policy prompt and upload are skipped
            ' for this click.
            If i = -2 Then
                SignOut()
            Else
                If AcceptListingPolicy() = True Then
                    GetItemsToUpload()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        End Try


    End Sub


    ''' <summary>
    ''' Builds dsSelectedItemsToUpload from the selected grid rows, then starts the upload. Exactly
    ''' 100 selected rows proceed without the confirmation prompt; 101 or more ask first, and No
    ''' exits before any work.
    ''' </summary>
    Public Sub GetItemsToUpload()
        Try
            If dgOverView.DataSource Is Nothing Then
                Exit Sub
            ElseIf dgOverView.DataSource.ToString = "" Then
                Exit Sub
            ElseIf dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select item(s) to upload!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            ElseIf dgOverView.SelectedRows.Count > 100 Then
                Dim msg As String
                msg = "You are trying to upload more than 100 items at once." & vbNewLine
                msg &= "This may take a while and Express Lister may appear non-responsive." & vbNewLine
                msg &= "Do you want to continue?"
                If MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Express Lister") = MsgBoxResult.No Then Exit Sub
            End If
            ' The wait form is hidden again both on success and in the Catch block, so an error
            ' does not leave it showing.
            frmWait.Visible = True
            Dim dsDetail As DataSet
            Dim dtDetail As DataTable
            Dim oRow As DataGridViewRow
            Dim drDetail As DataRow
            ' Per-user file under the startup folder. Its first table supplies the long Detail
            ' text for each ItemID.
            Dim detailFile As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml"

            dsDetail = New DataSet()
            dsDetail.ReadXml(detailFile, XmlReadMode.ReadSchema)

            '-----------get the detail
            dtDetail = dsDetail.Tables(0)
            Dim strDetail As String = ""

            '--------2007.05.09 added for store the pic dataencoder--------
            '************PICENCODE ADDED*************
            Dim strPic1 As String = ""
            Dim strPic1b As String = ""
            Dim strPic2 As String = ""
            Dim strPic2b As String = ""
            Dim strPic3 As String = ""
            Dim strPic3b As String = ""

            '---------end--------------------------------

            If dsSelectedItemsToUpload Is Nothing = False Then
                dsSelectedItemsToUpload = Nothing
            End If

            ' The upload set is rebuilt from scratch on every call, so rows from an earlier run
            ' never carry over.
            dsSelectedItemsToUpload = New DataSet("Upload List")
            Dim dtSelected As DataTable = im.GetItemMan.Tables("tbl_UploadList_" & MyLogin.GetUserName)
            ' A copy is needed because the source table already belongs to the item manager's
            ' DataSet and could not be added to a second one. Clearing the copy keeps its columns,
            ' so the rows added below match the schema.
            Dim dtSelectedItems As DataTable = dtSelected.Copy
            Dim dr As DataRow

            dsSelectedItemsToUpload.Tables.Add(dtSelectedItems)
            dtSelectedItems.Clear()

            Dim strItemID As String = ""
            '***************PICENCODE ADDED*************
            Dim PicPath As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Pics\"

            ' One encoder instance is reused for every picture of every item.
            Dim oIMG As New ImageEncoder
            For Each oRow In dgOverView.SelectedRows
                strItemID = CType(oRow.Cells("ItemID").Value, String)

                '****************reset the pic datas***************
                strPic1 = ""
                strPic1b = ""
                strPic2 = ""
                strPic2b = ""
                strPic3 = ""
                strPic3b = ""
                strDetail = ""

                ' Linear search; the first ItemID match wins. With no match, Detail is uploaded as
                ' an empty string.
                For Each drDetail In dtDetail.Rows
                    If CType(drDetail("ItemID"), String) = strItemID Then
                        strDetail = CType(drDetail("Detail"), String)
                        Exit For
                    End If
                Next

                ' Only the first upload-list row with the same ItemID is copied. A selected item
                ' with no such row adds nothing to the upload set.
                For Each dr In dtSelected.Rows
                    If CType(dr("ItemID"), String) = strItemID Then


                        ' Each picture column holds a file path. A path whose file does not exist
                        ' leaves the encoded value empty.
                        If System.IO.File.Exists(dr("PicData1")) = True Then
                            strPic1 = oIMG.Encode(dr("PicData1"))
                        End If

                        If System.IO.File.Exists(dr("PicData1b")) = True Then
                            strPic1b = oIMG.Encode(dr("PicData1b"))
                        End If

                        If System.IO.File.Exists(dr("PicData2")) = True Then
                            strPic2 = oIMG.Encode(dr("PicData2"))
                        End If

                        If System.IO.File.Exists(dr("PicData2b")) = True Then
                            strPic2b = oIMG.Encode(dr("PicData2b"))
                        End If

                        If System.IO.File.Exists(dr("PicData3")) = True Then
                            strPic3 = oIMG.Encode(dr("PicData3"))
                        End If

                        If System.IO.File.Exists(dr("PicData3b")) = True Then
                            strPic3b = oIMG.Encode(dr("PicData3b"))
                        End If


                        '************PIC DATA ENCODING************
                        Dim drSelectedItem As DataRow = dtSelectedItems.NewRow
                        ' Columns are copied one by one, so a column added to the upload-list
                        ' schema is not copied unless a line is added here.
                        drSelectedItem("Seller") = dr("Seller")
                        drSelectedItem("StartTime") = dr("StartTime")
                        drSelectedItem("EndTime") = dr("EndTime")
                        drSelectedItem("Title") = dr("Title")
                        drSelectedItem("StartPrice") = dr("StartPrice")
                        drSelectedItem("BidIncre") = dr("BidIncre")
                        drSelectedItem("Viewed") = dr("Viewed")
                        drSelectedItem("Status") = dr("Status")
                        drSelectedItem("ShowEndTime") = dr("ShowEndTime")
                        drSelectedItem("ShowHighlight") = dr("ShowHighlight")
                        drSelectedItem("Suburb") = dr("Suburb")
                        drSelectedItem("State") = dr("State")
                        drSelectedItem("Postcode") = dr("Postcode")
                        drSelectedItem("ShowF1") = dr("ShowF1")
                        drSelectedItem("ShowF2") = dr("ShowF2")
                        drSelectedItem("ShowF3") = dr("ShowF3")
                        drSelectedItem("ShowF4") = dr("ShowF4")
                        drSelectedItem("ShowF5") = dr("ShowF5")
                        drSelectedItem("ShowF6") = dr("ShowF6")
                        drSelectedItem("PayMethod") = dr("PayMethod")
                        drSelectedItem("PayInst") = dr("PayInst")
                        drSelectedItem("Postage") = dr("Postage")
                        drSelectedItem("PostLoc") = dr("PostLoc")
                        drSelectedItem("PostInst") = dr("PostInst")
                        drSelectedItem("Bnew") = dr("Bnew")
                        drSelectedItem("ExtendTime") = dr("ExtendTime")
                        drSelectedItem("Duration") = dr("Duration")
                        drSelectedItem("HrsToStart") = dr("HrsToStart")
                        drSelectedItem("PicCount") = dr("PicCount")
                        drSelectedItem("BuyNow") = dr("BuyNow")
                        drSelectedItem("AutoRelist") = dr("AutoRelist")
                        drSelectedItem("SubTitle") = dr("SubTitle")
                        drSelectedItem("BuyNowOnly") = dr("BuyNowOnly")
                        drSelectedItem("Quantity") = dr("Quantity")
                        drSelectedItem("AutoResell") = dr("AutoResell")
                        drSelectedItem("PicFileName") = dr("PicFileName")
                        drSelectedItem("PicLoc") = dr("PicLoc")
                        drSelectedItem("bidcount2") = dr("bidcount2")
                        drSelectedItem("currentbid2") = dr("currentbid2")
                        drSelectedItem("CatID") = dr("CatID")
                        drSelectedItem("CatTree") = dr("CatTree")
                        drSelectedItem("ItemID") = dr("ItemID")
                        ' Detail comes from Details.xml, not from the upload-list row.
                        drSelectedItem("Detail") = strDetail
                        '--------modify the refrence info----------
                        drSelectedItem("Reference") = dr("Reference")

                        ' In the upload set the PicData columns hold the encoder output in place
                        ' of the file paths held in the source table.
                        drSelectedItem("PicData1") = strPic1
                        drSelectedItem("PicData1b") = strPic1b
                        drSelectedItem("PicData2") = strPic2
                        drSelectedItem("PicData2b") = strPic2b
                        drSelectedItem("PicData3") = strPic3
                        drSelectedItem("PicData3b") = strPic3b

                        drSelectedItem("IsValid") = dr("IsValid")
                        drSelectedItem("IsCategorised") = dr("IsCategorised")


                        drSelectedItem("SellingFormat") = dr("SellingFormat")
                        drSelectedItem("DateModified") = dr("DateModified")

                        dtSelectedItems.Rows.Add(drSelectedItem)
                        Exit For
                    End If
                Next

            Next


            dtSelected = Nothing
            dsDetail = Nothing

            ' When fee display is on, fees for the current selection are recalculated before the
            ' upload starts.
            If cShowFee = True Then
                CalculateFees(False)
            End If

            frmWait.Visible = False

            ' UploadAllItems is cleared before UploadItems runs, and dsSelectedItemsToUpload is
            ' already filled at this point.
            UploadAllItems = False
            UploadItems()

        Catch ex As Exception
            frmWait.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub


End Class
