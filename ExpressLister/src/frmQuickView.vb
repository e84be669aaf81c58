Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' A modeless view of the items selected in the main grid, one item at a time: title, prices,
''' quantity, category, pictures and description. frmMainForm.DisplayItemsInQuickView fills it.
''' </summary>
Public Class frmQuickView

    ''' <summary>
    ''' One row per item: Title, SubTitle, StartPrice, BuyNow, Quantity, CatTree, Pic1..Pic3 (file
    ''' paths) and Detail (the HTML description).
    ''' </summary>
    Private dtItems As DataTable
    Private iCurrent As Integer = 0

    Public Sub ShowItems(ByVal dtView As DataTable)
        dtItems = dtView
        iCurrent = 0
        ShowItem()
    End Sub

    Private Sub ShowItem()
        SetPicture(pbPic1, "")
        SetPicture(pbPic2, "")
        SetPicture(pbPic3, "")
        If dtItems Is Nothing OrElse dtItems.Rows.Count = 0 Then
            lblTitle.Text = "No item selected"
            lblSubTitle.Text = ""
            lblStartPrice.Text = ""
            lblBuyNow.Text = ""
            lblQuantity.Text = ""
            lblCategory.Text = ""
            txtDescription.Text = ""
            lblCount.Text = ""
            btnPrevious.Enabled = False
            btnNext.Enabled = False
            Exit Sub
        End If

        Dim dr As DataRow = dtItems.Rows(iCurrent)
        lblTitle.Text = dr("Title").ToString
        lblSubTitle.Text = dr("SubTitle").ToString
        lblStartPrice.Text = dr("StartPrice").ToString
        lblBuyNow.Text = dr("BuyNow").ToString
        lblQuantity.Text = dr("Quantity").ToString
        lblCategory.Text = dr("CatTree").ToString
        SetPicture(pbPic1, dr("Pic1").ToString)
        SetPicture(pbPic2, dr("Pic2").ToString)
        SetPicture(pbPic3, dr("Pic3").ToString)
        txtDescription.Text = DescriptionToText(dr("Detail").ToString)
        lblCount.Text = "Item " & (iCurrent + 1) & " of " & dtItems.Rows.Count
        btnPrevious.Enabled = iCurrent > 0
        btnNext.Enabled = iCurrent < dtItems.Rows.Count - 1
    End Sub

    ''' <summary>
    ''' Shows the picture at sPath, read into memory so the file stays free; "" or an unreadable
    ''' file leaves the box empty.
    ''' </summary>
    Private Sub SetPicture(ByVal pb As PictureBox, ByVal sPath As String)
        If Not pb.Image Is Nothing Then
            pb.Image.Dispose()
            pb.Image = Nothing
        End If
        If sPath = "" OrElse Not File.Exists(sPath) Then Exit Sub
        Try
            Using fs As New FileStream(sPath, FileMode.Open, FileAccess.Read, FileShare.Read)
                Using img As Image = Image.FromStream(fs)
                    pb.Image = New Bitmap(img)
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The description as plain text: line breaks for br and paragraph ends, other tags removed.
    ''' </summary>
    Private Function DescriptionToText(ByVal sHtml As String) As String
        Dim s As String = Regex.Replace(sHtml, "<br\s*/?>|</p>", vbCrLf, RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "<[^>]*>", "")
        Return System.Net.WebUtility.HtmlDecode(s)
    End Function

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        If iCurrent > 0 Then
            iCurrent -= 1
            ShowItem()
        End If
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        If Not dtItems Is Nothing AndAlso iCurrent < dtItems.Rows.Count - 1 Then
            iCurrent += 1
            ShowItem()
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
