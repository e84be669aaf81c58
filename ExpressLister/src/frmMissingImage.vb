''' <summary>
''' Lists items that lack images in a list view, one row per item with title and reason, keeping the
''' item ID in the row's Tag. The user can jump to an item in the main form's grid, delete rows, or
''' export the rows to an XML file. ShowMissingImage fills the list, and double-clicking passes the
''' stored ID to ShowMissingImageItem, which searches frmMainForm.dgOverView. Saving runs through
''' SaveMissingImageData, which builds a table with CreateExportDataTable and sets bSaved only after
''' the file is written. Deleting clears bSaved, and the closing handler asks to save while it is
''' False.
''' </summary>
Public Class frmMissingImage

    ''' <summary>
    ''' True only after a successful XML export; deletions reset it, and FormClosing prompts while
    ''' it is False.
    ''' </summary>
    Public bSaved As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub frmMissingImage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim iresult As Integer
        Dim sMsg As String

        If bSaved = False Then
            sMsg = ""
            sMsg = "Do you want to save your data?"
            ' The added style values give 32 + 2 + 1 = 35, which is a question icon with Yes, No
            ' and Cancel buttons, so the branches below match those three answers.
            iresult = MsgBox(sMsg, MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel)

            If iresult = MsgBoxResult.Cancel Then
                ' Cancel keeps the form open without saving.
                e.Cancel = True
            ElseIf iresult = MsgBoxResult.Yes Then
                ' If the user cancels the save dialog or the save fails, bSaved stays False and
                ' the close is cancelled.
                SaveMissingImageData()
                If bSaved = False Then
                    e.Cancel = True
                End If
            Else
                ' Answering No lets the close go ahead and discards the list without saving.
                Me.Dispose()
            End If
        End If

    End Sub
    Public Sub ShowMissingImage(ByVal dtMissingImg As DataTable)
        Try

            Dim drMissingImage As DataRow
            Dim lvItem As ListViewItem

            ' A missing table leaves the list unchanged.
            If dtMissingImg Is Nothing Then
                Return
            End If

            For Each drMissingImage In dtMissingImg.Rows
                ' Each row becomes one list item: Title as its text, ItemID in Tag for lookups and
                ' export, and Reason as the subitem that CreateExportDataTable reads back as
                ' SubItems(1).
                lvItem = New ListViewItem(drMissingImage.Item("Title").ToString)
                lvItem.Tag = drMissingImage.Item("ItemID")
                lvItem.SubItems.Add(drMissingImage.Item("Reason"))
                Me.lvMissingImg.Items.Add(lvItem)
            Next

        Catch ex As Exception
            ' A row lacking one of these columns raises here, and rows added before it stay in the
            ' list.
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "Missing Image")
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub lvMissingImg_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvMissingImg.DoubleClick
        Dim iIndex As Integer
        If Me.lvMissingImg.SelectedIndices.Count > 0 Then
            ' Only the first selected row is used.
            iIndex = Me.lvMissingImg.SelectedIndices(0)
            ' The Tag holds the ItemID set in ShowMissingImage and is converted to String for the
            ' call.
            ShowMissingImageItem(Me.lvMissingImg.Items(iIndex).Tag)
        End If
    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim iIndex As Integer
        If Me.lvMissingImg.SelectedIndices.Count > 0 Then
            iIndex = Me.lvMissingImg.SelectedIndices(0)
            Me.lvMissingImg.Items.RemoveAt(iIndex)
            ' Any removal makes the list differ from the last saved file.
            Me.bSaved = False
        End If

        ' This runs even when nothing was selected, so an empty list always ends with Save and
        ' Delete disabled.
        If Me.lvMissingImg.Items.Count <= 0 Then
            Me.btnSave.Enabled = False
            Me.btnDelete.Enabled = False
        End If

    End Sub
    Public Sub ShowMissingImageItem(ByVal sItemID As String)
        Try

            Dim i As Integer = 0
            Dim bItemFound As Boolean = False

            ' With no data bound to the grid there is nothing to search, so it returns without a
            ' message.
            If frmMainForm.dgOverView.DataSource Is Nothing Then
                Return
            End If

            For i = 0 To frmMainForm.dgOverView.Rows.Count - 1
                ' The cell value is compared with the ID as text; the first matching row is
                ' selected and scrolled to the top, and the loop stops there.
                If sItemID = frmMainForm.dgOverView.Rows(i).Cells("ItemID").Value Then
                    frmMainForm.dgOverView.ClearSelection()
                    frmMainForm.dgOverView.Rows(i).Selected = True
                    frmMainForm.dgOverView.FirstDisplayedScrollingRowIndex = i
                    bItemFound = True
                    Exit For
                End If
            Next
            ' On no match the previous selection is cleared, so no unrelated row stays
            ' highlighted.
            If bItemFound = False Then
                frmMainForm.dgOverView.ClearSelection()
                MsgBox("Item not found!", MsgBoxStyle.Information, "Item Not Found")
            End If

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "Missing Image Item")
        End Try


    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveMissingImageData()
    End Sub
    Public Sub SaveMissingImageData()
        Try

            Dim sFileName As String
            Dim dsMissingImage As DataSet
            Dim dtExportData As DataTable
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.Filter = "All xml files (*.xml)|*.xml"
            sFileName = ""
            ' Cancelling the dialog leaves bSaved as it was, which FormClosing treats as a failed
            ' save when it was False.
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                sFileName = SaveFileDialog1.FileName

                dsMissingImage = New DataSet
                dtExportData = CreateExportDataTable()
                ' A failed build has already shown its error, so this returns without marking the
                ' data saved.
                If dtExportData Is Nothing Then
                    Return
                End If
                dsMissingImage.Tables.Add(dtExportData)
                ' WriteSchema stores the column types with the data, so ItemID reads back as an
                ' integer when the file is loaded into a DataSet.
                dsMissingImage.WriteXml(sFileName, XmlWriteMode.WriteSchema)
                ' This is set only after the write succeeds; an exception skips it and is shown in
                ' the catch.
                bSaved = True
            End If


        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information)
        End Try
    End Sub

    Public Function CreateExportDataTable() As DataTable
        Try
            Dim missingImgDataTable As DataTable
            Dim dcMissingImage As DataColumn
            Dim drExportRow As DataRow

            '-- Add columns to a DataTable.
            missingImgDataTable = New DataTable("MissingImgItems")

            dcMissingImage = New DataColumn("ItemID", Type.GetType("System.Int32"))
            missingImgDataTable.Columns.Add(dcMissingImage)

            dcMissingImage = New DataColumn("Title", Type.GetType("System.String"))
            missingImgDataTable.Columns.Add(dcMissingImage)

            dcMissingImage = New DataColumn("Reason", Type.GetType("System.String"))
            missingImgDataTable.Columns.Add(dcMissingImage)


            '-- Populate the DataTable.
            For Each lvItem As ListViewItem In Me.lvMissingImg.Items
                drExportRow = missingImgDataTable.NewRow()
                ' A Tag that cannot convert to an integer throws here, and the catch returns
                ' Nothing, so nothing is saved.
                drExportRow.Item("ItemID") = CInt(lvItem.Tag)
                drExportRow.Item("Title") = lvItem.Text
                drExportRow.Item("Reason") = lvItem.SubItems(1).Text
                missingImgDataTable.Rows.Add(drExportRow)
            Next

            Return missingImgDataTable
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information)
            Return Nothing
        End Try

    End Function

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click

    End Sub
End Class
