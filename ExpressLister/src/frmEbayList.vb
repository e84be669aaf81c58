Imports System.Xml
Imports System.Threading

Public Class frmEbayList
    Private dsMap As DataSet
    Private iSelectedEbayCatID As Integer
    Private iSelectedTorvivioCatID As Integer
    Private sSelectedEbayTree As String
    Private sSelectedTorvivioTree As String
    Private iEbayCats As ArrayList
    Private iUserNum As Integer
    Private sUserName As Login
    ' for writing to DB
    Private WithEvents frmWaitingMap As Form
    Private lblStatus As Label = New Label
    Private thdMapping As Thread

    Private itemMan As ItemManager
    Public iEIDSize, iETreeSize, iOIDSize, iOTreeSize, iDoneSize As Integer
    Private iInvalidCounter As Integer
    Private iCounter As Integer
    Private iUnMappedItem As Integer  'store number of items which are not mapped
    Private iCounterUnfoundEbayCat As Integer
    Private IsWritingToFile As Boolean = False  ' check if the system is writing to DB

    ''' <summary>
    ''' These properties are typed Object, and their setters convert by late binding. A value that
    ''' does not convert to the field's type throws InvalidCastException.
    ''' </summary>
    Public Property UserLoginName() As Object
        Get
            Return sUserName
        End Get
        Set(ByVal value As Object)
            sUserName = value
        End Set
    End Property

    Public Property SelectedEbayID() As Object
        Get
            Return iSelectedEbayCatID
        End Get
        Set(ByVal value As Object)
            iSelectedEbayCatID = value
        End Set
    End Property

    Public Property SelectedTorvivioID() As Object
        Get
            Return iSelectedTorvivioCatID
        End Get
        Set(ByVal value As Object)
            iSelectedTorvivioCatID = value
        End Set
    End Property

    Public Property SelectedEbayCatTree() As Object
        Get
            Return sSelectedEbayTree
        End Get
        Set(ByVal value As Object)
            sSelectedEbayTree = value
        End Set
    End Property

    Public Property SelectedTorvivioCatTree() As Object
        Get
            Return sSelectedTorvivioTree
        End Get
        Set(ByVal value As Object)
            sSelectedTorvivioTree = value
        End Set
    End Property

    Public Property MapItemManager() As Object
        Get
            Return itemMan
        End Get
        Set(ByVal value As Object)
            itemMan = value
        End Set
    End Property

    ' close the waiting form for mapping
    Public Sub CloseWaitingForm()
        frmWaitingMap.Dispose()
    End Sub

    ''' <summary>
    ''' Uploads the whole UserCat.xml text under iUserNum. Nothing is sent if the file is missing,
    ''' and errors are ignored.
    ''' </summary>
    Private Sub SaveUserMapping()
        Try
            Dim ws As New TorviVioWS_Stage.EL2
            If (System.IO.File.Exists(Application.StartupPath + "\UserCat.xml")) Then
                Dim sr As System.IO.StreamReader
                Dim sFileData As String
                sr = System.IO.File.OpenText(Application.StartupPath + "\UserCat.xml")
                Try
                    sFileData = sr.ReadToEnd
                    ws.SaveUserCat(iUserNum, sFileData)
                Finally
                    sr.Close()
                End Try
            End If
            ' The grid is unbound even when the upload is skipped.
            Me.dgvMapList.DataSource = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ' Current operations: None
    ' Future operations: None
    ' Event raised: when the user clicks close button on the screen
    ' Value returned: None
    Private Sub frmEbayList_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Focus returns to the main form and the shared wait form is hidden, whichever way this
        ' form closes.
        frmMainForm.Select()
        frmWait.Hide()
        Me.Dispose()
    End Sub

    Private Sub frmEbayList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Current operations: - Initialize variables
        '                     - Get user mapped items from webservice
        '                     - Detect empty folder or used eBay categories
        '                     - Highlight invalid matched categories
        ' Future operations: eBay will let users pick different categories so there can be more than one match
        '                    instead of ignoring those items the items need to be load into datagridview
        Dim nodList As XmlNode
        Dim nodes As XmlNodeList
        Dim sEbayCatID As String
        Dim iEID, iCountCats As Integer    'Number of different cats
        Dim inoodItems As Integer   'Actual number of items

        Try

            If (System.IO.File.Exists(Application.StartupPath + "\EbayMapItems.xml")) Then

                iCounter = 0
                inoodItems = 0

                Dim oEbayProcessor As New EbayCatProcessor
                Dim ws As New TorviVioWS_Stage.EL2
                Dim DocM As XmlDocument

                ' iUserNum is set only here, when EbayMapItems.xml exists. SaveUserMapping later
                ' sends the mapping under this number.
                iUserNum = ws.GetUserNumByID(sUserName.GetUserName)

                iEbayCats = New ArrayList()

                DocM = New XmlDocument()

                DocM.Load(Application.StartupPath + "\EbayMapItems.xml")
                nodes = DocM.SelectNodes("/Root/EbayItems")
                sEbayCatID = ""

                ' Loop Every Ebay UserID
                For Each nodList In nodes

                    ' The first child is the item ID, the second the eBay category ID and the
                    ' third the buyer email. Nodes with an empty item ID are skipped and not
                    ' counted as items.
                    If Not (nodList.ChildNodes(0).InnerText = "") Then                    ' 자식이 있다면 
                        sEbayCatID = nodList.ChildNodes(1).InnerText                     ' eBay ID 확인하기
                        ' A non-numeric category ID still counts as an item but is left out of the
                        ' category list sent to UsedEbayCat.
                        If IsNumeric(sEbayCatID) Then
                            iEID = sEbayCatID                                                ' Ebay 제품번호 확인
                            ' IndexOf compares the boxed Integers by value, so each category ID is
                            ' added once.
                            If iEbayCats.IndexOf(iEID) = -1 Then                         ' 중복 되지 않도록 한다. 
                                iEbayCats.Add(iEID)                                          ' Ebay 번호 추가
                            End If
                        End If
                        inoodItems += 1
                    End If

                Next

                dsMap = New DataSet

                ' A negative count means the lookup failed. catMap.xml is then not read, and dsMap
                ' has no table for the binding below.
                iCountCats = oEbayProcessor.UsedEbayCat(iUserNum, iEbayCats)

                If (iCountCats >= 0) Then
                    Dim sMapFilePath As String = Application.StartupPath + "\catMap.xml"
                    Me.dsMap.ReadXml(sMapFilePath)
                Else
                    MsgBox("Failed to load categories.", vbInformation, "Express Lister")
                End If

                frmWait.Hide()

                ' The named columns are added before binding so that Sort and HighLight can find
                ' "EbayCatTree" and "CorrectMatch", and so the saved widths apply.
                FormatDgv()
                Me.dgvMapList.DataSource = dsMap.Tables(0)
                Me.dgvMapList.Sort(Me.dgvMapList.Columns("EbayCatTree"), System.ComponentModel.ListSortDirection.Ascending)

                ' HighLight must run before the check below, because it sets iInvalidCounter and
                ' iCounterUnfoundEbayCat.
                HighLight()
                ' There is one row per distinct eBay category. MapCat reuses this count in its
                ' summary.
                iCounter = Me.dgvMapList.Rows.Count
                Dim sMsgStatusBar = inoodItems & " items found? " & Chr(13) & Chr(10) & "A total of " & iCounter & " different eBay categories " & "have been found in the items you just imported."
                ' If items were imported but no categories are listed, the "See why?" link is
                ' shown. If no items were found at all, only the warning text is shown. In both
                ' cases Edit and Confirm are disabled.
                If (iCounter <= 0) Then
                    Dim bOrderFound1 As Boolean
                    bOrderFound1 = (inoodItems <= 0)
                    If (bOrderFound1) Then
                        tsslResult.Text = "Imported items NOT found!"
                        tsslLink.Visible = False
                    Else
                        tsslResult.Text = sMsgStatusBar
                        tsslLink.Visible = True
                    End If
                    btnEdit.Enabled = False
                    btnMap.Enabled = False
                Else
                    tsslResult.Text = sMsgStatusBar
                    tsslLink.Visible = False
                End If

            Else
                btnEdit.Enabled = False
                btnMap.Enabled = False
            End If

            ' The wait form is also hidden when EbayMapItems.xml is missing, because the branch
            ' above does not run then.
            frmWait.Hide()

            If iInvalidCounter > 0 Then
                MsgBox("Detected " & iInvalidCounter & " incorrect matched categories, please edit each incorrect category and choose the correct match.")
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Adds an "ApplyToItems" button column after the existing columns.
    ''' </summary>
    Public Sub AddHyperlinkColumn()
        Dim buttonColumn As DataGridViewRow

        Try
            Dim btnApply As DataGridViewButtonColumn = New DataGridViewButtonColumn()

            ' Set the name and header text for the button column.
            btnApply.Name = "ApplyToItems"
            btnApply.HeaderText = "Apply to Items"

            ' Add the button column to the DataGridView.
            dgvMapList.Columns.Add(btnApply)

            For Each buttonColumn In dgvMapList.Rows
                Dim btnSingleColumn As DataGridViewButtonCell = buttonColumn.Cells.Item("ApplyToItems")
            Next

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "Express Lister")
        End Try

    End Sub

    Private Sub HighLight()
        ' Current operations: Highlight invalid matched categories
        ' Future operations: None
        Dim drvNext As DataGridViewRow
        ' The counters are reset on each call because SelectionChanged calls this method
        ' repeatedly.
        iInvalidCounter = 0      'Initialize the variable to track incorrect matched items
        iCounterUnfoundEbayCat = 0
        For Each drvNext In Me.dgvMapList.Rows
            ' "Incorrect" rows are colored red, and rows with an empty CorrectMatch are colored
            ' gray. Only rows with an empty CorrectMatch count as unfound categories.
            If drvNext.Cells("CorrectMatch").Value.Equals("Incorrect") Then
                drvNext.DefaultCellStyle.BackColor = Color.FromArgb(242, 109, 79)
                iInvalidCounter += 1
            End If
            ' Highlight in gray the eBay categories not found in the TorviVio database.
            If (drvNext.Cells("CorrectMatch").Value = "") Then
                drvNext.DefaultCellStyle.ForeColor = Color.Gray
                drvNext.DefaultCellStyle.BackColor = Color.LightGray
                iCounterUnfoundEbayCat += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' Selects the first row whose eBay ID equals iSelectedEbayCatID and scrolls it to the top of
    ''' the grid.
    ''' </summary>
    Private Sub SelectRow()
        Dim drvNext As DataGridViewRow

        For Each drvNext In Me.dgvMapList.Rows
            If drvNext.Cells("EbayCatID").Value = Me.iSelectedEbayCatID Then
                drvNext.Selected = True
                Me.dgvMapList.FirstDisplayedScrollingRowIndex = drvNext.Index
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the five text columns in a fixed order. Other code reads cells by index on the
    ''' assumption that 0 is the eBay ID, 1 the eBay tree, 2 the TorviVio ID and 3 the TorviVio tree.
    ''' </summary>
    Private Sub FormatDgv()
        Dim iSreenWidth As Integer
        Dim tcol1 As DataGridViewTextBoxColumn
        Dim tcol2 As DataGridViewTextBoxColumn
        Dim tcol3 As DataGridViewTextBoxColumn
        Dim tcol4 As DataGridViewTextBoxColumn
        Dim tcol5 As DataGridViewTextBoxColumn

        iSreenWidth = Me.dgvMapList.Width

        ' if it is first time to load, set the default column widths
        If iEIDSize = 0 And iETreeSize = 0 And iOIDSize = 0 And iOTreeSize = 0 And iDoneSize = 0 Then
            ' Default widths are fractions of the grid width. For a 692-pixel grid the widths are
            ' 46, 173, 46, 173 and 77, since each result is rounded to an Integer. They are used
            ' only while all five stored widths are zero.
            iEIDSize = iSreenWidth * 1 / 15
            iETreeSize = iSreenWidth * 1 / 4
            iOIDSize = iSreenWidth * 1 / 15
            iOTreeSize = iSreenWidth * 1 / 4
            iDoneSize = iSreenWidth * 1 / 9
        End If

        ' Nothing unbinds the grid (a string is no list: the grid throws on "").
        Me.dgvMapList.DataSource = Nothing

        ' eBay ID
        tcol1 = New DataGridViewTextBoxColumn()

        tcol1.DataPropertyName = "EbayCatID"
        tcol1.Name = "EbayCatID"
        tcol1.HeaderText = "eBay ID"
        tcol1.Width = iEIDSize

        ' eBay Category
        tcol2 = New DataGridViewTextBoxColumn()
        tcol2.DataPropertyName = "EbayCatTree"
        tcol2.Name = "EbayCatTree"
        tcol2.HeaderText = "eBay Category"
        tcol2.Width = iETreeSize

        ' TorviVio ID
        tcol3 = New DataGridViewTextBoxColumn()
        tcol3.DataPropertyName = "TorvivioCatID"
        tcol3.Name = "TorvivioCatID"
        tcol3.HeaderText = "TorviVio ID"
        tcol3.Width = iOIDSize

        ' TorviVio Category
        tcol4 = New DataGridViewTextBoxColumn()
        tcol4.DataPropertyName = "TorvivioCatTree"
        tcol4.Name = "TorvivioCatTree"
        tcol4.HeaderText = "TorviVio Category"
        tcol4.Width = iOTreeSize

        ' Correct match
        tcol5 = New DataGridViewTextBoxColumn()
        tcol5.DataPropertyName = "CorrectMatch"
        tcol5.Name = "CorrectMatch"
        tcol5.HeaderText = "Correct Match"
        tcol5.Width = iDoneSize


        Me.dgvMapList.Columns.Add(tcol1)
        Me.dgvMapList.Columns.Add(tcol2)
        Me.dgvMapList.Columns.Add(tcol3)
        Me.dgvMapList.Columns.Add(tcol4)
        Me.dgvMapList.Columns.Add(tcol5)
    End Sub

    Private Sub dgvMapList_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvMapList.MouseDoubleClick
        ' Current operations: Open Form2 to choose new matched category if the user double click eBay category
        '                     but if there is no internal eBay category (Internal eBay category only happens when
        '                     the system cannot find the eBay category from eBay website)
        '                     then the user cannot match TorviVio category to the internal eBay category.
        '                     Internal eBay category has 0 in eBay category ID, No.3
        ' Future operations: None
        Dim hti As DataGridView.HitTestInfo = dgvMapList.HitTest(e.X, e.Y)
        Dim sMsg As String

        If hti.ColumnIndex <> -1 And hti.RowIndex <> -1 Then
            ' Cell 3 is the TorviVio category tree. A row without a tree is an unmatched internal
            ' category, so the picker is not opened for it.
            If (Me.dgvMapList.Rows(hti.RowIndex).Cells(3).Value <> "") Then
                frmWait.Show()
                ' The selected row's values are stored in fields that the Selected* properties
                ' expose, before the picker opens modally with this form as its owner.
                iSelectedEbayCatID = Me.dgvMapList.Rows(hti.RowIndex).Cells(0).Value
                iSelectedTorvivioCatID = Me.dgvMapList.Rows(hti.RowIndex).Cells(2).Value
                sSelectedEbayTree = Me.dgvMapList.Rows(hti.RowIndex).Cells(1).Value
                sSelectedTorvivioTree = Me.dgvMapList.Rows(hti.RowIndex).Cells(3).Value
                frmTorvivioCat.ShowDialog(Me)
            Else
                ' A double-click on a full-row-select grid has already selected the clicked row,
                ' so SelectedRows(0) is that row.
                sMsg = "eBay category " & Me.dgvMapList.SelectedRows(0).Cells(0).Value & " is not found."
                MsgBox(sMsg, vbInformation, "Express Lister")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Re-highlighting here recolors the rows and recounts them after RefreshDGVCell changes a
    ''' match.
    ''' </summary>
    Private Sub dgvMapList_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvMapList.SelectionChanged
        ' Current operations: Highlights every invalid matched category
        ' Future operations: None
        ' if the user corrected one or more items, the system rehighlights every invalid matched category
        HighLight()
    End Sub

    ''' <summary>
    ''' Writes the chosen TorviVio category into the selected row and marks it "Done". That clears
    ''' its "Incorrect" state for CheckValidCats and HighLight.
    ''' </summary>
    Public Sub RefreshDGVCell(ByVal OZCat As Integer, ByVal OZCatTree As String)
        ' Current operations: change TorviVio category ID and tree to the user's choice.
        '                     Highlight the user's choice to show the availability
        '                     When the user re-choose the category change the selected row's TorviVio category Tree
        ' Future operations: None

        Try
            Dim dcObj As DataGridViewCell
            Dim dr As DataGridViewRow = Me.dgvMapList.SelectedRows(0)
            If Not dr Is Nothing Then

                ' Looking up a cell by column name ignores case, so these names reach the
                ' TorvivioCat* columns.
                dcObj = dr.Cells("TorviVioCatID")
                dcObj.Value = OZCat

                dcObj = dr.Cells("TorviVioCatTree")
                dcObj.Value = OZCatTree

                dcObj = dr.Cells("CorrectMatch")
                dcObj.Value = "Done"

                dr.DefaultCellStyle.BackColor = Color.White
            End If

        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, "Express Lister")
        End Try
    End Sub

    Public Sub MapCat()
        Dim nodList As XmlNode
        Dim nodes As XmlNodeList
        Dim docElement As XmlElement
        Dim sMapFilePath, strFilePath As String
        Dim catMapDs As DataSet
        Dim catMapTable, itemsTable As DataTable
        Dim dr As DataRow
        Dim profileRow As DataRow
        Dim sDBSuccess As String
        Dim oDoc As XmlDocument
        Dim thdMapping As Thread

        Try
            strFilePath = Application.StartupPath + "\EbayMapItems.xml"
            sMapFilePath = Application.StartupPath + "\catMap.xml"

            oDoc = New XmlDocument()

            oDoc.Load(strFilePath)

            nodes = oDoc.SelectNodes("/Root/EbayItems")
            docElement = oDoc.DocumentElement

            catMapDs = New DataSet
            catMapDs.ReadXml(sMapFilePath)
            catMapTable = catMapDs.Tables(0)

            Dim inoodval As String = ""
            Dim buyerEmail As String = ""
            Dim iEID As String = ""
            Dim iOZCatID As String = ""
            Dim iOZCatTree As String = ""

            Dim mapItemMan As ItemManager = itemMan
            Dim matchFound As Boolean = False
            Dim nodesToRemove As New ArrayList()

            iUnMappedItem = 0   'Initialize unmapped items
            ' While this is True, frmWaitingMap_FormClosing cancels every close of the waiting
            ' dialog. It is set back to False before the thread is stopped, in both the normal and
            ' the error path.
            IsWritingToFile = True

            ' The waiting dialog runs on its own thread because ShowDialog blocks its caller until
            ' the dialog closes, and this loop has to keep running meanwhile.
            thdMapping = New Thread(AddressOf MappingWaitingForm)
            thdMapping.Start()

            ' Loop Every OZ Selling ID  
            For Each nodList In nodes
                inoodval = nodList.ChildNodes(0).InnerText
                iEID = nodList.ChildNodes(1).InnerText
                buyerEmail = nodList.ChildNodes(2).InnerText

                If (inoodval.Length <= 0) Then

                Else
                    ' The third child node names the table in the item manager's DataSet that
                    ' holds this item. If no table has that name, the item is neither mapped nor
                    ' counted as unmapped.
                    itemsTable = mapItemMan.GetItemMan.Tables(buyerEmail)

                    matchFound = False

                    If Not itemsTable Is Nothing Then

                        For Each dr In catMapTable.Rows
                            ' (2010/07/30) Add LIMIT (correct match = done)
                            If (dr.Item("EbayCatID").ToString.Equals(iEID) And dr.Item("CorrectMatch").ToString.ToLower.Equals("done")) Then
                                iOZCatID = dr.Item("TorvivioCatID")
                                ' The stored tree is prefixed with its ID. For example, ID 123
                                ' with tree "Books > Fiction" becomes "123-->Books > Fiction".
                                iOZCatTree = dr.Item("TorvivioCatID") & "-->" & dr.Item("TorvivioCatTree")

                                For Each profileRow In itemsTable.Rows
                                    If profileRow.Item("ItemID") = inoodval Then
                                        profileRow.Item("CatID") = iOZCatID
                                        profileRow.Item("CatTree") = iOZCatTree
                                        ' check item valid in WS
                                        mapItemMan.CheckItemValid(inoodval, sUserName)
                                        Exit For
                                    End If
                                Next
                                matchFound = True
                                Exit For
                            Else
                                matchFound = False
                            End If
                        Next
                        If (Not matchFound) Then     'No eBay category found in catMap.xml
                            iUnMappedItem += 1       'store number of items which are not mapped
                        End If
                    End If

                    ' Every node with a non-empty item ID is removed from the document whether or
                    ' not it was matched, so a later run does not process it again. Nodes with an
                    ' empty item ID stay in the file.
                    nodesToRemove.Add(nodList)
                End If
            Next
            For Each nodList In nodesToRemove
                docElement.RemoveChild(nodList)
            Next
            oDoc.Save(strFilePath)

            IsWritingToFile = False
            Try
                Try
                    ' The waiting form is closed on its own thread (CloseWaitingForm); aborting that
                    ' thread inside its window's calls can leave the display locked.
                    CloseMappingWaitingForm(thdMapping)
                Catch exc As ThreadAbortException
                Catch exc As Exception

                Finally
                    thdMapping.Join()
                End Try
            Catch exc As ThreadAbortException
            Catch exc As Exception

            End Try

            ' iCounter and iCounterUnfoundEbayCat come from the last Load and HighLight. For
            ' example, 12 listed categories with 3 gray (not found) rows reports 9.
            sDBSuccess = "Match Complete." + vbCrLf + "A total of " & iCounter - iCounterUnfoundEbayCat & " different eBay categories were successfully matched." & vbCrLf
            If iUnMappedItem > 0 Then
                sDBSuccess += "You will need to edit items that could not be matched."
                MsgBox(sDBSuccess, vbInformation, "Express Lister")
            Else
                MsgBox(sDBSuccess, vbInformation, "Express Lister")
            End If
        Catch ex As Exception
            Try
                Try
                    IsWritingToFile = False
                    CloseMappingWaitingForm(thdMapping)
                Catch exc As ThreadAbortException
                Catch exc As Exception

                Finally
                    thdMapping.Join()
                End Try
            Catch exc As ThreadAbortException
            Catch exc As Exception
            End Try
            MsgBox("Matching eBay categories is failed.", vbInformation, "Express Lister")
        End Try
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        ' Current operations: Open Form2, Choose Torvivio Category
        ' Future operations: None

        If dgvMapList.SelectedRows.Count > 0 Then
            frmWait.Show()
            iSelectedEbayCatID = Me.dgvMapList.SelectedRows(0).Cells(0).Value
            iSelectedTorvivioCatID = Me.dgvMapList.SelectedRows(0).Cells(2).Value
            sSelectedEbayTree = Me.dgvMapList.SelectedRows(0).Cells(1).Value
            sSelectedTorvivioTree = Me.dgvMapList.SelectedRows(0).Cells(3).Value

            frmTorvivioCat.ShowDialog(Me)

        Else
            frmWait.Hide()
            MsgBox("There is no eBay category selected from the list.", vbInformation, "Express Lister")
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Current operations: Close the form
        ' Future operations: None
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any "Incorrect" row returns early, without saving or closing. An empty grid still saves the
    ''' user mapping and closes the form.
    ''' </summary>
    Private Sub btnMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMap.Click
        ' Current operations: Ignore every invalid match and map TorviVio category ID and categort tree
        '                     to database (see stored procedure IM_Update_Item_Cat_OZ_eBay)
        '                     The category ID and tree is stored in a XMl file.
        ' Future operations: None

        If (dgvMapList.Rows.Count > 0) Then
            If CheckValidCats() Then     'If there is no incorrect result found
                ' The form will take time to process in WS with mapping cat.xml with eBayMap
                MapCat()                 ' - start mapping process and produce a wait screen
            Else
                MsgBox("You have invalid category matches, please edit before proceeding match.", vbInformation, "Express Lister")
                Return
            End If
        Else
            MsgBox("There is no matched categories detected.", vbInformation, "Express Lister")
        End If
        SaveUserMapping()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False at the first row marked "Incorrect". Rows with an empty CorrectMatch do not
    ''' block the match.
    ''' </summary>
    Private Function CheckValidCats() As Boolean
        ' Current operations: Check each item if the item contains invalid matched category in XML file
        ' Future operations: None
        Dim drvNext As DataGridViewRow
        For Each drvNext In Me.dgvMapList.Rows
            If drvNext.Cells("CorrectMatch").Value = "Incorrect" Then
                Return False
            End If
        Next
        Return True
    End Function

    Delegate Sub DisposeMappingForm()
    Delegate Sub RefreshDGV()

    ''' <summary>
    ''' Closes the waiting form that MappingWaitingForm shows on thdWaiting, once it is up, on that
    ''' thread; the thread then ends. The waiting form disabled this form while it was up and,
    ''' ended by Dispose, does not enable it again (Mono); a disabled form cannot be closed.
    ''' </summary>
    Private Sub CloseMappingWaitingForm(ByVal thdWaiting As Thread)
        Do While (frmWaitingMap Is Nothing OrElse Not frmWaitingMap.IsHandleCreated) And thdWaiting.IsAlive
            Thread.Sleep(50)
        Loop
        If thdWaiting.IsAlive Then
            frmWaitingMap.Invoke(New DisposeMappingForm(AddressOf CloseWaitingForm))
        End If
        thdWaiting.Join()
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs on the mapping thread. ShowDialog keeps this thread busy until the dialog closes.
    ''' </summary>
    Sub MappingWaitingForm()

        Try
            frmWaitingMap = New Form
            Dim WaitingForm As ProgressBar = New ProgressBar

            ' Label to update
            lblStatus = New Label
            lblStatus.Text = "Mapping categories... Please wait"

            ' Display of the dialogue
            frmWaitingMap.Width = 300
            frmWaitingMap.Height = 150
            frmWaitingMap.StartPosition = FormStartPosition.CenterScreen
            frmWaitingMap.TopMost = True
            frmWaitingMap.Cursor = Cursors.WaitCursor
            frmWaitingMap.Text = "Mapping categories... Please wait"
            frmWaitingMap.MinimizeBox = False
            frmWaitingMap.MaximizeBox = False

            frmWaitingMap.Controls.Add(Me.lblStatus)
            frmWaitingMap.Controls.Add(WaitingForm)
            lblStatus.Top = frmWaitingMap.Top + 20
            lblStatus.Left = frmWaitingMap.Left + 10
            lblStatus.Width = 270
            WaitingForm.Width = 270
            WaitingForm.Top = lblStatus.Top + lblStatus.Height
            WaitingForm.Left = frmWaitingMap.Left + 10

            WaitingForm.Value = 10
            WaitingForm.Style = ProgressBarStyle.Marquee

            AddHandler frmWaitingMap.FormClosing, AddressOf Me.frmWaitingMap_FormClosing

            If Not (frmWaitingMap.Visible) Then
                frmWaitingMap.ShowDialog()
            End If

        Catch ex As Exception
        End Try

    End Sub

    ' Cancel system closing for WaitingForm to avoid not to have DISPOSED object
    Private Sub frmWaitingMap_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles frmWaitingMap.FormClosing


        Try
            ' The close is refused only while mapping is writing. Afterwards the dialog can close
            ' normally.
            If (IsWritingToFile = True) Then
                e.Cancel = True
            End If
        Catch ex As ThreadAbortException
        Catch ex As Exception
        Finally
        End Try
    End Sub

    Private Sub tsslLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsslLink.Click
        ' Opens the help page in the browser. Any failure to start the browser is ignored.
        Try
            System.Diagnostics.Process.Start("c:\program files\internet explorer\iexplore.exe", "http://www.lister-help.example/content/0012005/help/Lister/FAQ2.aspx#10")
        Catch ex As Exception
        End Try
    End Sub

    ' Column width
    Private Sub dgvMapList_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvMapList.ColumnWidthChanged
        ' Widths are read by position 0 to 4, which depends on the column order in FormatDgv.
        ' FormatDgv then reuses them instead of recalculating the defaults.
        Me.iEIDSize = dgvMapList.Columns(0).Width
        Me.iETreeSize = dgvMapList.Columns(1).Width
        Me.iOIDSize = dgvMapList.Columns(2).Width
        Me.iOTreeSize = dgvMapList.Columns(3).Width
        Me.iDoneSize = dgvMapList.Columns(4).Width
    End Sub

End Class
