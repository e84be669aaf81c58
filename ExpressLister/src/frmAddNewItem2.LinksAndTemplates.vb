' Supplies the listing form's helpers for checking whether an item's category allows buy-now,
' enabling or disabling price and duration controls, saving and loading per-user listing
' templates, and switching between selling formats. Templates live in one XML file per user under
' UserDat, written with its schema so that column types survive a reload. CreateTemplate either
' builds that table from scratch or reads the existing file, then updates the row with the same
' template name or appends a new one. SaveDataForAB records the enabled pricing and postage
' controls in PreviousValues, keyed by control name, so that ShowAuctionBuyNow and ShowAuction can
' restore them after rearranging the controls.
Imports System.xml
Imports System.IO
Imports System.Data
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Windows.Forms


Partial Public Class frmAddNewItem2
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "


#End Region

#Region " Helper Functions "

    ''' <summary>
    ''' Finds the item's row in the table that FindItem names, then asks CheckBuyNow about that
    ''' row's category. A later row with the same ItemID is still tried if an earlier one's category
    ''' is not buy-now. Any failure along the way, such as a missing table or column, yields False
    ''' rather than an error.
    ''' </summary>
    Function IsItemBuyNow(ByVal ItemID As String) As Boolean
        Try

            ' The category data set must be loaded before CheckBuyNow scans dsCatV2.
            LoadCatV2DataSet()
            Dim ItemType As String = frmMainForm.ItemMan.FindItem(ItemID, frmMainForm.Login)
            Dim ItemView As DataTable = _
                frmMainForm.ItemMan.GetItemMan.Tables(ItemType)
            Dim datarow As DataRow
            For Each datarow In ItemView.Rows
                If ItemID = CStr(datarow("ItemID")) Then
                    If CheckBuyNow(CStr(datarow("CatID"))) = True Then
                        Return True

                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Scans the first table of dsCatV2 for the first row whose CatNum equals catnum and reads its
    ''' IsBuyNow flag. Only "Y" or "1" count as buy-now. If no row matches, the flag stays empty and
    ''' the result is False. Exceptions also give False.
    ''' </summary>
    Function CheckBuyNow(ByVal catnum As String) As Boolean
        Try

            Dim isbn As String
            Dim datarow1 As DataRow
            isbn = ""
            LoadCatV2DataSet()
            For Each datarow1 In dsCatV2.Tables(0).Rows
                ' The comparison is late-bound against the raw column value, so a DBNull CatNum
                ' can throw, which lands in the catch and returns False.
                If catnum = datarow1("CatNum") Then
                    isbn = CStr(datarow1("IsBuyNow"))

                    Exit For
                End If

            Next
            ' For example, "Y" gives True, while "N", "0" or no match gives False.
            If isbn = "Y" Or isbn = "1" Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Num selects a preset. 0 clears and locks the start price and bid increment. 1 does the same
    ''' and also pins the duration to its last entry and turns off bid-now and Auto-1-Min. -1
    ''' re-enables the pricing, duration and postage controls. Any other value changes nothing.
    ''' </summary>
    Sub DisableFormControls(ByVal Num As Integer)
        If Num = 0 Then
            txtStartPrice.Text = ""
            txtStartPrice.Enabled = False
            txtBidIncre.Text = ""
            txtBidIncre.Enabled = False

        ElseIf Num = 1 Then
            txtStartPrice.Text = ""
            txtStartPrice.Enabled = False
            txtBidIncre.Text = ""
            txtBidIncre.Enabled = False
            ' Selects the last duration entry. With an empty list this sets -1, which clears the
            ' selection.
            cbxDuration.SelectedIndex = cbxDuration.Items.Count - 1
            cbxDuration.Enabled = False
            chkBidNow.Checked = False
            chkBidNow.Enabled = False
            chkAuto1Min.Checked = False
            chkAuto1Min.Enabled = False


        ElseIf Num = -1 Then

            ' Re-enabling does not restore any text or checked state that presets 0 or 1 cleared;
            ' callers must refill them if needed.
            txtStartPrice.Enabled = True
            txtBidIncre.Enabled = True
            cbxDuration.Enabled = True
            txtPostage.Enabled = True
            chkFreePostage.Enabled = True
            chkWorldwide.Enabled = True
            chkNational.Enabled = True
            chkStatewide.Enabled = True
            chkLocal.Enabled = True

        End If
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' Each of these link labels only explains a listing option in an information box; none of them
    ''' changes the form.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        MsgBox("Your listing will be randomly displayed on the TorviVio front page and in the Featured Items list.", MsgBoxStyle.Information, "Express Lister")
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        MsgBox("Your listing will be shown above standard listings in category lists and search results. Category Special will be shown in the title.", MsgBoxStyle.Information, "Express Lister")

    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        MsgBox("Your listing will be highlighted in Yellow in category lists and search results.", MsgBoxStyle.Information, "Express Lister")

    End Sub

    ''' <summary>
    ''' Process.Start with a web address hands it to the shell's default handler. A failure to
    ''' launch is shown as a message, not raised.
    ''' </summary>
    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        Try
            Dim proo As New Process
            proo.StartInfo = New ProcessStartInfo("iexplore")
            Process.Start("http://auctions.example/public/fees/Default.aspx")

        Catch Ex As Exception
            MsgBox(Ex.Message, , "Express Lister")
        End Try
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        MsgBox("Relist listing automatically if not sold during the free relist period (60 days)." & vbCrLf & "NOTE: Auto-Relist will be turned off after 60 days. Auto-Relist is not available with BuyNow Only.", MsgBoxStyle.Information, "Express Lister")

    End Sub

    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        MsgBox("Do not disclose the remaining time of the auction.", MsgBoxStyle.Information, "Express Lister")

    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        Dim strMsg As String = "Auto-1-Min extends the auction time for one minute" & vbCrLf & "automatically if a bid is placed on an item within" & vbCrLf & "the last 60 seconds"
        MsgBox(strMsg, MsgBoxStyle.Information, "Express Lister")
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        MsgBox("Your listing will be shown in BOLD in category lists and search results.", MsgBoxStyle.Information, "Express Lister")

    End Sub


    ''' <summary>
    ''' Persists the current form contents as a named template in the user's Template_ XML file.
    ''' Most fields come straight from the form controls, while payment, postage, duration, category
    ''' and the six picture paths are passed in already converted by the caller. A row with the same
    ''' TemplateName is overwritten in place; otherwise a new row is appended. The whole data set is
    ''' rewritten to disk either way. Any exception, including bad numeric text, shows a message box
    ''' and leaves the file unchanged.
    ''' </summary>
    Sub CreateTemplate(ByVal TemplateName As String, ByVal PaymentMethods As String, ByVal PostageFee As Decimal, _
                       ByVal Post2Loc As String, ByVal Dura As Byte, ByVal Cat As String, ByVal pic1 As String, _
                       ByVal pic1b As String, ByVal pic2 As String, ByVal pic2b As String, ByVal pic3 As String, ByVal pic3b As String)

        Dim TemplatePath As String = Application.StartupPath & "\UserDat\Template_" & frmMainForm.Login.GetUserName & ".xml"
        Try
            Dim ds As DataSet
            Dim dc As DataColumn
            Dim dt As DataTable
            ' With no file yet, the table schema is defined by hand. The column names here must
            ' match the keys used when rows are filled below and when templates are read back.
            If File.Exists(TemplatePath) = False Then
                ds = New DataSet("Item Template")
                dt = New DataTable()
                ds.Tables.Add(dt)

                dc = New DataColumn("TemplateName", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("Title", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("Quantity", System.Type.GetType("System.Int16"))
                dt.Columns.Add(dc)

                dc = New DataColumn("StartPrice", System.Type.GetType("System.Decimal"))
                dt.Columns.Add(dc)

                dc = New DataColumn("BidIncre", System.Type.GetType("System.Double"))
                dt.Columns.Add(dc)

                dc = New DataColumn("ShowEndTime", System.Type.GetType("System.Char"))
                dt.Columns.Add(dc)

                dc = New DataColumn("ShowHighlight", System.Type.GetType("System.Char"))
                dt.Columns.Add(dc)

                dc = New DataColumn("ShowF1", System.Type.GetType("System.Char"))
                dt.Columns.Add(dc)

                dc = New DataColumn("ShowF2", System.Type.GetType("System.Char"))
                dt.Columns.Add(dc)

                dc = New DataColumn("ShowF3", System.Type.GetType("System.Char"))
                dt.Columns.Add(dc)

                dc = New DataColumn("PayMethod", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("PayInst", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("Postage", System.Type.GetType("System.Double"))
                dt.Columns.Add(dc)

                dc = New DataColumn("PostLoc", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("PostInst", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("Bnew", System.Type.GetType("System.Char"))
                dt.Columns.Add(dc)

                dc = New DataColumn("ExtendTime", System.Type.GetType("System.Char"))
                dt.Columns.Add(dc)

                dc = New DataColumn("Duration", System.Type.GetType("System.Byte"))
                dt.Columns.Add(dc)

                dc = New DataColumn("BuyNow", System.Type.GetType("System.Decimal"))
                dt.Columns.Add(dc)

                dc = New DataColumn("AutoRelist", System.Type.GetType("System.Char"))
                dt.Columns.Add(dc)

                dc = New DataColumn("SubTitle", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("AutoResell", System.Type.GetType("System.Char"))
                dt.Columns.Add(dc)

                dc = New DataColumn("CatID", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("CatTree", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("Detail", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("Reference", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("PicData1", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)
                dc = New DataColumn("PicData1b", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("PicData2", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)
                dc = New DataColumn("PicData2b", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

                dc = New DataColumn("PicData3", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)
                dc = New DataColumn("PicData3b", System.Type.GetType("System.String"))
                dt.Columns.Add(dc)

            Else
                ' The file was written with its schema, so ReadXml restores the typed columns
                ' defined above.
                ds = New DataSet()
                ds.ReadXml(TemplatePath)
                dt = ds.Tables(0)
                ' Files created before CatTree existed lack that column. It is added here so the
                ' CatTree assignment below does not throw.
                If dt.Columns.Contains("CatTree") = False Then
                    dc = New DataColumn("CatTree", System.Type.GetType("System.String"))
                    dt.Columns.Add(dc)

                End If
            End If
            Dim dr As DataRow
            Dim updated As Boolean = False
            ' TemplateName is the match key. The comparison is exact and late-bound, so names
            ' differing only in case are separate templates.
            For Each dr In dt.Rows
                If dr("TemplateName") = TemplateName Then
                    dr("Title") = txtTitle.Text
                    ' Empty text boxes skip the assignment, so an overwritten template keeps its
                    ' old start price, bid increment, buy-now and quantity.
                    If txtStartPrice.Text.Length > 0 Then
                        dr("StartPrice") = CDec(txtStartPrice.Text)
                    End If
                    If txtBidIncre.Text.Length > 0 Then
                        dr("BidIncre") = CDec(txtBidIncre.Text)
                    End If
                    ' The stored flag is inverted: a checked bid-now box means the end time is
                    ' hidden, so it is saved as "N".
                    If chkBidNow.Checked = True Then
                        dr("ShowEndTime") = "N"c
                    Else
                        dr("ShowEndTime") = "Y"c
                    End If
                    If chkHighlight.Checked = True Then
                        dr("ShowHighlight") = "Y"c
                    Else
                        dr("ShowHighlight") = "N"c
                    End If
                    If chkFrontPage.Checked = True Then
                        dr("ShowF1") = "Y"c
                    Else
                        dr("ShowF1") = "N"c
                    End If

                    If chkCatSpecial.Checked = True Then
                        dr("ShowF2") = "Y"c

                    Else
                        dr("ShowF2") = "N"c
                    End If
                    If chkBold.Checked = True Then
                        dr("ShowF3") = "Y"c
                    Else
                        dr("ShowF3") = "N"c
                    End If
                    dr("PayMethod") = PaymentMethods
                    dr("PayInst") = txtPaymentIns.Text
                    dr("Postage") = PostageFee
                    dr("PostLoc") = Post2Loc
                    dr("PostInst") = txtPostIns.Text
                    If chkBrandNew.Checked = True Then
                        dr("Bnew") = "Y"c
                    Else
                        dr("Bnew") = "N"c
                    End If
                    If chkAuto1Min.Checked = True Then
                        dr("ExtendTime") = "Y"c
                    Else
                        dr("ExtendTime") = "N"c
                    End If
                    dr("Duration") = Dura
                    If txtBuyNow.Text.Length > 0 Then
                        dr("BuyNow") = CDec(txtBuyNow.Text)
                    End If
                    dr("SubTitle") = txtSubTitle.Text
                    If txtQty.Text.Length > 0 Then
                        ' CInt feeds an Int16 column. Non-numeric text or a value outside that
                        ' range throws before anything is written, and the catch reports it.
                        dr("Quantity") = CInt(txtQty.Text)
                    End If
                    ' Column lookup in a DataTable ignores case when only one column matches, so
                    ' "catID" writes the CatID column.
                    dr("catID") = Cat
                    ' Throws if no category is selected; the error is caught and shown, and the
                    ' template is not saved.
                    dr("CatTree") = cbxCat.SelectedItem.ToString
                    dr("Detail") = txtDesc.Text
                    dr("Reference") = txtReference.Text
                    dr("PicData1") = pic1
                    dr("PicData1b") = pic1b
                    dr("PicData2") = pic2
                    dr("PicData2b") = pic2b
                    dr("PicData3") = pic3
                    dr("PicData3b") = pic3b
                    updated = True

                    ' Overwrites the whole file, not just the changed row. WriteSchema keeps the
                    ' column types for the next ReadXml.
                    Dim strExist As New StreamWriter(TemplatePath, False)
                    ds.WriteXml(strExist, XmlWriteMode.WriteSchema)
                    strExist.Flush()
                    strExist.Close()
                    ' Stops after the first matching name, so only one row per name is ever
                    ' updated.
                    Exit For
                End If
            Next
            If updated = False Then
                ' The new row repeats the same field mapping as the update branch. Fields skipped
                ' here because their boxes were empty stay DBNull in the saved XML.
                dr = dt.NewRow
                dr("TemplateName") = TemplateName
                dr("Title") = txtTitle.Text
                If txtStartPrice.Text.Length > 0 Then
                    dr("StartPrice") = CDec(txtStartPrice.Text)
                End If
                If txtBidIncre.Text.Length > 0 Then
                    dr("BidIncre") = CDec(txtBidIncre.Text)
                End If
                If chkBidNow.Checked = True Then
                    dr("ShowEndTime") = "N"c
                Else
                    dr("ShowEndTime") = "Y"c
                End If
                If chkHighlight.Checked = True Then
                    dr("ShowHighlight") = "Y"c
                Else
                    dr("ShowHighlight") = "N"c
                End If
                If chkFrontPage.Checked = True Then
                    dr("ShowF1") = "Y"c
                Else
                    dr("ShowF1") = "N"c
                End If
                If chkCatSpecial.Checked = True Then
                    dr("ShowF2") = "Y"c
                Else
                    dr("ShowF2") = "N"c
                End If
                If chkBold.Checked = True Then
                    dr("ShowF3") = "Y"c
                Else
                    dr("ShowF3") = "N"c
                End If

                dr("PayMethod") = PaymentMethods
                dr("PayInst") = txtPaymentIns.Text
                dr("Postage") = PostageFee
                dr("PostLoc") = Post2Loc
                dr("PostInst") = txtPostIns.Text
                If chkBrandNew.Checked = True Then
                    dr("Bnew") = "Y"c
                Else
                    dr("Bnew") = "N"c
                End If
                If chkAuto1Min.Checked = True Then
                    dr("ExtendTime") = "Y"c
                Else
                    dr("ExtendTime") = "N"c
                End If
                dr("Duration") = Dura
                If txtBuyNow.Text.Length > 0 Then
                    dr("BuyNow") = CDec(txtBuyNow.Text)
                End If
                dr("SubTitle") = txtSubTitle.Text
                If txtQty.Text.Length > 0 Then
                    dr("Quantity") = CInt(txtQty.Text)
                End If
                dr("catID") = Cat
                dr("CatTree") = cbxCat.SelectedItem.ToString
                dr("Detail") = txtDesc.Text
                dr("Reference") = txtReference.Text
                dr("PicData1") = pic1
                dr("PicData1b") = pic1b
                dr("PicData2") = pic2
                dr("PicData2b") = pic2b
                dr("PicData3") = pic3
                dr("PicData3b") = pic3b
                ' The row must be added to the table before WriteXml, or it would not be saved.
                dt.Rows.Add(dr)
                Dim stream As New StreamWriter(TemplatePath, False)
                ds.WriteXml(stream, XmlWriteMode.WriteSchema)
                stream.Flush()
                stream.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Saves the form as the template sName: the pictures are copied to UserDat\&lt;user&gt;\Templates
    ''' under the name, then CreateTemplate writes the row.
    ''' </summary>
    Friend Sub SaveAsTemplate(ByVal sName As String)
        ' The template name also names its picture files.
        Dim sFileName As String = sName
        ' Every character not allowed in a file name becomes an underscore, so "A/B" gives picture
        ' files named after "A_B". The template row still stores the original sName.
        For Each c As Char In Path.GetInvalidFileNameChars
            sFileName = sFileName.Replace(c, "_"c)
        Next

        ' Stays empty when no category is selected, so the template is saved with an empty
        ' category number.
        Dim sCatNum As String = ""
        If cbxCat.SelectedIndex > -1 Then
            sCatNum = GetCatNum(cbxCat.Text)
        End If
        ' The returned array holds the saved picture paths in pairs, main then "b", for pictures
        ' one to three, matching the pic1 to pic3b parameters.
        Dim sPics() As String = SavePictureFiles(Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Templates", sFileName)
        CreateTemplate(sName, GetPayMethodList(), CDec(GetPostageValue()), GetPostLocList(), _
                       GetDurationDays(), sCatNum, sPics(0), sPics(1), sPics(2), sPics(3), sPics(4), sPics(5))
    End Sub

    ''' <summary>
    ''' InputBox returns an empty string when the user cancels or clears the box, and callers treat
    ''' that as "no template".
    ''' </summary>
    Function GetTemplateName() As String
        Dim st As String = InputBox("Enter a template name:", "Create Template", "New Template")
        Return st
    End Function

    ''' <summary>
    ''' Click fires after the checkbox has already toggled, so Checked here is the new state.
    ''' Unchecking does nothing and leaves TplName as it was.
    ''' </summary>
    Private Sub chkSaveTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveTemplate.Click
        Try
            If chkSaveTemplate.Checked = True Then
                TplName = GetTemplateName()
                ' Cancel or an empty name undoes the tick, so no template will be saved.
                If TplName = "" Then
                    chkSaveTemplate.Checked = False
                    Exit Sub
                End If
                Dim TemplatePath As String = Application.StartupPath & "\UserDat\Template_" & frmMainForm.Login.GetUserName & ".xml"
                If File.Exists(TemplatePath) Then
                    Dim ds As New DataSet
                    Dim dr As DataRow
                    Dim MatchFound As Boolean = False
                    ds.ReadXml(TemplatePath)
                    For Each dr In ds.Tables(0).Rows
                        ' Only warns about an existing name; the actual overwrite happens later in
                        ' CreateTemplate, which replaces the row with this name.
                        If dr("TemplateName") = TplName Then
                            MatchFound = True
                            Exit For
                        End If
                    Next
                    If MatchFound = True Then
                        If MsgBox("This template already exists. Do you want to overwrite it?", MsgBoxStyle.YesNo, "Express Lister") = MsgBoxResult.Yes Then
                            chkSaveTemplate.Checked = True
                        Else
                            ' Declining the overwrite unticks the box, but TplName keeps the
                            ' entered name.
                            chkSaveTemplate.Checked = False
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub btnLoadTemplate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadTemplate.Click
        LoadTemplate()
    End Sub
    ''' <summary>
    ''' Opens the template picker only when the user's template file exists. The dialog is modal,
    ''' with this form as owner, so control returns here once a template is chosen or the picker is
    ''' closed.
    ''' </summary>
    Public Sub LoadTemplate()
        Try
            Dim TemplatePath As String = Application.StartupPath & "\UserDat\Template_" & frmMainForm.Login.GetUserName & ".xml"
            If File.Exists(TemplatePath) = False Then
                MsgBox("Template not found", MsgBoxStyle.Information, "Template Not Found")
                Return
            End If
            frmTemplates.ShowDialog(Me)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub tabMyTabs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabMyTabs.SelectedIndexChanged
        Try
            ' Switching tabs always clears the quick-save flag.
            cQuickSave = False

            If tabMyTabs.SelectedIndex = 1 Then
                ' On the second tab, bid-now and Auto-1-Min are forced off for duration entries
                ' from index 5 upward, and for buy-now only listings: no start price or increment,
                ' but a buy-now price.
                If cbxDuration.SelectedIndex >= 5 Then
                    chkBidNow.Checked = False
                    chkBidNow.Enabled = False
                    chkAuto1Min.Checked = False
                    chkAuto1Min.Enabled = False
                ElseIf (txtStartPrice.Text.Length <= 0 And txtBidIncre.Text.Length <= 0 And txtBuyNow.Text.Length > 0) Then
                    chkBidNow.Checked = False
                    chkBidNow.Enabled = False
                    chkAuto1Min.Checked = False
                    chkAuto1Min.Enabled = False
                Else
                    chkBidNow.Enabled = True
                    chkAuto1Min.Enabled = True
                End If


                ' Pictures load only on the first visit to that tab, and the flag keeps later tab
                ' switches from reloading them.
                If IsImageLoaded = False Then
                    LoadImage()
                    IsImageLoaded = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' Maps the selling-format index to its layout: 0 auction with buy-now, 1 auction, 2 buy-now
    ''' only, 3 classified ad. Any other value leaves the form as it is.
    ''' </summary>
    Public Sub ChangeSellingFormat(ByVal SellingFormat As Integer)
        Select Case SellingFormat
            Case 0
                ShowAuctionBuyNow()
            Case 1
                ShowAuction()
            Case 2
                ShowBuyNow()
            Case 3
                ShowClassifiedAd()
        End Select
    End Sub
    ''' <summary>
    ''' PreviousValues is a one-based Collection. Removing item 1 once per original item empties it,
    ''' because the loop limit is fixed at the starting Count; three items take three removals.
    ''' </summary>
    Public Sub ClearPreviousData()

        Try
            'Clear previous values
            For i As Integer = 1 To PreviousValues.Count
                PreviousValues.Remove(1)
            Next


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub


    ''' <summary>
    ''' Stores each enabled pricing, duration, postage-area and bidding control under its own
    ''' control name as key, so the values can be put back after the format changes. Disabled
    ''' controls are skipped, which leaves any value saved for them earlier untouched.
    ''' </summary>
    Public Sub SaveDataForAB()
        Dim key As String
        Dim value As String
        Try
            key = ""
            value = ""


            If txtStartPrice.Enabled = True Then

                key = "txtStartPrice"
                value = txtStartPrice.Text
                ' Collection.Add throws on a duplicate key, so the old entry is removed first.
                ' This lets the method be called repeatedly.
                If PreviousValues.Contains("txtStartPrice") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)

            End If

            If txtBidIncre.Enabled = True Then

                key = "txtBidIncre"

                value = txtBidIncre.Text
                If PreviousValues.Contains("txtBidIncre") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)
            End If
            If txtBuyNow.Enabled = True Then
                key = "txtBuyNow"
                value = txtBuyNow.Text
                If PreviousValues.Contains("txtBuyNow") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)


            End If

            If cbxDuration.Enabled = True Then

                key = "cbxDuration"
                ' SelectedIndex is stored as its string form, for example 3 becomes "3", and is -1
                ' when nothing is selected.
                value = cbxDuration.SelectedIndex
                If PreviousValues.Contains("cbxDuration") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)


            End If


            If chkWorldwide.Enabled = True Then

                key = "chkWorldwide"

                ' Checkbox states are stored as the strings "True" or "False", not as Booleans.
                If chkWorldwide.Checked = True Then
                    value = "True"
                Else
                    value = "False"
                End If

                If PreviousValues.Contains("chkWorldwide") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)
            End If

            If chkNational.Enabled = True Then

                key = "chkNational"

                If chkNational.Checked = True Then
                    value = "True"
                Else
                    value = "False"
                End If

                If PreviousValues.Contains("chkNational") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)
            End If
            If chkStatewide.Enabled = True Then

                key = "chkStatewide"

                If chkStatewide.Checked = True Then
                    value = "True"
                Else
                    value = "False"
                End If

                If PreviousValues.Contains("chkStatewide") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)
            End If

            If chkLocal.Enabled = True Then

                key = "chkLocal"

                If chkLocal.Checked = True Then
                    value = "True"
                Else
                    value = "False"
                End If

                If PreviousValues.Contains("chkLocal") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)
            End If


            If chkBidNow.Enabled = True Then

                key = "chkBidNow"

                If chkBidNow.Checked = True Then
                    value = "True"
                Else
                    value = "False"
                End If

                If PreviousValues.Contains("chkBidNow") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)
            End If

            If chkAuto1Min.Enabled = True Then

                key = "chkAuto1Min"

                If chkAuto1Min.Checked = True Then
                    value = "True"
                Else
                    value = "False"
                End If

                If PreviousValues.Contains("chkAuto1Min") Then
                    PreviousValues.Remove(key)
                End If
                PreviousValues.Add(value, key)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub


    ''' <summary>
    ''' Rearranges the controls for auction with buy-now first, then restores the saved values.
    ''' Restoring first would let the layout change overwrite them.
    ''' </summary>
    Sub ShowAuctionBuyNow()

        Try

            Call ManipulateControlsForAB(True)

            Call RestoreDataForAB()


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub


    ''' <summary>
    ''' Uses the auction-only layout and restores the saved values, then blanks the buy-now price so
    ''' an auction-only listing never keeps one, even if a value was saved.
    ''' </summary>
    Sub ShowAuction()
        Try
            Call ManipulateControlsForA(True)
            Call RestoreDataForAB()
            txtBuyNow.Text = ""

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub


#End Region

End Class
