''' <summary>
''' Keeps a per-user XML store that assigns items to custom categories, with one DataTable per
''' category named "Table_" plus the Tag of that category's tree node. Methods that change
''' assignments read the whole vShop.xml into a DataSet, edit rows, and write it back with its
''' schema, so nothing is cached between calls except the user name and the category TreeView.
''' InitializeCustomCatForItems has to run first: it creates the folder and both XML files, then
''' reconciles the stored rows with the item manager's data through AssignItemsToVShop.
''' ChangeCustomCat moves rows between category tables and resolves tree paths with GetNodeByTag,
''' and GetItemsForCustomCat turns one category table into a display table with titles.
''' vShop2Upload.xml receives rows from CopyItem and is read by GetSCatNumByItemID.
''' </summary>
Public Class vShopCreator


    ''' <summary>
    ''' Names the per-user folder under UserDat, and AssignItemsToVShop matches it as the suffix of
    ''' source table names.
    ''' </summary>
    Private cUserName As String = ""

    ''' <summary>
    ''' The Tag of the first root node is the default category number. Methods that read Nodes(0) or
    ''' search the tree throw inside their Try blocks while this field is Nothing.
    ''' </summary>
    Private cTVCustomCat As TreeView = Nothing

    ''' <summary>
    ''' Leaves the user name empty and the tree as Nothing, so both properties must be set before
    ''' any file method is called.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Username As String, ByVal tvCustomCat As TreeView)
        cUserName = Username
        cTVCustomCat = tvCustomCat
    End Sub

    ''' <summary>
    ''' The property has no declared type, so it takes and returns Object, and an assigned value is
    ''' converted into the String field.
    ''' </summary>
    Public Property UserName()
        Get
            Return cUserName
        End Get
        Set(ByVal Value)
            cUserName = Value
        End Set
    End Property

    Public Property TreeViewCustomCat()
        Get
            Return cTVCustomCat
        End Get
        Set(ByVal value)
            cTVCustomCat = value
        End Set
    End Property

    ''' <summary>
    ''' The folder and both files must exist before the reconcile step, because AssignItemsToVShop
    ''' reads vShop.xml without checking for it.
    ''' </summary>
    Public Sub InitializeCustomCatForItems()
        Try
            ' The path is built on the executable's startup folder, so each user's data sits in
            ' UserDat\<user>\vshop beside the program.
            Dim sRootPath As String = Application.StartupPath & "\UserDat\"

            If Not FileIO.FileSystem.DirectoryExists(sRootPath & cUserName & "\vshop") Then
                FileIO.FileSystem.CreateDirectory(sRootPath & cUserName & "\vshop")
            End If


            'if Not vShop.xml exist then create one
            If Not IO.File.Exists(sRootPath & cUserName & "\vshop\vShop.xml") Then
                ' CreateXMLStructure reads cTVCustomCat, so the tree must already be set here, or
                ' no file is created and the read in AssignItemsToVShop fails.
                CreateXMLStructure(sRootPath & cUserName & "\vshop\vShop.xml")
            End If

            'if Not vShop2Upload.xml exist then create one
            If Not IO.File.Exists(sRootPath & cUserName & "\vshop\vShop2Upload.xml") Then
                CreateXMLStructure(sRootPath & cUserName & "\vshop\vShop2Upload.xml")
            End If

            ' The item data comes from the main form's default instance, and its ItemMan member is
            ' cast to a DataSet.
            Dim ItemMap As ItemManager = frmMainForm.ItemMan
            Dim ds As DataSet = CType(ItemMap.ItemMan, DataSet)

            AssignItemsToVShop(ds)

        Catch ex As Exception
            ' The style value 64 is the Information icon. Any failure in the steps above ends here
            ' with the exception text.
            MsgBox(ex.Message, 64, "vShop Manager")
        End Try
    End Sub

    ''' <summary>
    ''' Scans every row of every table and compares the ItemID values as strings, so an Int32 value
    ''' of 42 matches "42" but not "042". A missing ItemID column or a DBNull value throws, and that
    ''' is reported as False.
    ''' </summary>
    Public Function IsItemExist(ByVal strItemID As String, ByVal dsItems As DataSet) As Boolean
        Try
            If dsItems Is Nothing Then
                Return False
            End If
            Dim dr As DataRow
            Dim dt As DataTable
            For Each dt In dsItems.Tables
                For Each dr In dt.Rows
                    If strItemID = CStr(dr("ItemID")) Then
                        Return True
                    End If
                Next
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends to vShop2Upload.xml a copy of the first vShop.xml row whose ItemID equals OldItemID,
    ''' with NewItemID put in its place. Both files are written back even when no row matches, and
    ''' every error is swallowed.
    ''' </summary>
    Public Sub CopyItem(ByVal OldItemID As Integer, ByVal NewItemID As Integer)
        Try
            'get Item Info in vShop.xml by OldItemID
            Dim sXMLFileName As String = Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop.xml"
            Dim oldXmlDataSet As New DataSet
            oldXmlDataSet.ReadXml(sXMLFileName, XmlReadMode.ReadSchema)

            'get Item Info in vShop2Upload.xml by OldItemID
            Dim newXMLFileName As String = Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop2Upload.xml"
            Dim newXmlDataSet As New DataSet
            newXmlDataSet.ReadXml(newXMLFileName, XmlReadMode.ReadSchema)

            ' Every copy goes into the first table of the upload file, whatever category the
            ' source row is in.
            Dim CopyToDT As DataTable = newXmlDataSet.Tables(0)

            Dim dt As DataTable
            Dim Copyform As DataRow
            Dim dr As DataRow
            For Each dt In oldXmlDataSet.Tables
                For Each dr In dt.Rows
                    If CType(dr("ItemID"), String) = OldItemID.ToString Then
                        Copyform = CopyToDT.NewRow
                        Copyform("ItemID") = NewItemID
                        Copyform("vShopCatTree") = dr("vShopCatTree")
                        Copyform("vShopCatNum") = dr("vShopCatNum")
                        Copyform("LiveItemID") = dr("LiveItemID")
                        CopyToDT.Rows.Add(Copyform)
                        ' The jump leaves both loops after the first match, so duplicate rows for
                        ' OldItemID are not copied again.
                        GoTo SaveFiles
                    End If
                Next
            Next

