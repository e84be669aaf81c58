Imports System.IO

Partial Class frmAddNewItem2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values remembered per control name by SaveDataForAB and put back by RestoreDataForAB.
    ''' </summary>
    Private PreviousValues As Collection
    ''' <summary>
    ''' The category data from CTV2.bin, read once by LoadCatV2DataSet.
    ''' </summary>
    Private dsCatV2 As DataSet
    ''' <summary>
    ''' The category of the item being edited, as "number-->tree"; "" for a new item. InitData
    ''' selects it in cbxCat, adding it when it is not a recent category.
    ''' </summary>
    Friend strEditCat As String = ""
    Private cPreviousCat As String = ""
    Private TplName As String = ""
    Private CountDescChange As Integer

    ''' <summary>
    ''' The text before "-->", so "1234-->Books" gives "1234". Text without the marker (an empty
    ''' box) gives "".
    ''' </summary>
    Public Function GetCatNum(ByVal s As String) As String
        Dim t As Integer
        Dim st As String
        t = InStr(s, "-->", CompareMethod.Binary)
        If t <= 0 Then
            Return ""
        End If
        st = Mid(s, 1, t - 1)
        Return st
    End Function

    ''' <summary>
    ''' Selects the category sCatTree ("number-->tree") in cbxCat. A category already in the list
    ''' is found by its number, so it is not added a second time; any other is added at the end.
    ''' </summary>
    Friend Sub SelectCategory(ByVal sCatTree As String)
        Dim sCatNum As String = GetCatNum(sCatTree)
        Dim i As Integer
        For i = 0 To cbxCat.Items.Count - 1
            If GetCatNum(cbxCat.Items(i).ToString) = sCatNum Then
                cbxCat.SelectedIndex = i
                Exit Sub
            End If
        Next
        cbxCat.Items.Add(sCatTree)
        cbxCat.SelectedIndex = cbxCat.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Shows the message for a code from CheckRequirements or CheckRequirementsForClassifiedAds:
    ''' the caption of the field turns red, the error icon is set beside the field and its tab is
    ''' brought to the front. "0" only clears earlier errors; unknown codes show nothing.
    ''' </summary>
    Public Sub ErrMsg(ByVal ErrNum As String)
        Dim msg As String = ""
        Dim ctl As Control = Nothing
        Dim lbl As Control = Nothing

        Try
            ErrorProvider1.Clear()

            Select Case ErrNum
                Case "0"
                    Exit Sub

                Case "1"
                    msg = "Please enter a title for item!"
                    ctl = txtTitle
                    lbl = lblTitle
                Case "2"
                    msg = "Please select a category for item!"
                    ctl = cbxCat
                    lbl = lblCat
                Case "381"
                    msg = "This is a classified category. Please select another category or list the item as a classified ad!"
                    ctl = cbxCat
                    lbl = lblCat
                Case "383"
                    msg = "This is not a classified category. Please select a classified category!"
                    ctl = cbxCat
                    lbl = lblCat

                Case "3"
                    msg = "Please enter a Start Price or a BuyNow price!"
                    ctl = txtStartPrice
                    lbl = lblStartPrice
                Case "100", "200"
                    msg = "StartPrice is not valid. Please enter an amount ($0.05 - $9999999.00)!"
                    ctl = txtStartPrice
                    lbl = lblStartPrice
                Case "130"
                    msg = "A BuyNow Only listing cannot have a Start Price!"
                    ctl = txtStartPrice
                    lbl = lblStartPrice

                Case "5"
                    msg = "Please enter a Bid Increment!"
                    ctl = txtBidIncre
                    lbl = lblBidIncre
                Case "101", "202"
                    msg = "BidIncre is not valid. Please enter an amount ($0.05 - $9999999.00)!"
                    ctl = txtBidIncre
                    lbl = lblBidIncre
                Case "131"
                    msg = "A BuyNow Only listing cannot have a Bid Increment!"
                    ctl = txtBidIncre
                    lbl = lblBidIncre
                Case "230"
                    msg = "Please enter a Start Price for the Bid Increment!"
                    ctl = txtBidIncre
                    lbl = lblBidIncre

                Case "16"
                    msg = "A BuyNow Only listing must have a BuyNow price!"
                    ctl = txtBuyNow
                    lbl = lblBuyNow
                Case "17"
                    msg = "BuyNow must be higher than the Start Price!"
                    ctl = txtBuyNow
                    lbl = lblBuyNow
                Case "102", "201"
                    msg = "BuyNow is not valid. Please enter an amount ($0.05 - $9999999.00)!"
                    ctl = txtBuyNow
                    lbl = lblBuyNow
                Case "333"
                    msg = "Please enter a price for the classified ad!"
                    ctl = txtBuyNow
                    lbl = lblBuyNow
                Case "382"
                    msg = "This is a BuyNow category. Please enter a BuyNow price!"
                    ctl = txtBuyNow
                    lbl = lblBuyNow
                Case "410"
                    msg = "A BuyNow price alone needs the 60 Days (BuyNow Only) duration. Otherwise please enter a Start Price and Bid Increment!"
                    ctl = txtBuyNow
                    lbl = lblBuyNow

                Case "8"
                    msg = "Quantity is not valid. Please enter an amount (1 - 999)!"
                    ctl = txtQty
                    lbl = lblQty

                Case "10"
                    msg = "Please select a duration!"
                    ctl = cbxDuration
                    lbl = lblDuration
                Case "411"
                    msg = "45 Days is for classified ads only. Please select another duration!"
                    ctl = cbxDuration
                    lbl = lblDuration

                Case "13"
                    msg = "Please select at least one Post To Location"
                    ctl = gboPostToLoc
                    lbl = gboPostToLoc
                Case "14"
                    msg = "Please select at least one accepted payment method"
                    ctl = gboPayMethods
                    lbl = gboPayMethods

                Case "20"
                    msg = "Please enter a description for item!"
                    ctl = txtDesc

                Case "21"
                    msg = "Postage instructions cannot exceed 1000 chars!"
                    ctl = txtPostIns
                    lbl = lblPostIns
                Case "22"
                    msg = "Payment instructions cannot exceed 1000 chars!"
                    ctl = txtPaymentIns
                    lbl = lblPaymentIns

                Case "400"
                    msg = "Please enter a postage or select Free Postage!"
                    ctl = txtFixedPostage
                    lbl = lblFixedPostage
                Case "401"
                    msg = "Please choose a Weight!"
                    ctl = cboWeight
                    lbl = lblWeight
                Case "402"
                    msg = "Please enter Length, Height and Width!"
                    ctl = txtLength
                    lbl = lblLength
                Case "403"
                    msg = "Length cannot exceed 105cm!"
                    ctl = txtLength
                    lbl = lblLength
                Case "408"
                    msg = "Length must be the greatest value!"
                    ctl = txtLength
                    lbl = lblLength
                Case "404"
                    msg = "The dimensions exceed the maximum dimensions permitted by Australia Post!"
                    ctl = txtWidth
                    lbl = lblWidth
                Case "409"
                    msg = "Dimensions must be at least 16cm in girth and Height or Width must be greater than 5cm!"
                    ctl = txtWidth
                    lbl = lblWidth
                Case "405"
                    msg = "Please select at least one service!"
                    ctl = chkAPRegular
                    lbl = chkAPRegular
                    chkAPExpress.ForeColor = Color.Red
                Case "406"
                    msg = "Please select a postage type!"
                    ctl = cboPostageType

                Case Else
                    Exit Sub
            End Select

            If Not lbl Is Nothing Then
                lbl.ForeColor = Color.Red
            End If
            ErrorProvider1.SetError(ctl, msg)

            ' The description is on the second tab, every other field on the first.
            If ctl Is txtDesc Then
                tabMyTabs.SelectTab(1)
            Else
                tabMyTabs.SelectTab(0)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the item from the form. Blank amounts become 0, the duration entry becomes its days,
    ''' the postage type its postage code (-1 P&amp;H, the amount for fixed postage, -3 by
    ''' location, -2 by weight, 0, -4 no postage), line breaks in the description and the
    ''' instructions become &lt;br&gt;. A new item takes the main form's next ItemID, an edited one
    ''' keeps its own; its pictures are written to UserDat\&lt;user&gt;\Pics\&lt;ItemID&gt;\ and
    ''' the item is checked with ItemManager.CheckItemValid. With Save as Template ticked, the form
    ''' is also saved as the template TplName.
    ''' </summary>
    Public Function CreateItem() As Item
        Dim itm As New Item
        Dim sUser As String = frmMainForm.Login.GetUserName

        itm.Seller = sUser
        itm.StartTime = Now
        itm.DateModified = Now

        If EditMode Then
            itm.ItemID = ItemID_Edit
        Else
            itm.ItemID = frmMainForm.GetItemID
        End If

        itm.Title = txtTitle.Text
        itm.SubTitle = txtSubTitle.Text
        itm.Reference = txtReference.Text

        If txtStartPrice.Text.Length > 0 Then
            itm.StartPrice = CDec(txtStartPrice.Text)
        Else
            itm.StartPrice = 0
        End If
        If txtBidIncre.Text.Length > 0 Then
            itm.BidIncre = CDbl(txtBidIncre.Text)
        Else
            itm.BidIncre = 0
        End If
        If txtBuyNow.Text.Length > 0 Then
            itm.BuyNow = CDec(txtBuyNow.Text)
        Else
            itm.BuyNow = 0
        End If
        If txtQty.Text.Length > 0 Then
            itm.Quantity = CShort(txtQty.Text)
        Else
            itm.Quantity = 0
        End If

        itm.Duration = GetDurationDays()
        itm.EndTime = itm.StartTime.AddDays(itm.Duration)

        If chkBrandNew.Checked Then itm.Bnew = "Y"c Else itm.Bnew = "N"c
        ' Ticking chkBidNow hides the end time, so it stores "N".
        If chkBidNow.Checked Then itm.ShowEndTime = "N"c Else itm.ShowEndTime = "Y"c
        If chkHighlight.Checked Then itm.ShowHighlight = "Y"c Else itm.ShowHighlight = "N"c
        If chkFrontPage.Checked Then itm.ShowF1 = "Y"c Else itm.ShowF1 = "N"c
        If chkCatSpecial.Checked Then itm.ShowF2 = "Y"c Else itm.ShowF2 = "N"c
        If chkBold.Checked Then itm.ShowF3 = "Y"c Else itm.ShowF3 = "N"c
        If chkAuto1Min.Checked Then itm.Extime = "Y"c Else itm.Extime = "N"c
        ' List till sold is an auto relist too; the list-till-sold table tells the two apart.
        If rdoNoAutoRelist.Checked Then itm.AutoRelist = "N"c Else itm.AutoRelist = "Y"c

        itm.PayMethod = GetPayMethodList()
        itm.PayInstruction = txtPaymentIns.Text.Trim.Replace(vbCrLf, "<br>")
        itm.PostLoc = GetPostLocList()
        itm.PostInstruction = txtPostIns.Text.Trim.Replace(vbCrLf, "<br>")
        itm.Postage = GetPostageValue()

        itm.CatID = GetCatNum(cbxCat.Text)
        itm.CatTree = cbxCat.Text
        ' An empty sell format is treated as "AB", the item's own default.
        If frmMainForm.SellFormat <> "" Then
            itm.SellingFormat = frmMainForm.SellFormat
        End If
        itm.Detail = txtDesc.Text.Replace(vbCrLf, "<br>")

        Dim sPics() As String = SavePictureFiles(Application.StartupPath & "\UserDat\" & sUser & "\Pics\" & itm.ItemID, CStr(itm.ItemID))
        itm.PicData1 = sPics(0)
        itm.PicData1b = sPics(1)
        itm.PicData2 = sPics(2)
        itm.PicData2b = sPics(3)
        itm.PicData3 = sPics(4)
        itm.PicData3b = sPics(5)
        itm.PicCount = 0
        If itm.PicData1.Length > 0 Then itm.PicCount += 1
        If itm.PicData2.Length > 0 Then itm.PicCount += 1
        If itm.PicData3.Length > 0 Then itm.PicCount += 1

        ' Sets IsValid and IsCategorised when the item passes.
        frmMainForm.ItemMan.CheckItemValid(itm)
        If chkSaveTemplate.Checked Then SaveAsTemplate(TplName)

        Return itm
    End Function

    ''' <summary>
    ''' The ticked payment methods, comma separated, as frmEMIF stores them.
    ''' </summary>
    Friend Function GetPayMethodList() As String
        Dim s As String = ""
        If chkBankDep.Checked Then s = s & "Bank Deposit" & ","
        If chkPaymate.Checked Then s = s & "Paymate" & ","
        If chkCash.Checked Then s = s & "Cash" & ","
        If chkMoneyOrder.Checked Then s = s & "Money Order" & ","
        If chkPaypal.Checked Then s = s & "PayPal" & ","
        If chkEscrow.Checked Then s = s & "Escrow" & ","
        If chkCOD.Checked Then s = s & "COD" & ","
        If chkBankChe.Checked Then s = s & "Bank Cheque" & ","
        If chkCredit.Checked Then s = s & "Credit Card" & ","
        If chkPersonalChe.Checked Then s = s & "Personal Cheque" & ","
        If chkOther.Checked Then s = s & "Other" & ","
        If s.Length >= 2 Then
            s = Mid(s, 1, s.Length - 1) 'Remove last ,
        End If
        Return s
    End Function

    Friend Sub SetPayMethodList(ByVal sPayMethod As String)
        Dim a As New ArrayList(sPayMethod.Split(","c))
        chkBankDep.Checked = a.Contains("Bank Deposit")
        chkPaymate.Checked = a.Contains("Paymate")
        chkCash.Checked = a.Contains("Cash")
        chkMoneyOrder.Checked = a.Contains("Money Order")
        chkPaypal.Checked = a.Contains("PayPal")
        chkEscrow.Checked = a.Contains("Escrow")
        chkCOD.Checked = a.Contains("COD")
        chkBankChe.Checked = a.Contains("Bank Cheque")
        chkCredit.Checked = a.Contains("Credit Card")
        chkPersonalChe.Checked = a.Contains("Personal Cheque")
        chkOther.Checked = a.Contains("Other")
    End Sub

    ''' <summary>
    ''' The ticked post-to locations, comma separated, as frmEMIF stores them.
    ''' </summary>
    Friend Function GetPostLocList() As String
        Dim s As String = ""
        If chkWorldwide.Checked Then s = s & "Worldwide" & ","
        If chkNational.Checked Then s = s & "National" & ","
        If chkStatewide.Checked Then s = s & "Statewide" & ","
        If chkLocal.Checked Then s = s & "Local-pickup" & ","
        If s.Length >= 2 Then
            s = Mid(s, 1, s.Length - 1) 'Remove last ,
        End If
        Return s
    End Function

    Friend Sub SetPostLocList(ByVal sPostLoc As String)
        Dim a As New ArrayList(sPostLoc.Split(","c))
        chkWorldwide.Checked = a.Contains("Worldwide")
        chkNational.Checked = a.Contains("National")
        chkStatewide.Checked = a.Contains("Statewide")
        chkLocal.Checked = a.Contains("Local-pickup")
    End Sub

    ''' <summary>
    ''' The postage code of the chosen postage type: index 0 gives -1, 1 the fixed amount, 2 -3,
    ''' 3 -2, 4 0 and 5 -4. No choice gives 0.
    ''' </summary>
    Friend Function GetPostageValue() As Double
        Select Case cboPostageType.SelectedIndex
            Case 0
                Return -1
            Case 1
                If txtFixedPostage.Text.Length > 0 Then
                    Return CDbl(txtFixedPostage.Text)
                Else
                    Return 0
                End If
            Case 2
                Return -3
            Case 3
                Return -2
            Case 4
                Return 0
            Case 5
                Return -4
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' The reverse of GetPostageValue: selects the postage type of a postage code and, for a
    ''' fixed amount, puts the amount in txtFixedPostage.
    ''' </summary>
    Friend Sub SetPostageValue(ByVal dPostage As Double)
        If dPostage = -1 Then
            cboPostageType.SelectedIndex = 0
        ElseIf dPostage = -3 Then
            cboPostageType.SelectedIndex = 2
        ElseIf dPostage = -2 Then
            cboPostageType.SelectedIndex = 3
        ElseIf dPostage = 0 Then
            cboPostageType.SelectedIndex = 4
        ElseIf dPostage = -4 Then
            cboPostageType.SelectedIndex = 5
        ElseIf dPostage > 0 Then
            cboPostageType.SelectedIndex = 1
            txtFixedPostage.Text = CStr(CDec(dPostage))
        Else
            cboPostageType.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' The days of the chosen duration entry (3, 5, 7, 10, 14, 45 or 60); 0 when none is chosen.
    ''' </summary>
    Friend Function GetDurationDays() As Byte
        Select Case cbxDuration.SelectedIndex
            Case 0
                Return 3
            Case 1
                Return 5
            Case 2
                Return 7
            Case 3
                Return 10
            Case 4
                Return 14
            Case 5
                Return 45
            Case 6
                Return 60
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Fills the duration list and selects the entry of iDays; other day counts select nothing.
    ''' </summary>
    Friend Sub SetDurationDays(ByVal iDays As Integer)
        cbxDuration.Items.Clear()
        cbxDuration.Items.Add("3 Days")
        cbxDuration.Items.Add("5 Days")
        cbxDuration.Items.Add("7 Days")
        cbxDuration.Items.Add("10 Days")
        cbxDuration.Items.Add("14 Days")
        cbxDuration.Items.Add("45 Days (Classified Only)")
        cbxDuration.Items.Add("60 Days (BuyNow Only)")
        Select Case iDays
            Case 3
                cbxDuration.SelectedIndex = 0
            Case 5
                cbxDuration.SelectedIndex = 1
            Case 7
                cbxDuration.SelectedIndex = 2
            Case 10
                cbxDuration.SelectedIndex = 3
            Case 14
                cbxDuration.SelectedIndex = 4
            Case 45
                cbxDuration.SelectedIndex = 5
            Case 60
                cbxDuration.SelectedIndex = 6
            Case Else
                cbxDuration.SelectedIndex = -1
        End Select
    End Sub

    ''' <summary>
    ''' Writes each loaded picture to sFolder as &lt;sName&gt;_N.jpg (120x90) and
    ''' &lt;sName&gt;_Nb.jpg (500x375) and returns the six paths in the order 1, 1b, 2, 2b, 3, 3b;
    ''' "" for an empty slot. A slot whose picture was loaded from that very file is not written
    ''' again.
    ''' </summary>
    Friend Function SavePictureFiles(ByVal sFolder As String, ByVal sName As String) As String()
        Dim sPics() As String = New String() {"", "", "", "", "", ""}
        Dim viewers() As Aurigma.GraphicsMill.WinControls.BitmapViewer = {BitmapViewer1, BitmapViewer2, BitmapViewer3}
        Dim viewersB() As Aurigma.GraphicsMill.WinControls.BitmapViewer = {BitmapViewer1b, BitmapViewer2b, BitmapViewer3b}
        Dim sLoaded() As String = {cGetPic1FileName, cGetPic2FileName, cGetPic3FileName}
        Dim i As Integer

        For i = 0 To 2
            If Not viewers(i).Bitmap.IsEmpty Then
                If Directory.Exists(sFolder) = False Then
                    Directory.CreateDirectory(sFolder)
                End If
                Dim sPic As String = sFolder & "\" & sName & "_" & CStr(i + 1) & ".jpg"
                Dim sPicB As String = sFolder & "\" & sName & "_" & CStr(i + 1) & "b.jpg"
                If sLoaded(i) <> sPic Or File.Exists(sPic) = False Then
                    viewers(i).Bitmap.Save(sPic)
                    If Not viewersB(i).Bitmap.IsEmpty Then
                        viewersB(i).Bitmap.Save(sPicB)
                    End If
                End If
                sPics(i * 2) = sPic
                If File.Exists(sPicB) Then
                    sPics(i * 2 + 1) = sPicB
                End If
            End If
        Next

        Return sPics
    End Function

    ''' <summary>
    ''' Loads the pictures named in sPics (1, 1b, 2, 2b, 3, 3b) into the viewers and remembers each
    ''' slot's file. A slot whose file does not exist is left as it is.
    ''' </summary>
    Friend Sub LoadPictureFiles(ByVal sPics() As String)
        Dim viewers() As Aurigma.GraphicsMill.WinControls.BitmapViewer = {BitmapViewer1, BitmapViewer2, BitmapViewer3}
        Dim viewersB() As Aurigma.GraphicsMill.WinControls.BitmapViewer = {BitmapViewer1b, BitmapViewer2b, BitmapViewer3b}
        Dim lblsDel() As LinkLabel = {lblDelPic1, lblDelPic2, lblDelPic3}
        Dim lblsPic() As Label = {lblPic1, lblPic2, lblPic3}
        Dim i As Integer

        For i = 0 To 2
            Dim sPic As String = sPics(i * 2)
            Dim sPicB As String = sPics(i * 2 + 1)
            ' A path of five characters or fewer counts as no picture, as in LoadImage.
            If sPic.Length > 5 AndAlso File.Exists(sPic) Then
                viewers(i).Bitmap.LoadThumbnail(sPic, 120, 90)
                If sPicB.Length > 5 AndAlso File.Exists(sPicB) Then
                    viewersB(i).Bitmap.LoadThumbnail(sPicB, 500, 375)
                End If
                Select Case i
                    Case 0
                        cGetPic1FileName = sPic
                    Case 1
                        cGetPic2FileName = sPic
                    Case 2
                        cGetPic3FileName = sPic
                End Select
                lblsDel(i).Visible = True
                lblsPic(i).Visible = False
            End If
        Next
    End Sub

    Public Sub LoadPic1()
        LoadPic(0)
    End Sub

    Public Sub LoadPic2()
        LoadPic(1)
    End Sub

    Public Sub LoadPic3()
        LoadPic(2)
    End Sub

    ''' <summary>
    ''' Lets the user choose a picture file for slot i (0 to 2); LoadPictureFiles shows it in the
    ''' slot's 120x90 and 500x375 viewers.
    ''' </summary>
    Private Sub LoadPic(ByVal i As Integer)
        Try
            OpenFileDialog1.Filter = "Pictures (*.jpg;*.jpeg;*.gif;*.bmp;*.png)|*.jpg;*.jpeg;*.gif;*.bmp;*.png"
            OpenFileDialog1.FileName = ""
            If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim sPics() As String = New String() {"", "", "", "", "", ""}
                sPics(i * 2) = OpenFileDialog1.FileName
                sPics(i * 2 + 1) = OpenFileDialog1.FileName
                LoadPictureFiles(sPics)
                cAreFieldsChanged = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

End Class
