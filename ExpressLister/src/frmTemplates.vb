''' <summary>
''' Lists the templates saved in UserDat\Template_&lt;user&gt;.xml and fills the item wizard from the
''' one picked, the reverse of frmAddNewItem2.CreateTemplate.
''' </summary>
Public Class frmTemplates
    Private dsTemplates As DataSet

    Private Sub frmTemplates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim TemplatePath As String = Application.StartupPath & "\UserDat\Template_" & frmMainForm.Login.GetUserName & ".xml"
            dsTemplates = New DataSet
            ' The file carries its schema, so the columns come back with their types.
            dsTemplates.ReadXml(TemplatePath)
            lstTemplates.Items.Clear()
            For Each dr As DataRow In dsTemplates.Tables(0).Rows
                lstTemplates.Items.Add(dr("TemplateName").ToString)
            Next
            If lstTemplates.Items.Count > 0 Then
                lstTemplates.SelectedIndex = 0
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub frmTemplates_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The default instance reads the file again the next time it is opened. The Dispose is
        ' posted, so it runs after the modal loop has ended.
        frmMainForm.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If lstTemplates.SelectedIndex < 0 Then
                MsgBox("Please select a template!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            ' The first row with the picked name is used.
            For Each dr As DataRow In dsTemplates.Tables(0).Rows
                If dr("TemplateName").ToString = lstTemplates.SelectedItem.ToString Then
                    FillItemForm(dr)
                    Exit For
                End If
            Next
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The column's text, or "" when the template has no such column or no value in it (an empty
    ''' price box, for example, was not stored).
    ''' </summary>
    Private Function GetText(ByVal dr As DataRow, ByVal sCol As String) As String
        If dr.Table.Columns.Contains(sCol) = False Then
            Return ""
        End If
        If IsDBNull(dr(sCol)) Then
            Return ""
        End If
        Return dr(sCol).ToString
    End Function

    Private Sub FillItemForm(ByVal dr As DataRow)
        With frmAddNewItem2
            ' The category goes first: selecting it switches the wizard's view, which resets the
            ' price and duration boxes set below.
            Dim sCatTree As String = GetText(dr, "CatTree")
            If sCatTree.Contains("-->") Then
                .SelectCategory(sCatTree)
            End If

            .txtTitle.Text = GetText(dr, "Title")
            .txtSubTitle.Text = GetText(dr, "SubTitle")
            .txtStartPrice.Text = GetText(dr, "StartPrice")
            .txtBidIncre.Text = GetText(dr, "BidIncre")
            .txtBuyNow.Text = GetText(dr, "BuyNow")
            .txtQty.Text = GetText(dr, "Quantity")
            If GetText(dr, "Duration") <> "" Then
                .SetDurationDays(CInt(dr("Duration")))
            End If
            .txtReference.Text = GetText(dr, "Reference")
            .chkBrandNew.Checked = (GetText(dr, "Bnew") = "Y")

            If GetText(dr, "Postage") <> "" Then
                .SetPostageValue(CDbl(dr("Postage")))
            End If
            .SetPostLocList(GetText(dr, "PostLoc"))
            .txtPostIns.Text = GetText(dr, "PostInst")
            .SetPayMethodList(GetText(dr, "PayMethod"))
            .txtPaymentIns.Text = GetText(dr, "PayInst")

            ' ShowEndTime holds the opposite of chkBidNow.
            .chkBidNow.Checked = (GetText(dr, "ShowEndTime") = "N")
            .chkHighlight.Checked = (GetText(dr, "ShowHighlight") = "Y")
            .chkFrontPage.Checked = (GetText(dr, "ShowF1") = "Y")
            .chkCatSpecial.Checked = (GetText(dr, "ShowF2") = "Y")
            .chkBold.Checked = (GetText(dr, "ShowF3") = "Y")
            .chkAuto1Min.Checked = (GetText(dr, "ExtendTime") = "Y")

            .txtDesc.Text = GetText(dr, "Detail")
            .LoadPictureFiles(New String() {GetText(dr, "PicData1"), GetText(dr, "PicData1b"), _
                                            GetText(dr, "PicData2"), GetText(dr, "PicData2b"), _
                                            GetText(dr, "PicData3"), GetText(dr, "PicData3b")})
        End With
    End Sub

End Class
