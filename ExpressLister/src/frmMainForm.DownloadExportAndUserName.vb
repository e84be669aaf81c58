' Handles the main form's menu commands for downloading items, exporting the grid's items to XML
' or CSV, backing up the signed-in user's item tables, listing items from a saved XML file,
' renaming the user and signing out. Exports look up the table the grid is bound to in
' im.GetItemMan, where the user's tables end in "_" plus the name from MyLogin.GetUserName. They
' also add detail text read from Details.xml in the user's UserDat folder. Renaming must run in
' the order ChangeUN keeps: the folder is renamed first, then files and in-memory tables are
' rewritten while MyLogin.GetUserName still returns the old name, and only then is the new name
' stored. Form fields such as sItemArray, sDownloadType, bDownloadCancel and iIsSold carry choices
' from the menu handlers and dialogs into DownloadItems.
Imports ItemManagerClasses

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    'global var for now to store the parameter 

    Public Delegate Sub AddNewTreeNode(ByVal NewNode As System.Windows.Forms.TreeNode)
    Public Delegate Sub CancelDownload()
    Public Delegate Sub CancelImport()
    Public Delegate Sub CancelUpload()
    Public Delegate Sub ChangeDataSource(ByVal s As String)
    Public Delegate Sub DisposeWaitingDownloadForm()
    Public Delegate Sub DisposeWaitingImportForm()
    Public Delegate Sub DisposeWaitingUploadForm()
    Public Delegate Sub FormatScheduleStartTime(ByVal sTableToFormat As String)
    Public Delegate Sub LoadData()
    Public Delegate Sub UpdateActivity(ByVal lvItem As System.Windows.Forms.ListViewItem)
    Public Delegate Sub UpdateControl(ByVal value As Boolean)
    Public Delegate Sub UpdateDGV()
    Public Delegate Sub UpdateDGV2(ByVal obj As System.Data.DataTable)
    Public Delegate Sub UpdateHideCols()
    Public Delegate Sub UpdateImportLabel(ByVal s As String, ByVal NoOfItemsImported As Integer, ByVal TotalItems As Integer)
    Public Delegate Sub UpdateLabel(ByVal s As String)
    Public Delegate Sub UpdateUploadLabel(ByVal s As String, ByVal NoOfItemsUploaded As Integer, ByVal TotalItems As Integer)
    Public Delegate Sub UpdateUploadState(ByVal value As Boolean)

#Region "Form events"

#Region "Download Items"

    ''' <summary>
    ''' Downloads one item: the typed ID is stored in sItemArray and sDownloadType set to
    ''' "Specified" before DownloadItems runs, so both must be in place before that call.
    ''' </summary>
    Private Sub ByItemIDToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ByItemIDToolStripMenuItem.Click
        Try
            sItemArray = InputBox("Please enter item ID", "Download Item by Item ID")
            ' InputBox returns an empty string on Cancel as well as on an empty entry, so both end
            ' here without a download.
            If sItemArray = "" Then
                Exit Sub
            End If
            ' Only number-like text goes on; "abc" shows the message and no download starts.
            If IsNumeric(sItemArray) = True Then
                sDownloadType = "Specified"
                DownloadItems()
            Else
                MsgBox("Please make sure you have entered a valid item ID.", MsgBoxStyle.Information, "Express Lister")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub


    Private Sub UnsoldItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnsoldItemsToolStripMenuItem.Click
        Try


            ' The wait form stays up while the selection dialog runs and is hidden here only on
            ' cancel or error.
            My.Forms.frmWait.Show()

            ' Taken as cancelled unless frmSelectDownloadItemIDs sets bDownloadCancel to False
            ' while it is open.
            bDownloadCancel = True
            ' Set before the dialog opens, so the value is already in place while the dialog runs.
            iIsSold = 2
            My.Forms.frmSelectDownloadItemIDs.ShowDialog(Me)

            If bDownloadCancel = True Then 'cancel button is clicked
                My.Forms.frmWait.Hide()
                Exit Sub
            End If

            sDownloadType = "Unsold"
            DownloadItems()
        Catch ex As Exception
            ' Errors are not reported here; only the wait form is hidden.
            My.Forms.frmWait.Hide()

        End Try
    End Sub

