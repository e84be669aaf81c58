''' <summary>
''' Lets the user choose which listed items to download by fetching a compressed preview list from
''' the web service and showing it in a checkable list view. When the form is shown, it restores the
''' last period from period.bin, and setting cboPeriod.SelectedIndex then runs the period handler,
''' which performs the first load through LoadPreviewList. The period combo and the downloaded
''' filter both reload the list, and while a load runs they disable the controls. Progress and
''' selection counts reach the status strip through the AmountDownloadedChanged and
''' SelectedItemChanged events. The Download button hands the checked item IDs and the period in
''' seconds back to frmMainForm and closes the form; Cancel sets frmMainForm.bDownloadCancel
''' instead.
''' </summary>
Public Class frmSelectDownloadItemIDs

    Dim ws As New TorviVioWS_Stage.EL2
    Dim sUsername As String
    Dim login As Login = frmMainForm.Login

    Event AmountDownloadedChanged()
    Event SelectedItemChanged()
    ''' <summary>
    ''' Row count of the table being loaded; it is the divisor for the progress bar percentage.
    ''' </summary>
    Dim iTotalSize As Integer
    ''' <summary>
    ''' Rows added to the list so far; after a load, the form's handlers test it to decide whether
    ''' anything was found.
    ''' </summary>
    Dim iAmountDone As Integer
    Dim iSelectedItems As Integer
    ''' <summary>
    ''' Set by the stop label while a load is running; LoadPreviewList checks it after each row is
    ''' added.
    ''' </summary>
    Public bStopLoading As Boolean
    ''' <summary>
    ''' Remembered column widths, copied from the list view whenever a width changes, so they
    ''' survive the column rebuild on each reload.
    ''' </summary>
    Dim iColone As Integer = 0
    Dim iColtwo As Integer = 0
    Dim iColthree As Integer = 0
    Dim sToken As String = "YOUR_API_TOKEN"
    ''' <summary>
    ''' Chooses the preview list variant: 0 calls the plain service method and 1 calls its
    ''' Downloaded counterpart; cboDownloaded sets it.
    ''' </summary>
    Dim iIsDownloaded As Integer = 0
    ''' <summary>
    ''' Maps the period combo index to a span in seconds, for example index 1 gives 259200 = 3 ×
    ''' 86400, which is three days. An index of -1 or any index beyond 6 falls to Case Else, which
    ''' gives 30 days.
    ''' </summary>
    Private Function GetValuePeriod() As Integer
        Select Case cboPeriod.SelectedIndex
            Case 0
                Return 86400 '24 hour
            Case 1
                Return 259200
            Case 2
                Return 604800 '7days
            Case 3
                Return 1209600 '14days
            Case 4
                Return 2592000 '30days
            Case 5
                Return 5184000 '60days
            Case 6
                Return 7776000 '90days
            Case Else
                Return 2592000
        End Select
    End Function

    Private Sub cboPeriod_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPeriod.SelectedIndexChanged
        ' Every control that can start a reload is disabled for the whole load, because DoEvents
        ' inside the load loop would otherwise let a second change start another load part way
        ' through.
        Try
            bStopLoading = False
            CheckBox1.Enabled = False
            btnDownload.Enabled = False
            btnCancel.Enabled = False
            cboPeriod.Enabled = False
            CheckBox1.Checked = False
            cboDownloaded.Enabled = False
            Try
                ' The chosen index is saved so the Shown handler can restore it next time; any
                ' write failure is ignored and the reload still goes ahead.
                Dim stw As New IO.StreamWriter(Application.StartupPath + "\period.bin")
                stw.WriteLine(cboPeriod.SelectedIndex)
                stw.Flush()
                stw.Close()
            Catch ioex As Exception

            End Try

            LoadPreviewList()
            If lvSoldList.Items.Count > 0 And Not lvSoldList.CheckedItems Is Nothing Then
                tsslNumberOfItem.Text = lvSoldList.CheckedItems.Count & " items are selected."
            End If
            CheckBox1.Enabled = True
            btnDownload.Enabled = True
            btnCancel.Enabled = True
            cboPeriod.Enabled = True
            cboDownloaded.Enabled = True
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Returns an empty DataSet for zero-length input and Nothing if decompression or XML parsing
    ''' throws; LoadPreviewList checks for both.
    ''' </summary>
    Private Function UnzipBytes(ByVal compresseddata() As Byte) As DataSet
        Try
            Dim bytes() As Byte = Nothing
            Dim ds As DataSet = New DataSet
            Dim CC As New XMLConverter()
            If compresseddata.Length > 0 Then
                bytes = CC.Decompress(compresseddata)
                ' UTF-8 reads ASCII unchanged and keeps characters above 127.
                ds.ReadXml(New IO.StringReader(System.Text.Encoding.UTF8.GetString(bytes)))
            End If

            Return ds
        Catch ex As Exception

            Return Nothing
        End Try

    End Function
    Private Sub GetAmountDownloadedChanged() Handles Me.AmountDownloadedChanged
        'update progress
        tsslProgress.Text = iAmountDone & " of " & iTotalSize & " loaded."
        ' Only raised after a row is counted, so iTotalSize is at least 1 here; with 3 of 8 rows
        ' done, the bar shows CInt(37.5) = 38.
        tspbProgress.Value = CInt(100 * iAmountDone / iTotalSize)
        ' Pumps messages so the status strip repaints and a click on tsslStopload can set
        ' bStopLoading during the loop.
        Application.DoEvents()
    End Sub
    Private Sub frmSelectDownloadItemIDs_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmMainForm.Select()
        ' Disposing here means the form cannot be shown again, so callers must read frmMainForm's
        ' fields, not this form's, after it closes.
        Me.Dispose()
    End Sub

    Private Sub GetSelectedItemChanged() Handles Me.SelectedItemChanged
        'update number of selected items
        tsslNumberOfItem.Text = iSelectedItems & " items are selected."
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Fetches the preview for the list type in frmMainForm.iIsSold and the current period, then
    ''' fills one row per data row: column 0 is the item ID, column 1 the title, and column 2 a
    ''' category ID turned into its tree name. iAmountDone ends as the number of rows actually
    ''' added.
    ''' </summary>
    Private Sub LoadPreviewList()
        Dim bytedatalist As Byte() = Nothing
        Try
            tsslStopload.Visible = True
            tspbProgress.Visible = True
            ' Web service proxy timeouts are in milliseconds, so this allows 30 minutes for the
            ' call.
            ws.Timeout = 1800000
            Select Case frmMainForm.iIsSold
                Case 0
                    If iIsDownloaded = 0 Then
                        bytedatalist = ws.DownloadSellingItemsPreviewList(sToken, frmMainForm.Login.GetUserName, GetValuePeriod())
                    Else
                        bytedatalist = ws.DownloadSellingItemsPreviewListDownloaded(sToken, frmMainForm.Login.GetUserName, GetValuePeriod())
                    End If

                Case 1
                    If iIsDownloaded = 0 Then
                        bytedatalist = ws.DownloadSoldItemsPreviewList(sToken, frmMainForm.Login.GetUserName, GetValuePeriod())
                    Else
                        bytedatalist = ws.DownloadSoldItemsPreviewListDownloaded(sToken, frmMainForm.Login.GetUserName, GetValuePeriod())
                    End If

                Case 2
                    If iIsDownloaded = 0 Then
                        bytedatalist = ws.DownloadUnsoldItemsPreviewList(sToken, frmMainForm.Login.GetUserName, GetValuePeriod())
                    Else
                        bytedatalist = ws.DownloadUnsoldItemsPreviewListDownloaded(sToken, frmMainForm.Login.GetUserName, GetValuePeriod())
                    End If

            End Select
            frmWait.Hide()
            Dim ds As New DataSet
            Dim sCatTreeName As String = ""

            lvSoldList.Items.Clear()
            ' Columns are rebuilt on every load, using the remembered widths.
            AddListViewColumns()
            If Not bytedatalist Is Nothing Then
                If bytedatalist.Length > 0 Then
                    ds = UnzipBytes(bytedatalist)
                    If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then

                        Dim dt As DataTable = ds.Tables(0)
                        iTotalSize = dt.Rows.Count
                        iAmountDone = 0

                        For Each dr As DataRow In dt.Rows
                            Dim lvi As New ListViewItem(dr(0).ToString)
                            lvi.SubItems.Add(dr(1).ToString)
                            sCatTreeName = frmMainForm.GetCatTreeByCatID(dr(2).ToString)

                            lvi.SubItems.Add(sCatTreeName)
                            lvSoldList.Items.Add(lvi)
                            iAmountDone += 1
                            RaiseEvent AmountDownloadedChanged()
                            ' Checked after the row is added, so a stop request still keeps the
                            ' current row before the loop ends.
                            If bStopLoading Then
                                Exit For
                            End If
                        Next

                    End If
                Else
                    iAmountDone = 0
                End If
            Else
                iAmountDone = 0
            End If

        Catch wex As Net.WebException
            ' A network failure is reported separately from any other load failure; in both cases
            ' the status lines below still run.
            MsgBox("Internet connection unvailable! Please try it again later.", vbInformation, "Express Lister")

        Catch ex As Exception
            MsgBox("Load " & frmMainForm.sDownloadType & " item list failed.", vbInformation, "Express Lister")

        End Try
        tsslProgress.Text = iAmountDone & " items loaded in total."
        tsslStopload.Visible = False
        tspbProgress.Visible = False
    End Sub
    ''' <summary>
    ''' Any width under 100 is reset to a default: 100 for the ID column and 300 for the others. For
    ''' example, a title column dragged to 80 comes back at 300 on the next load.
    ''' </summary>
    Private Sub AddListViewColumns()
        If iColone < 100 Then
            iColone = 100
        End If
        If iColtwo < 100 Then
            iColtwo = 300
        End If
        If iColthree < 100 Then
            iColthree = 300
        End If
        lvSoldList.Columns.Clear()
        lvSoldList.Columns.Add("Item ID", iColone, HorizontalAlignment.Left)
        lvSoldList.Columns.Add("Title", iColtwo, HorizontalAlignment.Left)
        lvSoldList.Columns.Add("Category", iColthree, HorizontalAlignment.Left)
    End Sub


    Private Sub lvSoldList_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvSoldList.ColumnClick
        Try
            ' Sorts ascending by the clicked column's text, so item IDs sort as strings, for
            ' example "100" before "99".
            Dim pStr As ListViewItemComparer = New ListViewItemComparer(e.Column)
            Me.lvSoldList.ListViewItemSorter = pStr
            Me.lvSoldList.Sort()
        Catch ex As Exception

        End Try


    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        frmMainForm.bDownloadCancel = True
        Me.Close()
    End Sub

    Private Sub lvSoldList_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvSoldList.ItemChecked
        If lvSoldList.Items.Count > 0 And Not lvSoldList.CheckedItems Is Nothing Then
            tsslNumberOfItem.Text = lvSoldList.CheckedItems.Count & " items are selected."
        End If
    End Sub

    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Try
            ' The download accepts between 1 and 500 checked items; any other count only shows the
            ' message and keeps the form open.
            If lvSoldList.CheckedItems.Count > 0 And lvSoldList.CheckedItems.Count <= 500 Then
                Dim sItemList As String = ""
                For Each itm As ListViewItem In lvSoldList.CheckedItems
                    ' Each item's Text is its item ID, so three checked items give "11,22,33,"
                    ' before the trailing comma is cut off.
                    sItemList += itm.Text & ","

                Next
                sItemList = sItemList.Substring(0, sItemList.Length - 1)
                frmMainForm.sItemArray = sItemList
                frmMainForm.iSec = GetValuePeriod()
                frmMainForm.bDownloadCancel = False
                Me.Close()

            Else
                MsgBox("Invalid selections. You have to select minimum 1 item to maximum 500 items.", vbInformation, "Express Lister")
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub frmSelectDownloadItemIDs_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' While bFormload is True, setting cboDownloaded.SelectedIndex below is ignored by its
            ' handler, so that step triggers no load. The cboPeriod handler has no such guard, so
            ' setting cboPeriod.SelectedIndex does the first load.
            bFormload = True
            ' LoadPeriodBox must run first: it clears the combo, so the later SelectedIndex
            ' assignment always changes the index and raises the event that loads the list.
            LoadPeriodBox()
            sUsername = login.GetUserName
            bStopLoading = False

            Select Case frmMainForm.iIsSold
                Case 0   'iIsSold: 0- Selling, 1- Sold, 2- Unsold
                    ' Selling lists hide the period choice, but GetValuePeriod still passes the
                    ' restored period to the service.
                    cboPeriod.Visible = False
                    lblSoldSell.Text = "Selling Item List"
                    lblPeriod.Visible = False
                    picSold.Visible = False
                    picUnsold.Visible = False
                    picSelling.Visible = True
                Case 1
                    lblSoldSell.Text = "Sold Item List"
                    picSelling.Visible = False
                    picUnsold.Visible = False

                    picSold.Visible = True
                Case 2
                    lblSoldSell.Text = "Unsold Item List"
                    picSold.Visible = False
                    picSelling.Visible = False
                    picUnsold.Visible = True

            End Select

            Dim sValue As String
            cboDownloaded.SelectedIndex = 1
            If IO.File.Exists(Application.StartupPath + "\period.bin") Then
                Dim ds As New IO.StreamReader(Application.StartupPath + "\period.bin")
                sValue = ds.ReadLine
                ds.Close()
                If IsNumeric(sValue) Then

                    ' A saved index past the end falls back to 4 (30 days). For example, a saved 6
                    ' on the unsold list, which has six entries with a highest index of 5, becomes
                    ' 4.
                    If CDbl(sValue) > (cboPeriod.Items.Count - 1) Then
                        cboPeriod.SelectedIndex = 4
                    Else
                        cboPeriod.SelectedIndex = CInt(sValue)
                    End If
                Else
                    cboPeriod.SelectedIndex = 4
                End If


            Else
                cboPeriod.SelectedIndex = 4
            End If

            If lvSoldList.Items.Count > 0 And Not lvSoldList.CheckedItems Is Nothing Then
                tsslNumberOfItem.Text = lvSoldList.CheckedItems.Count & " items are selected."
            End If
            CheckBox1.Enabled = True
            btnDownload.Enabled = True
            btnCancel.Enabled = True
            cboPeriod.Enabled = True
            ' At this point the period handler has finished loading, so iAmountDone holds the
            ' number of rows loaded.
            If iAmountDone <= 0 Then
                btnDownload.Enabled = False
                MsgBox("No items found!", vbInformation, "Express Lister")

            End If
        Catch ex As Exception

        End Try
        bFormload = False

    End Sub

    ''' <summary>
    ''' Checking stops at 500 items, matching the download limit, and SelectedItemChanged updates
    ''' the count after each change; the checkbox stays disabled until the loop ends.
    ''' </summary>
    Private Sub CheckBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.Click
        CheckBox1.Enabled = False
        If CheckBox1.Checked Then
            iSelectedItems = 0

            For Each lvi As ListViewItem In lvSoldList.Items
                If iSelectedItems = 500 Then
                    MsgBox("You only can select up to 500 items at one time.", vbInformation, "Express Lister")
                    Exit For

                End If
                lvi.Checked = True
                iSelectedItems += 1
                RaiseEvent SelectedItemChanged()
            Next

        Else

            ' Unchecking counts down from the number of loaded rows, so the label reaches 0 once
            ' every loaded row is cleared.
            iSelectedItems = iAmountDone
            For Each lvi As ListViewItem In lvSoldList.Items
                lvi.Checked = False
                iSelectedItems -= 1
                RaiseEvent SelectedItemChanged()
            Next
        End If
        CheckBox1.Enabled = True
    End Sub

    Private Sub tsslStopload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsslStopload.Click
        bStopLoading = True

    End Sub

    Private Sub lvSoldList_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles lvSoldList.ColumnWidthChanged
        ' Widths are read only when all three columns exist, so indexes 1 and 2 are always in
        ' range.
        If lvSoldList.Columns.Count > 2 Then
            iColone = lvSoldList.Columns(0).Width
            iColtwo = lvSoldList.Columns(1).Width
            iColthree = lvSoldList.Columns(2).Width
        End If

    End Sub
    Private Sub LoadPeriodBox()
        cboPeriod.Items.Clear()
        cboPeriod.Items.Add("Last 24 hours")
        cboPeriod.Items.Add("Last 3 days")
        cboPeriod.Items.Add("Last 7 days")
        cboPeriod.Items.Add("Last 14 days")
        cboPeriod.Items.Add("Last 30 days")
        cboPeriod.Items.Add("Last 60 days")
        ' The unsold list offers no 90-day entry, so its highest index is 5 and GetValuePeriod's
        ' case 6 never applies to it.
        If frmMainForm.iIsSold <> 2 Then
            cboPeriod.Items.Add("Last 90 days")
        End If

    End Sub
    ''' <summary>
    ''' True only while the Shown handler runs, so the cboDownloaded handler skips its reload during
    ''' setup.
    ''' </summary>
    Dim bFormload As Boolean


    Private Sub cboDownloaded_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDownloaded.SelectedIndexChanged
        Try
            If bFormload Then
                Exit Sub
            End If
            bStopLoading = False
            CheckBox1.Enabled = False
            btnDownload.Enabled = False
            btnCancel.Enabled = False
            cboPeriod.Enabled = False
            CheckBox1.Checked = False
            cboDownloaded.Enabled = False
            ' Index 0 shows items already downloaded and index 1 shows the rest; Shown selects
            ' index 1 at start-up.
            If cboDownloaded.SelectedIndex = 0 Then
                iIsDownloaded = 1 '1 is view downloaded item
            ElseIf cboDownloaded.SelectedIndex = 1 Then
                iIsDownloaded = 0
            End If
            LoadPreviewList()
            If lvSoldList.Items.Count > 0 And Not lvSoldList.CheckedItems Is Nothing Then
                tsslNumberOfItem.Text = lvSoldList.CheckedItems.Count & " items are selected."
            End If
            CheckBox1.Enabled = True
            btnDownload.Enabled = True
            btnCancel.Enabled = True
            cboPeriod.Enabled = True

            cboDownloaded.Enabled = True

            If iAmountDone <= 0 Then
                btnDownload.Enabled = False
                MsgBox("No items found!", vbInformation, "Express Lister")

            End If
        Catch ex As Exception

        End Try

    End Sub
    Public Class ListViewItemComparer
        Implements IComparer
        ''' <summary>
        ''' Index of the subitem compared; 0 is the item ID column.
        ''' </summary>
        Private col As Integer
        Sub New()
            col = 0
        End Sub
        Sub New(ByVal column As Integer)
            col = column
        End Sub
        Public Function Compare(ByVal x As Object, _
         ByVal y As Object) As Integer Implements IComparer.Compare
            Dim returnVal As Integer = -1
            ' A culture-aware string comparison, so the order follows text rules rather than
            ' numeric value.
            returnVal = [String].Compare( _
                CType(x, ListViewItem).SubItems(col).Text, _
               CType(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function
    End Class
End Class
