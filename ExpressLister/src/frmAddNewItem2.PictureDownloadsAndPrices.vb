' Holds the listing form's picture and price-entry logic: it downloads up to three images from
' typed addresses into thumbnail and large preview viewers, turns any viewer's picture into Base64
' JPEG text, and limits and tidies numeric typing in the price, postage and quantity boxes.
' Category changes pick one of three selling layouts from category data and set the main form's
' sell format. The form-level DecimalPoint flag is shared by all four money boxes, so each box's
' GotFocus and TextChanged handlers re-read it from their own text before KeyPress relies on it.
' Option Strict Off allows the implicit Double-to-Integer, Decimal-to-String and late-bound
' comparisons used throughout.
Option Strict Off
Option Explicit On

Imports Keyoti.RapidSpell
Imports System.IO
Imports System.Net
Imports System.Data.OleDb
Imports System.Math
Imports System.ComponentModel
Imports winHTMLEditorControl.HTMLEditor
Imports System.Threading.Thread
Imports Aurigma.GraphicsMill
Imports Aurigma.GraphicsMill.Codecs


Partial Public Class frmAddNewItem2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Maps a slot key ("1", "2", "3" for thumbnails, "1b", "2b", "3b" for large previews) to its
    ''' viewer and returns that picture as a Base64 JPEG at quality 70. An empty viewer or an
    ''' unknown key yields "", so callers cannot tell a missing picture from a bad key.
    ''' </summary>
    Public Function ConvertPicDataToString(ByVal PicID As String) As String

        Dim imByte() As Byte
        ' One memory stream serves whichever branch runs, because at most one Case executes per
        ' call.
        Dim TempMem As New IO.MemoryStream
        Dim PicData As String

        PicData = ""
        Dim CompLevel As Integer = 70

        Select Case PicID
            Case "1"
                If BitmapViewer1.Bitmap.IsEmpty = False Then
                    BitmapViewer1.Bitmap.Save(TempMem, New JpegEncoderOptions(CompLevel, False))
                    imByte = TempMem.ToArray
                    PicData = (Convert.ToBase64String(imByte))
                    imByte = Nothing
                Else
                    PicData = ""
                End If

            Case "2"
                If BitmapViewer2.Bitmap.IsEmpty = False Then
                    BitmapViewer2.Bitmap.Save(TempMem, New JpegEncoderOptions(CompLevel, False))
                    imByte = TempMem.ToArray
                    PicData = (Convert.ToBase64String(imByte))
                    imByte = Nothing
                Else
                    PicData = ""
                End If
            Case "3"
                If BitmapViewer3.Bitmap.IsEmpty = False Then
                    BitmapViewer3.Bitmap.Save(TempMem, New JpegEncoderOptions(CompLevel, False))
                    imByte = TempMem.ToArray
                    PicData = (Convert.ToBase64String(imByte))
                    imByte = Nothing
                Else
                    PicData = ""
                End If
            Case "1b"
                If BitmapViewer1b.Bitmap.IsEmpty = False Then
                    BitmapViewer1b.Bitmap.Save(TempMem, New JpegEncoderOptions(CompLevel, False))
                    imByte = TempMem.ToArray
                    PicData = (Convert.ToBase64String(imByte))
                    imByte = Nothing
                Else
                    PicData = ""
                End If

            Case "2b"
                If BitmapViewer2b.Bitmap.IsEmpty = False Then
                    BitmapViewer2b.Bitmap.Save(TempMem, New JpegEncoderOptions(CompLevel, False))
                    imByte = TempMem.ToArray
                    PicData = (Convert.ToBase64String(imByte))
                    imByte = Nothing
                Else
                    PicData = ""
                End If
            Case "3b"
                If BitmapViewer3b.Bitmap.IsEmpty = False Then
                    BitmapViewer3b.Bitmap.Save(TempMem, New JpegEncoderOptions(CompLevel, False))
                    imByte = TempMem.ToArray
                    PicData = (Convert.ToBase64String(imByte))
                    imByte = Nothing
                Else
                    PicData = ""
                End If
        End Select


        ' Closed only after the Select, on the normal path; an exception from Save leaves the
        ' function before this line.
        TempMem.Close()

        Return PicData

    End Function
    ''' <summary>
    ''' Returns every input to its blank state, including the six picture viewers, so a following
    ''' ConvertPicDataToString call sees whatever state Unload leaves them in.
    ''' </summary>
    Public Sub ResetFields()
        txtTitle.Text = ""
        txtSubTitle.Text = ""
        ' An index of -1 leaves the combo with no selection, which also raises
        ' cbxCat_SelectedIndexChanged.
        cbxCat.SelectedIndex = -1
        chkBrandNew.Checked = False
        txtStartPrice.Text = ""
        txtBuyNow.Text = ""
        txtBidIncre.Text = ""
        txtQty.Text = ""
        cbxDuration.SelectedIndex = -1
        txtReference.Text = ""
        txtPostage.Text = ""
        chkFreePostage.Checked = False
        chkWorldwide.Checked = False
        chkNational.Checked = False
        chkStatewide.Checked = False
        chkLocal.Checked = False
        txtPostIns.Text = ""

        chkBankDep.Checked = False
        chkPaymate.Checked = False
        chkCash.Checked = False
        chkMoneyOrder.Checked = False
        chkPaypal.Checked = False
        chkEscrow.Checked = False
        chkCOD.Checked = False
        chkBankChe.Checked = False
        chkCredit.Checked = False
        chkPersonalChe.Checked = False
        chkOther.Checked = False
        txtPaymentIns.Text = ""
        txtDesc.Text = ""
        chkFrontPage.Checked = False
        chkCatSpecial.Checked = False
        chkHighlight.Checked = False
        chkBold.Checked = False
        chkBidNow.Checked = False
        chkAuto1Min.Checked = False

        ' Both the thumbnail and large viewer of each slot are unloaded, since the download
        ' handlers always fill them as a pair.
        BitmapViewer1.Bitmap.Unload()
        BitmapViewer1b.Bitmap.Unload()
        BitmapViewer2.Bitmap.Unload()
        BitmapViewer2b.Bitmap.Unload()
        BitmapViewer3.Bitmap.Unload()
        BitmapViewer3b.Bitmap.Unload()

    End Sub
    ''' <summary>
    ''' Refresh repaints the bar while the download runs on the UI thread.
    ''' </summary>
    Public Sub UpdatePBDownloadImage(ByVal PercentDownloaded As Integer) Handles Me.DownloadURLImage
        ' Runs once per chunk inside the download loops. A value outside the bar's Minimum to
        ' Maximum makes the setter throw; the message is shown here and the loop that raised the
        ' event keeps going.
        Try
            pbDownloadImg.Value = PercentDownloaded
            StatusStrip1.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "vShop Manager")
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the slot-1 image on the UI thread, so the form stays busy until the whole file has
    ''' arrived. Empty text shows the hint message; text that is only spaces exits without a
    ''' message.
    ''' </summary>
    Private Sub btnLoadURL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadURL.Click
        Dim ErrMsg As String = ""

        ErrMsg = "Please enter the URL address of the image!" & vbNewLine
        ErrMsg &= "(For example: http://www.torvivio.com.au/pic/logo/torvivio_logo.gif)"
        If txtURL.Text.Length <= 0 Then
            MsgBox(ErrMsg, MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        ElseIf txtURL.Text.Trim = "" Then
            Exit Sub
        End If

        ' Declares 257 bytes, but each Read asks for at most 256.
        Dim buffer(256) As Byte
        Dim ByteSize As Integer
        ' Long because ContentLength is Long; it is -1 when the server sends no length.
        Dim TotalDataSize As Long = 0
        Dim readByteSize As Integer = 0
        Dim downloadedByteSize As Integer = 0
        Dim fstream As FileStream
        Dim rStream As System.IO.Stream
        Dim fromURL As String = txtURL.Text.Trim

        Dim toFILE As String
        ' A fixed file per slot, overwritten on every download of that slot (FileMode.Create).
        toFILE = "C:\Temp\PicURL1.jpg"

        Dim myWebRequest As System.Net.WebRequest
        Dim myWebResponse As System.Net.WebResponse

        ' fstream and rStream start as Nothing, so the Catch can tell which of them were opened
        ' before the failure.
        Try
            pbDownloadImg.Visible = True
            pbDownloadImg.Value = 0

            If FileIO.FileSystem.DirectoryExists("C:\Temp") = False Then
                FileIO.FileSystem.CreateDirectory("C:\Temp")
            End If

            myWebRequest = System.Net.WebRequest.Create(fromURL)
            myWebResponse = myWebRequest.GetResponse
            rStream = myWebResponse.GetResponseStream()

            TotalDataSize = myWebResponse.ContentLength

            fstream = New FileStream(toFILE, FileMode.Create, FileAccess.Write)
            While True
                ' Read may return fewer than 256 bytes; only ByteSize bytes are written, and a
                ' return of 0 means the stream has ended.
                ByteSize = rStream.Read(buffer, 0, 256)
                If ByteSize <= 0 Then
                    Exit While
                End If
                fstream.Write(buffer, 0, ByteSize)
                downloadedByteSize += ByteSize
                ' The division is done in Double and rounded into the Integer. Example: 1000 of
                ' 4000 bytes gives 0.25 * 100 = 25. With no known length the percentage stays 0
                ' for the whole download.
                If TotalDataSize > 0 Then readByteSize = (downloadedByteSize / TotalDataSize) * 100

                ' Handled by UpdatePBDownloadImage on this same thread, so the bar is updated
                ' before the next Read.
                RaiseEvent DownloadURLImage(readByteSize)
            End While
            ' The file must be closed before LoadThumbnail opens it, so both previews see the full
            ' data.
            fstream.Close()
            rStream.Close()

            'Load Preview Pictures
            BitmapViewer1.Bitmap.LoadThumbnail(toFILE, 120, 90)
            ' Same file loaded twice: a 120x90 thumbnail for the list slot and a 500x375 copy for
            ' the large view.
            BitmapViewer1b.Bitmap.LoadThumbnail(toFILE, 500, 375)

            ' The stored name is the address itself rather than the temp file path, and the change
            ' flag marks the form as edited.
            cAreFieldsChanged = True
            cGetPic1FileName = txtURL.Text.Trim
            lblDelPic1.Visible = True
            lblPic1.Visible = False
            pbDownloadImg.Visible = False

        Catch ex As Exception
            ' Any failure, whether a bad address, a network error or a file or image error, ends
            ' here, and no preview or field is changed.
            If fstream IsNot Nothing Then fstream.Close()
            If rStream IsNot Nothing Then rStream.Close()
            pbDownloadImg.Visible = False
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Same flow as btnLoadURL_Click for slot 2, writing to its own temp file and filling
    ''' BitmapViewer2 and BitmapViewer2b.
    ''' </summary>
    Private Sub btnLoadURL2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadURL2.Click
        Dim ErrMsg As String = ""

        ErrMsg = "Please enter the URL address of the image!" & vbNewLine
        ErrMsg &= "(For example: http://www.torvivio.com.au/pic/logo/torvivio_logo.gif)"
        If txtURL2.Text.Length <= 0 Then
            MsgBox(ErrMsg, MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        ElseIf txtURL2.Text.Trim = "" Then
            Exit Sub
        End If

        Dim buffer(256) As Byte
        Dim ByteSize As Integer
        Dim TotalDataSize As Long = 0
        Dim readByteSize As Integer = 0
        Dim downloadedByteSize As Integer = 0
        Dim fstream As FileStream
        Dim rStream As System.IO.Stream
        Dim fromURL As String = txtURL2.Text.Trim

        Dim toFILE As String
        toFILE = "C:\Temp\PicURL2.jpg"

        Dim myWebRequest As System.Net.WebRequest
        Dim myWebResponse As System.Net.WebResponse

        Try
            pbDownloadImg.Visible = True
            pbDownloadImg.Value = 0

            If FileIO.FileSystem.DirectoryExists("C:\Temp") = False Then
                FileIO.FileSystem.CreateDirectory("C:\Temp")
            End If

            myWebRequest = System.Net.WebRequest.Create(fromURL)
            myWebResponse = myWebRequest.GetResponse
            rStream = myWebResponse.GetResponseStream()

            TotalDataSize = myWebResponse.ContentLength

            fstream = New FileStream(toFILE, FileMode.Create, FileAccess.Write)
            While True
                ByteSize = rStream.Read(buffer, 0, 256)
                If ByteSize <= 0 Then
                    Exit While
                End If
                fstream.Write(buffer, 0, ByteSize)
                downloadedByteSize += ByteSize
                If TotalDataSize > 0 Then readByteSize = (downloadedByteSize / TotalDataSize) * 100

                RaiseEvent DownloadURLImage(readByteSize)
            End While
            fstream.Close()
            rStream.Close()


            'Load Preview Pictures
            BitmapViewer2.Bitmap.LoadThumbnail(toFILE, 120, 90)
            BitmapViewer2b.Bitmap.LoadThumbnail(toFILE, 500, 375)

            cAreFieldsChanged = True
            ' Slot 2's address goes to cGetPic2FileName; the delete label is shown and the
            ' empty-picture label hidden.
            cGetPic2FileName = txtURL2.Text.Trim
            lblDelPic2.Visible = True
            lblPic2.Visible = False
            pbDownloadImg.Visible = False

        Catch ex As Exception
            If fstream IsNot Nothing Then fstream.Close()
            If rStream IsNot Nothing Then rStream.Close()
            pbDownloadImg.Visible = False
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Sub
    ''' <summary>
    ''' Same flow as btnLoadURL_Click for slot 3, with its own temp file and viewers.
    ''' </summary>
    Private Sub btnLoadURL3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadURL3.Click

        Dim ErrMsg As String = ""

        ErrMsg = "Please enter the URL address of the image!" & vbNewLine
        ErrMsg &= "(For example: http://www.torvivio.com.au/pic/logo/torvivio_logo.gif)"
        If txtURL3.Text.Length <= 0 Then
            MsgBox(ErrMsg, MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        ElseIf txtURL3.Text.Trim = "" Then
            Exit Sub
        End If

        Dim buffer(256) As Byte
        Dim ByteSize As Integer
        Dim TotalDataSize As Long = 0
        Dim readByteSize As Integer = 0
        Dim downloadedByteSize As Integer = 0
        Dim fstream As FileStream
        Dim rStream As System.IO.Stream
        Dim fromURL As String = txtURL3.Text.Trim

        Dim toFILE As String
        toFILE = "C:\Temp\PicURL3.jpg"

        Dim myWebRequest As System.Net.WebRequest
        Dim myWebResponse As System.Net.WebResponse

        Try
            pbDownloadImg.Visible = True
            pbDownloadImg.Value = 0

            If FileIO.FileSystem.DirectoryExists("C:\Temp") = False Then
                FileIO.FileSystem.CreateDirectory("C:\Temp")
            End If

            myWebRequest = System.Net.WebRequest.Create(fromURL)
            myWebResponse = myWebRequest.GetResponse
            rStream = myWebResponse.GetResponseStream()

            TotalDataSize = myWebResponse.ContentLength

            fstream = New FileStream(toFILE, FileMode.Create, FileAccess.Write)
            While True
                ByteSize = rStream.Read(buffer, 0, 256)
                If ByteSize <= 0 Then
                    Exit While
                End If
                fstream.Write(buffer, 0, ByteSize)
                downloadedByteSize += ByteSize
                If TotalDataSize > 0 Then readByteSize = (downloadedByteSize / TotalDataSize) * 100

                RaiseEvent DownloadURLImage(readByteSize)
            End While
            fstream.Close()
            rStream.Close()


            'Load Preview Pictures
            BitmapViewer3.Bitmap.LoadThumbnail(toFILE, 120, 90)
            BitmapViewer3b.Bitmap.LoadThumbnail(toFILE, 500, 375)

            cAreFieldsChanged = True
            ' Slot 3's address goes to cGetPic3FileName, with that slot's labels toggled the same
            ' way.
            cGetPic3FileName = txtURL3.Text.Trim
            lblDelPic3.Visible = True
            lblPic3.Visible = False

            pbDownloadImg.Visible = False
        Catch ex As Exception
            If fstream IsNot Nothing Then fstream.Close()
            If rStream IsNot Nothing Then rStream.Close()
            pbDownloadImg.Visible = False
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try


    End Sub

    ''' <summary>
    ''' Returns True to reject a key, since callers assign the result straight to e.Handled.
    ''' Accepted codes are the digits 0-9 (48-57), backspace (8), delete (127), and a '.' (46) only
    ''' while HasDecimalPoint is False. Example: keyz 46 with HasDecimalPoint True returns True, so
    ''' a second point is dropped.
    ''' </summary>
    Public Function RestrictTxt(ByVal keyz As Integer, ByVal HasDecimalPoint As Boolean) As Boolean

        Select Case keyz
            Case 48 To 57
                'numeric allowed.
                Return False
            Case 46
                'Allow decimal
                If HasDecimalPoint = False Then
                    Return False
                Else
                    'Press decimal Again not allowed.
                    Return True
                End If
            Case 8
                'backspace allowed.
                Return False
            Case 127
                'delete key allowed.
                Return False
            Case Else
                'Not allow others input character
                Return True
        End Select

    End Function

    ''' <summary>
    ''' Selecting all lets typing replace the old value. The shared DecimalPoint flag is reloaded
    ''' here because it may still hold another box's state.
    ''' </summary>
    Private Sub txtStartPrice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartPrice.GotFocus
        txtStartPrice.SelectAll()
        DecimalPoint = txtStartPrice.Text.Contains(".")
    End Sub
    Private Sub txtStartPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartPrice.KeyPress
        'Allow 2 decimal digits
        Dim keyz As Integer
        ' Asc gives the character code that RestrictTxt expects.
        keyz = Asc(e.KeyChar)
        e.Handled = RestrictTxt(keyz, DecimalPoint)

        ' Runs only for an accepted '.', before the character is inserted, so Text.Length is the
        ' count of digits already typed.
        If keyz = 46 AndAlso Not e.Handled Then 'decimal key
            DecimalPoint = True
            If txtStartPrice.Text.Length <= 0 Then
                txtStartPrice.MaxLength = 7
            ElseIf txtStartPrice.Text.Length <= 7 Then
                ' Leaves room for the point plus two decimals. Example: "123" gives MaxLength 6,
                ' which allows "123.45" and blocks a third decimal.
                txtStartPrice.MaxLength = txtStartPrice.Text.Length + 3
            Else
                'This is for editing an existing number
                txtStartPrice.MaxLength = 7
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clearing the box restores the 7-character limit that the decimal logic may have changed, and
    ''' the grid is flagged for refresh.
    ''' </summary>
    Private Sub txtStartPrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStartPrice.TextChanged
        If txtStartPrice.Text.Length <= 0 Then
            txtStartPrice.MaxLength = 7
        End If
        ' Recomputed on every change, so deleting the point allows a new one to be typed.
        DecimalPoint = txtStartPrice.Text.Contains(".")
        cNeedToUpdateDGV = True
    End Sub
    ''' <summary>
    ''' Parses the text, rounds it to two places and writes it back. Decimal.Round rounds halves to
    ''' even (2.345 becomes 2.34, 2.355 becomes 2.36) and adds no trailing zeros ("12.5" stays
    ''' "12.5").
    ''' </summary>
    Private Sub txtStartPrice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartPrice.LostFocus

        Try
            Dim m As Decimal = 0
            If txtStartPrice.Text.Length > 0 Then
                m = CDec(txtStartPrice.Text)
                m = Decimal.Round(m, 2)
                txtStartPrice.Text = m
            End If
            ErrorProvider1.SetError(txtStartPrice, "")
        Catch ex As Exception
            ' Text that does not parse, for example from a paste, stays as typed and the error
            ' icon is shown instead. An empty box clears any error.
            ErrorProvider1.SetError(txtStartPrice, _
                                            "StartPrice is not valid. Please enter an amount ($0.05 - $9999999.00)!")
        End Try

    End Sub

    ''' <summary>
    ''' Same decimal-limit rules as txtStartPrice_KeyPress, applied to the Buy Now price.
    ''' </summary>
    Private Sub txtBuyNow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBuyNow.KeyPress
        'Allow 2 decimal digits
        Dim keyz As Integer
        keyz = Asc(e.KeyChar)
        e.Handled = RestrictTxt(keyz, DecimalPoint)

        If keyz = 46 AndAlso Not e.Handled Then 'decimal key
            DecimalPoint = True
            If txtBuyNow.Text.Length <= 0 Then
                txtBuyNow.MaxLength = 7
            ElseIf txtBuyNow.Text.Length <= 7 Then
                txtBuyNow.MaxLength = txtBuyNow.Text.Length + 3
            Else
                'This is for editing an existing number
                txtBuyNow.MaxLength = 7
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reloads the shared DecimalPoint flag from this box before any typing.
    ''' </summary>
    Private Sub txtBuyNow_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuyNow.GotFocus
        txtBuyNow.SelectAll()
        DecimalPoint = txtBuyNow.Text.Contains(".")
    End Sub
    ''' <summary>
    ''' Same parse, round-to-two-places and error handling as txtStartPrice_LostFocus.
    ''' </summary>
    Private Sub txtBuyNow_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuyNow.LostFocus

        Try
            Dim m As Decimal = 0
            If txtBuyNow.Text.Length > 0 Then
                m = CDec(txtBuyNow.Text)
                m = Decimal.Round(m, 2)
                txtBuyNow.Text = m
            End If
            ErrorProvider1.SetError(txtBuyNow, "")
        Catch ex As Exception
            ErrorProvider1.SetError(txtBuyNow, _
                                            "BuyNow is not valid. Please enter an amount ($0.05 - $9999999.00)!")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the length limit when the box is empty and marks the grid for refresh, like
    ''' txtStartPrice_TextChanged.
    ''' </summary>
    Private Sub txtBuyNow_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBuyNow.TextChanged

        If txtBuyNow.Text.Length <= 0 Then
            txtBuyNow.MaxLength = 7
        End If
        DecimalPoint = txtBuyNow.Text.Contains(".")
        cNeedToUpdateDGV = True
    End Sub

    ''' <summary>
    ''' Same decimal-limit rules for the bid increment.
    ''' </summary>
    Private Sub txtBidIncre_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBidIncre.KeyPress
        'Allow 2 decimal digits
        Dim keyz As Integer
        keyz = Asc(e.KeyChar)
        e.Handled = RestrictTxt(keyz, DecimalPoint)

        If keyz = 46 AndAlso Not e.Handled Then 'decimal key
            DecimalPoint = True
            If txtBidIncre.Text.Length <= 0 Then
                txtBidIncre.MaxLength = 7
            ElseIf txtBidIncre.Text.Length <= 7 Then
                txtBidIncre.MaxLength = txtBidIncre.Text.Length + 3
            Else
                'This is for editing an existing number
                txtBidIncre.MaxLength = 7
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same parse and rounding as the other price boxes, with its own error text.
    ''' </summary>
    Private Sub txtBidIncre_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBidIncre.LostFocus

        Try
            Dim m As Decimal = 0
            If txtBidIncre.Text.Length > 0 Then
                m = CDec(txtBidIncre.Text)
                m = Decimal.Round(m, 2)
                txtBidIncre.Text = m
            End If
            ErrorProvider1.SetError(txtBidIncre, "")
        Catch ex As Exception
            ErrorProvider1.SetError(txtBidIncre, _
                                            "BidIncre is not valid. Please enter an amount ($0.05 - $9999999.00)!")
        End Try


    End Sub
    ''' <summary>
    ''' Unlike the start price and Buy Now boxes, this one marks the form as changed rather than
    ''' asking for a grid refresh.
    ''' </summary>
    Private Sub txtBidIncre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBidIncre.TextChanged
        If txtBidIncre.Text.Length <= 0 Then
            txtBidIncre.MaxLength = 7
        End If
        DecimalPoint = txtBidIncre.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Reloads the shared DecimalPoint flag from this box before any typing.
    ''' </summary>
    Private Sub txtBidIncre_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBidIncre.GotFocus
        txtBidIncre.SelectAll()
        DecimalPoint = txtBidIncre.Text.Contains(".")
    End Sub

    ''' <summary>
    ''' Postage uses a 5-character limit instead of 7. Example: "12" then '.' gives MaxLength 5, so
    ''' "12.34" fits.
    ''' </summary>
    Private Sub txtPostage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostage.KeyPress

        'Allow 2 decimal digits
        Dim keyz As Integer
        keyz = Asc(e.KeyChar)
        e.Handled = RestrictTxt(keyz, DecimalPoint)

        If keyz = 46 AndAlso Not e.Handled Then 'decimal key
            DecimalPoint = True
            If txtPostage.Text.Length <= 0 Then
                txtPostage.MaxLength = 5
            ElseIf txtPostage.Text.Length <= 5 Then
                txtPostage.MaxLength = txtPostage.Text.Length + 3
            Else
                'This is for editing an existing number
                txtPostage.MaxLength = 5
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clearing restores the 5-character limit; any edit marks the form as changed.
    ''' </summary>
    Private Sub txtPostage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPostage.TextChanged
        If txtPostage.Text.Length <= 0 Then
            txtPostage.MaxLength = 5
        End If
        DecimalPoint = txtPostage.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Same parse and rounding as the price boxes.
    ''' </summary>
    Private Sub txtPostage_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostage.LostFocus

        Try
            Dim m As Decimal = 0
            If txtPostage.Text.Length > 0 Then
                m = CDec(txtPostage.Text)
                m = Decimal.Round(m, 2)
                txtPostage.Text = m
                ' Only reached after a successful parse of non-empty text, so typing a postage
                ' amount turns Free Postage off, while an invalid amount leaves it as it was.
                chkFreePostage.Checked = False
            End If
            ErrorProvider1.SetError(txtPostage, "")
        Catch ex As Exception
            ErrorProvider1.SetError(txtPostage, _
                                            "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try

    End Sub
    ''' <summary>
    ''' Reloads the shared DecimalPoint flag from this box before any typing.
    ''' </summary>
    Private Sub txtPostage_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostage.GotFocus
        txtPostage.SelectAll()
        DecimalPoint = txtPostage.Text.Contains(".")
    End Sub

    Private Sub txtTitle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.GotFocus
        txtTitle.SelectAll()
    End Sub
    Private Sub txtSubTitle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubTitle.GotFocus
        txtSubTitle.SelectAll()
    End Sub

    Private Sub txtQty_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQty.TextChanged
        cNeedToUpdateDGV = True
    End Sub
    ''' <summary>
    ''' Passing True means '.' is always rejected, so only digits, backspace and delete get through.
    ''' </summary>
    Private Sub txtQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQty.KeyPress
        Dim keyz As Integer
        keyz = Asc(e.KeyChar)
        e.Handled = RestrictTxt(keyz, True)
    End Sub
    Private Sub txtQty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.GotFocus
        txtQty.SelectAll()
    End Sub
    ''' <summary>
    ''' The rounding has no effect on whole numbers; the parse is where text that bypassed KeyPress
    ''' gets flagged.
    ''' </summary>
    Private Sub txtQty_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQty.LostFocus

        Try
            Dim m As Decimal = 0
            If txtQty.Text.Length > 0 Then
                m = CDec(txtQty.Text)
                m = Decimal.Round(m, 2)
                txtQty.Text = m
            End If
            ErrorProvider1.SetError(txtQty, "")
        Catch ex As Exception
            ErrorProvider1.SetError(txtQty, _
                                            "Quantity is not valid. Please enter an amount (1 - 999)!")
        End Try

    End Sub

    Private Sub txtReference_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReference.GotFocus
        txtReference.SelectAll()
    End Sub
    Private Sub txtPostIns_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostIns.GotFocus
        txtPostIns.SelectAll()
    End Sub
    Private Sub txtPaymentIns_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPaymentIns.GotFocus
        txtPaymentIns.SelectAll()
    End Sub

    ''' <summary>
    ''' Category text is turned into a number, then the category table decides the layout.
    ''' Classified is tested first, so a category flagged both classified and Buy Now gets the
    ''' classified view.
    ''' </summary>
    Private Sub cbxCat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxCat.SelectedIndexChanged

        Dim catnum As String
        Dim CatName As String = ""
        Dim ToolTipString As String = ""

        catnum = GetCatNum(cbxCat.Text)

        cNeedToUpdateDGV = True

        If CheckClassified(catnum) = True Then
            'Classified
            ShowClassifiedView()
        ElseIf CheckBuyNow(catnum) = True Then
            'BuyNow
            ShowBuyNowView()
        Else
            ' Enabled only in the auction branch; the other two views leave the duration box's
            ' enabled state to the code they call.
            cbxDuration.Enabled = True
            ShowAuctionBuyNowView()
        End If

    End Sub

    ''' <summary>
    ''' Switches the form to the classified layout while keeping the values already entered.
    ''' </summary>
    Public Sub ShowClassifiedView()
        Try
            ' Created before SaveDataForAB, which runs next and is given a collection to use.
            If PreviousValues Is Nothing Then
                PreviousValues = New Collection
            End If

            ' The order matters: values are saved, the controls are rearranged, and then the
            ' values are put back into the new layout.
            SaveDataForAB()
            ManipulateControlsForCA(True)
            RestoreDataForAB()

            ' Clearing these boxes raises their TextChanged handlers, which set the grid-refresh
            ' and field-changed flags.
            txtBidIncre.Text = ""
            txtStartPrice.Text = ""
            ' Needs at least six duration entries; with fewer the setter throws and the Catch
            ' shows the message.
            cbxDuration.SelectedIndex = 5
            chkBidNow.Checked = False
            chkAuto1Min.Checked = False

            lblCatClassified.Visible = True
            frmMainForm.SellFormat = "CA"

            ToolStripStatusLabel1.Text = "Classified category selected. Start Price, Bid Increment, and Duration are not required."

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' Same save, rearrange and restore sequence with the Buy Now layout and sell format "AB".
    ''' </summary>
    Public Sub ShowBuyNowView()
        Try
            If PreviousValues Is Nothing Then
                PreviousValues = New Collection
            End If

            SaveDataForAB()
            ManipulateControlsForAB(True)
            RestoreDataForAB()

            lblCatClassified.Visible = False
            frmMainForm.SellFormat = "AB"

            ToolStripStatusLabel1.Text = "BuyNow category selected. Start Price and Bid Increment are not required."

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' Differs from ShowBuyNowView only in clearing the status text; both set the same controls and
    ''' the "AB" sell format.
    ''' </summary>
    Public Sub ShowAuctionBuyNowView()
        Try
            If PreviousValues Is Nothing Then
                PreviousValues = New Collection
            End If

            SaveDataForAB()
            ManipulateControlsForAB(True)
            RestoreDataForAB()

            lblCatClassified.Visible = False
            frmMainForm.SellFormat = "AB"

            ToolStripStatusLabel1.Text = ""
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the category data on each call and scans it for the first row whose CatNum matches.
    ''' Only "Y" or "1" count as classified, and an unknown category returns False. Any error, such
    ''' as a null IsClassified value failing CStr, also returns False.
    ''' </summary>
    Public Function CheckClassified(ByVal catnum As String) As Boolean
        Try
            Dim row As DataRow
            Dim IsClassified As String = ""

            LoadCatV2DataSet()

            For Each row In dsCatV2.Tables(0).Rows
                ' With Option Strict Off this is a late-bound comparison between the string and
                ' the column value.
                If catnum = row("CatNum") Then
                    IsClassified = CStr(row("IsClassified"))
                    Exit For
                End If
            Next

            If IsClassified = "Y" Or IsClassified = "1" Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Finds the item's table through ItemMan, then checks the category of each row whose ItemID
    ''' matches, returning True at the first classified one. If FindItem names a table that is not
    ''' present, Tables returns Nothing, the loop throws, and the Catch returns False.
    ''' </summary>
    Public Function IsItemClassified(ByVal ItemID As String) As Boolean
        Try

            Dim row As DataRow
            Dim dt2 As DataTable
            LoadCatV2DataSet()
            Dim ItemNum As String = frmMainForm.ItemMan.FindItem(ItemID, frmMainForm.Login)
            dt2 = frmMainForm.ItemMan.GetItemMan.Tables(ItemNum)

            For Each row In dt2.Rows
                If ItemID = CStr(row("ItemID")) Then
                    ' CheckClassified reloads the category data again for each matching row.
                    If CheckClassified(row("CatID")) = True Then
                        Return True
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
