' Drives the add/edit item form from its buttons: moving between the two tabs, opening the
' category picker, loading the stored pictures and description of the item being edited, and
' saving. Whether a save adds or updates depends on EditMode. In add mode AddNewItemToDB must
' return 0 before the main form saves its data, refreshes its grid and selects the last row. In
' edit mode the fields are validated first, and then the change flags (cNeedToUpdateDGV,
' cAreFieldsChanged, HasDescChange) decide which ItemMan updates run. GetItemDetails builds the
' fixed-order postage array that those updates receive. Traverse2 writes tree node names to
' strWriter, which must already be open.
Partial Public Class frmAddNewItem2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Output target for Traverse2; nothing here assigns it, so it has to be opened before
    ''' Traverse2 is called.
    ''' </summary>
    Dim strWriter As System.IO.StreamWriter

    ''' <summary>
    ''' True while an existing item is edited; LoadImage loads pictures only when it is set, and
    ''' both save paths use it to pick add versus update, clearing it after an update.
    ''' </summary>
    Private EditMode As Boolean
    ''' <summary>
    ''' ID of the item under edit; LoadImage matches it against each row's ItemID, and the update
    ''' calls and GetItemDetails receive it.
    ''' </summary>
    Private ItemID_Edit As Integer
    ''' <summary>
    ''' Name of the table inside ItemMan.GetItemMan that holds the item; when that table is missing
    ''' or empty, LoadImage only resets the picture labels.
    ''' </summary>
    Private cEditTable As String
    Private IsImageLoaded As Boolean
    ''' <summary>
    ''' When True, the save paths write txtDesc through UpdateDescSingleItem; LoadImage clears it
    ''' right after filling txtDesc from Details.xml.
    ''' </summary>
    Private HasDescChange As Boolean
    Private cDescFlag As Boolean
    ''' <summary>
    ''' Either this flag or cAreFieldsChanged makes a save call UpdateSingleItem; they differ only
    ''' in whether the description update runs before or after SaveData.
    ''' </summary>
    Private cNeedToUpdateDGV As Boolean
    Private cAreFieldsChanged As Boolean
    ''' <summary>
    ''' Passed straight through to UpdateSingleItem; btnOKNew sets it True after each successful
    ''' add.
    ''' </summary>
    Private cQuickSave As Boolean
    ''' <summary>
    ''' Path of the first picture; an empty value means the slot is free, and LoadImage fills a slot
    ''' only while its name is empty and its viewer holds no bitmap.
    ''' </summary>
    Public cGetPic1FileName As String
    Public cGetPic2FileName As String
    Public cGetPic3FileName As String
    ''' <summary>
    ''' While False, LoadImage reads the description from Details.xml; LoadImage never sets it True
    ''' itself, and btnOKNew resets it to False.
    ''' </summary>
    Public cIsDescLoaded As Boolean

    ''' <summary>
    ''' Writes aNode's descendants depth-first. A leaf is written as "n" plus its name, and a parent
    ''' is written as "&lt;nName&gt;" followed by its children and its closing tag. Only the closing
    ''' tag of aNode itself is written here, so the caller writes the opening one. Example: root R
    ''' with child A that holds leaf B produces "&lt;nA&gt;nB&lt;/nA&gt;", a line break, then
    ''' "&lt;/nR&gt;" and a line break.
    ''' </summary>
    Public Sub Traverse2(ByVal aNode As TreeNode)

        For Each curNode As TreeNode In aNode.Nodes

            ' GetNodeCount(True) counts all descendants, so zero means the node is a leaf.
            If curNode.GetNodeCount(True) = 0 Then
                strWriter.Write("n" & curNode.Name)
            Else
                strWriter.Write("<" & "n" & curNode.Name & ">")
            End If

            If curNode.GetNodeCount(True) > 0 Then
                Traverse2(curNode)
            End If

        Next

        strWriter.Write("</" & "n" & aNode.Name & ">")
        strWriter.WriteLine("")

    End Sub

    ''' <summary>
    ''' Keeps frmWait showing while the category dialog runs modally, owned by this form, and hides
    ''' it once the dialog returns.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        ' Remove infinate loop when Save Profile button is clicked.
        If frmWait.Visible = False Then
            frmWait.Visible = True
        End If

        Me.Select()
        frmCatV2.ShowDialog(Me)

        If frmWait.Visible = True Then
            frmWait.Visible = False
        End If

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' Moves to the second tab; btnBack returns to the first.
        tabMyTabs.SelectTab(1)

    End Sub

    ''' <summary>
    ''' Restores the picture slots and description for the item in cEditTable. A missing table or a
    ''' table with no rows only shows the "add" label and hides the delete label for each slot with
    ''' no file name. Otherwise the description is loaded, and in edit mode the first row whose
    ''' ItemID matches fills the empty picture slots.
    ''' </summary>
    Public Sub LoadImage()

        Try

            Dim UploadFile As String
            Dim DefaultFile As String

            DefaultFile = System.Windows.Forms.Application.StartupPath
            UploadFile = System.Windows.Forms.Application.StartupPath

            Dim row As DataRow

            ' Looking up an absent table name yields Nothing, which the next check handles.
            Dim tbl As DataTable = frmMainForm.ItemMan.GetItemMan.Tables(cEditTable)

            If tbl Is Nothing Then
                If cGetPic1FileName = "" Then
                    lblPic1.Visible = True
                    lblDelPic1.Visible = False
                End If
                If cGetPic2FileName = "" Then
                    lblPic2.Visible = True
                    lblDelPic2.Visible = False
                End If
                If cGetPic3FileName = "" Then
                    lblPic3.Visible = True
                    lblDelPic3.Visible = False
                End If
                Exit Sub
            Else

                If tbl.Rows.Count <= 0 Then
                    If cGetPic1FileName = "" Then
                        lblPic1.Visible = True
                        lblDelPic1.Visible = False
                    End If
                    If cGetPic2FileName = "" Then
                        lblPic2.Visible = True
                        lblDelPic2.Visible = False
                    End If
                    If cGetPic3FileName = "" Then
                        lblPic3.Visible = True
                        lblDelPic3.Visible = False
                    End If
                    Exit Sub
                Else
                    ' Load Item Details Description*****
                    If cIsDescLoaded = False Then
                        ' Descriptions are kept per user under UserDat in the startup folder. The
                        ' schema is read from the file, and only its first table is searched; the
                        ' first row whose ItemID matches fills txtDesc.
                        Dim strFileName As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                        Dim dsData As New DataSet()
                        dsData.ReadXml(strFileName, XmlReadMode.ReadSchema)
                        Dim DetailsDT As DataTable
                        DetailsDT = dsData.Tables(0)
                        Dim CustomerRow As DataRow

                        For Each CustomerRow In DetailsDT.Rows
                            If CStr(CustomerRow("ItemID")) = ItemID_Edit Then
                                txtDesc.Text = (CustomerRow("Detail"))
                                ' Clearing the flag after setting txtDesc means a later save skips
                                ' UpdateDescSingleItem unless the flag is set again afterwards.
                                HasDescChange = False
                                Exit For
                            End If
                        Next

                        dsData = Nothing
                    End If
                    ' End Load Item Details Description*****

                    If EditMode = True Then
                        For Each row In tbl.Rows
                            If CStr(row("ItemID")) = CStr(ItemID_Edit) Then

                                ' Load First Image
                                If BitmapViewer1.Bitmap.IsEmpty And cGetPic1FileName.Length <= 0 Then
                                    ' A slot is filled only when its viewer is empty and no file
                                    ' name is recorded, so a picture already chosen is kept. A
                                    ' stored path of five characters or fewer counts as no picture
                                    ' and shows the add label.
                                    If CStr(row.Item("PicData1")).Length > 5 Then
                                        ' The 120x90 thumbnail and the file name are taken only if
                                        ' the file exists, so a path missing on disk leaves the
                                        ' labels unchanged. The 500x375 copy in the "b" viewer
                                        ' comes from PicData1b and is loaded independently of that
                                        ' check.
                                        If System.IO.File.Exists(row.Item("PicData1")) = True Then
                                            BitmapViewer1.Bitmap.LoadThumbnail(row.Item("PicData1"), 120, 90)
                                            cGetPic1FileName = row.Item("PicData1")
                                            lblDelPic1.Visible = True
                                            lblPic1.Visible = False
                                        End If
                                        If System.IO.File.Exists(row.Item("PicData1b")) = True Then
                                            BitmapViewer1b.Bitmap.LoadThumbnail(row.Item("PicData1b"), 500, 375)
                                        End If
                                    Else
                                        lblPic1.Visible = True
                                        lblDelPic1.Visible = False
                                    End If
                                End If

                                ' Load Second Image
                                If BitmapViewer2.Bitmap.IsEmpty And cGetPic2FileName.Length <= 0 Then
                                    ' Same rules as the first slot, applied to PicData2 and
                                    ' PicData2b.
                                    If CStr(row.Item("PicData2")).Length > 5 Then
                                        If System.IO.File.Exists(row.Item("PicData2")) = True Then
                                            BitmapViewer2.Bitmap.LoadThumbnail(row.Item("PicData2"), 120, 90)
                                            cGetPic2FileName = row.Item("PicData2")
                                            lblDelPic2.Visible = True
                                            lblPic2.Visible = False
                                        End If
                                        If System.IO.File.Exists(row.Item("PicData2b")) = True Then
                                            BitmapViewer2b.Bitmap.LoadThumbnail(row.Item("PicData2b"), 500, 375)
                                        End If

                                    Else
                                        lblPic2.Visible = True
                                        lblDelPic2.Visible = False
                                    End If
                                End If

                                ' Load Third Image
                                If BitmapViewer3.Bitmap.IsEmpty And cGetPic3FileName.Length <= 0 Then
                                    ' Same rules again for PicData3 and PicData3b.
                                    If CStr(row.Item("PicData3")).Length > 5 Then
                                        If System.IO.File.Exists(row.Item("PicData3")) = True Then
                                            BitmapViewer3.Bitmap.LoadThumbnail(row.Item("PicData3"), 120, 90)
                                            cGetPic3FileName = row.Item("PicData3")
                                            lblDelPic3.Visible = True
                                            lblPic3.Visible = False
                                        End If
                                        If System.IO.File.Exists(row.Item("PicData3b")) = True Then
                                            BitmapViewer3b.Bitmap.LoadThumbnail(row.Item("PicData3b"), 500, 375)
                                        End If

                                    Else
                                        lblPic3.Visible = True
                                        lblDelPic3.Visible = False
                                    End If
                                End If

                                ' Only the first matching row is used.
                                Exit For

                            End If
                        Next
                    End If
                End If

            End If
        Catch ex As Exception
            ' Any failure, for example an unreadable Details.xml, is shown as a message and skips
            ' the remaining loading steps.
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Activates the main form and closes this one without saving anything.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Try

            frmMainForm.Select()
            Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Same as btnCancel, for the second tab.
    ''' </summary>
    Private Sub btnCancel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel2.Click

        Try

            frmMainForm.Select()
            Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        tabMyTabs.SelectTab(0)

    End Sub

    ''' <summary>
    ''' Saves the new item and keeps the form open for another entry; in edit mode it only shows and
    ''' hides frmWait. A zero result from AddNewItemToDB means success, after which the main grid is
    ''' saved, refreshed and its last row selected, and the form is cleared and reinitialised.
    ''' </summary>
    Private Sub btnOKNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOKNew.Click
        Try
            Dim rw As Integer

            ' Remove infinate loop when Save Profile button is clicked.
            If frmWait.Visible = False Then
                frmWait.Visible = True
            End If

            If EditMode = False Then

                If AddNewItemToDB() = 0 Then
                    frmWait.Visible = False
                    tabMyTabs.SelectTab(0)
                    EditMode = False

                    frmMainForm.SaveData()

                    ' The grid is refreshed using the string form of its current DataSource.
                    frmMainForm.RefreshDataGridView(frmMainForm.dgOverView.DataSource.ToString())

                    ' Hide Columns that are used only to Map the ListView table.

                    frmMainForm.HideColsMappedTable()
                    ClearFormData()
                    frmMainForm.dgOverView.ClearSelection()
                    ' The last grid row is selected on the assumption that the new item was
                    ' appended there. With an empty grid rw is -1, the indexer throws, and the
                    ' Catch shows the message.
                    rw = frmMainForm.dgOverView.Rows.Count - 1
                    frmMainForm.dgOverView.Rows(rw).Selected = True

                    ' cQuickSave and IsImageLoaded are set both before and after InitData, so they
                    ' end as True and False whatever InitData does with them.
                    cQuickSave = True
                    IsImageLoaded = False
                    InitData()
                    IsImageLoaded = False
                    HasDescChange = False
                    cDescFlag = False
                    cNeedToUpdateDGV = False
                    cAreFieldsChanged = False
                    cQuickSave = True
                    cIsDescLoaded = False

                End If
            End If

            ' Reached on every path that does not throw, including a failed add.
            If frmWait.Visible = True Then
                frmWait.Visible = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Validates and updates the item under edit without closing the form. It returns False when
    ''' validation fails or an exception is caught, since the Catch has no Return and a Boolean
    ''' function then yields False. It returns True once the updates have run.
    ''' </summary>
    Public Function SaveInlineItem() As Boolean

        Try

            Dim cVal As Integer
            Dim cCatNum As String

            ChangeForeColor()

            cCatNum = ""

            ' With no category selected, the general checks run. Otherwise the category number
            ' decides whether the classified-ad rules apply. ErrMsg receives the result whether or
            ' not it is zero.
            If cbxCat.SelectedIndex < 0 Then
                cVal = CheckRequirements()
            Else
                cCatNum = GetCatNum(cbxCat.Text)
                If CheckClassified(cCatNum) = True Then
                    cVal = CheckRequirementsForClassifiedAds()
                Else
                    cVal = CheckRequirements()
                End If
            End If

            ErrMsg(cVal)

            If cVal <> 0 Then
                Return False
            End If

            If cVal = 0 Then

                ' Needs at least one selected row in dgOverView; with none, the indexer throws and
                ' the function returns False through the Catch.
                Dim foundRows As DataGridViewRow = frmMainForm.dgOverView.SelectedRows(0)

                ' Save current Dgv row index
                Dim OldRowIndex As Integer

                OldRowIndex = foundRows.Index

                ' The ItemID from CreateItem is overwritten so the update targets the edited item.
                ' The grid row to update comes from frmMainForm.EditRowIndex, not from
                ' OldRowIndex.
                Dim itm = CreateItem()
                itm.ItemID = ItemID_Edit

                Dim mgr = frmMainForm.ItemMan

                ' There are three branches. With cNeedToUpdateDGV, the item and then the
                ' description are updated before SaveData. With cAreFieldsChanged, SaveData runs
                ' before the description update. With neither, only the description can be written
                ' and SaveData is not called.
                If cNeedToUpdateDGV = True Then

                    Dim cItemDetails() As String
                    ' Load Dimensions and Postage
                    cItemDetails = GetItemDetails(ItemID_Edit)

                    ' Listing Untill Sold Tick
                    Dim cListTillSold As Boolean = False

                    ' cListTillSold simply mirrors the radio button for UpdateSingleItem.
                    If rdoListTillSold.Checked = True Then
                        cListTillSold = True
                    Else
                        cListTillSold = False
                    End If

                    mgr.UpdateSingleItem(itm, frmMainForm.EditRowIndex, cEditTable, frmMainForm.Login, cQuickSave, cItemDetails, cListTillSold)

                    If HasDescChange = True Then
                        mgr.UpdateDescSingleItem(ItemID_Edit, txtDesc.Text, frmMainForm.Login)
                    End If

                    frmMainForm.SaveData()

                ElseIf cAreFieldsChanged = True Then
                    Dim cItemDetails() As String

                    cItemDetails = GetItemDetails(ItemID_Edit)
                    ' Listing Untill Sold Tick
                    Dim cListTillSold As Boolean = False

                    If rdoListTillSold.Checked = True Then
                        cListTillSold = True
                    Else
                        cListTillSold = False
                    End If

                    mgr.UpdateSingleItem(itm, frmMainForm.EditRowIndex, cEditTable, frmMainForm.Login, cQuickSave, cItemDetails, cListTillSold)

                    frmMainForm.SaveData()

                    If HasDescChange = True Then
                        mgr.UpdateDescSingleItem(ItemID_Edit, txtDesc.Text, frmMainForm.Login)
                    End If

                Else
                    If HasDescChange = True Then
                        mgr.UpdateDescSingleItem(ItemID_Edit, txtDesc.Text, frmMainForm.Login)
                    End If
                End If

                ' After this, LoadImage skips pictures and btnOKNew and SaveWorks take the add
                ' path until EditMode is set True again.
                EditMode = False

                ' The modified date is refreshed and the row colour reset to white only when some
                ' change flag is set. The colour uses the row index captured before the update.
                If cNeedToUpdateDGV = True Or HasDescChange = True Or cAreFieldsChanged = True Then
                    ' Update the Date Modified column in the DGV
                    frmMainForm.FormatDGVDateModified(ItemID_Edit, cEditTable, frmMainForm.EditRowIndex)

                    ' Update the DGV by selecting previous selected row index
                    frmMainForm.dgOverView.Rows(OldRowIndex).DefaultCellStyle.BackColor = Color.White

                End If

            End If

            Return True

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Function

    ''' <summary>
    ''' Performs the finishing save. In add mode a zero result from AddNewItemToDB saves and
    ''' refreshes the main grid, selects its last row, clears the form and closes it; any other
    ''' result leaves the form open with its data. In edit mode it applies the same validation and
    ''' update rules as SaveInlineItem, then clears and closes the form; a failed validation leaves
    ''' it open.
    ''' </summary>
    Public Sub SaveWorks()

        Try
            Dim rw As Integer

            ' Remove infinate loop when Save Profile button is clicked.
            If frmWait.Visible = False Then
                frmWait.Visible = True
            End If

            If EditMode = False Then

                If AddNewItemToDB() = 0 Then
                    EditMode = False

                    frmMainForm.SaveData()

                    frmMainForm.RefreshDataGridView(frmMainForm.dgOverView.DataSource.ToString())

                    ' Hide Columns that are used only to Map the ListView table.

                    frmMainForm.HideColsMappedTable()
                    frmMainForm.dgOverView.ClearSelection()
                    ' As in btnOKNew, the last grid row is taken to be the new item.
                    rw = frmMainForm.dgOverView.Rows.Count - 1
                    frmMainForm.dgOverView.Rows(rw).Selected = True

                    ClearFormData()
                    frmMainForm.Select()
                    ' The form closes only after a successful add; its FormClosing disposes it once
                    ' the dialog has ended, so the caller must not use it afterwards.
                    Me.Close()
                End If

            Else

                ' save the item's details.

                ChangeForeColor()

                Dim cVal As Integer
                Dim cCatNum As String

                cCatNum = ""

                ' Same category-dependent validation as SaveInlineItem.
                If cbxCat.SelectedIndex < 0 Then
                    cVal = CheckRequirements()
                Else
                    cCatNum = GetCatNum(cbxCat.Text)
                    If CheckClassified(cCatNum) = True Then
                        cVal = CheckRequirementsForClassifiedAds()
                    Else
                        cVal = CheckRequirements()
                    End If
                End If

                ErrMsg(cVal)

                If cVal = 0 Then

                    ' Needs a selected grid row; with none, the exception is shown and the form
                    ' stays open.
                    Dim foundRows As DataGridViewRow = frmMainForm.dgOverView.SelectedRows(0)

                    ' Save current Dgv row index
                    Dim OldRowIndex As Integer

                    OldRowIndex = foundRows.Index

                    Dim itm = CreateItem()
                    itm.ItemID = ItemID_Edit

                    Dim mgr = frmMainForm.ItemMan

                    ' Same three-way choice and ordering as SaveInlineItem. The order in which
                    ' cListTillSold and cItemDetails are built in the second branch does not
                    ' change the result.
                    If cNeedToUpdateDGV = True Then

                        Dim cItemDetails() As String
                        ' Load Dimensions and Postage
                        cItemDetails = GetItemDetails(ItemID_Edit)

                        ' Listing Untill Sold Tick
                        Dim cListTillSold As Boolean = False

                        If rdoListTillSold.Checked = True Then
                            cListTillSold = True
                        Else
                            cListTillSold = False
                        End If

                        mgr.UpdateSingleItem(itm, frmMainForm.EditRowIndex, cEditTable, frmMainForm.Login, cQuickSave, cItemDetails, cListTillSold)

                        If HasDescChange = True Then
                            mgr.UpdateDescSingleItem(ItemID_Edit, txtDesc.Text, frmMainForm.Login)
                        End If

                        frmMainForm.SaveData()

                    ElseIf cAreFieldsChanged = True Then

                        ' Listing Untill Sold Tick
                        Dim cListTillSold As Boolean = False

                        If rdoListTillSold.Checked = True Then
                            cListTillSold = True
                        Else
                            cListTillSold = False
                        End If

                        Dim cItemDetails() As String
                        ' Load Dimensions and Postage
                        cItemDetails = GetItemDetails(ItemID_Edit)

                        mgr.UpdateSingleItem(itm, frmMainForm.EditRowIndex, cEditTable, frmMainForm.Login, cQuickSave, cItemDetails, cListTillSold)
                        frmMainForm.SaveData()

                        If HasDescChange = True Then
                            mgr.UpdateDescSingleItem(ItemID_Edit, txtDesc.Text, frmMainForm.Login)
                        End If

                    Else
                        If HasDescChange = True Then
                            mgr.UpdateDescSingleItem(ItemID_Edit, txtDesc.Text, frmMainForm.Login)
                        End If
                    End If

                    EditMode = False

                    ' Date-modified refresh and row colour reset only happen when a change flag is
                    ' set.
                    If cNeedToUpdateDGV = True Or HasDescChange = True Or cAreFieldsChanged = True Then
                        ' Update the Date Modified column in the DGV
                        frmMainForm.FormatDGVDateModified(ItemID_Edit, cEditTable, frmMainForm.EditRowIndex)

                        ' Update the DGV by selecting previous selected row index
                        frmMainForm.dgOverView.Rows(OldRowIndex).DefaultCellStyle.BackColor = Color.White

                    End If

                    ClearFormData()
                    frmMainForm.Select()
                    ' frmWait is hidden before Close; the Hide call below covers the paths that
                    ' did not close.
                    frmWait.Visible = False
                    Me.Close()

                End If

            End If
            ' Close does not end the method, so this runs on every non-exception path, including
            ' after the form has closed. The spell checker is disposed only when it is visible.
            frmWait.Hide()
            If frmSpellChecker.Visible = True Then
                frmSpellChecker.Dispose()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the 17-value postage record: item ID, weight, length, height, width, APRegular Y/N
    ''' and cost, APExpress Y/N and cost, then eight per-location costs. Which values are live
    ''' depends on cboPostageType.SelectedIndex. Indexes 0, 1, 4 and 5 give all zeros with both
    ''' flags "N". Index 2 takes the location costs from text boxes, and index 3 takes weight,
    ''' dimensions and flags. Any other index, including -1 with nothing selected, returns an empty
    ''' array.
    ''' </summary>
    Public Function GetItemDetails(ByVal strItemID As String) As String()

        Dim ReturnValue1 As List(Of String) = New List(Of String)
        Dim cbo As Integer

        cbo = cboPostageType.SelectedIndex

        ' Note useThisWeight info is stored in the Dimensions table.
        If cbo = 0 Or cbo = 1 Or cbo = 4 Or cbo = 5 Then
            ReturnValue1.Add(strItemID)
            ReturnValue1.Add("0")           'Weight
            ReturnValue1.Add("0")           'Length
            ReturnValue1.Add("0")           'Height
            ReturnValue1.Add("0")           'Width
            ReturnValue1.Add("N")           'APRegular
            ReturnValue1.Add("0")           'APRegular cost
            ReturnValue1.Add("N")           'APExpress
            ReturnValue1.Add("0")           'APExpress cost
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            Return ReturnValue1.ToArray
        ElseIf cbo = 2 Then
            ReturnValue1.Add(strItemID)
            ReturnValue1.Add("0")           'Weight
            ReturnValue1.Add("0")           'Length
            ReturnValue1.Add("0")           'Height
            ReturnValue1.Add("0")           'Width
            ReturnValue1.Add("N")           'APRegular
            ReturnValue1.Add("0")           'APRegular cost
            ReturnValue1.Add("N")           'APExpress
            ReturnValue1.Add("0")           'APExpress cost

            ' The location costs are taken in the order ACT, VIC, NSW, QLD, WA, NT, SA, TAS, and
            ' that order sets their positions in the array. An empty box gives "0", and any other
            ' text is passed through unchecked.
            If txtPostByLocACT.Text.Length > 0 Then
                ReturnValue1.Add(txtPostByLocACT.Text)           'Postage cost By location
            Else
                ReturnValue1.Add("0")           'Postage cost By location
            End If

            If txtPostByLocVIC.Text.Length > 0 Then
                ReturnValue1.Add(txtPostByLocVIC.Text)           'Postage cost By location
            Else
                ReturnValue1.Add("0")           'Postage cost By location
            End If

            If txtPostByLocNSW.Text.Length > 0 Then
                ReturnValue1.Add(txtPostByLocNSW.Text)           'Postage cost By location
            Else
                ReturnValue1.Add("0")           'Postage cost By location
            End If

            If txtPostByLocQLD.Text.Length > 0 Then
                ReturnValue1.Add(txtPostByLocQLD.Text)           'Postage cost By location
            Else
                ReturnValue1.Add("0")           'Postage cost By location
            End If

            If txtPostByLocWA.Text.Length > 0 Then
                ReturnValue1.Add(txtPostByLocWA.Text)           'Postage cost By location
            Else
                ReturnValue1.Add("0")           'Postage cost By location
            End If

            If txtPostByLocNT.Text.Length > 0 Then
                ReturnValue1.Add(txtPostByLocNT.Text)           'Postage cost By location
            Else
                ReturnValue1.Add("0")           'Postage cost By location
            End If

            If txtPostByLocSA.Text.Length > 0 Then
                ReturnValue1.Add(txtPostByLocSA.Text)           'Postage cost By location
            Else
                ReturnValue1.Add("0")           'Postage cost By location
            End If

            If txtPostByLocTAS.Text.Length > 0 Then
                ReturnValue1.Add(txtPostByLocTAS.Text)           'Postage cost By location
            Else
                ReturnValue1.Add("0")           'Postage cost By location
            End If

            Return ReturnValue1.ToArray
        ElseIf cbo = 3 Then
            ReturnValue1.Add(strItemID)
            'Uses a dropdown list control in grams.
            Dim val1 As Integer = 0

            ' Maps the list index to grams: 0 gives 250, 1 gives 500, and each index n from 2 to
            ' 21 gives (n-1)*1000, so index 5 gives 4000. With no selection or an index beyond 21,
            ' val1 stays 0.
            Select Case cboWeight.SelectedIndex
                Case 0
                    val1 = 250
                Case 1
                    val1 = 500
                Case 2
                    val1 = 1000
                Case 3
                    val1 = 2000
                Case 4
                    val1 = 3000
                Case 5
                    val1 = 4000
                Case 6
                    val1 = 5000
                Case 7
                    val1 = 6000
                Case 8
                    val1 = 7000
                Case 9
                    val1 = 8000
                Case 10
                    val1 = 9000
                Case 11
                    val1 = 10000
                Case 12
                    val1 = 11000
                Case 13
                    val1 = 12000
                Case 14
                    val1 = 13000
                Case 15
                    val1 = 14000
                Case 16
                    val1 = 15000
                Case 17
                    val1 = 16000
                Case 18
                    val1 = 17000
                Case 19
                    val1 = 18000
                Case 20
                    val1 = 19000
                Case 21
                    val1 = 20000
            End Select

            ReturnValue1.Add(CStr(val1))            'Weight
            ' Dimensions are copied as typed, and an empty box gives "0".
            If txtLength.Text.Length > 0 Then
                ReturnValue1.Add(txtLength.Text)            'Length
            Else
                ReturnValue1.Add("0")            'Length
            End If

            If txtHeight.Text.Length > 0 Then
                ReturnValue1.Add(txtHeight.Text)            'Height
            Else
                ReturnValue1.Add("0")            'Height
            End If

            If txtWidth.Text.Length > 0 Then
                ReturnValue1.Add(txtWidth.Text)            'Width
            Else
                ReturnValue1.Add("0")            'Width
            End If

            ' Check boxes become "Y" or "N", while both Australia Post costs stay "0" in this
            ' mode.
            If chkAPRegular.Checked = True Then
                ReturnValue1.Add("Y")           'APRegular
            Else
                ReturnValue1.Add("N")           'APRegular
            End If

            ReturnValue1.Add("0")           'APRegular cost

            If chkAPExpress.Checked = True Then
                ReturnValue1.Add("Y")           'APExpress
            Else
                ReturnValue1.Add("N")           'APExpress
            End If

            ReturnValue1.Add("0")           'APExpress cost
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            ReturnValue1.Add("0")           'Postage cost By location
            Return ReturnValue1.ToArray
        End If

        Return ReturnValue1.ToArray

    End Function

    ''' <summary>
    ''' SaveWorks already reports its own errors; anything else that escapes is dropped silently by
    ''' the empty Catch.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click

        Try

            SaveWorks()

        Catch ex As Exception
        End Try

    End Sub

End Class
