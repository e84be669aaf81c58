''' <summary>
''' Searches the logged-in user's item tables in frmMainForm.ItemMan and that user's Details.xml for
''' text from a Quick Find or Quick Replace tab, steps through the hits on the main form and can
''' rewrite them. A click turns the tab's boxes into SearchOption and two match flags. IndexItem,
''' run only while found is False, fills stkTables with "ItemID,TableName" strings, and each
''' StartSearching call pops one and highlights it. Both tabs share this state, and the find box and
''' option box handlers clear the hits so the next click re-indexes. btnReplace_Click shows a hit,
''' then hands it to StartReplacing on the next click.
''' </summary>
Public Class frmSearch

    ''' <summary>
    ''' Field-set code from 0 to 14, written by CheckSearchOption or CheckSearchOption2 and switched
    ''' on by IndexItem and StartReplacing. Both tabs write this one field, so the code in use is
    ''' the one computed by the last button that ran.
    ''' </summary>
    Private SearchOption As Integer
    ''' <summary>
    ''' Pending hits as "ItemID,TableName" strings. IndexItem pushes them without clearing, and
    ''' StartSearching pops one per call. An empty stack means either no search has run or every hit
    ''' has been shown; found tells the two apart.
    ''' </summary>
    Private stkTables As New Stack
    ''' <summary>
    ''' Set to True by IndexItem when at least one hit was pushed. While True, the click handlers
    ''' skip re-indexing and keep popping from stkTables. StartSearching clears it after reporting
    ''' the end, and every change handler clears it so the next click searches afresh.
    ''' </summary>
    Private found As Boolean
    ''' <summary>
    ''' Replace tab state. False means the next Replace click only shows a hit. True means the hit
    ''' in LastFoundItem is on screen and the next Replace click rewrites it. The Replace-tab change
    ''' handlers set it back to False.
    ''' </summary>
    Private ReadyToReplace As Boolean
    ''' <summary>
    ''' The "ItemID,TableName" entry StartSearching showed most recently. StartReplacing splits it
    ''' to find the row to rewrite, so it must describe the row the user is looking at when Replace
    ''' is armed.
    ''' </summary>
    Private LastFoundItem As String
    ''' <summary>
    ''' Shared by both tabs. CheckCase copies in the Quick Find box and CheckCase2 the Replace box,
    ''' just before each search. IndexItem and the history duplicate checks read this field, not the
    ''' checkboxes.
    ''' </summary>
    Private IsCaseSensitive As Boolean
    ''' <summary>
    ''' When True, a field counts as a hit only if the whole field equals the search text
    ''' (String.Compare returns 0), not when it merely contains it. For example, "Red" then matches
    ''' a Title of "red" without case sensitivity, but not "Red shoe".
    ''' </summary>
    Private IsMatchWord As Boolean

    ''' <summary>
    ''' Resets the shared search state and fills the dropdowns from the history lists kept on
    ''' frmMainForm. Both find boxes get LastSearches and the replace box gets LastReplace.
    ''' </summary>
    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        found = False
        ReadyToReplace = False
        IsCaseSensitive = False
        IsMatchWord = False
        ' 3 is the code CheckSearchOption yields for Title plus SubTitle, the two boxes this
        ' method checks at its end. Every search click recomputes it from the boxes anyway.
        SearchOption = 3
        cbxFindWhat.Items.Clear()
        cbxFindWhat.SelectAll()
        ' The ArrayList is frmMainForm's own object, not a copy, so entries the click handlers add
        ' later are kept on the main form after this dialog closes.
        Dim LastSearches As ArrayList = frmMainForm.LastSearches
        ' Both find dropdowns receive LastSearches in the same order. The click handlers rely on
        ' this when they use a LastSearches index as the dropdown's SelectedIndex.
        For i As Integer = 0 To LastSearches.Count - 1
            cbxFindWhat.Items.Add(LastSearches.Item(i))
            cbxRepFindWhat.Items.Add(LastSearches.Item(i))
        Next
        Dim lastReplaces As ArrayList = frmMainForm.LastReplace
        For i As Integer = 0 To lastReplaces.Count - 1
            cbxReplace.Items.Add(lastReplaces.Item(i))
        Next
        cbxFindWhat.Select()
        ' If these boxes start unchecked, checking them raises chkTitle_CheckedChanged and
        ' chkSubTitle_CheckedChanged. Those only clear stkTables and found, which are already
        ' empty here.
        chkTitle.Checked = True
        chkSubTitle.Checked = True
    End Sub