#End Region

    Private Sub ReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportToolStripMenuItem.Click
        Try
            My.Forms.frmReportOptions.ShowDialog(Me)
            ' frmReportOptions hides itself to show the report; Mono then leaves its owner
            ' disabled, where Windows enables it again when the modal loop ends.
            Me.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Exports every grid item to XML; with no data source or an empty grid nothing happens and no
    ''' dialog opens.
    ''' </summary>
    Private Sub AllItemsToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllItemsToolStripMenuItem4.Click
        Dim sPath As String
        If dgOverView.DataSource Is Nothing Then
        Else
            If dgOverView.Rows.Count <= 0 Then Exit Sub
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.Filter = "All xml files (*.xml)|*.xml"
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPath = SaveFileDialog1.FileName

                ExportItemsToXML(True, sPath)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Exports only the selected rows to XML; SelectedRows counts whole selected rows, so selecting
    ''' single cells is not enough.
    ''' </summary>
    Private Sub SelectedItemsToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedItemsToolStripMenuItem4.Click
        Dim sPath As String
        If dgOverView.DataSource Is Nothing Then
        Else
            If dgOverView.Rows.Count <= 0 Then Exit Sub
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select item to export!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.Filter = "All xml files (*.xml)|*.xml"
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPath = SaveFileDialog1.FileName

                ExportItemsToXML(False, sPath)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Same steps as SelectedItemsToolStripMenuItem4_Click, for another menu entry.
    ''' </summary>
    Private Sub SelectedItemsToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedItemsToolStripMenuItem6.Click
        Dim sPath As String
        If dgOverView.DataSource Is Nothing Then
        Else
            If dgOverView.Rows.Count <= 0 Then Exit Sub
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select item to export!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.Filter = "All xml files (*.xml)|*.xml"
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPath = SaveFileDialog1.FileName

                ExportItemsToXML(False, sPath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as AllItemsToolStripMenuItem4_Click, for another menu entry.
    ''' </summary>
    Private Sub AllItemsToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllItemsToolStripMenuItem6.Click
        Dim sPath As String
        If dgOverView.DataSource Is Nothing Then
        Else
            If dgOverView.Rows.Count <= 0 Then Exit Sub
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.Filter = "All xml files (*.xml)|*.xml"
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPath = SaveFileDialog1.FileName

                ExportItemsToXML(True, sPath)
            End If
        End If
    End Sub

    ''' <summary>
    ''' CSV exports first ask for the fields in frmExportCSV; only an OK result goes on, and
    ''' ExportCSV then reads the fields ticked there.
    ''' </summary>
    Private Sub AllItemsToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllItemsToolStripMenuItem7.Click
        If My.Forms.frmExportCSV.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ExportCSV(True)
        End If
    End Sub

    ''' <summary>
    ''' Same as the other CSV menu entries, passing False so only selected rows are written.
    ''' </summary>
    Private Sub SelectedItemsToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedItemsToolStripMenuItem7.Click
        If My.Forms.frmExportCSV.ShowDialog = Windows.Forms.DialogResult.OK Then
            ExportCSV(False)
        End If
    End Sub

    Private Sub AllItemsToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllItemsToolStripMenuItem5.Click
        If My.Forms.frmExportCSV.ShowDialog = Windows.Forms.DialogResult.OK Then
            ExportCSV(True)
        End If
    End Sub

    Private Sub SelectedItemsToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedItemsToolStripMenuItem5.Click
        If My.Forms.frmExportCSV.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ExportCSV(False)
        End If
    End Sub

#Region "Export to CSV"

    ''' <summary>
    ''' Writes a header line of field names, then one line per row from GetRowsToExport, with every
    ''' value passed through CSVField so the columns follow the header order. The all flag chooses
    ''' every row or only the selected ones.
    ''' </summary>
    Public Sub ExportCSV(ByVal all As Boolean)
        Try
            If dgOverView.DataSource Is Nothing Then Exit Sub
            ' The text of the grid's DataSource is used as a table name in the item data set; if
            ' no table has that name the export stops silently.
            Dim dtSource As DataTable = im.GetItemMan.Tables(dgOverView.DataSource.ToString)
            If dtSource Is Nothing Then Exit Sub
            ' And evaluates both sides, but with all True the whole condition is False, so the
            ' selection is not checked.
            If Not all And dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("Please select item to export!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.Filter = "CSV files (*.csv)|*.csv"
            If SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            Dim sPath As String = SaveFileDialog1.FileName
            ' The check ignores case: "items.CSV" is kept and "items" becomes "items.csv".
            If Not sPath.EndsWith(".csv", StringComparison.OrdinalIgnoreCase) Then sPath = sPath & ".csv"

            ' The fields ticked in frmExportCSV, in the order of its list.
            Dim alFields As ArrayList = frmExportCSV.CheckedFields
            ' Per-user files live under UserDat and the user name in the program folder;
            ' Details.xml must exist, since ReadXml throws when the file is missing and the catch
            ' shows the message.
            Dim sUserPath As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName
            Dim dsDetails As New DataSet
            dsDetails.ReadXml(sUserPath & "\Details.xml", XmlReadMode.ReadSchema)
            Dim dsVShop As DataSet = Nothing
            ' vShop.xml is optional; without it every vShop category stays empty.
            If IO.File.Exists(sUserPath & "\vshop\vShop.xml") Then
                dsVShop = New DataSet
                dsVShop.ReadXml(sUserPath & "\vshop\vShop.xml", XmlReadMode.ReadSchema)
            End If
            ' Nothing when the data set has no such table, and postage lookups are then skipped.
            Dim dtPostage As DataTable = im.GetItemMan.Tables("tbl_ItemDetails_" & MyLogin.GetUserName)

            ' Encoding.UTF8 makes the writer put a byte order mark at the start of the file; False
            ' overwrites any existing file.
            Dim sw As New IO.StreamWriter(sPath, False, System.Text.Encoding.UTF8)
            Dim sLine As String = ""
            For Each sField As String In alFields
                If sLine <> "" Then sLine &= ","
                sLine &= CSVField(sField)
            Next
            sw.WriteLine(sLine)

            For Each dr As DataRow In GetRowsToExport(dtSource, all)
                Dim sDetail As String = DetailOf(dsDetails.Tables(0), dr("ItemID")).ToString
                Dim drFound() As DataRow
                Dim drPostage As DataRow = Nothing
                If Not dtPostage Is Nothing Then
                    ' The ItemID is put into the filter unquoted, so it is compared as a number;
                    ' only the first match is used.
                    drFound = dtPostage.Select("ItemID = " & dr("ItemID"))
                    If drFound.Length > 0 Then drPostage = drFound(0)
                End If
                Dim sVShopCat As String = ""
                If Not dsVShop Is Nothing Then
                    ' Every vShop table is searched and a later match overwrites an earlier one,
                    ' so the last table holding the item decides the category.
                    For Each dtVShop As DataTable In dsVShop.Tables
                        drFound = dtVShop.Select("ItemID = " & dr("ItemID"))
                        If drFound.Length > 0 Then sVShopCat = drFound(0)("vShopCatTree").ToString
                    Next
                End If

                sLine = ""
                For Each sField As String In alFields
                    If sLine <> "" Then sLine &= ","
                    ' GetCSVValue receives the row, its detail text, its postage row (maybe
                    ' Nothing) and its vShop category, and picks the value for this field.
                    sLine &= CSVField(GetCSVValue(sField, dr, sDetail, drPostage, sVShopCat))
                Next
                sw.WriteLine(sLine)
            Next
            sw.Close()

            MsgBox("Export complete!", MsgBoxStyle.Information, "Express Lister")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

#End Region
    ''' <summary>
    ''' A new change-password form is created each time and shown modally over this form.
    ''' </summary>
    Private Sub ChangePasswordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangePasswordToolStripMenuItem.Click
        Dim frmChangePassword As New frmChangePassword
        frmChangePassword.ShowDialog(Me)
    End Sub

#Region "Misc"


    ''' <summary>
    ''' Asks for a target file and backs up; errors thrown by BackupEntireDB end up in this message
    ''' box. EntireDatabaseToolStripMenuItem1_Click does the same.
    ''' </summary>
    Private Sub EntireDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EntireDatabaseToolStripMenuItem.Click


        Try
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.Filter = "All xml files (*.xml)|*.xml"
            Dim sPath As String = ""
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPath = SaveFileDialog1.FileName

                BackupEntireDB(sPath)

            End If

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "Backup Error")
        End Try


    End Sub


    ''' <summary>
    ''' Builds a data set named "Items" from copies of the user's tables that have an ItemID column.
    ''' The Detail column is filled in the tables of im.GetItemMan themselves before copying, so
    ''' those tables change too.
    ''' </summary>
    Public Sub BackupEntireDB(ByVal sPath As String)
        Try

            Dim dt As DataTable = Nothing
            Dim ds As New DataSet("Items")
            Dim dt2 As DataTable = Nothing
            Dim dt3 As DataTable = Nothing

            Dim DetailFile As String = System.Windows.Forms.Application.StartupPath & "\" & "UserDat" & "\" & MyLogin.GetUserName() & "\Details.xml"

            Dim dsDetails As New DataSet
            dsDetails.ReadXml(DetailFile, XmlReadMode.ReadSchema)

            For Each dt In im.GetItemMan.Tables
                ' With user "ann", "tbl_Items_ann" is kept, while "tbl_Items_bob" and
                ' "tbl_RecycleBin_ann" are skipped.
                If dt.TableName.EndsWith("_" & MyLogin.GetUserName()) And Not dt.TableName.StartsWith("tbl_RecycleBin") Then


                    If dt.Columns.Contains("ItemID") Then 'item table

                        If dt.Columns.Contains("Detail") Then

                            For Each dr As DataRow In dt.Rows

                                ' Only the first matching detail row is used, and with no match
                                ' Detail becomes "".
                                dr("Detail") = DetailOf(dsDetails.Tables(0), dr("ItemID"))

                            Next

                        End If

                        ' A copy is added because a DataTable can belong to only one DataSet, and
                        ' the original stays in im.GetItemMan.
                        dt2 = dt.Copy
                        dt2.TableName = dt.TableName
                        ds.Tables.Add(dt2)

                    End If
                End If
            Next

            ' The check ignores letter case, so "backup.XML" stays as it is.
            If Not sPath.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then sPath = sPath & ".xml"

            ' WriteSchema stores the schema with the rows, so the file can be read back with
            ' XmlReadMode.ReadSchema and keep its column types.
            ds.WriteXml(sPath, XmlWriteMode.WriteSchema)

            Dim sw As New System.IO.StreamWriter(sPath)
            ds.WriteXml(sw, XmlWriteMode.WriteSchema)
            sw.Flush()
            sw.Close()

            MsgBox("Backup complete!", MsgBoxStyle.Information, "Backup Complete")

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub EntireDatabaseToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EntireDatabaseToolStripMenuItem1.Click
        Try

            SaveFileDialog1.FileName = ""
            SaveFileDialog1.Filter = "All xml files (*.xml)|*.xml"
            Dim sPath As String = ""
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                sPath = SaveFileDialog1.FileName

                BackupEntireDB(sPath)

            End If

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "Backup Error")
        End Try
    End Sub

