' Resets the item-entry form, checks its fields against listing rules, and commits a new item into
' the in-memory tables held by frmMainForm. AddNewItemToDB picks one of two validators depending
' on whether the chosen category is classified, passes the numeric result to ErrMsg, and only on 0
' builds an Item with CreateItem and writes it as a row into the user's overview table. It then
' writes a postage-details row and a list-till-sold row, both keyed by the same ItemID. The
' validators return the code of the first rule that fails, 0 when every rule passes, and -1 when
' reading a field throws. The two clear routines reset controls, picture viewers and picture state
' so the next item starts blank.
Partial Public Class frmAddNewItem2
    Inherits System.Windows.Forms.Form

#Region " Clear Data and Save to List "

    ''' <summary>
    ''' Full reset used between items: clears every entry control, empties the category and duration
    ''' drop-downs, unloads all six picture viewers and returns to the first tab, reporting any
    ''' exception in a message box instead of passing it to the caller.
    ''' </summary>
    Public Sub ClearFormData()
        Try
            ChangeForeColor()

            ' GetCatID and SellFormat belong to frmMainForm, so resetting them here also changes
            ' state outside this form, not only this form's own fields.
            EditMode = False
            IsImageLoaded = False
            frmMainForm.GetCatID = ""
            frmMainForm.SellFormat = "AB"
            txtTitle.Text = ""
            txtSubTitle.Text = ""
            cbxCat.Text = ""
            ' Items.Clear empties the drop-down list rather than just deselecting it, so the list
            ' must be filled again before a category can be chosen; until then SelectedIndex stays
            ' -1 and CheckRequirements returns 2.
            cbxCat.Items.Clear()
            chkBrandNew.Checked = False
            txtStartPrice.Text = ""
            txtBuyNow.Text = ""
            txtBidIncre.Text = ""
            txtQty.Text = ""
            cbxDuration.Text = ""
            ' The duration list is emptied the same way, which leaves SelectedIndex at -1;
            ' CheckRequirements returns 10 for that unless an earlier rule fails first.
            cbxDuration.Items.Clear()
            txtReference.Text = ""
            ' With no postage type selected, CheckRequirements returns 406 until the user picks
            ' one again.
            cboPostageType.SelectedIndex = -1
            gboPostToLoc.Enabled = True
            txtFixedPostage.Text = ""
            txtPostByLocACT.Text = ""
            txtPostByLocVIC.Text = ""
            txtPostByLocNSW.Text = ""
            txtPostByLocQLD.Text = ""
            txtPostByLocWA.Text = ""
            txtPostByLocNT.Text = ""
            txtPostByLocSA.Text = ""
            txtPostByLocTAS.Text = ""
            txtLength.Text = ""
            txtHeight.Text = ""
            txtWidth.Text = ""
            chkAPRegular.Checked = False
            chkAPExpress.Checked = False

            chkWorldwide.Checked = False
            chkStatewide.Checked = False
            chkNational.Checked = False
            chkLocal.Checked = False
            txtPostIns.Text = ""
            chkBankDep.Checked = False
            chkMoneyOrder.Checked = False
            chkCOD.Checked = False
            chkCredit.Checked = False
            chkPaymate.Checked = False
            chkPaypal.Checked = False
            chkBankChe.Checked = False
            chkPersonalChe.Checked = False
            chkCash.Checked = False
            chkEscrow.Checked = False
            chkOther.Checked = False
            txtPaymentIns.Text = ""
            txtDesc.Text = ""
            chkFrontPage.Checked = False
            chkCatSpecial.Checked = False
            chkHighlight.Checked = False
            chkBold.Checked = False
            chkBidNow.Checked = False
            chkAuto1Min.Checked = False


            ' Each viewer is unloaded only when it holds a bitmap object that is not already
            ' empty; testing for Nothing first means IsEmpty is never read through a null
            ' reference. The same guard is repeated for viewers 1, 1b, 2, 2b, 3 and 3b.
            If Not BitmapViewer1.Bitmap Is Nothing Then
                If Not BitmapViewer1.Bitmap.IsEmpty Then
                    BitmapViewer1.Bitmap.Unload()
                End If
            End If
            If Not BitmapViewer1b.Bitmap Is Nothing Then
                If Not BitmapViewer1b.Bitmap.IsEmpty Then
                    BitmapViewer1b.Bitmap.Unload()
                End If
            End If

            If Not BitmapViewer2.Bitmap Is Nothing Then
                If Not BitmapViewer2.Bitmap.IsEmpty Then
                    BitmapViewer2.Bitmap.Unload()
                End If
            End If
            If Not BitmapViewer2b.Bitmap Is Nothing Then
                If Not BitmapViewer2b.Bitmap.IsEmpty Then
                    BitmapViewer2b.Bitmap.Unload()
                End If
            End If

            If Not BitmapViewer3.Bitmap Is Nothing Then
                If Not BitmapViewer3.Bitmap.IsEmpty Then
                    BitmapViewer3.Bitmap.Unload()
                End If
            End If
            If Not BitmapViewer3b.Bitmap Is Nothing Then
                If Not BitmapViewer3b.Bitmap.IsEmpty Then
                    BitmapViewer3b.Bitmap.Unload()
                End If
            End If

            ' Picture URLs, stored picture file names and the description-loaded flag are cleared
            ' together with the viewers, so the picture state and the viewers always agree after a
            ' reset.
            txtURL.Text = ""
            txtURL2.Text = ""
            txtURL3.Text = ""
            cIsDescLoaded = False

            cGetPic1FileName = ""
            cGetPic2FileName = ""
            cGetPic3FileName = ""

            ' Each picture slot goes back to showing its add label and hiding its delete label,
            ' which matches the now-empty viewers.
            lblDelPic1.Visible = False
            lblPic1.Visible = True
            lblDelPic2.Visible = False
            lblPic2.Visible = True
            lblDelPic3.Visible = False
            lblPic3.Visible = True


            tabMyTabs.SelectTab(0)


        Catch ex As Exception

            ' An exception stops the reset at the failing line, so controls after that line keep
            ' their old values while the message is shown.
            MsgBox("In Clear Data: " + ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Lighter reset with no Try block, so exceptions go to the caller. Unlike ClearFormData it
    ''' leaves the category and duration lists, the postage type, the post-to-location group and the
    ''' selected tab as they were.
    ''' </summary>
    Public Sub ClearFormData2() 'no msgbox just for clearing screen during uploads
        ChangeForeColor()

        EditMode = False
        IsImageLoaded = False
        frmMainForm.GetCatID = ""
        frmMainForm.SellFormat = "AB"
        txtTitle.Text = ""
        txtSubTitle.Text = ""
        chkBrandNew.Checked = False
        txtStartPrice.Text = ""
        txtBuyNow.Text = ""
        txtBidIncre.Text = ""
        txtQty.Text = ""
        txtReference.Text = ""

        txtFixedPostage.Text = ""
        txtPostByLocACT.Text = ""
        txtPostByLocVIC.Text = ""
        txtPostByLocNSW.Text = ""
        txtPostByLocQLD.Text = ""
        txtPostByLocWA.Text = ""
        txtPostByLocNT.Text = ""
        txtPostByLocSA.Text = ""
        txtPostByLocTAS.Text = ""
        txtLength.Text = ""
        txtHeight.Text = ""
        txtWidth.Text = ""
        chkAPRegular.Checked = False
        chkAPExpress.Checked = False

        chkWorldwide.Checked = False
        chkStatewide.Checked = False
        chkNational.Checked = False
        chkLocal.Checked = False
        txtPostIns.Text = ""
        chkBankDep.Checked = False
        chkMoneyOrder.Checked = False
        chkCOD.Checked = False
        chkCredit.Checked = False
        chkPaymate.Checked = False
        chkPaypal.Checked = False
        chkBankChe.Checked = False
        chkPersonalChe.Checked = False
        chkCash.Checked = False
        chkEscrow.Checked = False
        chkOther.Checked = False
        txtPaymentIns.Text = ""
        txtDesc.Text = ""
        chkFrontPage.Checked = False
        chkCatSpecial.Checked = False
        chkHighlight.Checked = False
        chkBold.Checked = False
        chkBidNow.Checked = False
        chkAuto1Min.Checked = False


        ' Same Nothing-then-IsEmpty guard as in ClearFormData, applied to all six viewers.
        If Not BitmapViewer1.Bitmap Is Nothing Then
            If Not BitmapViewer1.Bitmap.IsEmpty Then
                BitmapViewer1.Bitmap.Unload()
            End If
        End If
        If Not BitmapViewer1b.Bitmap Is Nothing Then
            If Not BitmapViewer1b.Bitmap.IsEmpty Then
                BitmapViewer1b.Bitmap.Unload()
            End If
        End If

        If Not BitmapViewer2.Bitmap Is Nothing Then
            If Not BitmapViewer2.Bitmap.IsEmpty Then
                BitmapViewer2.Bitmap.Unload()
            End If
        End If
        If Not BitmapViewer2b.Bitmap Is Nothing Then
            If Not BitmapViewer2b.Bitmap.IsEmpty Then
                BitmapViewer2b.Bitmap.Unload()
            End If
        End If

        If Not BitmapViewer3.Bitmap Is Nothing Then
            If Not BitmapViewer3.Bitmap.IsEmpty Then
                BitmapViewer3.Bitmap.Unload()
            End If
        End If
        If Not BitmapViewer3b.Bitmap Is Nothing Then
            If Not BitmapViewer3b.Bitmap.IsEmpty Then
                BitmapViewer3b.Bitmap.Unload()
            End If
        End If

        txtURL.Text = ""
        txtURL2.Text = ""
        txtURL3.Text = ""
        cIsDescLoaded = False

        cGetPic1FileName = ""
        cGetPic2FileName = ""
        cGetPic3FileName = ""

        lblDelPic1.Visible = False
        lblPic1.Visible = True
        lblDelPic2.Visible = False
        lblPic2.Visible = True
        lblDelPic3.Visible = False
        lblPic3.Visible = True

    End Sub

    ''' <summary>
    ''' Validates the form and, when validation passes, appends the item to the user's tables.
    ''' Returns 0 on success and 1 when validation fails or anything throws.
    ''' </summary>
    Public Function AddNewItemToDB() As Integer
        Try
            ChangeForeColor()

            Dim Err As Integer
            Dim strCatNum As String = ""

            ' A negative SelectedIndex means the category text was typed rather than picked from
            ' the list. CheckRequirements is used in that case and returns 2 at its category
            ' check, or 1 first if the title is blank.
            If cbxCat.SelectedIndex < 0 Then
                'category is not within category list, so means category is invalid
                Err = CheckRequirements()
            Else
                ' The category number decides the validator: classified categories need only a
                ' buy-now price, while other categories go through the full auction, postage and
                ' duration rules.
                strCatNum = GetCatNum(cbxCat.Text)
                If CheckClassified(strCatNum) Then
                    Err = CheckRequirementsForClassifiedAds()
                Else
                    Err = CheckRequirements()
                End If
            End If


            ' ErrMsg is called with every result, including "0" on success and "-1" when a
            ' validator caught an exception, so any change to the codes must be matched there.
            Call ErrMsg(CStr(Err)) 'show error msg if any
            If Err = 0 Then
                'no errors, so good to go on and add new item into db
                'yipee!

                Dim itm As Item = CreateItem()
                Dim strOA As String = ""
                ' The target table name comes from the grid's DataSource text when there is one;
                ' otherwise it is built as "tbl_OA_" plus the logged-in user name. The same name
                ' is passed to RefreshDataGridView below.
                If frmMainForm.dgOverView.DataSource Is Nothing OrElse frmMainForm.dgOverView.DataSource.ToString = "" Then
                    strOA = "tbl_OA_" + frmMainForm.Login.GetUserName
                Else
                    strOA = frmMainForm.dgOverView.DataSource.ToString
                End If


                'add to datagridview and synchronise dataset

                Dim ItemListTable As DataTable = frmMainForm.ItemMan.GetItemMan.Tables(strOA)
                ' Every column named here must exist in the table, otherwise the DataRow indexer
                ' throws. The Catch below then returns 1 before the row is added.
                Dim NewRow As DataRow = ItemListTable.NewRow
                NewRow("Seller") = itm.Seller
                NewRow("StartTime") = itm.StartTime
                NewRow("EndTime") = itm.EndTime
                NewRow("Title") = itm.Title
                NewRow("StartPrice") = itm.StartPrice
                NewRow("BidIncre") = itm.BidIncre
                NewRow("Viewed") = itm.Viewed
                NewRow("Status") = itm.Status
                NewRow("ShowEndTime") = itm.ShowEndTime
                NewRow("ShowHighlight") = itm.ShowHighlight
                NewRow("Suburb") = itm.Suburb
                NewRow("State") = itm.State
                NewRow("Postcode") = itm.Postcode
                NewRow("ShowF1") = itm.ShowF1
                NewRow("ShowF2") = itm.ShowF2
                NewRow("ShowF3") = itm.ShowF3
                NewRow("ShowF4") = itm.ShowF4
                NewRow("ShowF5") = itm.ShowF5
                NewRow("ShowF6") = itm.ShowF6
                NewRow("PayMethod") = itm.PayMethod
                NewRow("PayInst") = itm.PayInstruction
                NewRow("Postage") = itm.Postage
                NewRow("PostLoc") = itm.PostLoc
                NewRow("PostInst") = itm.PostInstruction
                NewRow("Bnew") = itm.Bnew
                NewRow("ExtendTime") = itm.Extime
                NewRow("Duration") = itm.Duration
                NewRow("HrsToStart") = itm.HrsToStart
                NewRow("PicCount") = itm.PicCount
                NewRow("BuyNow") = itm.BuyNow
                NewRow("AutoRelist") = itm.AutoRelist
                NewRow("SubTitle") = itm.SubTitle
                NewRow("BuyNowOnly") = itm.BuyNowOnly
                NewRow("Quantity") = itm.Quantity
                NewRow("AutoResell") = itm.AutoResell
                NewRow("PicFileName") = itm.PicFileName
                NewRow("PicLoc") = itm.PicLoc
                NewRow("bidcount2") = itm.Bidcount2
                NewRow("currentbid2") = itm.Currentbid2
                NewRow("CatID") = itm.CatID
                NewRow("CatTree") = itm.CatTree
                NewRow("ItemID") = itm.ItemID
                NewRow("Detail") = itm.Detail
                NewRow("Reference") = itm.Reference
                NewRow("PicData1") = itm.PicData1
                NewRow("PicData1b") = itm.PicData1b
                NewRow("PicData2") = itm.PicData2
                NewRow("PicData2b") = itm.PicData2b
                NewRow("PicData3") = itm.PicData3
                NewRow("PicData3b") = itm.PicData3b
                NewRow("IsValid") = itm.IsValid
                NewRow("IsCategorised") = itm.IsCategorised
                NewRow("SellingFormat") = itm.SellingFormat
                NewRow("DateModified") = itm.DateModified
                ' From this point the row is already in the table, so an exception in any later
                ' step still returns 1 but leaves the new row in place.
                ItemListTable.Rows.Add(NewRow)
                ' The description itself is kept in the user's Details.xml.
                frmMainForm.ItemMan.UpdateDescSingleItem(CStr(itm.ItemID), itm.Detail, frmMainForm.Login)

                frmMainForm.RefreshDataGridView(strOA)
                frmMainForm.HideColsMappedTable()

                ' AutoGenerateID runs after the row is added. The detail rows below use
                ' itm.ItemID, which was captured when CreateItem ran, not any value produced by
                ' this call.
                frmMainForm.AutoGenerateID()


                ' Per-user postage detail table, which holds at most one row per ItemID after this
                ' method, because each branch deletes existing rows before adding its own.
                Dim tblItemDetails As DataTable = frmMainForm.ItemMan.GetItemMan.Tables("tbl_ItemDetails_" + frmMainForm.Login.GetUserName)
                Dim i As Integer = 0

                If itm.Postage = -2 Then  'post by weights

                    ' The index moves forward only when no row was removed, because RemoveAt
                    ' shifts the next row down into index i. Advancing anyway would skip that row
                    ' and could leave a duplicate for the item.
                    Do While (i < tblItemDetails.Rows.Count)
                        If CStr(itm.ItemID) = CStr(tblItemDetails.Rows(i).Item("ItemID")) Then
                            tblItemDetails.Rows.RemoveAt(i)
                        Else
                            i = i + 1
                        End If
                    Loop
                    Dim tblNewRow1 As DataRow = tblItemDetails.NewRow
                    tblNewRow1("ItemID") = itm.ItemID
                    Dim intWeight As Integer = 0
                    ' The weight drop-down index maps to grams: index 0 gives 250, 1 gives 500,
                    ' and from 2 upward each index n gives (n - 1) * 1000. For example, index 5
                    ' gives 4000 and index 21 gives 20000. Any other index, including -1, leaves
                    ' the weight at 0.
                    Select Case cboWeight.SelectedIndex
                        Case 0
                            intWeight = 250
                        Case 1
                            intWeight = 500
                        Case 2
                            intWeight = 1000
                        Case 3
                            intWeight = 2000
                        Case 4
                            intWeight = 3000
                        Case 5
                            intWeight = 4000
                        Case 6
                            intWeight = 5000
                        Case 7
                            intWeight = 6000
                        Case 8
                            intWeight = 7000
                        Case 9
                            intWeight = 8000
                        Case 10
                            intWeight = 9000
                        Case 11
                            intWeight = 10000
                        Case 12
                            intWeight = 11000
                        Case 13
                            intWeight = 12000
                        Case 14
                            intWeight = 13000
                        Case 15
                            intWeight = 14000
                        Case 16
                            intWeight = 15000
                        Case 17
                            intWeight = 16000
                        Case 18
                            intWeight = 17000
                        Case 19
                            intWeight = 18000
                        Case 20
                            intWeight = 19000
                        Case 21
                            intWeight = 20000
                    End Select

                    tblNewRow1("Weight") = intWeight
                    ' An empty dimension box is stored as 0. Otherwise CInt converts the text, so
                    ' "12.6" becomes 13, while non-numeric text throws and makes the method return
                    ' 1 after the overview row has already been added.
                    If txtLength.Text.Length > 0 Then
                        tblNewRow1("Length") = CInt(txtLength.Text)
                    Else
                        tblNewRow1("Length") = 0
                    End If
                    If txtHeight.Text.Length > 0 Then
                        tblNewRow1("Height") = CInt(txtHeight.Text)
                    Else
                        tblNewRow1("Height") = 0
                    End If
                    If txtWidth.Text.Length > 0 Then
                        tblNewRow1("Width") = CInt(txtWidth.Text)
                    Else
                        tblNewRow1("Width") = 0
                    End If

                    ' The two service check boxes are stored as the strings "Y" and "N", not as
                    ' booleans.
                    If chkAPRegular.Checked Then
                        tblNewRow1("OfferAPRegular") = "Y"
                    Else
                        tblNewRow1("OfferAPRegular") = "N"
                    End If

                    If chkAPExpress.Checked Then
                        tblNewRow1("OfferAPExpress") = "Y"
                    Else
                        tblNewRow1("OfferAPExpress") = "N"
                    End If

                    ' In weight mode both fixed-rate columns and all eight state columns are
                    ' written as 0, so a row always has every column filled whichever mode
                    ' produced it.
                    tblNewRow1("FixedRateAPRegular") = 0
                    tblNewRow1("FixedRateAPExpress") = 0

                    tblNewRow1("ACT") = 0
                    tblNewRow1("VIC") = 0
                    tblNewRow1("NSW") = 0
                    tblNewRow1("QLD") = 0
                    tblNewRow1("WA") = 0
                    tblNewRow1("NT") = 0
                    tblNewRow1("SA") = 0
                    tblNewRow1("TAS") = 0
                    tblItemDetails.Rows.Add(tblNewRow1)

                End If

                If itm.Postage = -3 Then  'post by zones

                    ' Same duplicate-removal loop as in weight mode. i is reset to 0 because the
                    ' weight branch may have already moved it.
                    i = 0
                    Do While (i < tblItemDetails.Rows.Count)
                        If CStr(itm.ItemID) = CStr(tblItemDetails.Rows(i).Item("ItemID")) Then
                            tblItemDetails.Rows.RemoveAt(i)
                        Else
                            i = i + 1
                        End If
                    Loop
                    Dim tblNewRow1 As DataRow = tblItemDetails.NewRow
                    tblNewRow1("ItemID") = itm.ItemID

                    ' In zone mode the weight, dimensions and service flags are fixed at 0 and
                    ' "N". Only the per-state prices carry the user's input.
                    tblNewRow1("Weight") = 0
                    tblNewRow1("Length") = 0
                    tblNewRow1("Height") = 0
                    tblNewRow1("Width") = 0

                    tblNewRow1("OfferAPRegular") = "N"
                    tblNewRow1("OfferAPExpress") = "N"

                    tblNewRow1("FixedRateAPRegular") = 0
                    tblNewRow1("FixedRateAPExpress") = 0

                    ' Each state price is converted with CDec. For example, "12.50" is stored as
                    ' 12.50 and a blank box as 0, while non-numeric text throws and the method
                    ' returns 1.
                    If txtPostByLocACT.Text.Length > 0 Then
                        tblNewRow1("ACT") = CDec(txtPostByLocACT.Text)
                    Else
                        tblNewRow1("ACT") = 0
                    End If
                    If txtPostByLocVIC.Text.Length > 0 Then
                        tblNewRow1("VIC") = CDec(txtPostByLocVIC.Text)
                    Else
                        tblNewRow1("VIC") = 0
                    End If
                    If txtPostByLocNSW.Text.Length > 0 Then
                        tblNewRow1("NSW") = CDec(txtPostByLocNSW.Text)
                    Else
                        tblNewRow1("NSW") = 0
                    End If
                    If txtPostByLocQLD.Text.Length > 0 Then
                        tblNewRow1("QLD") = CDec(txtPostByLocQLD.Text)
                    Else
                        tblNewRow1("QLD") = 0
                    End If
                    If txtPostByLocWA.Text.Length > 0 Then
                        tblNewRow1("WA") = CDec(txtPostByLocWA.Text)
                    Else
                        tblNewRow1("WA") = 0
                    End If
                    If txtPostByLocNT.Text.Length > 0 Then
                        tblNewRow1("NT") = CDec(txtPostByLocNT.Text)
                    Else
                        tblNewRow1("NT") = 0
                    End If
                    If txtPostByLocSA.Text.Length > 0 Then
                        tblNewRow1("SA") = CDec(txtPostByLocSA.Text)
                    Else
                        tblNewRow1("SA") = 0
                    End If
                    If txtPostByLocTAS.Text.Length > 0 Then
                        tblNewRow1("TAS") = CDec(txtPostByLocTAS.Text)
                    Else
                        tblNewRow1("TAS") = 0
                    End If

                    tblItemDetails.Rows.Add(tblNewRow1)

                End If

                ' Per-user table that lists the items to be relisted until sold, one row per
                ' ItemID.
                Dim tblListTill As DataTable = frmMainForm.ItemMan.GetItemMan.Tables("tbl_ListTillSold_" + frmMainForm.Login.GetUserName)
                Dim tNewRow2 As DataRow = Nothing


                ' A row is kept only when AutoRelist is "Y" and the list-till-sold option is
                ' checked. In every other case any existing rows for the item are removed, so
                ' switching either setting off also cleans up the table.
                If CStr(itm.AutoRelist) = "Y" Then
                    If rdoListTillSold.Checked = True Then
                        ' The filter compares ItemID as a number, for example "ItemID = 42", and a
                        ' row is added only when none matches. Saving the same item twice
                        ' therefore does not create duplicates.
                        If tblListTill.Select("ItemID = " & CStr(itm.ItemID)).Length <= 0 Then
                            tNewRow2 = tblListTill.NewRow
                            tNewRow2("ItemID") = itm.ItemID
                            tblListTill.Rows.Add(tNewRow2)
                        End If
                    Else
                        'remove if got list till sold item
                        i = 0
                        ' Same removal loop as above: the index advances only when the current row
                        ' is kept.
                        Do While (i < tblListTill.Rows.Count)
                            If CStr(itm.ItemID) = CStr(tblListTill.Rows(i).Item("ItemID")) Then
                                tblListTill.Rows.RemoveAt(i)
                            Else
                                i = i + 1
                            End If
                        Loop
                    End If
                Else

                    i = 0
                    Do While (i < tblListTill.Rows.Count)
                        If CStr(itm.ItemID) = CStr(tblListTill.Rows(i).Item("ItemID")) Then
                            tblListTill.Rows.RemoveAt(i)
                        Else
                            i = i + 1
                        End If
                    Loop

                End If

                AddNewItemToDB = 0
            Else
                AddNewItemToDB = 1 'error
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
            ' The caller gets 1 both for a validation failure and for an exception, and the
            ' exception text has already been shown in the message box.
            AddNewItemToDB = 1 'error
        End Try

    End Function

