Imports System.Data.SqlClient
Imports System.Windows.Forms.DataGrid
Imports System.Collections
Imports System
Imports System.Xml
Imports System.Data
Imports System.IO
Imports System.Drawing.Image
Imports Aurigma.GraphicsMill
Imports Aurigma.GraphicsMill.Codecs
Imports Aurigma.GraphicsMill.Transforms
Imports Aurigma.GraphicsMill.AdvancedDrawing

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    Public Sub Preview(ByVal browser As String)
        Try

            Dim MyRec As DataRow
            Dim strHTMLPage As String = ""
            Dim MyRow As DataGridViewRow
            Dim MyFile As String = ""
            Dim dsx As DataSet
            Dim dtx As DataTable
            Dim xRow As DataRow
            Dim strBidDetails As String = ""

            ' With no row selected this indexing throws, and the Catch below turns that into a
            ' message box.
            MyRow = dgOverView.SelectedRows(0)

            strBidDetails = MyRow.Cells("ItemID").Value

            ' The table is looked up by the grid's DataSource string. The loop exits with MyRec on
            ' the row whose ItemID matches the selected one, and every later field read comes from
            ' that row.
            For Each MyRec In im.GetItemMan.Tables(dgOverView.DataSource.ToString).Rows
                If CStr(MyRec.Item("ItemID")) = strBidDetails Then
                    Exit For
                End If
            Next

            If My.Computer.FileSystem.DirectoryExists("C:\Temp") = False Then
                My.Computer.FileSystem.CreateDirectory("C:\Temp")
            End If

            ' The placeholder image is copied next to the preview file each time, overwriting any
            ' earlier copy.
            My.Computer.FileSystem.CopyFile(Application.StartupPath & "\picunavail.jpg", "C:\Temp\picunavail.jpg", True)

            Dim Browse As New Process()
            Dim strDir As String = Application.StartupPath

            Browse.StartInfo = New ProcessStartInfo(browser)

            ' The page is one outer table: a title row, a subtitle row, then a two-column block
            ' with three picture cells on the left and the price details beside them in a cell
            ' spanning three rows.
            strHTMLPage = "<table width=""100%"" cellpadding=""0"">"

            strHTMLPage &= "<tr>"
            strHTMLPage &= "<td style=""font-family:Arial, Helvetica, sans-serif; font-size:22px"" align=""center"">"
            strHTMLPage &= CStr(MyRec.Item("Title")) & "</td></tr>"
            strHTMLPage &= "<tr><td style=""font-family:Arial, Helvetica, sans-serif; font-size:14px"" align=""center"">"
            strHTMLPage &= CStr(MyRec.Item("SubTitle")) & "</td></tr>"
            strHTMLPage &= "<tr><td><br /><hr size=""2"" /></td></tr>"
            strHTMLPage &= "<tr><table cols=""2""><tr><td width=""30%"">"

            If CStr(MyRec.Item("PicData1")).Length > 0 Then
                If browser.Contains("firefox") = True Then
                    strHTMLPage &= "<img src=""" & "file:///" & CStr(MyRec.Item("PicData1")) & """/></td>"
                Else
                    strHTMLPage &= "<img src=""" & CStr(MyRec.Item("PicData1")) & """/></td>"
                End If
            Else
                If browser.Contains("firefox") = True Then
                    strHTMLPage &= "<img src=""file:///" & cPicUnvail & """ /></td>"
                Else
                    strHTMLPage &= "<img src=""" & cPicUnvail & """ /></td>"
                End If
            End If

            strHTMLPage &= "<td rowspan=""3"" align=""left"" valign=""top"">"


            Dim c As Decimal = CDec(MyRec.Item("Postage"))
            Dim sPost As String = ""

            ' Zero and negative Postage values are codes for a postage kind. Positive values are a
            ' flat amount, so 7.5 gives "...same cost: $7.5". Any other negative value, such as -5
            ' or -1.5, matches no case and leaves sPost empty.
            Select Case c
                Case -4
                    sPost = "No postage - local pickup only"
                Case -3
                    sPost = "Flat postage by location"
                Case -2
                    sPost = "Calculated postage - cost will vary by buyer postcode"
                Case -1
                    sPost = "Free postage"
                Case 0
                    sPost = "See item description/postage instructions"
                Case Is > 0
                    sPost = "Flat postage - all buyers see the same cost: $" & c.ToString
            End Select

            ' A BuyNow price (a blank one is stored as 0) selects the fixed-price layout. Otherwise
            ' the start price and bid increment are shown.
            If CDec(MyRec.Item("BuyNow")) > 0 Then
                strHTMLPage &= "BuyNow price: <b>$" & CStr(MyRec.Item("BuyNow")) & "</b><br/>"
                strHTMLPage &= "Postage & Handling: " & sPost & "<br/>"
                strHTMLPage &= "Stock Qty: " & CStr(MyRec.Item("Quantity")) & "<br/><hr/>"
                strHTMLPage &= "Closing Date: " & CStr(MyRec.Item("EndTime")) & "<br/><hr/>"
            Else
                strHTMLPage &= "Starting price: <b>" & CStr(MyRec.Item("StartPrice")) & "</b><br/>"
                strHTMLPage &= "Bid Increment: " & CStr(MyRec.Item("BidIncre")) & "<br/>"
                strHTMLPage &= "Stock Qty: " & CStr(MyRec.Item("Quantity")) & "<br/><hr/>"
                strHTMLPage &= "Closing Date: " & MyRec.Item("EndTime").ToString & "<br/><hr/>"
            End If
            strHTMLPage &= "</td></tr>"
            strHTMLPage &= "<tr><td>"
            ' The second and third picture cells follow the same fallback and Firefox prefix rule
            ' as the first.
            If CStr(MyRec.Item("PicData2")).Length > 0 Then
                If browser.Contains("firefox") = True Then
                    strHTMLPage &= "<img src=""" & "file:///" & CStr(MyRec.Item("PicData2")) & """/></td>"
                Else
                    strHTMLPage &= "<img src=""" & CStr(MyRec.Item("PicData2")) & """/></td>"
                End If
            Else
                If browser.Contains("firefox") = True Then
                    strHTMLPage &= "<img src=""file:///" & cPicUnvail & """ /></td>"
                Else
                    strHTMLPage &= "<img src=""" & cPicUnvail & """ /></td>"
                End If
            End If
            strHTMLPage &= "</tr>"
            strHTMLPage &= "<tr><td>"
            If CStr(MyRec.Item("PicData3")).Length > 0 Then
                If browser.Contains("firefox") = True Then
                    strHTMLPage &= "<img src=""" & "file:///" & CStr(MyRec.Item("PicData3")) & """/></td>"
                Else
                    strHTMLPage &= "<img src=""" & CStr(MyRec.Item("PicData3")) & """/></td>"
                End If
            Else
                If browser.Contains("firefox") = True Then
                    strHTMLPage &= "<img src=""file:///" & cPicUnvail & """ /></td>"
                Else
                    strHTMLPage &= "<img src=""" & cPicUnvail & """ /></td>"
                End If
            End If
            strHTMLPage &= "</tr>"
            strHTMLPage &= "</table></tr>"


            ' The description text is not in MyRec. It comes from a per-user Details.xml read with
            ' its embedded schema, and its first table is used.
            MyFile = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml"
            dsx = New DataSet
            dsx.ReadXml(MyFile, XmlReadMode.ReadSchema)
            dtx = dsx.Tables.Item(0)


            Dim strDetails As String = ""

            ' If no row has the selected ItemID, strDetails stays empty and the description
            ' section renders blank.
            If (dtx Is Nothing) = False Then
                For Each xRow In dtx.Rows
                    If CStr(xRow.Item("ItemID")) = strBidDetails Then
                        strDetails = CStr(xRow.Item("Detail"))
                        Exit For
                    End If
                Next
            End If

            ' These remove URL-encoded CR LF pairs, in both letter cases, and the "@@@@%" marker
            ' from the stored description before it is inserted into the page as raw HTML.
            strDetails = strDetails.Replace("%0d%0a", "")
            strDetails = strDetails.Replace("%0D%0A", "")
            strDetails = strDetails.Replace("@@@@%", "")

            strHTMLPage &= "<tr><hr/><table><tr><td>" & strDetails & "</td></tr></table></tr>"

            strHTMLPage &= "<tr><hr/><table cols=""2""><tr><td width=""30%"">"
            strHTMLPage &= "<b>Payment methods accepted:</b></td><td><b>Payment Instructions:</b></td></tr><tr>"
            strHTMLPage &= "<td>" & CStr(MyRec.Item("PayMethod")) & "</td><td>" & CStr(MyRec.Item("PayInst")) & "</td></tr>"
            strHTMLPage &= "</table></tr>"

            strHTMLPage &= "<tr><hr/><table cols=""2""><tr><td width=""30%"">"
            strHTMLPage &= "<b>Postage & Handling:</b></td><td><b>Postage Instructions</b></td></tr><tr>"
            strHTMLPage &= "<td>" & sPost & "</td><td>" & CStr(MyRec.Item("PostInst")) & "</td></tr>"


            ' The postage table gets one more row with the PostLoc value before it is closed.
            strHTMLPage &= "<tr><td>" & "Post To Location" & "</td><td>" & CStr(MyRec.Item("PostLoc")) & "</td></tr>"

            strHTMLPage &= "</table></tr>"


            strHTMLPage &= "</table>"

            ' The preview file has a fixed name and is overwritten on every call (append is
            ' False), so only the latest preview is kept.
            MyFile = "C:\Temp\preview.html"
            Dim sw As New StreamWriter(MyFile, False)
            sw.Write(strHTMLPage)
            sw.Close()
            ' The path is quoted so that it reaches the browser as one argument with its
            ' backslashes (Mono reads an unquoted backslash as an escape).
            If browser.Contains("firefox") = True Then
                Process.Start(browser, """" & MyFile & """")
            Else
                Process.Start(browser, """" & MyFile & """")
            End If


        Catch ex As Exception
            ' Any failure is shown to the user and swallowed, so the caller gets no exception from
            ' Preview.
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        End Try


    End Sub

    ''' <summary>
    ''' Decodes strImage from base64 and writes the bytes to C:\Temp\&lt;imageNum&gt;.jpg, returning
    ''' that path. An existing file of that name is replaced (FileMode.Create).
    ''' </summary>
    Public Function GetImageForItem(ByVal strImage As String, ByVal imageNum As String) As String
        Dim MyImage As String
        MyImage = "C:\Temp\" & imageNum & ".jpg"
        Dim b() As Byte
        ' Invalid base64 throws here, before any file is created. The directory must already
        ' exist, since FileStream does not create it.
        b = Convert.FromBase64String(strImage)

        Dim fs As New IO.FileStream(MyImage, IO.FileMode.Create, IO.FileAccess.Write)
        fs.Write(b, 0, b.Length)
        fs.Close()
        fs = Nothing

        Return MyImage
    End Function


    ''' <summary>
    ''' Splits one comma-separated line into MyAL. Commas split fields only while bStartPos is True,
    ''' meaning outside a quoted section. A field ends at a comma, at a closing quote plus comma, or
    ''' at the end of the line; the quotes around a quoted field are not part of its value.
    ''' </summary>
    Public Sub Split_eBay_Values(ByRef MyAL As ArrayList, ByVal MyItem As String)
        ' Fields are appended to MyAL, and entries already in it are kept. For example, a,"b""c",d
        ' yields a, b"c and d: the doubled quote collapses to one, and the comma after the closing
        ' quote ends the quoted field.
        Dim strTemp As String = ""
        Dim aLoop As Integer = 0
        Dim aLoop2 As Integer = 0
        Dim nFind34 As Integer = 0
        Dim nFind44 As Integer = 0
        Dim bStartPos As Boolean = True
        Dim bEndPos As Boolean = False
        Dim Start_34 As Integer = 0
        Dim bgot34 As Boolean = False
        Dim Start_44 As Integer = 0

        While aLoop <= MyItem.Length - 1

            Select Case Asc(MyItem(aLoop))

                Case 44 ' ,
                    If bStartPos = True Then
                        MyAL.Add(strTemp)
                        strTemp = ""
                    End If
                    aLoop = aLoop + 1
                ' The quoted field is read by an inner scan starting after the opening quote. Any
                ' text already in strTemp before the quote stays at the front of the field.
                Case 34 ' "
                    bStartPos = False
                    aLoop2 = aLoop + 1


                    ' Stopping one short of the last character keeps nFind44 (aLoop2 + 1) inside
                    ' the string for the two-character checks.
                    While aLoop2 <= MyItem.Length - 2
                        nFind44 = aLoop2 + 1
                        If Asc(MyItem(aLoop2)) = 34 And Asc(MyItem(nFind44)) = 34 Then
                            strTemp = strTemp & MyItem.Substring(aLoop2, 1)
                            aLoop2 = aLoop2 + 2
                        ElseIf Asc(MyItem(aLoop2)) = 34 And Asc(MyItem(nFind44)) = 44 Then
                            MyAL.Add(strTemp)
                            strTemp = ""
                            ' Resuming two past the closing quote skips both the quote and its
                            ' comma.
                            aLoop = aLoop2 + 2
                            bStartPos = True
                            Exit While
                        Else
                            strTemp = strTemp & MyItem.Substring(aLoop2, 1)
                            aLoop2 = aLoop2 + 1
                        End If
                    End While
                    ' A quoted field that ends the line: its last character is the closing quote.
                    If bStartPos = False Then
                        ' When the scan stopped on the last character and it is not a quote, as in
                        ' an unclosed quoted field, that character is kept.
                        If aLoop2 = MyItem.Length - 1 AndAlso Asc(MyItem(aLoop2)) <> 34 Then
                            strTemp = strTemp & MyItem.Substring(aLoop2, 1)
                        End If
                        ' With no closing quote plus comma, the quoted field takes the rest of the
                        ' line, so the outer loop ends here.
                        aLoop = MyItem.Length
                    End If
                Case Else
                    strTemp = strTemp & MyItem.Substring(aLoop, 1)
                    aLoop = aLoop + 1
            End Select

        End While
        ' The last field of the line has no comma after it (it is empty after a final comma).
        If MyItem.Length > 0 Then
            MyAL.Add(strTemp)
        End If

    End Sub


    ''' <summary>
    ''' Returns the zero-based position of the first item whose ToString equals s, or -1 if none
    ''' matches or the collection is empty.
    ''' </summary>
    Public Function getCounter(ByVal collect As Collection, ByVal s As String) As Integer

        Dim ctr As Integer
        Dim i As Integer

        ctr = collect.Count

        ' Collection indexes start at 1, so a match at i = 2 is returned as 1.
        For i = 1 To ctr
            If collect(i).ToString = s Then
                Return i - 1
            End If
        Next

        Return -1 '..item not found.

    End Function

End Class