#Region "Quick Find Tab"
    ''' <summary>
    ''' Shows one hit per call. With hits pending, it pops the top entry, loads that table into
    ''' frmMainForm's grid, and marks the table's tree node, container item and grid row in
    ''' LightSalmon after resetting earlier marks. With the stack empty, it reports either the end
    ''' of the hits or that nothing matched. Repeated calls therefore walk the hits in the order
    ''' IndexItem scanned them.
    ''' </summary>
    Public Sub StartSearching(ByVal sSearch As String, ByVal iSearchOption As Integer)
        Try
            ' Empty stack: if found is still True, hits existed and have all been shown, so the
            ' round ends. If found is False, the IndexItem run the handlers made just before this
            ' call pushed nothing.
            If stkTables.Count <= 0 Then
                If found = True Then
                    IndexItem(sSearch, iSearchOption)
                    MsgBox("The application has finished the search for '" & sSearch & "'", MsgBoxStyle.Information)
                    ' With found False, the next click on either tab clears stkTables and runs
                    ' IndexItem from scratch.
                    found = False
                Else
                    ' Shown when found is False and the stack is empty. On the click handlers'
                    ' path, that means the fresh IndexItem run matched no row.
                    MsgBox("Couldn't find '" & sSearch & "'", MsgBoxStyle.Information)
                End If
            Else
                Dim row As DataGridViewRow
                ' Peek and Pop return the same top entry. It is kept in LastFoundItem so that a
                ' later Replace click rewrites exactly the row shown here.
                LastFoundItem = CType(stkTables.Peek, String)
                Dim PeekItem As String = CType(stkTables.Pop, String)
                ' tmp(0) is the ItemID and tmp(1) is the table name IndexItem stored after the
                ' comma. For description hits, that text came from ItemMan.FindItem rather than
                ' from the scanned table.
                Dim tmp() As String = PeekItem.Split(",")
                ' The grid must hold the hit's table before the row loop below can find the ItemID
                ' in it. HideColsMappedTable follows each refresh here, as it does in
                ' StartReplacing.
                frmMainForm.RefreshDataGridView(tmp(1))
                frmMainForm.HideColsMappedTable()
                ' Earlier marks are cleared first, so only the current hit is highlighted in the
                ' grid, the tree and the container list.
                frmMainForm.dgOverView.ClearSelection()
                For Each row In frmMainForm.dgOverView.Rows
                    row.DefaultCellStyle.BackColor = Color.White
                Next
                ClearTreeNodeBackColor(frmMainForm.tvItemMan.Nodes)
                Dim indx As Integer = 0
                ' The table name picks the tree node to mark, tested in this order. A name
                ' containing tbl_OA marks the first root node. One containing Table marks the node
                ' tagged with the text from index 5 up to the first underscore. One containing
                ' tbl_ImportedItems marks the node tagged with the whole name. A name passing an
                ' earlier test never reaches a later one.
                If tmp(1).Contains("tbl_OA") Then
                    frmMainForm.tvItemMan.Nodes(0).BackColor = Color.LightGray
                    frmMainForm.tvItemMan.Nodes(0).BackColor = Color.LightSalmon
                ElseIf tmp(1).Contains("Table") Then
                    ' Worked example: for a name "Table12_u", IndexOf gives 7 and Substring(5, 2)
                    ' gives the tag "12". With no underscore, IndexOf returns -1, the negative
                    ' length throws, and the Catch below shows the message before any grid row is
                    ' marked.
                    indx = tmp(1).IndexOf("_")
                    Dim ResultNode As TreeNode = frmMainForm.GetNodeByTag(frmMainForm.tvItemMan.Nodes, tmp(1).Substring(5, indx - 5))
                    ' When GetNodeByTag returns no node, no tree node is marked, but the container
                    ' item and grid row below are still processed.
                    If Not ResultNode Is Nothing Then
                        ResultNode.BackColor = Color.LightGray
                        ResultNode.BackColor = Color.LightSalmon
                    End If
                ElseIf tmp(1).Contains("tbl_ImportedItems") Then
                    Dim ResultNode As TreeNode = frmMainForm.GetNodeByTag(frmMainForm.tvItemMan.Nodes, tmp(1))
                    If Not ResultNode Is Nothing Then
                        ResultNode.BackColor = Color.LightGray
                        ResultNode.BackColor = Color.LightSalmon
                    End If
                End If
                ' Container items are marked by position, not by name. Names containing
                ' tbl_UploadList_, tbl_UploadedList_ and tbl_RecycleBin_ mark items 0, 1 and 2.
                ' The three tests are separate Ifs, so a name containing several of these texts
                ' marks several items.
                ClearItemContainerBackColor()
                If tmp(1).Contains("tbl_UploadList_") Then
                    Dim oSelectedItem As ListViewItem
                    ' Items(0) needs lvItemContainer to hold at least one item. With fewer items,
                    ' the indexer throws and the Catch reports it.
                    oSelectedItem = frmMainForm.lvItemContainer.Items(0)
                    oSelectedItem.BackColor = Color.LightGray
                    ' Only the tbl_UploadList_ case also calls frmMainForm.ShowUploadList; the
                    ' other two cases only colour their item.
                    frmMainForm.ShowUploadList()
                    oSelectedItem.BackColor = Color.LightSalmon
                End If
                If tmp(1).Contains("tbl_UploadedList_") Then
                    Dim oSelectedItem As ListViewItem
                    oSelectedItem = frmMainForm.lvItemContainer.Items(1)
                    oSelectedItem.BackColor = Color.LightGray
                    oSelectedItem.BackColor = Color.LightSalmon
                End If
                If tmp(1).Contains("tbl_RecycleBin_") Then
                    Dim oSelectedItem As ListViewItem
                    oSelectedItem = frmMainForm.lvItemContainer.Items(2)
                    oSelectedItem.BackColor = Color.LightGray
                    oSelectedItem.BackColor = Color.LightSalmon
                End If
                Dim iRowIndex As Integer = 0
                ' Linear scan of the refreshed grid, comparing each row's ItemID cell with tmp(0).
                ' The first equal row is coloured and scrolled to, and the method returns, so when
                ' an ItemID occurs twice in one table only the first row is shown. If no row
                ' matches, no row is marked and no message appears.
                For iRowIndex = 0 To frmMainForm.dgOverView.Rows.Count - 1
                    If tmp(0) = frmMainForm.dgOverView.Rows(iRowIndex).Cells("ItemID").Value Then
                        frmMainForm.dgOverView.Rows(iRowIndex).DefaultCellStyle.BackColor = Color.LightSalmon
                        ' FirstDisplayedScrollingRowIndex scrolls the grid so the hit is the top
                        ' visible row.
                        frmMainForm.dgOverView.FirstDisplayedScrollingRowIndex = iRowIndex
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            ' The entry was popped before any step that can throw. So after a failure here (a bad
            ' table name, a missing tree position or container item), the next click moves on to
            ' the following hit rather than retrying this one.
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Returns a new ArrayList with the Tag of each non-Nothing node directly in tnc, in collection
    ''' order.
    ''' </summary>
    Public Function FindTreeNodeTable(ByVal tnc As TreeNodeCollection) As ArrayList
        Dim tCol As New ArrayList
        Dim tn As TreeNode
        For Each tn In tnc
            If Not tn Is Nothing Then
                tCol.Add(tn.Tag)
                FindTreeNodeTable(tn.Nodes)
            End If
        Next
        Return tCol
    End Function
    ''' <summary>
    ''' Depth-first walk that sets every node at every level back to White. It is called before a
    ''' new hit is marked, so only one node stays highlighted.
    ''' </summary>
    Public Sub ClearTreeNodeBackColor(ByVal tnc As TreeNodeCollection)
        Dim tn As TreeNode
        For Each tn In tnc
            tn.BackColor = Color.White
            ClearTreeNodeBackColor(tn.Nodes)
        Next
    End Sub
    ''' <summary>
    ''' Resets each item in frmMainForm.lvItemContainer to White, removing the container mark
    ''' StartSearching sets.
    ''' </summary>
    Public Sub ClearItemContainerBackColor()
        Dim oItem As ListViewItem
        For Each oItem In _
            frmMainForm.lvItemContainer.Items
            oItem.BackColor = Color.White
        Next
    End Sub
    ''' <summary>
    ''' Clears the grid selection and resets each row's background to White. Only the Quick Find
    ''' click calls it; on the Replace tab, StartSearching's own row reset clears the marks once a
    ''' hit is shown.
    ''' </summary>
    Public Sub ClearItemBGColorOnDataGrid()
        Dim row As DataGridViewRow
        frmMainForm.dgOverView.ClearSelection()
        For Each row In frmMainForm.dgOverView.Rows
            row.DefaultCellStyle.BackColor = Color.White
        Next
    End Sub
    ''' <summary>
    ''' Find Next on the Quick Find tab. It reads the tab's options, clears old marks, records the
    ''' text in the shared history, indexes when no hit list is pending, then shows one hit. Clicks
    ''' with unchanged text and options reuse stkTables, because found stays True until
    ''' StartSearching ends the round or a change handler clears it.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        ' An empty find box ends the click before any option, history or search state changes.
        If cbxFindWhat.Text.Length <= 0 Then
            Exit Sub
        End If
        ' These three calls must precede IndexItem, which reads SearchOption, IsCaseSensitive and
        ' IsMatchWord from the fields, not from the checkboxes.
        CheckSearchOption()
        CheckCase()
        CheckMatchWord()
        ClearTreeNodeBackColor(frmMainForm.tvItemMan.Nodes)
        ClearItemContainerBackColor()
        ClearItemBGColorOnDataGrid()
        Dim findThis As String = cbxFindWhat.Text
        Dim LastSearches As ArrayList = frmMainForm.LastSearches
        Dim i As Integer
        Dim bExist As Boolean = False
        ' The duplicate check follows the case setting. With Case Sensitive off, "Shoe" and "shoe"
        ' count as one history entry, so typing the second adds nothing. With it on, both are
        ' kept.
        For i = 0 To LastSearches.Count - 1
            If IsCaseSensitive = False Then
                If String.Compare(CType(LastSearches.Item(i), String), findThis, True) = 0 Then
                    bExist = True
                    Exit For
                End If
            Else
                If String.Compare(CType(LastSearches.Item(i), String), findThis, False) = 0 Then
                    bExist = True
                    Exit For
                End If
            End If
        Next
        ' A new text is added to the shared LastSearches and to both find dropdowns, keeping the
        ' two dropdowns in the same order as the list.
        If bExist = False Then
            LastSearches.Add(findThis)
            cbxFindWhat.Items.Add(findThis)
            cbxRepFindWhat.Items.Add(findThis)
        Else
            ' After Exit For, i is the index of the matching history entry, valid as a dropdown
            ' index because the dropdowns mirror LastSearches. If the stored entry differs in case
            ' from the typed text, selecting it changes the box text. cbxFindWhat_TextChanged then
            ' clears the hits and found, and the block below re-indexes.
            cbxFindWhat.SelectedIndex = i
        End If
        ' Indexing runs only when no hit list is pending; otherwise the click just advances to the
        ' next entry in stkTables.
        If found = False Then
            ' Cleared first because IndexItem pushes onto stkTables rather than replacing its
            ' contents.
            stkTables.Clear()
            IndexItem(cbxFindWhat.Text, SearchOption)
        End If
        ' Shows the next hit, or the end or no-match message when the stack is empty.
        StartSearching(cbxFindWhat.Text, SearchOption)
    End Sub
    ''' <summary>
    ''' Copies the Quick Find tab's Case Sensitive box into the shared flag. This decides whether
    ''' IndexItem uses CompareMethod.Text or Binary, and how the history duplicate check compares.
    ''' </summary>
    Public Sub CheckCase()
        If chkCaseSensitive.Checked = True Then
            IsCaseSensitive = True
        Else
            IsCaseSensitive = False
        End If
    End Sub
    ''' <summary>
    ''' Replace-tab counterpart of CheckCase, called by both Replace-tab buttons. It writes the same
    ''' field, so the tab whose button ran last decides.
    ''' </summary>
    Public Sub CheckCase2()
        If chkRepCaseSensitive.Checked = True Then
            IsCaseSensitive = True
        Else
            IsCaseSensitive = False
        End If
    End Sub
    ''' <summary>
    ''' Copies the Quick Find tab's Match Word box into the shared flag. When set, IndexItem and
    ''' SearchRowDescription compare whole field values instead of searching inside them.
    ''' </summary>
    Public Sub CheckMatchWord()
        If chkMatchWord.Checked = True Then
            IsMatchWord = True
        Else
            IsMatchWord = False
        End If
    End Sub
    ''' <summary>
    ''' Replace-tab counterpart of CheckMatchWord, writing the same shared field.
    ''' </summary>
    Public Sub CheckMatchWord2()
        If chkRepMatchWord.Checked = True Then
            IsMatchWord = True
        Else
            IsMatchWord = False
        End If
    End Sub
    ''' <summary>
    ''' Turns the Quick Find tab's field boxes into the code IndexItem and StartReplacing switch on.
    ''' Without Reference: Title 0, SubTitle 1, Description 2, Title and SubTitle 3, Title and
    ''' Description 4, SubTitle and Description 5, all three 6. The tests are separate Ifs, not
    ''' ElseIf. For any state of the boxes, at most one of the first eight tests and at most one of
    ''' the Reference tests is true.
    ''' </summary>
    Public Sub CheckSearchOption()
        ' With none of Title, SubTitle and Description checked, the code starts at 0. Unless
        ' Reference raises it to 7 below, an empty selection searches titles, the same as Title
        ' alone.
        If chkTitle.Checked = False And chkSubTitle.Checked = False And chkDesc.Checked = False Then
            SearchOption = &H0
        End If
        If chkTitle.Checked = True And chkSubTitle.Checked = False And chkDesc.Checked = False Then
            SearchOption = &H0
        End If
        If chkTitle.Checked = False And chkSubTitle.Checked = True And chkDesc.Checked = False Then
            SearchOption = &H1
        End If
        If chkTitle.Checked = False And chkSubTitle.Checked = False And chkDesc.Checked = True Then
            SearchOption = &H2
        End If
        If chkTitle.Checked = True And chkSubTitle.Checked = True And chkDesc.Checked = False Then
            SearchOption = &H3
        End If
        If chkTitle.Checked = True And chkSubTitle.Checked = False And chkDesc.Checked = True Then
            SearchOption = &H4
        End If
        If chkTitle.Checked = False And chkSubTitle.Checked = True And chkDesc.Checked = True Then
            SearchOption = &H5
        End If
        If chkTitle.Checked = True And chkSubTitle.Checked = True And chkDesc.Checked = True Then
            SearchOption = &H6
        End If
        ' The Reference tests come last and overwrite any code set above: Reference alone 7, plus
        ' Title 8, plus SubTitle 9, plus Description 10, plus Title and SubTitle 11, plus Title
        ' and Description 12, plus SubTitle and Description 13, plus all three 14. Example:
        ' Reference and Title checked first gets 0 from the Title-only test, then 8 here.
        If chkReference.Checked = True And chkTitle.Checked = False And chkSubTitle.Checked = False And chkDesc.Checked = False Then
            SearchOption = &H7
        End If
        If chkReference.Checked = True And chkTitle.Checked = True And chkSubTitle.Checked = False And chkDesc.Checked = False Then
            SearchOption = &H8
        End If
        If chkReference.Checked = True And chkTitle.Checked = False And chkSubTitle.Checked = True And chkDesc.Checked = False Then
            SearchOption = &H9
        End If
        If chkReference.Checked = True And chkTitle.Checked = False And chkSubTitle.Checked = False And chkDesc.Checked = True Then
            SearchOption = &HA
        End If
        If chkReference.Checked = True And chkTitle.Checked = True And chkSubTitle.Checked = True And chkDesc.Checked = False Then
            SearchOption = &HB
        End If
        If chkReference.Checked = True And chkTitle.Checked = True And chkSubTitle.Checked = False And chkDesc.Checked = True Then
            SearchOption = &HC
        End If
        If chkReference.Checked = True And chkTitle.Checked = False And chkSubTitle.Checked = True And chkDesc.Checked = True Then
            SearchOption = &HD
        End If
        If chkReference.Checked = True And chkTitle.Checked = True And chkSubTitle.Checked = True And chkDesc.Checked = True Then
            SearchOption = &HE
        End If
    End Sub
#End Region

#Region "Quick Replace Tab"
    ''' <summary>
    ''' Same mapping as CheckSearchOption, read from the Replace tab's boxes. It writes the shared
    ''' SearchOption, so the code used by a Replace-tab click comes from the Replace tab because
    ''' this runs within that click.
    ''' </summary>
    Public Sub CheckSearchOption2()
        If chkRepTitle.Checked = False And chkRepSubtitle.Checked = False And chkRepDesc.Checked = False Then
            SearchOption = &H0
        End If
        If chkRepTitle.Checked = True And chkRepSubtitle.Checked = False And chkRepDesc.Checked = False Then
            SearchOption = &H0
        End If
        If chkRepTitle.Checked = False And chkRepSubtitle.Checked = True And chkRepDesc.Checked = False Then
            SearchOption = &H1
        End If
        If chkRepTitle.Checked = False And chkRepSubtitle.Checked = False And chkRepDesc.Checked = True Then
            SearchOption = &H2
        End If
        If chkRepTitle.Checked = True And chkRepSubtitle.Checked = True And chkRepDesc.Checked = False Then
            SearchOption = &H3
        End If
        If chkRepTitle.Checked = True And chkRepSubtitle.Checked = False And chkRepDesc.Checked = True Then
            SearchOption = &H4
        End If
        If chkRepTitle.Checked = False And chkRepSubtitle.Checked = True And chkRepDesc.Checked = True Then
            SearchOption = &H5
        End If
        If chkRepTitle.Checked = True And chkRepSubtitle.Checked = True And chkRepDesc.Checked = True Then
            SearchOption = &H6
        End If
        If chkRepReference.Checked = True And chkRepTitle.Checked = False And chkRepSubtitle.Checked = False And chkRepDesc.Checked = False Then
            SearchOption = &H7
        End If
        If chkRepReference.Checked = True And chkRepTitle.Checked = True And chkRepSubtitle.Checked = False And chkRepDesc.Checked = False Then
            SearchOption = &H8
        End If
        If chkRepReference.Checked = True And chkRepTitle.Checked = False And chkRepSubtitle.Checked = True And chkRepDesc.Checked = False Then
            SearchOption = &H9
        End If
        If chkRepReference.Checked = True And chkRepTitle.Checked = False And chkRepSubtitle.Checked = False And chkRepDesc.Checked = True Then
            SearchOption = &HA
        End If
        If chkRepReference.Checked = True And chkRepTitle.Checked = True And chkRepSubtitle.Checked = True And chkRepDesc.Checked = False Then
            SearchOption = &HB
        End If
        If chkRepReference.Checked = True And chkRepTitle.Checked = True And chkRepSubtitle.Checked = False And chkRepDesc.Checked = True Then
            SearchOption = &HC
        End If
        If chkRepReference.Checked = True And chkRepTitle.Checked = False And chkRepSubtitle.Checked = True And chkRepDesc.Checked = True Then
            SearchOption = &HD
        End If
        If chkRepReference.Checked = True And chkRepTitle.Checked = True And chkRepSubtitle.Checked = True And chkRepDesc.Checked = True Then
            SearchOption = &HE
        End If
    End Sub