#End Region

#End Region

#Region "Private Subs"

    Private Sub ImageMissingItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageMissingItemsToolStripMenuItem.Click
        ShowMissingImgItem()
    End Sub

    ''' <summary>
    ''' Opens an XML file chosen by the user and lists its first table in a new frmMissingImage
    ''' window; any other tables in the file are ignored.
    ''' </summary>
    Public Sub ShowMissingImgItem()

        Try
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "All XML files(*.xml)|*.xml"


            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The dialog filter does not stop a typed name with another extension, so it is
                ' checked here, ignoring case.
                If Not OpenFileDialog1.FileName.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then
                    MsgBox("Sorry, this is not xml format file! Please try again!", MsgBoxStyle.Critical, "Express Lister")
                    Exit Sub
                End If
                Dim ds As New DataSet
                ds.ReadXml(OpenFileDialog1.FileName, XmlReadMode.ReadSchema)

                If ds.Tables.Count <= 0 Then
                    MsgBox("No data!", MsgBoxStyle.Information)
                    Exit Sub
                End If
                Dim MyFrmMissingImage As New frmMissingImage
                ' Set before ShowMissingImage runs, so the form already has the flag while it
                ' loads the table.
                MyFrmMissingImage.bSaved = True
                MyFrmMissingImage.ShowMissingImage(ds.Tables(0))


                ' Shown without waiting, so this method returns at once and several such windows
                ' can be open.
                MyFrmMissingImage.Show()


            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "Cannot read the XML file")
        End Try

    End Sub

