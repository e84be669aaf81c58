''' <summary>
''' A dialog that takes an image URL, can preview it, and returns the trimmed URL through
''' frmSpellChecker.URLImage. Insert stores the text and Cancel stores an empty string. Both then
''' close the form and post Dispose to the main form. Preview downloads the image on the UI thread
''' into a fixed temporary file in 256-byte reads. Each read raises DownloadURLImage with a
''' percentage, and the form's own handler moves the progress bar. The saved file is then shown as a
''' thumbnail in the viewer.
''' </summary>
Public Class frmInsertURLImage

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        frmSpellChecker.URLImage = txtURLPic.Text.Trim
        ' The Dispose is posted to the main window, so it runs after the modal loop has ended.
        Me.Close()
        frmMainForm.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clearing the value here means an earlier Insert's URL is not left behind.
        frmSpellChecker.URLImage = ""
        ' The Dispose is posted to the main window, so it runs after the modal loop has ended.
        Me.Close()
        frmMainForm.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))
    End Sub

    Public Event DownloadURLImage(ByVal PercentDownloaded As Integer)
    ''' <summary>
    ''' Handles the form's own event. Refresh repaints the bar, because the download loop runs
    ''' on the UI thread.
    ''' </summary>
    Public Sub UpdatePBDownloadImage(ByVal PercentDownloaded As Integer) Handles Me.DownloadURLImage
        Try
            ' A value outside the bar's range makes Value throw. The catch reports it, so the
            ' error does not travel back into the download loop.
            pbDownloadImg.Value = PercentDownloaded
            StatusStrip1.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "vShop Manager")
        End Try
    End Sub
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Try
            Dim iFileSize As Long
            iFileSize = 0
            Dim fs As System.IO.FileStream = Nothing
            Dim StrPicSavePath As String
            StrPicSavePath = "C:\Temp\ThumbPic.jpg"
            Dim iBytesRead As Integer
            Dim iTotalBytesRead As Integer
            Dim iPercentage As Integer
            iBytesRead = 0
            iTotalBytesRead = 0
            iPercentage = 0
            ' A VB array bound of 256 gives 257 elements, but each read fills at most the first
            ' 256.
            Dim byteBuffer(256) As Byte
            Dim webreq As System.Net.WebRequest
            Dim webre As System.Net.WebResponse
            Dim ReadStream As System.IO.Stream = Nothing
            Try
                Me.pbDownloadImg.Visible = True
                Me.pbDownloadImg.Value = 0
                If FileIO.FileSystem.DirectoryExists("C:\Temp") = False Then
                    FileIO.FileSystem.CreateDirectory("C:\Temp")
                End If
                webreq = System.Net.WebRequest.Create(txtURLPic.Text.Trim)
                webre = webreq.GetResponse()
                ReadStream = webre.GetResponseStream()
                ' ContentLength is -1 when the response gives no length. In that case the check
                ' below skips every progress update.
                iFileSize = webre.ContentLength
                ' FileMode.Create overwrites the previous preview in the same file.
                fs = New System.IO.FileStream(StrPicSavePath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                Do
                    iBytesRead = ReadStream.Read(byteBuffer, 0, 256)

                    ' Read returns 0 at the end of the stream, and that ends the loop.
                    If iBytesRead <= 0 Then
                        Exit Do
                    End If

                    fs.Write(byteBuffer, 0, iBytesRead)

                    iTotalBytesRead = iTotalBytesRead + iBytesRead
                    If iFileSize > 0 Then
                        ' The division gives a Double, which is rounded and stored as an Integer.
                        ' For example, 300 bytes of 1024 gives 29.296875, which becomes 29.
                        iPercentage = Math.Round(iTotalBytesRead / iFileSize * 100)

                        RaiseEvent DownloadURLImage(iPercentage)
                    End If
                Loop
                ' The file is closed before the thumbnail is loaded, so all written bytes are in
                ' the file and the file is no longer held open for writing.
                fs.Close()
                ReadStream.Close()
                BitmapViewer1.Bitmap.LoadThumbnail(StrPicSavePath, 357, 251)
                Me.pbDownloadImg.Visible = False
            Catch ex As Exception
                ' Either stream may still be Nothing if the request failed before it was opened,
                ' so each is checked before closing.
                If fs IsNot Nothing Then fs.Close()
                If ReadStream IsNot Nothing Then ReadStream.Close()
                Me.pbDownloadImg.Visible = False
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Catch ex As Exception
            ' The outer handler catches anything thrown by the inner catch block itself.
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub
End Class