SaveFiles:
            oldXmlDataSet.WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
            newXmlDataSet.WriteXml(newXMLFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Works in three passes over vShop.xml and writes it once at the end: it drops rows for items
    ''' the item data no longer holds, adds rows for new items, then moves rows whose category is
    ''' gone from the tree.
    ''' </summary>
    Public Sub AssignItemsToVShop(ByVal dsItems As DataSet)
        Try

            Dim XmlDataSet As New DataSet, XmlDataTable As DataTable
            XmlDataSet.ReadXml(Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop.xml", XmlReadMode.ReadSchema)

            ' New rows go into table 0, which in a file made by CreateXMLStructure is the default
            ' category's table.
            XmlDataTable = XmlDataSet.Tables(0)
            Dim DataRow As DataRow, MyNewDataRow As DataRow, DataTable As DataTable, sItemID As String = ""
            Dim DefaultSCatNum As String = ""
            ' New items get the default category number taken from the Tag of the first root node,
            ' together with the tree text "All".
            DefaultSCatNum = CType(cTVCustomCat.Nodes(0).Tag, String)

            'make items list saved in ItemInfo form
            Dim oldItemsList As New ArrayList

            For Each DataTable In dsItems.Tables
                ' A source table counts only if its name ends with the user name and contains one
                ' of the three markers. For example, "tbl_OA_bob" counts for user "bob", but
                ' "tbl_OA_bobby" does not.
                If DataTable.TableName.EndsWith(cUserName) Then
                    If DataTable.TableName.Contains("tbl_OA") Or DataTable.TableName.Contains("Table") Or DataTable.TableName.Contains("tbl_UploadList") Then
                        For Each DataRow In DataTable.Rows
                            oldItemsList.Add(CType(DataRow("ItemID"), String))
                        Next
                    End If

                End If
            Next


            Dim i As Integer = 0
            ' Keeps only rows whose ItemID is in oldItemsList. The index moves forward only when
            ' nothing was removed, because RemoveAt shifts the next row into the same index. For
            ' example, with rows 5, 7, 9 and only 9 listed, two removals at index 0 leave just 9.
            For Each DataTable In XmlDataSet.Tables
                i = 0
                While i < DataTable.Rows.Count
                    sItemID = CType(DataTable.Rows(i)("ItemID"), String)
                    If Not oldItemsList.Contains(sItemID) Then
                        'remove
                        DataTable.Rows.RemoveAt(i)
                    Else
                        i += 1
                    End If
                End While
            Next

            'assign new items
            For Each DataTable In dsItems.Tables
                If DataTable.TableName.EndsWith(cUserName) Then
                    ' tbl_UploadList tables are left out here, so their items stop rows from being
                    ' pruned above but never get new rows added.
                    If DataTable.TableName.Contains("tbl_OA") Or DataTable.TableName.Contains("Table") Then
                        For Each DataRow In DataTable.Rows
                            sItemID = CType(DataRow("ItemID"), String)
                            ' IsItemExist searches every category table, so an item already filed
                            ' under any category is not added again.
                            If Not IsItemExist(sItemID, XmlDataSet) Then
                                MyNewDataRow = XmlDataTable.NewRow
                                MyNewDataRow("vShopCatTree") = "All"
                                MyNewDataRow("vShopCatNum") = DefaultSCatNum
                                MyNewDataRow("ItemID") = DataRow("ItemID")
                                MyNewDataRow("LiveItemID") = ""
                                XmlDataTable.Rows.Add(MyNewDataRow)
                            End If
                        Next

                    End If
                End If
            Next


            ' Any row whose vShopCatNum matches no node is moved into the default table. This
            ' search uses the tree on frmVShopManager's default instance rather than cTVCustomCat.
            Try

                Dim iItemsInDeletedCat As Integer = 0
                i = 0
                ' If the default table is missing, DefaultTable is Nothing and the first move
                ' throws. The inner Catch then shows a generic message, and the file is still
                ' written below with the earlier passes applied.
                Dim DefaultTable As DataTable = XmlDataSet.Tables("Table_" & DefaultSCatNum)
                For Each DataTable In XmlDataSet.Tables
                    Dim itemNode As TreeNode
                    i = 0
                    While i < DataTable.Rows.Count
                        itemNode = GetNodeByTag(frmVShopManager.tvCustomCat.Nodes, DataTable.Rows(i)("vShopCatNum"))
                        If itemNode Is Nothing Then
                            MyNewDataRow = DefaultTable.NewRow
                            MyNewDataRow("vShopCatTree") = "All"
                            MyNewDataRow("vShopCatNum") = DefaultSCatNum
                            MyNewDataRow("ItemID") = DataTable.Rows(i)("ItemID")
                            MyNewDataRow("LiveItemID") = ""
                            DefaultTable.Rows.Add(MyNewDataRow)
                            ' The row is removed only after its values are copied, and i is not
                            ' advanced, so the row that moves into slot i is checked next.
                            DataTable.Rows.RemoveAt(i)
                            iItemsInDeletedCat += 1
                        Else
                            i += 1
                        End If
                    End While
                Next

                Dim strMessage As String = ""
                ' The count picks the wording: one item gives the singular message, more than one
                ' the plural, and zero shows nothing.
                If iItemsInDeletedCat = 1 Then
                    strMessage = "There was 1 item assigned to a category which has since been deleted by you from the TorviVio website." & vbCrLf
                    strMessage &= "This item now has been placed under the 'All' category."
                    MsgBox(strMessage, 64, "vShop Manager")
                ElseIf iItemsInDeletedCat > 1 Then
                    strMessage = "There was " & iItemsInDeletedCat & " items assigned to a category which has since been deleted by you from the TorviVio website." & vbCrLf
                    strMessage &= "These items have now been placed under the 'All' category."
                    MsgBox(strMessage, 64, "vShop Manager")
                End If
            Catch ex As Exception
                MsgBox("An unexpected error occurred.", 64, "vShop Manager")
            End Try

            ' This is the only write in the method, so the removals and additions above are saved
            ' only if execution gets here.
            XmlDataSet.WriteXml(Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop.xml", XmlWriteMode.WriteSchema)

        Catch ex As Exception
            MsgBox(ex.Message, 64, "vShop Manager")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a DataSet named "vShop Manager" with one empty table for the default category and
    ''' writes it with its schema, replacing any existing file. Errors are swallowed, so a missing
    ''' tree leaves no file behind.
    ''' </summary>
    Public Sub CreateXMLStructure(ByVal filename As String)
        Try
            Dim DataColumn As DataColumn
            Dim dsItems As New DataSet("vShop Manager")

            Dim dt As New DataTable
            dt.TableName = "Table_" & CType(cTVCustomCat.Nodes(0).Tag, String)
            dsItems.Tables.Add(dt)

            DataColumn = New DataColumn("vShopCatTree", Type.GetType("System.String"))
            dt.Columns.Add(DataColumn)

            DataColumn = New DataColumn("vShopCatNum", Type.GetType("System.String"))
            dt.Columns.Add(DataColumn)

            ' ItemID is stored as Int32, which is why the other methods convert it to String
            ' before comparing.
            DataColumn = New DataColumn("ItemID", Type.GetType("System.Int32"))
            dt.Columns.Add(DataColumn)

            DataColumn = New DataColumn("LiveItemID", Type.GetType("System.String"))
            dt.Columns.Add(DataColumn)

            dsItems.WriteXml(filename, XmlWriteMode.WriteSchema)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Moves the first row with ItemID from the old category's table into the new one, and creates
    ''' the new table if needed. The row's tree text is the new node's FullPath, and LiveItemID is
    ''' cleared.
    ''' </summary>
    Public Sub ChangeCustomCat(ByVal ItemID As String, ByVal sOldSCatNum As String, ByVal sNewSCatNum As String)
        Try
            Dim XmlDataSet As New DataSet

            Dim sXMLFileName As String = Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop.xml"

            XmlDataSet.ReadXml(sXMLFileName, XmlReadMode.ReadSchema)

            Dim oldXmlDataTable As DataTable, NewXmlDataTable As DataTable
            oldXmlDataTable = XmlDataSet.Tables("Table_" & sOldSCatNum)
            If Not XmlDataSet.Tables.Contains("Table_" & sNewSCatNum) Then
                ' Copying the old table and then clearing its rows gives the new table the same
                ' columns and types without any data.
                NewXmlDataTable = oldXmlDataTable.Copy
                NewXmlDataTable.Rows.Clear()
                NewXmlDataTable.TableName = "Table_" & sNewSCatNum
                XmlDataSet.Tables.Add(NewXmlDataTable)
            Else
                NewXmlDataTable = XmlDataSet.Tables("Table_" & sNewSCatNum)
            End If

            Dim DataRow As DataRow, MyNewDataRow As DataRow
            For Each DataRow In oldXmlDataTable.Rows
                If CType(DataRow("ItemID"), String) = ItemID Then
                    MyNewDataRow = NewXmlDataTable.NewRow
                    MyNewDataRow("ItemID") = DataRow("ItemID")
                    MyNewDataRow("vShopCatNum") = sNewSCatNum
                    ' If no node has the new category number, FullPath throws on Nothing. The
                    ' Catch shows the message and the file is left unwritten.
                    MyNewDataRow("vShopCatTree") = GetNodeByTag(cTVCustomCat.Nodes, sNewSCatNum).FullPath
                    MyNewDataRow("LiveItemID") = ""
                    NewXmlDataTable.Rows.Add(MyNewDataRow)
                    ' The loop exits straight after the removal, so it never continues over the
                    ' changed row collection.
                    oldXmlDataTable.Rows.Remove(DataRow)
                    Exit For
                End If
            Next

            XmlDataSet.WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MsgBox(ex.Message, 64, "vShop Manager")
        End Try
    End Sub

    ''' <summary>
    ''' Does the same move as the single-item overload, but for each ID in the list. Every row with
    ''' that ID moves, not only the first one.
    ''' </summary>
    Public Sub ChangeCustomCat(ByVal ItemIDs As ArrayList, ByVal sOldSCatNum As String, ByVal sNewSCatNum As String)
        Try
            Dim XmlDataSet As New DataSet

            Dim sXMLFileName As String = Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop.xml"

            XmlDataSet.ReadXml(sXMLFileName, XmlReadMode.ReadSchema)
            Dim oldXmlDataTable As DataTable, NewXmlDataTable As DataTable
            oldXmlDataTable = XmlDataSet.Tables("Table_" & sOldSCatNum)
            If Not XmlDataSet.Tables.Contains("Table_" & sNewSCatNum) Then
                NewXmlDataTable = oldXmlDataTable.Copy
                NewXmlDataTable.Rows.Clear()
                NewXmlDataTable.TableName = "Table_" & sNewSCatNum
                XmlDataSet.Tables.Add(NewXmlDataTable)
            Else
                NewXmlDataTable = XmlDataSet.Tables("Table_" & sNewSCatNum)
            End If

            Dim DataRow As DataRow, MyNewDataRow As DataRow

            Dim iItemIDIndex As Integer = 0
            Dim iDataRowIndex As Integer = 0

            ' Each ID causes a full scan of the old table, so the work grows as IDs times rows.
            ' The index stays put after a RemoveAt because the next row shifts into its place.
            For iItemIDIndex = 0 To ItemIDs.Count - 1
                iDataRowIndex = 0
                While iDataRowIndex < oldXmlDataTable.Rows.Count
                    DataRow = oldXmlDataTable.Rows(iDataRowIndex)
                    If CType(DataRow("ItemID"), String) = CType(ItemIDs(iItemIDIndex), String) Then
                        MyNewDataRow = NewXmlDataTable.NewRow
                        MyNewDataRow("ItemID") = DataRow("ItemID")
                        MyNewDataRow("vShopCatNum") = sNewSCatNum
                        MyNewDataRow("vShopCatTree") = GetNodeByTag(cTVCustomCat.Nodes, sNewSCatNum).FullPath
                        MyNewDataRow("LiveItemID") = ""
                        NewXmlDataTable.Rows.Add(MyNewDataRow)
                        oldXmlDataTable.Rows.RemoveAt(iDataRowIndex)
                    Else
                        iDataRowIndex += 1
                    End If
                End While
            Next

            XmlDataSet.WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MsgBox(ex.Message, 64, "vShop Manager")
        End Try
    End Sub

    ''' <summary>
    ''' Moves rows for the listed IDs out of whatever table holds them into an existing target
    ''' table, and sets their tree text to "All". If the target table is absent, NewRow throws and
    ''' nothing is written.
    ''' </summary>
    Public Sub ChangeCustomCat(ByVal ItemIDs As ArrayList, ByVal sNewSCatNum As String)
        Try
            Dim XmlDataSet As New DataSet

            Dim sXMLFileName As String = Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop.xml"

            XmlDataSet.ReadXml(sXMLFileName, XmlReadMode.ReadSchema)

            Dim oldXmlDataTable As DataTable, NewXmlDataTable As DataTable
            NewXmlDataTable = XmlDataSet.Tables("Table_" & sNewSCatNum)


            Dim DataRow As DataRow, MyNewDataRow As DataRow

            Dim iItemIDIndex As Integer = 0
            Dim iDataRowIndex As Integer = 0

            For iItemIDIndex = 0 To ItemIDs.Count - 1
                ' Every category table is searched, so the caller does not need to know each
                ' item's current category.
                For Each oldXmlDataTable In XmlDataSet.Tables
                    iDataRowIndex = 0
                    While iDataRowIndex < oldXmlDataTable.Rows.Count
                        DataRow = oldXmlDataTable.Rows(iDataRowIndex)
                        If CType(DataRow("ItemID"), String) = CType(ItemIDs(iItemIDIndex), String) Then
                            MyNewDataRow = NewXmlDataTable.NewRow
                            MyNewDataRow("ItemID") = DataRow("ItemID")
                            MyNewDataRow("vShopCatNum") = sNewSCatNum
                            MyNewDataRow("vShopCatTree") = "All"
                            MyNewDataRow("LiveItemID") = ""
                            NewXmlDataTable.Rows.Add(MyNewDataRow)
                            oldXmlDataTable.Rows.RemoveAt(iDataRowIndex)
                        Else
                            iDataRowIndex += 1
                        End If
                    End While
                Next
            Next
            XmlDataSet.WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MsgBox(ex.Message, 64, "vShop Manager")
        End Try
    End Sub

    ''' <summary>
    ''' Gives every item in vShop.xml the path its category has in the tree now, as after a rename
    ''' of the category or of one above it. Items of categories not in the tree keep theirs.
    ''' </summary>
    Public Sub UpdateCustomCatTree()
        Try
            Dim XmlDataSet As New DataSet
            Dim sXMLFileName As String = Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop.xml"
            XmlDataSet.ReadXml(sXMLFileName, XmlReadMode.ReadSchema)

            Dim DataTable As DataTable, DataRow As DataRow, itemNode As TreeNode
            For Each DataTable In XmlDataSet.Tables
                For Each DataRow In DataTable.Rows
                    ' A DBNull category number makes the cast throw. The update then stops, and
                    ' the file is not written.
                    itemNode = GetNodeByTag(cTVCustomCat.Nodes, CType(DataRow("vShopCatNum"), String))
                    If Not itemNode Is Nothing Then DataRow("vShopCatTree") = itemNode.FullPath
                Next
            Next
            XmlDataSet.WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MsgBox(ex.Message, 64, "vShop Manager")
        End Try
    End Sub

    'Get Items for each custom category from Xml
    Public Function GetItemsForCustomCat(ByVal sTableName As String) As DataTable
        ' Reads one category table from vShop.xml and copies each row into a display table,
        ' looking up each Title through the item manager with the main form's Login.
        Try
            ' The progress bar is reset and shown here, and it is hidden again on both the success
            ' path and the error path.
            frmVShopManager.pbLoadingItems.Value = 0
            frmVShopManager.pbLoadingItems.Visible = True
            Dim iProgr As Integer = 0, iRowCount As Integer = 0, iCurrentRow As Integer = 0

            Dim XmlDataSet As New DataSet, XmlDataTable As DataTable
            Dim sXMLFileName As String = Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop.xml"
            XmlDataSet.ReadXml(sXMLFileName, XmlReadMode.ReadSchema)

            ' An unknown table name gives Nothing, which throws on the next line, so the method
            ' returns Nothing after showing the message.
            XmlDataTable = XmlDataSet.Tables(sTableName)
            iRowCount = XmlDataTable.Rows.Count
            Dim TargetDataTable As DataTable
            TargetDataTable = CreateMappedTable(sTableName)
            Dim MyNewDataRow As DataRow, DataRow As DataRow
            Dim ItemMap As ItemManager = frmMainForm.ItemMan
            For Each DataRow In XmlDataTable.Rows
                MyNewDataRow = TargetDataTable.NewRow
                MyNewDataRow("Title") = ItemMap.GetTitle(CType(DataRow("ItemID"), String), frmMainForm.Login)
                MyNewDataRow("vShopCatTree") = DataRow("vShopCatTree")
                MyNewDataRow("vShopCatNum") = DataRow("vShopCatNum")
                MyNewDataRow("ItemID") = DataRow("ItemID")
                TargetDataTable.Rows.Add(MyNewDataRow)
                iCurrentRow += 1
                ' The percentage counts the rows done so far. With 3 rows, CInt gives 33, 67 and
                ' 100. An empty table never enters the loop, so there is no division by zero.
                iProgr = CInt(iCurrentRow / iRowCount * 100)
                frmVShopManager.CallEvent(iProgr)
            Next
            frmVShopManager.pbLoadingItems.Visible = False
            Return TargetDataTable
        Catch ex As Exception
            frmVShopManager.pbLoadingItems.Visible = False
            MsgBox(ex.Message, 64, "vShop Manager")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The display shape keeps the three stored columns plus Title and leaves out LiveItemID. Title
    ''' is filled by GetItemsForCustomCat.
    ''' </summary>
    Public Function CreateMappedTable(ByVal TableName As String) As DataTable
        Dim DataTable As New DataTable(TableName)
        Try
            Dim DataColumn As DataColumn

            DataColumn = New DataColumn("Title", Type.GetType("System.String"))
            DataTable.Columns.Add(DataColumn)

            DataColumn = New DataColumn("vShopCatTree", Type.GetType("System.String"))
            DataTable.Columns.Add(DataColumn)

            DataColumn = New DataColumn("vShopCatNum", Type.GetType("System.String"))
            DataTable.Columns.Add(DataColumn)

            DataColumn = New DataColumn("ItemID", Type.GetType("System.Int32"))
            DataTable.Columns.Add(DataColumn)

            Return DataTable
        Catch ex As Exception
            MsgBox(ex.Message, 64, "vShop Manager")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Depth-first search that checks each node before its children and returns the first node
    ''' whose Tag, read as a string, equals s. Nodes are visited in tree order, so a duplicate Tag
    ''' deeper in an earlier branch wins over one at a later root.
    ''' </summary>
    Public Function GetNodeByTag(ByVal tNodes As TreeNodeCollection, ByVal s As String) As TreeNode
        Dim tN As TreeNode
        For Each tN In tNodes
            If CType(tN.Tag, String) = s Then
                Return tN
            Else
                Dim child As TreeNode = GetNodeByTag(tN.Nodes, s)
                If Not child Is Nothing Then
                    Return child
                End If
            End If
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Adds an empty table for a new category with the same four columns CreateXMLStructure uses.
    ''' It writes the file only when the table was actually added, so repeated calls do nothing.
    ''' </summary>
    Public Sub CreateCategoryTable(ByVal sCatNum As String)
        Try
            Dim XmlDataSet As New DataSet
            Dim sXMLFileName As String = Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop.xml"

            XmlDataSet.ReadXml(sXMLFileName, XmlReadMode.ReadSchema)

            If Not XmlDataSet.Tables.Contains("Table_" & sCatNum) Then
                Dim dt As New DataTable, DataColumn As DataColumn
                dt.TableName = "Table_" & sCatNum
                XmlDataSet.Tables.Add(dt)

                DataColumn = New DataColumn("vShopCatTree", Type.GetType("System.String"))
                dt.Columns.Add(DataColumn)

                DataColumn = New DataColumn("vShopCatNum", Type.GetType("System.String"))
                dt.Columns.Add(DataColumn)

                DataColumn = New DataColumn("ItemID", Type.GetType("System.Int32"))
                dt.Columns.Add(DataColumn)

                DataColumn = New DataColumn("LiveItemID", Type.GetType("System.String"))
                dt.Columns.Add(DataColumn)

                XmlDataSet.WriteXml(sXMLFileName, XmlWriteMode.WriteSchema)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, 64, "vShop Manager")
        End Try
    End Sub

    ''' <summary>
    ''' Reads vShop2Upload.xml, not vShop.xml, and returns the category number of the first row with
    ''' this ItemID. When there is no match or any error occurs, it returns an empty string.
    ''' </summary>
    Public Function GetSCatNumByItemID(ByVal sItemID As String) As String
        Try
            Dim XmlDataSet As New DataSet
            Dim sXMLFileName As String = ""
            sXMLFileName = Application.StartupPath & "\UserDat\" & cUserName & "\vshop\vShop2Upload.xml"
            XmlDataSet.ReadXml(sXMLFileName, XmlReadMode.ReadSchema)
            Dim dt As DataTable, dr As DataRow
            For Each dt In XmlDataSet.Tables
                For Each dr In dt.Rows
                    If CType(dr("ItemID"), String) = sItemID Then
                        Return CType(dr("vShopCatNum"), String)
                    End If
                Next
            Next
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function


End Class
