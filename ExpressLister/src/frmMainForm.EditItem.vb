Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' "AB" (auction or BuyNow), "CA" (classified ad) or "" before any item was opened. The item
    ''' wizard shows its classified view for "CA" and stores the value in each new item.
    ''' </summary>
    Public Property SellFormat() As String
        Get
            Return cSellingFormat
        End Get
        Set(ByVal value As String)
            cSellingFormat = value
        End Set
    End Property

    Public Property GetCatID() As String
        Get
            Return sCatId
        End Get
        Set(ByVal value As String)
            sCatId = value
        End Set
    End Property

    ''' <summary>
    ''' The recently used categories, each in the "number-->tree" form that GetCatNum reads.
    ''' </summary>
    Public Property GetLastCat() As ArrayList
        Get
            Return LastCat
        End Get
        Set(ByVal value As ArrayList)
            LastCat = value
        End Set
    End Property

    ''' <summary>
    ''' The copies of the listings picked in dgOverView, built by EditMultipleItems.
    ''' </summary>
    Public ReadOnly Property SelectedItems() As DataTable
        Get
            Return dtSelectedItems
        End Get
    End Property

    ''' <summary>
    ''' Opens the item wizard in edit mode on the one listing EditMultipleItems copied; the wizard
    ''' fills itself through ShowEditSingleItemForm.
    ''' </summary>
    Public Sub EditSingleItem()
        Try
            SetEditItem(dgOverView.DataSource.ToString, CStr(dtSelectedItems.Rows(0).Item("ItemID")))
            frmAddNewItem2.Text = "Edit Item"
            frmAddNewItem2.ShowDialog(Me)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Moves the wizard to another listing of the same table (previous or next grid row) and fills
    ''' it, as EditSingleItem does for the first one.
    ''' </summary>
    Public Sub EditNextItem(ByVal sTable As String, ByVal sItemID As String)
        Try
            SetEditItem(sTable, sItemID)
            ShowEditSingleItemForm()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Puts the wizard in edit mode on listing sItemID of sTable. EditRowIndex is the listing's row
    ''' index in that table, which UpdateSingleItem and FormatDGVDateModified read; -1 when the
    ''' table has no such row.
    ''' </summary>
    Private Sub SetEditItem(ByVal sTable As String, ByVal sItemID As String)
        Dim dtEdit As DataTable = im.GetItemMan.Tables(sTable)
        Dim i As Integer

        EditRowIndex = -1
        For i = 0 To dtEdit.Rows.Count - 1
            If CStr(dtEdit.Rows(i).Item("ItemID")) = sItemID Then
                EditRowIndex = i
                Exit For
            End If
        Next

        frmAddNewItem2.IsEditMode = True
        frmAddNewItem2.ItemID = CInt(sItemID)
        frmAddNewItem2.EditTable = sTable
    End Sub

    ''' <summary>
    ''' Fills the item wizard from row EditRowIndex of its EditTable: the reverse of
    ''' frmAddNewItem2.CreateItem. The description comes from the user's Details.xml, the postage
    ''' sizes and state prices from tbl_ItemDetails_, the relist choice from tbl_ListTillSold_ and
    ''' the pictures from the files the row names. The category goes to strEditCat, which InitData
    ''' selects afterwards.
    ''' </summary>
    Public Sub ShowEditSingleItemForm()
        Try
            Dim dtEdit As DataTable = im.GetItemMan.Tables(frmAddNewItem2.EditTable)
            Dim row As DataRow = dtEdit.Rows(EditRowIndex)
            Dim sItemID As String = CStr(row.Item("ItemID"))
            Dim sUser As String = MyLogin.GetUserName
            Dim dPostage As Double = CDbl(row.Item("Postage"))

            With frmAddNewItem2
                .txtTitle.Text = CStr(row.Item("Title"))
                .txtSubTitle.Text = CStr(row.Item("SubTitle"))

                ' CatTree already holds "number-->tree"; a tree without the number gets it in
                ' front, as the recent-category list expects.
                Dim sCatTree As String = row.Item("CatTree").ToString
                If sCatTree.Contains("-->") Or sCatTree = "" Then
                    .strEditCat = sCatTree
                Else
                    .strEditCat = row.Item("CatID").ToString & "-->" & sCatTree
                End If
                sCatId = row.Item("CatID").ToString
                cSellingFormat = row.Item("SellingFormat").ToString

                .chkBrandNew.Checked = (CStr(row.Item("Bnew")) = "Y")

                ' A price of 0 was a blank box when the item was saved.
                If CDec(row.Item("StartPrice")) > 0 Then
                    .txtStartPrice.Text = CStr(CDec(row.Item("StartPrice")))
                Else
                    .txtStartPrice.Text = ""
                End If
                If CDbl(row.Item("BidIncre")) > 0 Then
                    .txtBidIncre.Text = CStr(CDec(row.Item("BidIncre")))
                Else
                    .txtBidIncre.Text = ""
                End If
                If CDec(row.Item("BuyNow")) > 0 Then
                    .txtBuyNow.Text = CStr(CDec(row.Item("BuyNow")))
                Else
                    .txtBuyNow.Text = ""
                End If
                If CInt(row.Item("Quantity")) > 0 Then
                    .txtQty.Text = CStr(row.Item("Quantity"))
                Else
                    .txtQty.Text = ""
                End If

                .SetDurationDays(CInt(row.Item("Duration")))
                .txtReference.Text = row.Item("Reference").ToString

                ' The postage type goes first: its layout for "no postage" forces the post-to
                ' boxes, which the row's own list then sets.
                .SetPostageValue(dPostage)
                If dPostage = -2 Or dPostage = -3 Then
                    Dim drDetails() As DataRow = im.GetItemMan.Tables("tbl_ItemDetails_" & sUser).Select("ItemID = " & sItemID)
                    If drDetails.Length > 0 Then
                        Dim drPost As DataRow = drDetails(0)
                        Dim iWeight As Integer = CInt(drPost.Item("Weight"))
                        ' 250 g and 500 g are the first two entries, then 1 kg to 20 kg.
                        Select Case iWeight
                            Case 250
                                .cboWeight.SelectedIndex = 0
                            Case 500
                                .cboWeight.SelectedIndex = 1
                            Case 1000 To 20000
                                .cboWeight.SelectedIndex = iWeight \ 1000 + 1
                            Case Else
                                .cboWeight.SelectedIndex = -1
                        End Select
                        If CInt(drPost.Item("Length")) > 0 Then .txtLength.Text = CStr(drPost.Item("Length")) Else .txtLength.Text = ""
                        If CInt(drPost.Item("Height")) > 0 Then .txtHeight.Text = CStr(drPost.Item("Height")) Else .txtHeight.Text = ""
                        If CInt(drPost.Item("Width")) > 0 Then .txtWidth.Text = CStr(drPost.Item("Width")) Else .txtWidth.Text = ""
                        .chkAPRegular.Checked = (CStr(drPost.Item("OfferAPRegular")) = "Y")
                        .chkAPExpress.Checked = (CStr(drPost.Item("OfferAPExpress")) = "Y")
                        If CDec(drPost.Item("ACT")) > 0 Then .txtPostByLocACT.Text = CStr(CDec(drPost.Item("ACT"))) Else .txtPostByLocACT.Text = ""
                        If CDec(drPost.Item("VIC")) > 0 Then .txtPostByLocVIC.Text = CStr(CDec(drPost.Item("VIC"))) Else .txtPostByLocVIC.Text = ""
                        If CDec(drPost.Item("NSW")) > 0 Then .txtPostByLocNSW.Text = CStr(CDec(drPost.Item("NSW"))) Else .txtPostByLocNSW.Text = ""
                        If CDec(drPost.Item("QLD")) > 0 Then .txtPostByLocQLD.Text = CStr(CDec(drPost.Item("QLD"))) Else .txtPostByLocQLD.Text = ""
                        If CDec(drPost.Item("WA")) > 0 Then .txtPostByLocWA.Text = CStr(CDec(drPost.Item("WA"))) Else .txtPostByLocWA.Text = ""
                        If CDec(drPost.Item("NT")) > 0 Then .txtPostByLocNT.Text = CStr(CDec(drPost.Item("NT"))) Else .txtPostByLocNT.Text = ""
                        If CDec(drPost.Item("SA")) > 0 Then .txtPostByLocSA.Text = CStr(CDec(drPost.Item("SA"))) Else .txtPostByLocSA.Text = ""
                        If CDec(drPost.Item("TAS")) > 0 Then .txtPostByLocTAS.Text = CStr(CDec(drPost.Item("TAS"))) Else .txtPostByLocTAS.Text = ""
                    End If
                End If

                .SetPostLocList(row.Item("PostLoc").ToString)
                .txtPostIns.Text = row.Item("PostInst").ToString.Replace("<br>", vbCrLf)
                .SetPayMethodList(row.Item("PayMethod").ToString)
                .txtPaymentIns.Text = row.Item("PayInst").ToString.Replace("<br>", vbCrLf)

                .chkFrontPage.Checked = (CStr(row.Item("ShowF1")) = "Y")
                .chkCatSpecial.Checked = (CStr(row.Item("ShowF2")) = "Y")
                .chkBold.Checked = (CStr(row.Item("ShowF3")) = "Y")
                .chkHighlight.Checked = (CStr(row.Item("ShowHighlight")) = "Y")
                .chkBidNow.Checked = (CStr(row.Item("ShowEndTime")) = "N")
                .chkAuto1Min.Checked = (CStr(row.Item("ExtendTime")) = "Y")

                ' "Y" relists; an entry in the list-till-sold table turns it into list till sold.
                If CStr(row.Item("AutoRelist")) = "Y" Then
                    If im.HasAutoRelistUntilSold(sItemID, MyLogin) Then
                        .rdoListTillSold.Checked = True
                    Else
                        .rdoAutoRelist.Checked = True
                    End If
                Else
                    .rdoNoAutoRelist.Checked = True
                End If

                ' Load Item Details Description
                .txtDesc.Text = ""
                Dim sDetailsPath As String = Application.StartupPath & "\UserDat\" & sUser & "\Details.xml"
                If IO.File.Exists(sDetailsPath) Then
                    Dim dsDetail As New DataSet
                    dsDetail.ReadXml(sDetailsPath, XmlReadMode.ReadSchema)
                    If dsDetail.Tables.Count > 0 Then
                        For Each drDetail As DataRow In dsDetail.Tables(0).Rows
                            If CStr(drDetail.Item("ItemID")) = sItemID Then
                                .txtDesc.Text = drDetail.Item("Detail").ToString
                                Exit For
                            End If
                        Next
                    End If
                    dsDetail = Nothing
                End If

                ' Empty slots keep "" so that LoadImage leaves them free.
                .cGetPic1FileName = ""
                .cGetPic2FileName = ""
                .cGetPic3FileName = ""
                .LoadPictureFiles(New String() {row.Item("PicData1").ToString, row.Item("PicData1b").ToString, _
                                                row.Item("PicData2").ToString, row.Item("PicData2b").ToString, _
                                                row.Item("PicData3").ToString, row.Item("PicData3b").ToString})
            End With

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

End Class