#End Region

#Region "Helper Function"
    ''' <summary>
    ''' Builds the hit list for one search. Depending on iSearchOption, it scans the chosen fields
    ''' of every row in the user's item tables. For codes that include Description, it falls back to
    ''' the row's entries in Details.xml through SearchRowDescription. Each hit becomes an
    ''' "ItemID,TableName" string on the local stack tResults, and only at the end are the hits
    ''' moved onto stkTables. Callers clear stkTables first, since nothing here does.
    ''' </summary>
    Public Sub IndexItem(ByVal sSearch As String, ByVal iSearchOption As Integer)
        Try
            Dim oRow As DataRow
            Dim oTable As DataTable
            Dim strItemFound As String = ""
            ' Hits collect here first, so a search that throws partway moves nothing to stkTables
            ' and leaves found unchanged.
            Dim tResults As New Stack
            Dim iThatTable As Integer
            Dim oItemMat As ItemManager = frmMainForm.ItemMan
            ' Each Case splits four ways on the shared flags. With IsMatchWord, it tests
            ' whole-field equality with String.Compare, whose third argument is ignoreCase.
            ' Otherwise it runs a substring search with InStr, using CompareMethod.Text or Binary.
            ' A code outside 0 to 14 matches no Case and leaves the list empty.
            Select Case iSearchOption
                Case 0
                    For Each oTable In oItemMat.GetItemMan.Tables
                        ' Only tables whose names end with the user name are searched, minus the
                        ' per-user tables that hold no listings (ItemManager.IsItemTable). The same
                        ' filter is used in every Case except 2.
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        ' CType to String on a DBNull field throws
                                        ' InvalidCastException. The Catch at the end then shows
                                        ' the message and discards every hit gathered so far.
                                        If String.Compare(CType(oRow("Title"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        ' InStr returns the 1-based position of the first
                                        ' occurrence, or 0 when absent, so > 0 means the Title
                                        ' contains the text. With CompareMethod.Text, "RED" finds
                                        ' "Red shoe" at position 1.
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        ' String.Compare with ignoreCase False: "Red shoe" equals
                                        ' only "Red shoe", not "red shoe" and not "Red".
                                        If String.Compare(CType(oRow("Title"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        ' CompareMethod.Binary compares exact character codes, so
                                        ' "red" does not match "Red shoe" in this branch.
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                ' Same four-way test as Case 0, applied to the SubTitle column.
                Case 1
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("SubTitle"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("SubTitle"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                ' Description only. It reads the user's Details.xml from the application folder
                ' and scans its Detail column instead of the item tables. The table part of each
                ' hit comes from ItemMan.FindItem for the row's ItemID, and rows whose ItemID
                ' FindItem resolves to Nothing are skipped.
                Case 2
                    Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                    Dim DS As New DataSet
                    ' ReadSchema loads the schema stored in the file with the data. The first
                    ' table of the resulting DataSet is taken as the details table.
                    DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
                    Dim table As DataTable = DS.Tables(0)
                    For Each oRow In table.Rows
                        If IsCaseSensitive = False Then
                            If IsMatchWord = True Then
                                ' And evaluates both operands, so FindItem runs for every detail
                                ' row whether or not the text matched, and once more when the hit
                                ' string is built.
                                If String.Compare(CType(oRow("Detail"), String), sSearch, True) = 0 And Not frmMainForm.ItemMan.FindItem(CStr(oRow("ItemID")), frmMainForm.Login) Is Nothing Then
                                    strItemFound = CStr(oRow("ItemID")) & "," & frmMainForm.ItemMan.FindItem(CStr(oRow("ItemID")), frmMainForm.Login)
                                    tResults.Push(strItemFound)
                                End If
                            Else
                                If InStr(CType(oRow("Detail"), String), sSearch, CompareMethod.Text) > 0 And Not frmMainForm.ItemMan.FindItem(CStr(oRow("ItemID")), frmMainForm.Login) Is Nothing Then
                                    strItemFound = CStr(oRow("ItemID")) & "," & frmMainForm.ItemMan.FindItem(CStr(oRow("ItemID")), frmMainForm.Login)
                                    tResults.Push(strItemFound)
                                End If
                            End If
                        Else
                            If IsMatchWord = True Then
                                If String.Compare(CType(oRow("Detail"), String), sSearch, False) = 0 And Not frmMainForm.ItemMan.FindItem(CStr(oRow("ItemID")), frmMainForm.Login) Is Nothing Then
                                    strItemFound = CStr(oRow("ItemID")) & "," & frmMainForm.ItemMan.FindItem(CStr(oRow("ItemID")), frmMainForm.Login)
                                    tResults.Push(strItemFound)
                                End If
                            Else
                                If InStr(CType(oRow("Detail"), String), sSearch, CompareMethod.Binary) > 0 And Not frmMainForm.ItemMan.FindItem(CStr(oRow("ItemID")), frmMainForm.Login) Is Nothing Then
                                    strItemFound = CStr(oRow("ItemID")) & "," & frmMainForm.ItemMan.FindItem(CStr(oRow("ItemID")), frmMainForm.Login)
                                    tResults.Push(strItemFound)
                                End If
                            End If
                        End If
                    Next
                ' Title or SubTitle, joined in one If, so a row where both match is pushed once.
                ' Or evaluates both sides, so a DBNull in either column throws even when the other
                ' matched.
                Case 3
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("SubTitle"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("SubTitle"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                ' Title, then Description. IsTitleFound records whether the row's Title matched,
                ' so the Details.xml lookup runs only for rows that missed. A row is therefore
                ' pushed at most once.
                Case 4
                    Dim IsTitleFound As Boolean = False
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsTitleFound = True
                                        End If
                                        If IsTitleFound = False Then
                                            ' The description of this row's item is looked up
                                            ' when its own fields did not match. The third
                                            ' argument follows IsMatchWord and the fourth follows
                                            ' IsCaseSensitive, in the same pattern as the other
                                            ' three branches.
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, False)
                                            If Not DescID = "" Then
                                                ' The table part comes from ItemMan.FindItem for
                                                ' DescID, not from oTable, the table being scanned.
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsTitleFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsTitleFound = True
                                        End If
                                        If IsTitleFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsTitleFound = True
                                            End If
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsTitleFound = True
                                        End If
                                        If IsTitleFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsTitleFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsTitleFound = True
                                        End If
                                        If IsTitleFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsTitleFound = True
                                            End If
                                        End If
                                    End If
                                End If
                                ' Reset after every row. Without it, one matching row would
                                ' suppress the description lookup for all later rows in the scan.
                                IsTitleFound = False
                            Next
                        End If
                        IsTitleFound = False
                    Next
                ' SubTitle, then Description, with the same once-per-row flag as Case 4, here
                ' named IsSubTitleFound.
                Case 5
                    Dim IsSubTitleFound As Boolean = False
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("SubTitle"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsSubTitleFound = True
                                        End If
                                        If IsSubTitleFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsSubTitleFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsSubTitleFound = True
                                        End If
                                        If IsSubTitleFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsSubTitleFound = True
                                            End If
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("SubTitle"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsSubTitleFound = True
                                        End If
                                        If IsSubTitleFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsSubTitleFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("Detail"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsSubTitleFound = True
                                        End If
                                        If IsSubTitleFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsSubTitleFound = True
                                            End If
                                        End If
                                    End If
                                End If
                                IsSubTitleFound = False
                            Next
                        End If
                        IsSubTitleFound = False
                    Next
                ' Title or SubTitle, then Description for rows where neither matched. IsDesFound
                ' plays the same once-per-row role as IsTitleFound in Case 4.
                Case 6
                    Dim IsDesFound As Boolean = False
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("SubTitle"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsDesFound = True
                                        End If
                                        If IsDesFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsDesFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsDesFound = True
                                        End If
                                        If IsDesFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsDesFound = True
                                            End If
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("SubTitle"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsDesFound = True
                                        End If
                                        If IsDesFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsDesFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsDesFound = True
                                        End If
                                        If IsDesFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsDesFound = True
                                            End If
                                        End If
                                    End If
                                End If
                                IsDesFound = False
                            Next
                        End If
                        IsDesFound = False
                    Next
                Case 7
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Reference"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                Else
                                    'careful with null values
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Reference"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                ' Title or Reference, one push per row. Both sides of Or are evaluated, so a
                ' DBNull in either column ends the search through the Catch.
                Case 8
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                Else
                                    'careful with null values
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                ' SubTitle or Reference, one push per row, with no description lookup.
                Case 9
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("SubTitle"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                Else
                                    'careful with null values
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("SubTitle"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                ' Reference, then Description for rows whose Reference missed. IsRefFound is the
                ' once-per-row flag and is reset after each row.
                Case 10
                    Dim IsRefFound As Boolean = False
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Reference"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Reference"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    End If
                                End If
                                IsRefFound = False
                            Next
                        End If
                        IsRefFound = False
                    Next
                ' Title, SubTitle or Reference, tested in one If per branch, with no description
                ' lookup.
                Case 11
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("SubTitle"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("SubTitle"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                ' Title or Reference, then Description for rows where neither matched. In this
                ' Case, the name IsRefFound covers both fields.
                Case 12
                    Dim IsRefFound As Boolean = False
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    End If
                                End If
                                IsRefFound = False
                            Next
                        End If
                        IsRefFound = False
                    Next
                ' SubTitle or Reference, then Description for rows where neither matched.
                Case 13
                    Dim IsRefFound As Boolean = False
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("SubTitle"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("SubTitle"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    End If
                                End If
                                IsRefFound = False
                            Next
                        End If
                        IsRefFound = False
                    Next
                ' All four fields: Title, SubTitle or Reference in one If, then Description only
                ' for rows that none of them matched.
                Case 14
                    Dim IsRefFound As Boolean = False
                    For Each oTable In oItemMat.GetItemMan.Tables
                        If oTable.TableName.EndsWith(frmMainForm.Login.GetUserName) = True And oItemMat.IsItemTable(oTable.TableName, frmMainForm.Login.GetUserName) Then
                            For Each oRow In oTable.Rows
                                If IsCaseSensitive = False Then
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("SubTitle"), String), sSearch, True) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, True) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Text) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Text) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, False)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    End If
                                Else
                                    If IsMatchWord = True Then
                                        If String.Compare(CType(oRow("Title"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("SubTitle"), String), sSearch, False) = 0 Or String.Compare(CType(oRow("Reference"), String), sSearch, False) = 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, True, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    Else
                                        If InStr(CType(oRow("Title"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("SubTitle"), String), sSearch, CompareMethod.Binary) > 0 Or InStr(CType(oRow("Reference"), String), sSearch, CompareMethod.Binary) > 0 Then
                                            strItemFound = CStr(oRow("ItemID")) & "," & oTable.TableName
                                            tResults.Push(strItemFound)
                                            IsRefFound = True
                                        End If
                                        If IsRefFound = False Then
                                            Dim DescID As String = SearchRowDescription(oRow, sSearch, False, True)
                                            If Not DescID = "" Then
                                                strItemFound = DescID & "," & frmMainForm.ItemMan.FindItem(DescID, frmMainForm.Login)
                                                tResults.Push(strItemFound)
                                                IsRefFound = True
                                            End If
                                        End If
                                    End If
                                End If
                                IsRefFound = False
                            Next
                        End If
                        IsRefFound = False
                    Next
            End Select
            ' found is set only when something matched, so an empty result leaves it False and
            ' StartSearching reports that nothing was found.
            If tResults.Count > 0 Then found = True
            ' Popping tResults while pushing onto stkTables reverses the order. Hits A, B, C
            ' scanned in that order sit in tResults with C on top and land in stkTables with A on
            ' top, so StartSearching shows A first. The loop bound is evaluated once before
            ' popping, so every entry moves.
            For iThatTable = 0 To tResults.Count - 1
                stkTables.Push(tResults.Pop)
            Next
        Catch ex As Exception
            ' An exception (a missing column, a DBNull cast, an unreadable Details.xml) is shown
            ' here. The hits gathered so far are dropped and stkTables stays as the caller cleared
            ' it.
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The ItemID of oRow when the item's own description in Details.xml matches sPattern, else
    ''' "". MatchWord and CaseSensitive compare as ItemManager.SearchDescription does.
    ''' </summary>
    Private Function SearchRowDescription(ByVal oRow As DataRow, ByVal sPattern As String, ByVal MatchWord As Boolean, ByVal CaseSensitive As Boolean) As String
        ' Details.xml is read again on every call, that is, once for each scanned row whose own
        ' fields did not match.
        Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
        Dim DS As New DataSet
        DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
        ' The filter is built from the ItemID text; an ItemID of 42 gives "ItemID = 42". Every
        ' detail row for the item is tested, and the first match returns.
        For Each dr As DataRow In DS.Tables(0).Select("ItemID = " & CStr(oRow("ItemID")))
            Dim sDetail As String = CStr(dr("Detail"))
            If MatchWord Then
                ' Not CaseSensitive is passed as ignoreCase, so with CaseSensitive False, "red
                ' cap" equals a Detail of "Red Cap".
                If String.Compare(sDetail, sPattern, Not CaseSensitive) = 0 Then Return CStr(oRow("ItemID"))
            ElseIf CaseSensitive Then
                If InStr(sDetail, sPattern, CompareMethod.Binary) > 0 Then Return CStr(oRow("ItemID"))
            Else
                If InStr(sDetail, sPattern, CompareMethod.Text) > 0 Then Return CStr(oRow("ItemID"))
            End If
        Next
        ' No detail row for this ItemID matched, or none exists. The callers in IndexItem then
        ' push nothing for the row.
        Return ""
    End Function

    ''' <summary>
    ''' Rewrites the row StartSearching showed last. LastFoundItem is split into ItemID and table
    ''' name, and the row with that ItemID is located in ItemMan's table. Every field in the code's
    ''' set has each occurrence of the Replace tab's find text swapped for sPattern. Codes that
    ''' include Description also rewrite the item's rows in Details.xml and write the file back.
    ''' </summary>
    Public Sub StartReplacing(ByVal sPattern As String, ByVal iSearchOption As Integer)
        Try
            Dim oItemMat As ItemManager = frmMainForm.ItemMan
            Dim oRow As DataRow
            ' Called only when ReadyToReplace is True. btnReplace_Click sets that only after
            ' StartSearching stored a hit here, and each Replace-tab change handler clears both
            ' together.
            Dim strSelectedItems() As String = LastFoundItem.Split(",")
            ' The table is looked up by the name stored with the hit. For description hits, that
            ' name is the text FindItem returned during IndexItem.
            Dim oTable As DataTable = oItemMat.GetItemMan.Tables(strSelectedItems(1))
            Select Case iSearchOption
                Case 0
                    For Each oRow In oTable.Rows
                        ' oRow("ItemID") is an Object compared with a String, so the comparison is
                        ' late bound. The first equal row is edited and the loop stops.
                        If oRow("ItemID") = strSelectedItems(0) Then
                            ' String.Replace swaps every occurrence with exact case, whatever the
                            ' Case Sensitive and Match Word boxes say. Replacing "Red" with "Blue"
                            ' turns "Red Red cap" into "Blue Blue cap" but leaves "red cap" as it
                            ' is.
                            oRow("Title") = CType(oRow("Title"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    ' The grid is reloaded with the edited table so the new value shows.
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
                Case 1
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("SubTitle") = CType(oRow("SubTitle"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
                ' Description only. It edits the DataSet loaded from Details.xml and saves it with
                ' its schema; the item tables and the grid are not touched.
                Case 2
                    Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                    Dim DS As New DataSet
                    DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
                    Dim table As DataTable = DS.Tables(0)
                    ' Every detail row with this ItemID is rewritten, not only the one that
                    ' matched the search.
                    Dim rows() As DataRow = table.Select("ItemID = " & strSelectedItems(0))
                    For index As Integer = 0 To rows.Length - 1
                        rows(index)("Detail") = rows(index)("Detail").Replace(cbxRepFindWhat.Text, sPattern)
                    Next
                    ' WriteSchema stores the schema with the data, matching the ReadSchema mode
                    ' IndexItem and SearchRowDescription use to load the same file.
                    DS.WriteXml(strDetailsPath, System.Data.XmlWriteMode.WriteSchema)
                ' Title and SubTitle of the same row are both rewritten, whichever of them
                ' matched.
                Case 3
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("Title") = CType(oRow("Title"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("SubTitle") = CType(oRow("SubTitle"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
                ' The Title in the item table is rewritten, then every Detail row for the ItemID
                ' in Details.xml, then the grid is refreshed. Both parts run whether the hit came
                ' from the Title or from the description.
                Case 4
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("Title") = CType(oRow("Title"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                    Dim DS As New DataSet
                    DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
                    Dim table As DataTable = DS.Tables(0)
                    Dim rows() As DataRow = table.Select("ItemID = " & strSelectedItems(0))
                    For index As Integer = 0 To rows.Length - 1
                        rows(index)("Detail") = rows(index)("Detail").Replace(cbxRepFindWhat.Text, sPattern)
                    Next
                    DS.WriteXml(strDetailsPath, System.Data.XmlWriteMode.WriteSchema)
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
                ' SubTitle in the item table, then the item's Detail rows in Details.xml, then a
                ' grid refresh.
                Case 5
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("SubTitle") = CType(oRow("SubTitle"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                    Dim DS As New DataSet
                    DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
                    Dim table As DataTable = DS.Tables(0)
                    Dim rows() As DataRow = table.Select("ItemID = " & strSelectedItems(0))
                    For index As Integer = 0 To rows.Length - 1
                        rows(index)("Detail") = rows(index)("Detail").Replace(cbxRepFindWhat.Text, sPattern)
                    Next
                    DS.WriteXml(strDetailsPath, System.Data.XmlWriteMode.WriteSchema)
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
                ' Title and SubTitle in the item table, then the item's Detail rows, then a grid
                ' refresh.
                Case 6
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("Title") = CType(oRow("Title"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("SubTitle") = CType(oRow("SubTitle"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                    Dim DS As New DataSet
                    DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
                    Dim table As DataTable = DS.Tables(0)
                    Dim rows() As DataRow = table.Select("ItemID = " & strSelectedItems(0))
                    For index As Integer = 0 To rows.Length - 1
                        rows(index)("Detail") = rows(index)("Detail").Replace(cbxRepFindWhat.Text, sPattern)
                    Next
                    DS.WriteXml(strDetailsPath, System.Data.XmlWriteMode.WriteSchema)
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
                Case 7
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("Reference") = CType(oRow("Reference"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                ' Title and Reference of the same row, followed by a grid refresh.
                Case 8
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("Title") = CType(oRow("Title"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("Reference") = CType(oRow("Reference"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
                ' SubTitle and Reference of the same row.
                Case 9
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("SubTitle") = CType(oRow("SubTitle"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("Reference") = CType(oRow("Reference"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                ' Reference in the item table, then the item's Detail rows in Details.xml.
                Case 10
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("Reference") = CType(oRow("Reference"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                    Dim DS As New DataSet
                    DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
                    Dim table As DataTable = DS.Tables(0)
                    Dim rows() As DataRow = table.Select("ItemID = " & strSelectedItems(0))
                    For index As Integer = 0 To rows.Length - 1
                        rows(index)("Detail") = rows(index)("Detail").Replace(cbxRepFindWhat.Text, sPattern)
                    Next
                    DS.WriteXml(strDetailsPath, System.Data.XmlWriteMode.WriteSchema)
                ' Title, SubTitle and Reference of the same row, followed by a grid refresh.
                Case 11
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("Title") = CType(oRow("Title"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("SubTitle") = CType(oRow("SubTitle"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("Reference") = CType(oRow("Reference"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
                ' Title and Reference, then the item's Detail rows, then a grid refresh.
                Case 12
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("Title") = CType(oRow("Title"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("Reference") = CType(oRow("Reference"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                    Dim DS As New DataSet
                    DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
                    Dim table As DataTable = DS.Tables(0)
                    Dim rows() As DataRow = table.Select("ItemID = " & strSelectedItems(0))
                    For index As Integer = 0 To rows.Length - 1
                        rows(index)("Detail") = rows(index)("Detail").Replace(cbxRepFindWhat.Text, sPattern)
                    Next
                    DS.WriteXml(strDetailsPath, System.Data.XmlWriteMode.WriteSchema)
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
                ' SubTitle and Reference, then the item's Detail rows in Details.xml.
                Case 13
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("SubTitle") = CType(oRow("SubTitle"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("Reference") = CType(oRow("Reference"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                    Dim DS As New DataSet
                    DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
                    Dim table As DataTable = DS.Tables(0)
                    Dim rows() As DataRow = table.Select("ItemID = " & strSelectedItems(0))
                    For index As Integer = 0 To rows.Length - 1
                        rows(index)("Detail") = rows(index)("Detail").Replace(cbxRepFindWhat.Text, sPattern)
                    Next
                    DS.WriteXml(strDetailsPath, System.Data.XmlWriteMode.WriteSchema)
                ' All four fields: Title, SubTitle and Reference in the item row, then the item's
                ' Detail rows, then a grid refresh.
                Case 14
                    For Each oRow In oTable.Rows
                        If oRow("ItemID") = strSelectedItems(0) Then
                            oRow("Title") = CType(oRow("Title"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("SubTitle") = CType(oRow("SubTitle"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            oRow("Reference") = CType(oRow("Reference"), String).Replace(cbxRepFindWhat.Text, sPattern)
                            Exit For
                        End If
                    Next
                    Dim strDetailsPath As String = Application.StartupPath & "\UserDat\" & frmMainForm.Login.GetUserName & "\Details.xml"
                    Dim DS As New DataSet
                    DS.ReadXml(strDetailsPath, System.Data.XmlReadMode.ReadSchema)
                    Dim table As DataTable = DS.Tables(0)
                    Dim rows() As DataRow = table.Select("ItemID = " & strSelectedItems(0))
                    For index As Integer = 0 To rows.Length - 1
                        rows(index)("Detail") = rows(index)("Detail").Replace(cbxRepFindWhat.Text, sPattern)
                    Next
                    DS.WriteXml(strDetailsPath, System.Data.XmlWriteMode.WriteSchema)
                    frmMainForm.RefreshDataGridView(oTable.TableName)
                    frmMainForm.HideColsMappedTable()
            End Select
        Catch ex As Exception
            ' Failures (a missing table name, a DBNull cast, an unreadable or unwritable
            ' Details.xml) are shown in a message box. Item-row fields changed before the failure
            ' keep their new values in the in-memory table.
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Find Next on the Replace tab. It follows btnFind_Click, but reads the Replace tab's options
    ''' and boxes and does not clear grid marks first; StartSearching resets them when it shows a
    ''' hit. It shares stkTables and found with Quick Find, so hits indexed from one tab can be
    ''' stepped through from the other.
    ''' </summary>
    Private Sub btnRepFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepFindNext.Click
        If cbxRepFindWhat.Text.Length <= 0 Then
            Exit Sub
        End If
        ' Options are read before indexing, as in btnFind_Click. CheckSearchOption2 overwrites any
        ' code the Quick Find tab set.
        CheckSearchOption2()
        CheckCase2()
        CheckMatchWord2()
        ClearTreeNodeBackColor(frmMainForm.tvItemMan.Nodes)
        ClearItemContainerBackColor()
        Dim findThis As String = cbxRepFindWhat.Text
        Dim LastSearches As ArrayList = frmMainForm.LastSearches
        Dim i As Integer
        Dim bExist As Boolean = False
        For i = 0 To LastSearches.Count - 1
            If IsCaseSensitive = False Then
                If String.Compare(CType(LastSearches(i), String), findThis, True) = 0 Then
                    bExist = True
                    Exit For
                End If
            Else
                If String.Compare(CType(LastSearches(i), String), findThis, False) = 0 Then
                    bExist = True
                    Exit For
                End If
            End If
        Next
        If bExist = False Then
            LastSearches.Add(findThis)
            cbxRepFindWhat.Items.Add(findThis)
            cbxFindWhat.Items.Add(findThis)
        Else
            ' i is valid for cbxRepFindWhat because that dropdown receives LastSearches in the
            ' same order. If this changes the box text, cbxRepFindWhat_TextChanged clears the hits
            ' and found, and the block below re-indexes.
            cbxRepFindWhat.SelectedIndex = i
        End If
        ' ReadyToReplace is not touched here. If it is already True, the next Replace click
        ' rewrites the hit this Find Next shows, since LastFoundItem now holds it.
        If found = False Then
            stkTables.Clear()
            IndexItem(cbxRepFindWhat.Text, SearchOption)
        End If
        StartSearching(cbxRepFindWhat.Text, SearchOption)
    End Sub

    ''' <summary>
    ''' Two-step Replace. With ReadyToReplace False, a click indexes if needed and only shows a hit.
    ''' With it True, a click rewrites the hit in LastFoundItem and then shows the next one. After
    ''' the first showing click, each click replaces one hit and moves on. The find text and the
    ''' replace text are recorded in their histories first.
    ''' </summary>
    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        If cbxRepFindWhat.Text.Length <= 0 Then
            Exit Sub
        End If
        ' Case and Match Word are read before the history checks, which use IsCaseSensitive. The
        ' field set is read further down, just before indexing.
        CheckCase2()
        CheckMatchWord2()
        Dim findThis As String = cbxRepFindWhat.Text
        Dim LastSearches As ArrayList = frmMainForm.LastSearches
        Dim i As Integer
        Dim bExist As Boolean = False
        For i = 0 To LastSearches.Count - 1
            ' IsCaseSensitive holds the Replace tab's Case Sensitive box, read above.
            If IsCaseSensitive = False Then
                If String.Compare(CType(LastSearches(i), String), findThis, True) = 0 Then
                    bExist = True
                    Exit For
                End If
            Else
                If String.Compare(CType(LastSearches(i), String), findThis, False) = 0 Then
                    bExist = True
                    Exit For
                End If
            End If
        Next
        If bExist = False Then
            LastSearches.Add(findThis)
            cbxRepFindWhat.Items.Add(findThis)
            cbxFindWhat.Items.Add(findThis)
        Else
            cbxRepFindWhat.SelectedIndex = i
        End If
        ' bExist is reused for the replace history, so it is reset before the second duplicate
        ' check.
        bExist = False
        Dim pattern As String = cbxReplace.Text
        Dim LastReplace As ArrayList = frmMainForm.LastReplace
        If pattern.Length > 0 Then
            ' The replace history check follows the same case rule as the find history: with Case
            ' Sensitive off, "Blue" and "blue" count as one entry.
            For i = 0 To LastReplace.Count - 1
                If IsCaseSensitive = False Then
                    If String.Compare(CType(LastReplace(i), String), pattern, True) = 0 Then
                        bExist = True
                        Exit For
                    End If
                Else
                    If String.Compare(CType(LastReplace(i), String), pattern, False) = 0 Then
                        bExist = True
                        Exit For
                    End If
                End If
            Next
        End If
        ' A replace text not yet in LastReplace is added to the shared list and to cbxReplace.
        ' Load fills the dropdown from that list, so it reappears there.
        If bExist = False Then
            LastReplace.Add(pattern)
            cbxReplace.Items.Add(pattern)
        End If
        ' The field set comes from the Replace tab, as the case and word settings do.
        CheckSearchOption2()
        ' First click of a round: index when needed and show a hit without changing any data.
        If ReadyToReplace = False Then
            If found = False Then
                stkTables.Clear()
                IndexItem(cbxRepFindWhat.Text, SearchOption)
            End If
            ' StartSearching shows a hit when the list still holds one, the last one included; the
            ' next click then replaces it.
            Dim bHitShown As Boolean = stkTables.Count > 0
            StartSearching(cbxRepFindWhat.Text, SearchOption)
            ' If the stack was empty before the call, StartSearching only reported the end or no
            ' match. ReadyToReplace then stays False and the next click searches again.
            ReadyToReplace = bHitShown
        Else
            ' Later clicks: rewrite the row shown last, using the replace box text as the new
            ' value.
            StartReplacing(cbxReplace.Text, SearchOption)
            ' An empty stack after the replacement means the row just rewritten was the last
            ' pending hit. The round ends and ReadyToReplace is cleared.
            If stkTables.Count <= 0 Then
                MsgBox("The application has finished the replacement for '" & cbxReplace.Text & "'", MsgBoxStyle.Information)
                ReadyToReplace = False
                ' The block below then rebuilds the list for the find text.
                found = False
            End If
            ' While found is still True, the pending list is kept and the next hit is shown at
            ' once. ReadyToReplace stays True, so the following click replaces that hit.
            If found = False Then
                stkTables.Clear()
                IndexItem(cbxRepFindWhat.Text, SearchOption)
            End If
            StartSearching(cbxRepFindWhat.Text, SearchOption)
        End If
    End Sub

    ''' <summary>
    ''' An edit to the Replace tab's find text drops the pending hits and disarms Replace, so the
    ''' next click indexes with the new text. Resetting LastFoundItem keeps a row shown for the old
    ''' text from being replaced with the new one.
    ''' </summary>
    Private Sub cbxRepFindWhat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxRepFindWhat.TextChanged
        stkTables.Clear()
        ReadyToReplace = False
        found = False
        LastFoundItem = ""
    End Sub

    ''' <summary>
    ''' Resets the same shared state as the Replace tab's box, because both tabs step through one
    ''' stkTables.
    ''' </summary>
    Private Sub cbxFindWhat_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFindWhat.TextChanged
        stkTables.Clear()
        ReadyToReplace = False
        found = False
        LastFoundItem = ""
    End Sub

    ''' <summary>
    ''' A Replace-tab option change makes the pending hits and the armed row belong to an older
    ''' search. All four pieces of state are reset, so the next click re-indexes with the new
    ''' options.
    ''' </summary>
    Private Sub chkRepTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepTitle.CheckedChanged
        stkTables.Clear()
        ReadyToReplace = False
        found = False
        LastFoundItem = ""
    End Sub

    ''' <summary>
    ''' Same reset as chkRepTitle_CheckedChanged, for the SubTitle box.
    ''' </summary>
    Private Sub chkRepSubtitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepSubtitle.CheckedChanged
        stkTables.Clear()
        ReadyToReplace = False
        found = False
        LastFoundItem = ""
    End Sub

    ''' <summary>
    ''' Same reset as chkRepTitle_CheckedChanged, for the Description box.
    ''' </summary>
    Private Sub chkRepDesc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepDesc.CheckedChanged
        stkTables.Clear()
        ReadyToReplace = False
        found = False
        LastFoundItem = ""
    End Sub

    ''' <summary>
    ''' Same reset as chkRepTitle_CheckedChanged, for the Reference box.
    ''' </summary>
    Private Sub chkRepReference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepReference.CheckedChanged
        stkTables.Clear()
        ReadyToReplace = False
        found = False
        LastFoundItem = ""
    End Sub

    ''' <summary>
    ''' Same reset as chkRepTitle_CheckedChanged. The case rule changes which rows match, so the old
    ''' hit list no longer applies.
    ''' </summary>
    Private Sub chkRepCaseSensitive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepCaseSensitive.CheckedChanged
        stkTables.Clear()
        ReadyToReplace = False
        found = False
        LastFoundItem = ""
    End Sub

    ''' <summary>
    ''' The Quick Find option boxes clear only the hits and found. ReadyToReplace and LastFoundItem
    ''' are kept, so an already armed Replace click still rewrites the row shown last.
    ''' </summary>
    Private Sub chkTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTitle.CheckedChanged
        stkTables.Clear()
        found = False
    End Sub

    ''' <summary>
    ''' Same reset as chkTitle_CheckedChanged, for the SubTitle box.
    ''' </summary>
    Private Sub chkSubTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSubTitle.CheckedChanged
        stkTables.Clear()
        found = False
    End Sub

    ''' <summary>
    ''' Same reset as chkTitle_CheckedChanged, for the Description box.
    ''' </summary>
    Private Sub chkDesc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDesc.CheckedChanged
        stkTables.Clear()
        found = False
    End Sub

    ''' <summary>
    ''' Same reset as chkTitle_CheckedChanged, for the Reference box.
    ''' </summary>
    Private Sub chkReference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReference.CheckedChanged
        stkTables.Clear()
        found = False
    End Sub

    ''' <summary>
    ''' Same reset as chkTitle_CheckedChanged. The next Find click reads the new case rule and
    ''' re-indexes.
    ''' </summary>
    Private Sub chkCaseSensitive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCaseSensitive.CheckedChanged
        stkTables.Clear()
        found = False
    End Sub
    ''' <summary>
    ''' Same reset as chkTitle_CheckedChanged. Whole-field and substring matching produce different
    ''' hit lists.
    ''' </summary>
    Private Sub chkMatchWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMatchWord.CheckedChanged
        stkTables.Clear()
        found = False
    End Sub

    ''' <summary>
    ''' Resets all four pieces of state, like the other Replace-tab option boxes.
    ''' </summary>
    Private Sub chkRepMatchWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRepMatchWord.CheckedChanged
        stkTables.Clear()
        ReadyToReplace = False
        found = False
        LastFoundItem = ""
    End Sub
End Class