#End Region


#Region "Change UserName"

    ''' <summary>
    ''' Steps run in a fixed order: folder, Details.xml, in-memory tables, status text, template
    ''' files, and only then the stored name. The steps before the assignment look up the old name
    ''' through MyLogin.GetUserName, so moving it earlier would break them. No step is undone if a
    ''' later one throws.
    ''' </summary>
    Public Sub ChangeUN(ByVal sNewUN As String)
        Dim sPath As String = System.Windows.Forms.Application.StartupPath
        Dim sFilePath As String = System.Windows.Forms.Application.StartupPath + "\UserDat\" + sNewUN
        ' RenameDirectory takes only the new folder name, not a full path.
        FileIO.FileSystem.RenameDirectory(sPath + "\UserDat\" + MyLogin.GetUserName(), sNewUN)
        ' Runs after the folder rename, so Details.xml is read from the folder that already has
        ' the new name.
        ChangeDescriptionFile(sNewUN, sPath)
        ChangeSysFile(sNewUN)
        ' Replace changes every occurrence of the old name in the label text.
        ToolStripStatusLabel1.Text = ToolStripStatusLabel1.Text.Replace(MyLogin.GetUserName(), sNewUN)
        ChangeItemTemplate(sNewUN, MyLogin.GetUserName(), sPath)
        ChangeEBayTemplate(sNewUN, MyLogin.GetUserName(), sPath)
        MyLogin.GetUserName = sNewUN
        ' Saved under the new name: SaveData also writes the folder tree into the user's folder,
        ' which now has the new name.
        SaveData()
        ' Unbinds the grid after the rename (Nothing: a string is no list, the grid throws on "").
        dgOverView.DataSource = Nothing


    End Sub

    ''' <summary>
    ''' Every occurrence of the old name in each table name is replaced, so with "ann" and "bob" a
    ''' table "tbl_ann" becomes "tbl_bob"; the file is then written back in place.
    ''' </summary>
    Private Sub ChangeDescriptionFile(ByVal sNewUN As String, ByVal sPath As String)
        Dim ds As New DataSet
        ds.ReadXml(sPath + "\UserDat\" + sNewUN + "\Details.xml", XmlReadMode.ReadSchema)
        Dim dt As DataTable
        For Each dt In ds.Tables
            dt.TableName = dt.TableName.Replace(MyLogin.GetUserName(), sNewUN)
        Next
        ds.WriteXml(sPath + "\UserDat\" + sNewUN + "\Details.xml", XmlWriteMode.WriteSchema)
        ds = Nothing
    End Sub

    ''' <summary>
    ''' Renames the user's tables in the shared item data set and rewrites text cells in every
    ''' table, including tables that were not renamed.
    ''' </summary>
    Private Sub ChangeSysFile(ByVal sNewUN As String)

        'Change the item database
        Dim ds As DataSet = im.GetItemMan()
        Dim dt As DataTable
        Dim i As Integer = 0
        Dim j As Integer = 0
        For Each dt In ds.Tables
            ' Only the user's own tables, whose names end in "_" and the old name, are renamed.
            If dt.TableName.EndsWith("_" & MyLogin.GetUserName()) Then
                ' Only the trailing name is cut: "tbl_Items_ann" has 13 characters, minus 3 keeps
                ' "tbl_Items_", then "bob" is added.
                dt.TableName = dt.TableName.Substring(0, dt.TableName.Length - MyLogin.GetUserName().Length) & sNewUN
            End If
            For i = 0 To dt.Rows.Count - 1
                For j = 0 To dt.Columns.Count - 1
                    ' A text cell holding the old name, such as the seller or the user's name in
                    ' tbl_Users, gets the new one. In other text cells the old user folder in paths
                    ' is replaced. For example, old "ann" and new "bob" turn "UserDat\ann\1.jpg"
                    ' into "UserDat\bob\1.jpg".
                    If TypeOf dt.Rows(i).Item(j) Is String Then
                        If CStr(dt.Rows(i).Item(j)) = MyLogin.GetUserName() Then
                            dt.Rows(i).Item(j) = sNewUN
                        Else
                            dt.Rows(i).Item(j) = CStr(dt.Rows(i).Item(j)).Replace("UserDat\" & MyLogin.GetUserName() & "\", "UserDat\" & sNewUN & "\")
                        End If
                    End If
                Next
            Next
        Next
    End Sub


    ''' <summary>
    ''' The template is rewritten under its old file name and only then renamed; if the file does
    ''' not exist nothing happens.
    ''' </summary>
    Private Sub ChangeItemTemplate(ByVal sNewUN As String, ByVal sOldUN As String, ByVal sPath As String)

        'Change the template files
        If IO.File.Exists(sPath + "\UserDat\Template_" + sOldUN + ".xml") = True Then

            Dim ds As New DataSet
            ds.ReadXml(sPath + "\UserDat\Template_" + sOldUN + ".xml", XmlReadMode.ReadSchema)
            Dim dt As DataTable
            For Each dt In ds.Tables
                dt.TableName = dt.TableName.Replace(sOldUN, sNewUN)
            Next
            ds.WriteXml(sPath + "\UserDat\Template_" + sOldUN + ".xml", XmlWriteMode.WriteSchema)
            ds = Nothing
            FileIO.FileSystem.RenameFile(sPath + "\UserDat\Template_" + sOldUN + ".xml", "Template_" + sNewUN + ".xml")
        End If
    End Sub

    ''' <summary>
    ''' Same steps as ChangeItemTemplate, for the eBayTemplate_ file.
    ''' </summary>
    Private Sub ChangeEBayTemplate(ByVal sNewUN As String, ByVal sOldUN As String, ByVal sPath As String)

        'Change the template files
        If IO.File.Exists(sPath + "\UserDat\eBayTemplate_" + sOldUN + ".xml") = True Then

            Dim ds As New DataSet
            ds.ReadXml(sPath + "\UserDat\eBayTemplate_" + sOldUN + ".xml", XmlReadMode.ReadSchema)
            Dim dt As DataTable
            For Each dt In ds.Tables
                dt.TableName = dt.TableName.Replace(sOldUN, sNewUN)
            Next
            ds.WriteXml(sPath + "\UserDat\eBayTemplate_" + sOldUN + ".xml", XmlWriteMode.WriteSchema)
            ds = Nothing
            FileIO.FileSystem.RenameFile(sPath + "\UserDat\eBayTemplate_" + sOldUN + ".xml", "eBayTemplate_" + sNewUN + ".xml")
        End If
    End Sub
#End Region

#Region "Sign Out and Close"

    ''' <summary>
    ''' Marks the connection as lost, saves the folder tree for an authorised user, then opens the
    ''' login dialog modally over this form.
    ''' </summary>
    Public Sub SignOut()
        Try

            ToolStripStatusLabel4.Text = "| Status: Disconnected"
            ToolStripStatusLabel5.Image = My.Resources.ftperror

            ' And evaluates both conditions; the tree is saved only when a name is set and the
            ' user is authorised.
            If (MyLogin.GetUserName <> "" And MyLogin.IsAuthorised = True) Then
                'Save current treeview

                Dim sSavePath As String = System.Windows.Forms.Application.StartupPath
                sSavePath = sSavePath + "\UserDat\" + MyLogin.GetUserName() + "\fs.xml"
                ' fs.xml in the user's folder stores the tree of tvItemMan.
                TreeViewDataAccess.TreeViewDataAccess.SaveTreeViewData(tvItemMan, sSavePath)

            End If

            My.Forms.frmLogin.ShowDialog(Me)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub


#End Region

End Class