#End Region

#Region " Check all mandatory items "

    ''' <summary>
    ''' Runs the non-classified listing rules in a fixed order and returns the code of the first
    ''' rule that fails, so reordering the checks changes which code a user sees when several fields
    ''' are wrong.
    ''' </summary>
    Public Function CheckRequirements() As Integer

        Try

            'Check Titles is not Null
            If txtTitle.Text.Length <= 0 Then
                Return 1
            End If

            'Check if item is categorised
            If cbxCat.SelectedIndex <= -1 Then
                Return 2
            End If

            ' GetCatNum is only reached once a list entry is selected, so the category text here
            ' always comes from the list.
            Dim strCatNum As String = GetCatNum(cbxCat.Text)

            'Check if classifieds are selected
            If CheckClassified(strCatNum) Then
                ' Code 381 is returned because classified categories are handled by
                ' CheckRequirementsForClassifiedAds, so this validator rejects them.
                Return 381
            End If

            'a BuyNow category needs a BuyNow price
            If CheckBuyNow(strCatNum) And txtBuyNow.Text.Length <= 0 Then
                ' A category flagged by CheckBuyNow needs a buy-now price even when an auction
                ' start price is also given.
                Return 382
            End If

            ' Classified categories have already returned 381 above, so at this point duration
            ' index 5 always leads to 411.
            If cbxDuration.SelectedIndex = 5 And CheckClassified(strCatNum) = False Then
                Return 411
            End If

            ' Duration index 6 allows only a buy-now price. With that index, a buy-now price and
            ' blank auction fields pass these three checks.
            If cbxDuration.SelectedIndex = 6 Then 'gumtree ad
                'must have bin price
                If txtBuyNow.Text.Length <= 0 Then
                    Return 16
                End If
                'must have no start price
                If txtStartPrice.Text.Length > 0 Then
                    Return 130
                End If
                'must have no bid incre
                If txtBidIncre.Text.Length > 0 Then
                    Return 131
                End If
            End If

            '***start price and buy now CANNOT BE BOTH null
            If txtStartPrice.Text.Length <= 0 And txtBuyNow.Text.Length <= 0 Then
                ' A start price or a buy-now price must be given. With both blank the method
                ' returns 3 before any number is converted.
                Return 3
            Else
                'check for highest price limit on start price
                If txtStartPrice.Text.Length > 0 Then
                    ' CDec throws on non-numeric text, which sends control to the Catch and gives
                    ' -1 rather than a rule code.
                    If CDec(txtStartPrice.Text) > 9999999 Then
                        Return 200
                    End If


                    'if start price got value then bid increme cannot be null
                    If txtBidIncre.Text.Length <= 0 Then
                        Return 5
                    End If

                    If CDec(txtBidIncre.Text) > 9999999 Then
                        Return 202
                    End If

                    ' The bid increment and start price must each be at least 0.05. For example, a
                    ' start price of 1.00 with an increment of 0.01 returns 101, and the
                    ' start-price minimum is only checked after the increment checks pass.
                    If CDec(txtBidIncre.Text) < 0.05 Then
                        Return 101
                    End If

                    If CDec(txtStartPrice.Text) < 0.05 Then
                        Return 100
                    End If
                End If

                If txtBuyNow.Text.Length > 0 Then
                    If cbxDuration.SelectedIndex <> 6 Then
                        ' Outside duration index 6, a buy-now price with no start price and no bid
                        ' increment returns 410. A start price is therefore needed alongside
                        ' buy-now for every other duration.
                        If txtStartPrice.Text.Length <= 0 And txtBidIncre.Text.Length <= 0 Then
                            Return 410
                        End If
                    End If

                    If CDec(txtBuyNow.Text) > 9999999 Then
                        Return 201
                    End If

                    ' The 0.05 minimum for buy-now applies only when both auction fields are
                    ' blank. With a start price present, a buy-now price below 0.05 passes this
                    ' rule.
                    If CDec(txtBuyNow.Text) < 0.05 And txtStartPrice.Text.Length <= 0 And txtBidIncre.Text.Length <= 0 Then
                        Return 102
                    End If
                End If
                'buy now must be not equals or higher than start price
                If txtBuyNow.Text.Length > 0 And txtStartPrice.Text.Length > 0 Then
                    ' Buy-now must be above the start price. For example, start 20 and buy-now 15
                    ' returns 17. A buy-now price of 0 skips the comparison because of the second
                    ' condition.
                    If (CDec(txtStartPrice.Text) >= CDec(txtBuyNow.Text) And CDec(txtBuyNow.Text) > CDec(0)) Then
                        Return 17
                    End If
                End If
            End If

            ' A bid increment without a start price returns 230. This is reached only when buy-now
            ' is filled, because both prices blank already returned 3.
            If txtBidIncre.Text.Length > 0 And txtStartPrice.Text.Length <= 0 Then
                Return 230
            End If

            'Check quantity is not blank
            If txtQty.Text.Length <= 0 Then
                Return 8
            End If


            'Check duration is not blank
            If cbxDuration.SelectedIndex <= -1 Then
                Return 10
            End If

            'check postage weight
            If cboPostageType.SelectedIndex < 0 Then
                ' The postage type must be chosen before IsValidPostage runs. Any positive code
                ' from IsValidPostage is returned unchanged as this method's result.
                Return 406
            End If
            Dim intPosting As Integer = IsValidPostage()
            If intPosting > 0 Then
                Return intPosting
            End If

            ' At least one of the four post-to-location check boxes must be ticked.
            If chkWorldwide.Checked = False And chkNational.Checked = False And chkStatewide.Checked = False And chkLocal.Checked = False Then
                Return 13
            End If

            ' At least one of these eleven payment check boxes must be ticked. ClearFormData
            ' unticks the same eleven boxes, so a freshly cleared form always fails here with 14.
            If chkBankDep.Checked = False And _
               chkPaymate.Checked = False And _
               chkCash.Checked = False And _
                chkMoneyOrder.Checked = False And _
                chkPaypal.Checked = False And _
                chkEscrow.Checked = False And _
                chkCOD.Checked = False And _
                chkBankChe.Checked = False And _
                chkOther.Checked = False And _
                chkCredit.Checked = False And _
                chkPersonalChe.Checked = False Then
                Return 14
            End If


            'Check Postage Instructions Charact(er) limit
            If txtPostIns.Text.Length > 1000 Then
                ' Both instruction texts allow at most 1000 characters. For example, 1000
                ' characters passes and 1001 returns 21, or 22 for the payment instructions.
                Return 21
            End If
            'Check Payment Instructions Charact(er) limit
            If txtPaymentIns.Text.Length > 1000 Then
                Return 22
            End If
            'Check Item Descriptions
            If cQuickSave = False Then
                ' The description is required only when cQuickSave is False; during a quick save
                ' an empty description passes.
                If txtDesc.Text.Length <= 0 Then
                    Return 20
                End If
            End If


            'Return back with values if no errors

            Return 0
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
            ' -1 means a conversion or control access threw. The message has already been shown
            ' here, and AddNewItemToDB treats -1 like any other non-zero code.
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Validator for classified categories: it requires a title, a listed classified category, a
    ''' buy-now price, a quantity, a location and a payment method. It skips the auction-price,
    ''' duration and postage rules that CheckRequirements applies.
    ''' </summary>
    Public Function CheckRequirementsForClassifiedAds() As Integer
        Try

            'Check Titles is not Null
            If txtTitle.Text.Length <= 0 Then
                Return 1
            End If

            'Check if item is categorised
            If cbxCat.SelectedIndex <= -1 Then
                Return 2
            End If

            Dim strCatNum As String = GetCatNum(cbxCat.Text)

            'Check if classifieds are selected
            If CheckClassified(strCatNum) = False Then
                ' This is the reverse of code 381 in CheckRequirements: a category that is not
                ' classified returns 383 here.
                Return 383
            End If

            'check buy now only is not Nothing
            If txtBuyNow.Text.Length <= 0 Then
                ' A buy-now price is mandatory here, since classified items have no start price or
                ' bid increment to fall back on.
                Return 333
            Else
                ' Only the upper limit is applied. Unlike CheckRequirements there is no 0.05
                ' minimum, so any numeric buy-now price up to 9999999 passes.
                If CDec(txtBuyNow.Text) > 9999999 Then
                    Return 201
                End If

            End If

            'check quantity is not blank
            If txtQty.Text.Length <= 0 Then
                Return 8
            End If


            If chkWorldwide.Checked = False And chkNational.Checked = False And chkStatewide.Checked = False And chkLocal.Checked = False Then
                Return 13
            End If

            ' Same eleven payment check boxes and the same code 14 as in CheckRequirements.
            If chkBankDep.Checked = False And _
               chkPaymate.Checked = False And _
               chkCash.Checked = False And _
                chkMoneyOrder.Checked = False And _
                chkPaypal.Checked = False And _
                chkEscrow.Checked = False And _
                chkCOD.Checked = False And _
                chkBankChe.Checked = False And _
                chkOther.Checked = False And _
                chkCredit.Checked = False And _
                chkPersonalChe.Checked = False Then
                Return 14
            End If


            'Check Postage Instructions Charact(er) limit
            If txtPostIns.Text.Length > 1000 Then
                Return 21
            End If
            'Check Payment Instructions Charact(er) limit
            If txtPaymentIns.Text.Length > 1000 Then
                Return 22
            End If
            'Check Item Descriptions
            If cQuickSave = False Then
                ' The same quick-save exemption for the description as in CheckRequirements.
                If txtDesc.Text.Length <= 0 Then
                    Return 20
                End If
            End If


            'Return back with values if no errors

            Return 0
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
            ' CDec on non-numeric buy-now text lands here, so the caller gets -1 rather than 201.
            Return -1
        End Try
    End Function

#End Region

End Class
