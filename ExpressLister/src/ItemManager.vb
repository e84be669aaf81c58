' Keeps every user's listings in one DataSet read from the encrypted sys.bin file in the program
' folder; each user's tables carry the login name as a suffix, such as tbl_OA_, tbl_ItemDetails_,
' tbl_ListTillSold_, tbl_RecycleBin_ and CatVer_. Item rows share one 54-column layout, built by
' CreateTable or CreateTableStructure. Descriptions also live in a per-user Details.xml file under
' UserDat, which several methods read, change and write back in one step. Lookups scan the user's
' tables in DataSet order and skip non-item tables by name lists that differ slightly from method
' to method. Postage data and list-till-sold marks sit in small tables keyed by ItemID, and the
' update and remove methods keep them in step. Most members go through the loaded DataSet, so the
' constructor has to have read it before they are called.
Option Strict Off
Option Explicit On 
Imports System.Data
Imports System.IO


Public Class ItemManager

    ''' <summary>
    ''' The whole loaded store. Every per-user table is found here by name, and the ItemMan and
    ''' GetItemMan properties both return and replace this same reference.
    ''' </summary>
    Private dsItemMan As DataSet
    'Below are duplicate of DataTable in DataSet
    Private dtOA As DataTable
    ''' <summary>
    ''' Like dtOA, these fields are set only through their properties below. Assigning one does not
    ''' add a table to dsItemMan or remove one from it.
    ''' </summary>
    Private dtUploadList As DataTable
    Private dtUploadedList As DataTable
    Private dtRecycleBin As DataTable

    ''' <summary>
    ''' Loads the store from sys.bin. If the read throws, the message is shown and dsItemMan stays
    ''' Nothing, so later members that use it fail when called.
    ''' </summary>
    Public Sub New(ByVal desc As String)
        Try

            ' Logged under the MainForm source, like the completion entry below. When decryption
            ' throws, only the completion entry is skipped, which marks in the log where loading
            ' stopped.
            frmMainForm.AppLogWriter.WriteToErrorLog("Start Decrypting sys.bin file", "", "MainForm")

            ' The file is taken from the program's own startup folder, not from a user's UserDat
            ' folder.
            Dim strXmlDocument As String = Application.StartupPath & "\sys.bin"
            Dim encryptXml As New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_SALT")
            ' ReadEncryptedXML returns the DataSet that becomes the single store for every user's
            ' tables. All later lookups by table name go against it.
            dsItemMan = encryptXml.ReadEncryptedXML(strXmlDocument)
            frmMainForm.AppLogWriter.WriteToErrorLog("Item Manager initialization complete ", "", "MainForm")

        Catch ex As Exception
            ' Any exception is shown as an information box and not rethrown, so the caller still
            ' gets an object, possibly with no store.
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Untyped property, an Object under late binding, over the same field as GetItemMan. Setting
    ''' it swaps the store that every method below works on.
    ''' </summary>
    Public Property ItemMan()
        Get
            Return dsItemMan
        End Get
        Set(ByVal value)
            dsItemMan = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the dtOA field only. It is not tied to the user's tbl_OA_ table in dsItemMan
    ''' unless the caller assigns that table here.
    ''' </summary>
    Public Property ItemList()
        Get
            Return dtOA
        End Get
        Set(ByVal value)
            dtOA = value
        End Set
    End Property

    ''' <summary>
    ''' Plain field holder like ItemList. Reading it does no lookup in dsItemMan.
    ''' </summary>
    Public Property UploadList()
        Get
            Return dtUploadList
        End Get
        Set(ByVal value)
            dtUploadList = value
        End Set
    End Property

    ''' <summary>
    ''' Plain field holder. Setting it does not change the DataSet's table collection.
    ''' </summary>
    Public Property UploadedList()
        Get
            Return dtUploadedList
        End Get
        Set(ByVal value)
            dtUploadedList = value
        End Set
    End Property

    ''' <summary>
    ''' Plain field holder. The recycle-bin table the other methods use is looked up by name in
    ''' dsItemMan, not through this field.
    ''' </summary>
    Public Property RecycleBin()
        Get
            Return dtRecycleBin
        End Get
        Set(ByVal value)
            dtRecycleBin = value
        End Set
    End Property

    ''' <summary>
    ''' Removes the first row of the named table whose ItemID equals the given text; later
    ''' duplicates stay. The comparison is late-bound between text and the Int32 column, so it is
    ''' numeric: "15" matches a stored 15. A table name not in dsItemMan makes mydt Nothing, and the
    ''' loop then throws to the caller.
    ''' </summary>
    Public Sub RemoveItemFromTable(ByVal ItemID As String, ByVal TableName As String)
        Dim mydt As DataTable = dsItemMan.Tables(TableName)
        Dim dr As DataRow
        For Each dr In mydt.Rows
            If ItemID = dr("ItemID") Then
                mydt.Rows.Remove(dr)
                ' Leaving the loop right after Remove is needed, because continuing a For Each
                ' over a row collection that was just changed would throw.
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the first tbl_ItemDetails_ postage row for the ID. An empty match leaves the table
    ''' unchanged.
    ''' </summary>
    Public Sub RemoveItemFromItemDetails(ByVal ItemID As String, ByVal MyLogin As Login)
        Dim dr() As DataRow
        Dim myDT As DataTable = dsItemMan.Tables("tbl_ItemDetails_" + MyLogin.GetUserName)
        ' The ID is pasted into a Select filter, so it must be numeric text. "15" gives the filter
        ' ItemID = 15, while text with letters makes Select throw to the caller.
        dr = myDT.Select("ItemID = " & ItemID)
        If Not dr Is Nothing And dr.Length > 0 Then
            myDT.Rows.Remove(dr(0))
        End If
    End Sub
    ''' <summary>
    ''' Deletes each listed ID everywhere the user keeps it. That covers all matching rows of
    ''' TableName together with the item's picture folder, tbl_ItemDetails_ and tbl_ListTillSold_
    ''' when present, Details.xml, and vshop\vShop2Upload.xml when that file exists. The in-memory
    ''' steps run before the files are touched, so an error while reading Details.xml shows the
    ''' Delete Exception box after the DataSet rows are already gone. Nothing is rolled back.
    ''' </summary>
    Public Sub RemoveItemFromTable(ByVal ItemID As ArrayList, ByVal TableName As String, ByVal MyLogin As Login)
        Dim ItemIDindex As Integer = 0
        Dim ItemIDCount As String = ""
        Dim ColID As Integer = 0
        Dim myTable As DataTable = dsItemMan.Tables(TableName)
        ' Pictures sit in one folder per item under UserDat\<user>\Pics, named by the ItemID text.
        Dim myPicPath As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Pics\"
        Dim myPic As String = ""
        Try

            For ItemIDindex = 0 To ItemID.Count - 1
                ItemIDCount = ItemID(ItemIDindex)
                ' For ID 42 this gives ...\Pics\42, a directory that is removed with all its
                ' contents.
                myPic = myPicPath + ItemIDCount
                ' An index scan replaces For Each so rows can be removed in place, and the index
                ' moves only past rows that stay. Example with stored IDs [5, 7, 5] and ID 5: the
                ' row at 0 is removed; the 7 moves to 0 and is kept; index 1 now holds the second
                ' 5, which is removed too. So every duplicate of an ID goes.
                Do While ColID < myTable.Rows.Count
                    ' ItemIDCount is a String, compared late-bound with the Int32 column, so the
                    ' match is numeric.
                    If ItemIDCount = myTable.Rows(ColID).Item("ItemID") Then
                        myTable.Rows.RemoveAt(ColID)
                        ' The folder check runs on each removal. After the first delete the folder
                        ' no longer exists, so duplicate rows delete it only once.
                        If FileIO.FileSystem.DirectoryExists(myPic) Then
                            Try
                                ' Errors deleting the folder are swallowed, so a locked picture
                                ' does not stop the row removals.
                                FileIO.FileSystem.DeleteDirectory(myPic, FileIO.DeleteDirectoryOption.DeleteAllContents)
                            Catch ex As Exception

                            End Try

                        End If
                    Else
                        ColID += 1
                    End If
                Loop
                ' Reset so the next ID scans the table from its first row again.
                ColID = 0
            Next
            ' Tables(name) yields Nothing for a table the user lacks, and the check below turns
            ' that into a skip instead of an error.
            myTable = dsItemMan.Tables("tbl_ItemDetails_" + MyLogin.GetUserName)
            If Not myTable Is Nothing Then
                ColID = 0
                myPic = ""
                For ItemIDindex = 0 To ItemID.Count - 1
                    ItemIDCount = ItemID(ItemIDindex)
                    Do While ColID < myTable.Rows.Count
                        If ItemIDCount = myTable.Rows(ColID).Item("ItemID") Then
                            myTable.Rows.RemoveAt(ColID)
                        Else
                            ColID += 1
                        End If
                    Loop
                    ColID = 0
                Next
            End If
            ' Same all-duplicates removal for the list-till-sold marks, so no mark outlives the
            ' deleted item.
            myTable = dsItemMan.Tables("tbl_ListTillSold_" + MyLogin.GetUserName)
            If Not myTable Is Nothing Then
                ColID = 0
                myPic = ""
                For ItemIDindex = 0 To ItemID.Count - 1
                    ItemIDCount = ItemID(ItemIDindex)
                    Do While ColID < myTable.Rows.Count
                        If ItemIDCount = myTable.Rows(ColID).Item("ItemID") Then
                            myTable.Rows.RemoveAt(ColID)
                        Else
                            ColID += 1
                        End If
                    Loop
                    ColID = 0
                Next
            End If

            ' Details.xml is read and rewritten whole. Unlike the tables above it is required, and
            ' if it is missing ReadXml throws into the catch at the end.
            Dim myDet As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml"

            Dim dsDet As New DataSet
            ' ReadSchema restores the column types saved by WriteSchema. CStr below makes the ID
            ' match a text comparison either way.
            dsDet.ReadXml(myDet, XmlReadMode.ReadSchema)
            myTable = dsDet.Tables(0)
            ColID = 0
            For ItemIDindex = 0 To ItemID.Count - 1
                ItemIDCount = ItemID(ItemIDindex)
                Do While ColID < myTable.Rows.Count
                    If ItemIDCount = CStr(myTable.Rows(ColID).Item("ItemID")) Then
                        myTable.Rows.RemoveAt(ColID)
                    Else
                        ColID += 1
                    End If
                Loop
                ColID = 0
            Next
            ' The whole file is rewritten with its schema, which keeps it readable by the
            ' ReadSchema calls elsewhere in this class.
            dsDet.WriteXml(myDet, XmlWriteMode.WriteSchema)
            dsDet = Nothing
            ' The upload list is optional. When the file is absent this step is skipped without
            ' error.
            Dim myVshop As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\vshop\vShop2Upload.xml"
            If File.Exists(myVshop) Then
                Dim dsVshop As New DataSet
                dsVshop.ReadXml(myVshop, XmlReadMode.ReadSchema)
                myTable = dsVshop.Tables(0)
                ' ColID starts at 0 here because the Details loop above ends each pass by
                ' resetting it.
                For ItemIDindex = 0 To ItemID.Count - 1
                    ItemIDCount = ItemID(ItemIDindex)
                    Do While ColID < myTable.Rows.Count
                        If ItemIDCount = CStr(myTable.Rows(ColID).Item("ItemID")) Then
                            myTable.Rows.RemoveAt(ColID)
                        Else
                            ColID += 1
                        End If
                    Loop
                    ColID = 0
                Next
                dsVshop.WriteXml(myVshop, XmlWriteMode.WriteSchema)
                dsVshop = Nothing
            End If

        Catch ex As Exception
            ' Any exception ends the whole delete at that point. Steps already done, in memory or
            ' on disk, stay done.
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Delete Exception")

        End Try
    End Sub

    ''' <summary>
    ''' Removes the item from each of the user's tables except the six excluded by name, dropping
    ''' only the first matching row in each. The recycle-bin and postage tables keep their rows,
    ''' while tbl_OA_, tbl_ListTillSold_ and any other table with the user suffix lose one row each.
    ''' This method adds no row to the recycle bin.
    ''' </summary>
    Public Sub RemoveItemToRecycleBin(ByVal ItemID As String, ByVal myLogin As Login)
        For Each dt As DataTable In dsItemMan.Tables
            If dt.TableName.EndsWith(myLogin.GetUserName) Then
                If dt.TableName <> "tbl_LastCat_" + myLogin.GetUserName And dt.TableName <> "CatVer_" + myLogin.GetUserName And dt.TableName <> "AutoUpdate_" + myLogin.GetUserName And dt.TableName <> "tbl_ActivityLog_" + myLogin.GetUserName And dt.TableName <> "tbl_RecycleBin_" + myLogin.GetUserName And dt.TableName <> "tbl_ItemDetails_" + myLogin.GetUserName Then
                    Dim dr As DataRow
                    For Each dr In dt.Rows
                        If ItemID = dr("ItemID") Then
                            dt.Rows.Remove(dr)
                            ' Exit For limits the removal to one row per table and stops the
                            ' enumeration over the changed row collection.
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the first FromTable row with the given ItemID into a new ToTable row, column by
    ''' column, adds it, then removes the source row. Both tables need every named column. Names
    ''' resolve through DataTable's case-insensitive lookup, so the bidcount2 and Bidcount2
    ''' spellings reach the same column. The differing column order of CreateTable and
    ''' CreateTableStructure does not matter. Nothing happens when the ID is absent.
    ''' </summary>
    Public Sub MoveItem(ByVal ItemID As String, ByVal FromTable As String, ByVal ToTable As String)
        Dim FromDt As DataTable = dsItemMan.Tables(FromTable)
        Dim ToDt As DataTable = dsItemMan.Tables(ToTable)
        Dim aRow, newRow As DataRow
        For Each aRow In FromDt.Rows
            ' CStr turns the stored Int32 into text, so this is a string match: "7" finds 7 but
            ' "007" does not.
            If CStr(aRow("ItemID")) = ItemID Then
                newRow = ToDt.NewRow
                newRow("Seller") = aRow("Seller")
                newRow("StartTime") = aRow("StartTime")
                newRow("EndTime") = aRow("EndTime")
                newRow("Title") = aRow("Title")
                newRow("StartPrice") = aRow("StartPrice")
                newRow("BidIncre") = aRow("BidIncre")
                newRow("Viewed") = aRow("Viewed")
                newRow("Status") = aRow("Status")
                newRow("ShowEndTime") = aRow("ShowEndTime")
                newRow("ShowHighlight") = aRow("ShowHighlight")
                newRow("Suburb") = aRow("Suburb")
                newRow("State") = aRow("State")
                newRow("Postcode") = aRow("Postcode")
                newRow("ShowF1") = aRow("ShowF1")
                newRow("ShowF2") = aRow("ShowF2")
                newRow("ShowF3") = aRow("ShowF3")
                newRow("ShowF4") = aRow("ShowF4")
                newRow("ShowF5") = aRow("ShowF5")
                newRow("ShowF6") = aRow("ShowF6")
                newRow("PayMethod") = aRow("PayMethod")
                newRow("PayInst") = aRow("PayInst")
                newRow("Postage") = aRow("Postage")
                newRow("PostLoc") = aRow("PostLoc")
                newRow("PostInst") = aRow("PostInst")

                newRow("Bnew") = aRow("Bnew")
                newRow("ExtendTime") = aRow("ExtendTime")
                newRow("Duration") = aRow("Duration")
                newRow("HrsToStart") = aRow("HrsToStart")
                newRow("PicCount") = aRow("PicCount")
                newRow("BuyNow") = aRow("BuyNow")
                newRow("AutoRelist") = aRow("AutoRelist")

                newRow("SubTitle") = aRow("SubTitle")
                newRow("BuyNowOnly") = aRow("BuyNowOnly")
                newRow("Quantity") = aRow("Quantity")
                newRow("AutoResell") = aRow("AutoResell")
                newRow("PicFileName") = aRow("PicFileName")
                newRow("PicLoc") = aRow("PicLoc")

                newRow("bidcount2") = aRow("Bidcount2")
                newRow("currentbid2") = aRow("Currentbid2")
                newRow("CatID") = aRow("CatID")
                newRow("CatTree") = aRow("CatTree")
                newRow("ItemID") = aRow("ItemID")
                newRow("Detail") = aRow("Detail")
                newRow("Reference") = aRow("Reference")
                newRow("PicData1") = aRow("PicData1")
                newRow("PicData1b") = aRow("PicData1b")
                newRow("PicData2") = aRow("PicData2")
                newRow("PicData2b") = aRow("PicData2b")
                newRow("PicData3") = aRow("PicData3")
                newRow("PicData3b") = aRow("PicData3b")
                newRow("IsValid") = aRow("IsValid")
                newRow("IsCategorised") = aRow("IsCategorised")
                newRow("SellingFormat") = aRow("SellingFormat")
                newRow("DateModified") = aRow("DateModified")

                ' The copy is added before the source is removed, so an exception in the copying
                ' or in Add leaves the source row in place.
                ToDt.Rows.Add(newRow)
                FromDt.Rows.Remove(aRow)
                ' Exit Sub ends the move after one row, before the For Each would resume over the
                ' changed collection.
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the highest ItemID across the user's tables and Details.xml, or 0 when nothing has
    ''' rows. Only the last-category, category-version, auto-update and activity-log tables are
    ''' skipped, so postage, list-till-sold and recycle-bin rows count too. Example: tbl_OA_ holds 3
    ''' and 7 and Details.xml holds 9, so 9 is returned.
    ''' </summary>
    Public Function GetMaxItemID(ByVal MyLogin As Login) As Integer
        Dim maxid As Integer = 0
        For Each dt As DataTable In dsItemMan.Tables
            If dt.TableName.EndsWith(MyLogin.GetUserName) Then
                If dt.TableName <> "tbl_LastCat_" + MyLogin.GetUserName And dt.TableName <> "CatVer_" + MyLogin.GetUserName And dt.TableName <> "AutoUpdate_" + MyLogin.GetUserName And dt.TableName <> "tbl_ActivityLog_" + MyLogin.GetUserName Then
                    Dim aRow As DataRow
                    Dim myid As Integer = 0
                    For Each aRow In dt.Rows
                        ' The column value is assigned to an Integer through late binding. A
                        ' DBNull ItemID throws here, and the exception leaves the method.
                        myid = aRow("ItemID")
                        If myid > maxid Then
                            maxid = myid
                        End If
                    Next
                End If
            End If
        Next

        Dim mypath As String = Application.StartupPath
        ' Details.xml is optional here. Without it, only the DataSet tables count.
        If File.Exists(mypath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml") Then
            Dim myDs As New DataSet
            myDs.ReadXml(mypath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml", XmlReadMode.ReadSchema)
            ' A file with no table adds nothing to the maximum.
            If myDs.Tables.Count > 0 Then
                Dim arow As DataRow
                Dim myid As Integer = 0

                For Each arow In myDs.Tables(0).Rows
                    myid = arow("ItemID")
                    If myid > maxid Then
                        maxid = myid
                    End If
                Next
            End If
        End If

        Return maxid
    End Function
    ''' <summary>
    ''' Finds the Details.xml entries whose ItemID is in none of the user's tables and hands them to
    ''' CleanUpDesc. Only four tables are excluded by name, so an ID still found in the postage,
    ''' list-till-sold or recycle-bin table keeps its description. Any error is swallowed and
    ''' nothing is reported.
    ''' </summary>
    Public Sub FindUnUsedDesc(ByVal MyLogin As Login)
        Try
            Dim strPath As String = Application.StartupPath
            Dim myItemID As Integer = 0
            Dim Unused As New ArrayList
            Dim bFound As Boolean = False
            If File.Exists(strPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml") Then
                Dim myds As New DataSet
                myds.ReadXml(strPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml", XmlReadMode.ReadSchema)
                If myds.Tables.Count > 0 Then
                    For Each arow As DataRow In myds.Tables(0).Rows
                        ' myItemID is an Integer, so the Select filter below is built from a
                        ' number, such as ItemID = 12.
                        myItemID = arow("ItemID")
                        For Each dt As DataTable In dsItemMan.Tables
                            If dt.TableName.EndsWith(MyLogin.GetUserName) Then
                                If dt.TableName <> "tbl_LastCat_" + MyLogin.GetUserName And dt.TableName <> "CatVer_" + MyLogin.GetUserName And dt.TableName <> "AutoUpdate_" + MyLogin.GetUserName And dt.TableName <> "tbl_ActivityLog_" + MyLogin.GetUserName Then
                                    ' Select returns every matching row, but one is enough to mark
                                    ' the description as used.
                                    Dim foundRows() As DataRow = dt.Select("ItemID = " & myItemID)
                                    If foundRows.Length > 0 Then
                                        bFound = True
                                        ' Leaves the table loop at the first hit. bFound then
                                        ' tells the outer loop to keep this description.
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        If Not bFound Then
                            Unused.Add(myItemID)

                        Else
                            ' bFound is cleared for the next Details.xml row. Without this, every
                            ' later row would count as used.
                            bFound = False
                        End If
                    Next
                    ' CleanUpDesc runs only when something is unused, so the file is not rewritten
                    ' otherwise.
                    If Unused.Count > 0 Then
                        CleanUpDesc(MyLogin, Unused)
                    End If

                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Deletes from Details.xml every row whose ItemID text equals an entry of alUnused, then
    ''' writes the file back. Entries are compared by ToString against CStr of the column, so an
    ''' Integer 4 and the text "4" both match a stored 4. Example: alUnused {4, 9} with rows 4, 5,
    ''' 9, 4 leaves only 5. Failures, such as a missing file, are swallowed without a message.
    ''' </summary>
    Public Sub CleanUpDesc(ByVal MyLogin As Login, ByVal alUnused As ArrayList)
        Try
            Dim myDet As String = Application.StartupPath & "\UserDat\" & MyLogin.GetUserName & "\Details.xml"

            Dim dsDet As New DataSet
            Dim index As Integer = 0
            Dim itemid As Integer = 0
            dsDet.ReadXml(myDet, XmlReadMode.ReadSchema)
            Dim mydt As DataTable = dsDet.Tables(0)
            itemid = 0
            For index = 0 To alUnused.Count - 1
                ' The index moves only past kept rows, so every copy of the ID is removed.
                Do While itemid < mydt.Rows.Count
                    If alUnused(index).ToString() = CStr(mydt.Rows(itemid).Item("ItemID")) Then
                        mydt.Rows.RemoveAt(itemid)
                    Else
                        itemid += 1
                    End If
                Loop
                itemid = 0
            Next
            ' Written with the schema so later ReadSchema reads keep the column types.
            dsDet.WriteXml(myDet, XmlWriteMode.WriteSchema)
            dsDet = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Adds the standard 54 item columns to a table built by the caller, then adds that table to
    ''' dsItemMan. A duplicate column name, a table already held by another DataSet, or a table name
    ''' already used in dsItemMan makes Add throw. The error only shows a message box, and any
    ''' columns added before the failure stay on the table.
    ''' </summary>
    Public Sub CreateTable(ByRef aTable As DataTable)
        Try
            Dim dc As DataColumn
            ' The column order here differs from CreateTableStructure. Code in this class reads
            ' and writes columns by name, so both layouts work with it.
            dc = New DataColumn("Seller", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Title", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Quantity", System.Type.GetType("System.Int16"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("StartPrice", System.Type.GetType("System.Decimal"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("StartTime", System.Type.GetType("System.DateTime"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("EndTime", System.Type.GetType("System.DateTime"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("BidIncre", System.Type.GetType("System.Double"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Viewed", System.Type.GetType("System.Int16"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Status", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowEndTime", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowHighlight", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Suburb", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("State", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Postcode", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF1", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF2", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF3", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF4", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF5", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF6", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PayMethod", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PayInst", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Postage", System.Type.GetType("System.Double"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PostLoc", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PostInst", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Bnew", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ExtendTime", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Duration", System.Type.GetType("System.Byte"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("HrsToStart", System.Type.GetType("System.Byte"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicCount", System.Type.GetType("System.Int16"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("BuyNow", System.Type.GetType("System.Decimal"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("AutoRelist", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("SubTitle", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("BuyNowOnly", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("AutoResell", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicFileName", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicLoc", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Bidcount2", System.Type.GetType("System.Int16"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("currentbid2", System.Type.GetType("System.Decimal"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("CatID", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("CatTree", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            ' ItemID is Int32. The other methods compare it with text through late binding, CStr
            ' or Select filters.
            dc = New DataColumn("ItemID", System.Type.GetType("System.Int32"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Detail", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Reference", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData1", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData1b", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData2", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData2b", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData3", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData3b", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("IsValid", System.Type.GetType("System.Boolean"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("IsCategorised", System.Type.GetType("System.Boolean"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("SellingFormat", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("DateModified", System.Type.GetType("System.DateTime"))
            aTable.Columns.Add(dc)
            ' The table joins the DataSet under the TableName the caller gave it. Lookups
            ' elsewhere depend on that name ending in the user name.
            dsItemMan.Tables.Add(aTable)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a new item table with the same 54 columns under the given name. When dsItemMan
    ''' already holds a table of that name, the call does nothing, so repeated calls leave the first
    ''' table in place.
    ''' </summary>
    Public Sub CreateTable(ByVal sTableName As String)
        Try
            ' An existing table keeps its columns and rows untouched.
            If dsItemMan.Tables.Contains(sTableName) Then Exit Sub
            Dim aTable As New DataTable
            aTable.TableName = sTableName
            Dim dc As DataColumn
            dc = New DataColumn("Seller", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Title", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Quantity", System.Type.GetType("System.Int16"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("StartPrice", System.Type.GetType("System.Decimal"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("StartTime", System.Type.GetType("System.DateTime"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("EndTime", System.Type.GetType("System.DateTime"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("BidIncre", System.Type.GetType("System.Double"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Viewed", System.Type.GetType("System.Int16"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Status", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowEndTime", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowHighlight", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Suburb", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("State", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Postcode", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF1", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF2", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF3", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF4", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF5", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ShowF6", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PayMethod", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PayInst", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Postage", System.Type.GetType("System.Double"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PostLoc", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PostInst", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Bnew", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ExtendTime", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Duration", System.Type.GetType("System.Byte"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("HrsToStart", System.Type.GetType("System.Byte"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicCount", System.Type.GetType("System.Int16"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("BuyNow", System.Type.GetType("System.Decimal"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("AutoRelist", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("SubTitle", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("BuyNowOnly", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("AutoResell", System.Type.GetType("System.Char"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicFileName", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicLoc", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Bidcount2", System.Type.GetType("System.Int16"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("currentbid2", System.Type.GetType("System.Decimal"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("CatID", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("CatTree", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("ItemID", System.Type.GetType("System.Int32"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Detail", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("Reference", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData1", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData1b", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData2", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData2b", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData3", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("PicData3b", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("IsValid", System.Type.GetType("System.Boolean"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("IsCategorised", System.Type.GetType("System.Boolean"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("SellingFormat", System.Type.GetType("System.String"))
            aTable.Columns.Add(dc)
            dc = New DataColumn("DateModified", System.Type.GetType("System.DateTime"))
            aTable.Columns.Add(dc)
            ' The table is added only after all its columns exist, so a failure above leaves
            ' dsItemMan without a half-built table.
            dsItemMan.Tables.Add(aTable)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' True when any row of aTable has the item's ItemID; an empty table gives False. The
    ''' comparison is late-bound between the stored Int32 and the Item property.
    ''' </summary>
    Public Function CheckItemInTable(ByVal anItem As Item, ByVal aTable As DataTable) As Boolean
        For Each aRow As DataRow In aTable.Rows
            If aRow("ItemID") = anItem.ItemID Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Checks an item against listing rules and, when all pass, marks it valid and categorised. It
    ''' needs a title and numeric category, and numeric prices, quantity, duration and postage.
    ''' Start price and bid increment must both be positive, each at least 0.05, or both not
    ''' positive. A buy-now up to 9999999 must exceed the start price when set. Quantity runs from 1
    ''' to 9999999, duration must be an allowed value, and postage runs from -4 to 9999999. Location
    ''' and payment method are required, and instructions are capped. Example: start 10, increment
    ''' 0.5, buy-now 20, quantity 1, duration 7 passes.
    ''' </summary>
    Public Function CheckItemValid(ByVal anItem As Item) As Boolean
        ' Length on a Nothing title or CatID throws to the caller instead of returning False.
        If anItem.Title.Length <= 0 Then Return False
        If anItem.CatID.Length <= 0 Then Return False
        ' CatID must be non-empty numeric text: "123" passes and "abc" fails.
        If Not IsNumeric(anItem.CatID) Then Return False
        If Not IsNumeric(anItem.StartPrice) Then Return False
        If Not IsNumeric(anItem.BidIncre) Then Return False
        If Not IsNumeric(anItem.BuyNow) Then Return False
        If Not IsNumeric(anItem.Quantity) Then Return False
        If Not IsNumeric(anItem.Duration) Then Return False
        If Not IsNumeric(anItem.Postage) Then Return False
        ' These five lines tie start price and bid increment together. Start 0 with increment 0.5
        ' fails at the second line. Start 0.02 with increment 0.5 fails at the third. Start 5 with
        ' increment 0.01 fails at the fifth.
        If anItem.StartPrice > 0 And CDec(anItem.BidIncre) <= 0 Then Return False
        If anItem.StartPrice <= 0 And CDec(anItem.BidIncre) > 0 Then Return False
        If anItem.StartPrice < 0.05 And CDec(anItem.BidIncre) > 0 Then Return False
        If anItem.StartPrice > 9999999 And CDec(anItem.BidIncre) > 0 Then Return False
        If anItem.StartPrice > 0 And CDec(anItem.BidIncre) < 0.05 Then Return False
        If anItem.BuyNow > 9999999 Then Return False
        ' An item with neither start price nor increment needs a buy-now of at least 0.05, so
        ' start 0, increment 0 and buy-now 0 fails here.
        If anItem.BuyNow < 0.05 And anItem.StartPrice <= 0 And CDec(anItem.BidIncre) <= 0 Then Return False
        ' A buy-now of 0 skips this test. Otherwise it must exceed the start price, so start 10
        ' with buy-now 10 fails.
        If anItem.BuyNow > 0 And anItem.StartPrice >= anItem.BuyNow Then Return False
        If CDec(anItem.Quantity) > 9999999 Then Return False
        ' After the upper bound, quantity must also be at least 1, so 0 or a negative count fails.
        If anItem.Quantity <= 0 Then Return False
        ' Duration is compared as text against the allowed set 3, 5, 7, 10, 14, 28, 45 and 60. A
        ' duration of 21 fails.
        If anItem.Duration.ToString <> "3" And anItem.Duration.ToString <> "5" And anItem.Duration.ToString <> "7" And anItem.Duration.ToString <> "10" And anItem.Duration.ToString <> "14" And anItem.Duration.ToString <> "28" And anItem.Duration.ToString <> "45" And anItem.Duration.ToString <> "60" Then Return False
        ' Duration 60 is accepted only when the start price is 0 or less.
        If anItem.Duration.ToString = "60" AndAlso anItem.StartPrice > 0 Then Return False
        ' Postage may go down to -4. UpdateSingleItem treats -1 and -4 like non-negative postage
        ' and other negatives, such as -2 and -3, differently.
        If CDec(anItem.Postage) < -4 Then Return False
        If CDec(anItem.Postage) > 9999999 Then Return False
        If anItem.PostLoc.ToString.Length <= 0 Then Return False
        If anItem.PayMethod.ToString.Length <= 0 Then Return False
        ' Instruction lengths count characters: 1000 passes and 1001 fails.
        If anItem.PostInstruction.ToString.Length > 1000 Then Return False
        If anItem.PayInstruction.ToString.Length > 1000 Then Return False
        ' After the local rules pass, the category is checked against a server list of old
        ' category numbers. A match marks the item uncategorised and invalid and makes the result
        ' False.
        Dim bOldCatNum As Boolean = False
        Try
            Dim CatVer As Integer
            ' A new service object is built on each call, and two calls follow: first the version,
            ' then the mapped old numbers for that version.
            Dim OldCat As New TorviVioWS_Stage.EL2
            CatVer = OldCat.GetCatVer
            Dim dsMapCat As DataSet = OldCat.GetMappedCatNum(CatVer)
            ' A Nothing result or an empty first table means there are no old numbers, and the
            ' item passes.
            If Not dsMapCat Is Nothing Then

                If dsMapCat.Tables(0).Rows.Count > 0 Then
                    Dim arow As DataRow
                    For Each arow In dsMapCat.Tables(0).Rows
                        ' CatID text is compared with CStr of each OldCatNum, so "0123" would not
                        ' match 123.
                        If anItem.CatID = CStr(arow("OldCatNum")) Then
                            anItem.IsCategorised = False
                            anItem.IsValid = False
                            bOldCatNum = True
                            Exit For
                        End If
                    Next
                End If

            End If
        Catch ex As Net.WebException

        Catch ex As Exception
        End Try

        If bOldCatNum Then
            Return False
        Else
            ' The Item passed in is changed here too, so the caller sees IsValid and IsCategorised
            ' set as well as getting the return value.
            anItem.IsValid = True
            anItem.IsCategorised = True
            Return True
        End If

    End Function

    ''' <summary>
    ''' Rebuilds an Item from the user's stored row for ItemID, runs the rule check above on it, and
    ''' writes the result into that row's IsValid and IsCategorised. FindItem picks the table; it
    ''' skips the postage and list-till-sold tables but includes the recycle bin. The row loop stops
    ''' at the first match.
    ''' </summary>
    Public Sub CheckItemValid(ByVal ItemID As String, ByVal MyLogin As Login)
        Dim MyItem As New Item
        Dim dr As DataRow
        Dim mydt As DataTable = dsItemMan.Tables(FindItem(ItemID, MyLogin))
        For Each dr In mydt.Rows
            If dr("ItemID") = ItemID Then
                ' Each column is assigned through late binding, so a DBNull in a column such as
                ' Title throws here, and the exception leaves this method before validation runs.
                MyItem.Seller = dr("Seller")
                MyItem.StartTime = dr("StartTime")
                MyItem.EndTime = dr("EndTime")
                MyItem.Title = dr("Title")
                MyItem.StartPrice = dr("StartPrice")
                MyItem.BidIncre = dr("BidIncre")
                MyItem.Viewed = dr("Viewed")
                MyItem.Status = dr("Status")
                MyItem.ShowEndTime = dr("ShowEndTime")
                MyItem.ShowHighlight = dr("ShowHighlight")
                MyItem.Suburb = dr("Suburb")
                MyItem.State = dr("State")
                MyItem.Postcode = dr("Postcode")
                MyItem.ShowF1 = dr("ShowF1")
                MyItem.ShowF2 = dr("ShowF2")
                MyItem.ShowF3 = dr("ShowF3")
                MyItem.ShowF4 = dr("ShowF4")
                MyItem.ShowF5 = dr("ShowF5")
                MyItem.ShowF6 = dr("ShowF6")
                MyItem.PayMethod = dr("PayMethod")
                MyItem.PayInstruction = dr("PayInst")
                MyItem.Postage = dr("Postage")
                MyItem.PostLoc = dr("PostLoc")
                MyItem.PostInstruction = dr("PostInst")
                MyItem.Bnew = dr("Bnew")
                MyItem.Extime = dr("ExtendTime")

                MyItem.Duration = dr("Duration")
                MyItem.HrsToStart = dr("HrsToStart")
                MyItem.PicCount = dr("PicCount")
                MyItem.BuyNow = dr("BuyNow")
                MyItem.AutoRelist = dr("AutoRelist")

                MyItem.SubTitle = dr("SubTitle")
                MyItem.BuyNowOnly = dr("BuyNowOnly")
                MyItem.Quantity = dr("Quantity")
                MyItem.AutoResell = dr("AutoResell")
                MyItem.PicFileName = dr("PicFileName")
                MyItem.PicLoc = dr("PicLoc")

                MyItem.Bidcount2 = dr("bidcount2")
                MyItem.Currentbid2 = dr("currentbid2")
                MyItem.CatID = dr("CatID")
                MyItem.CatTree = dr("CatTree")
                MyItem.ItemID = dr("ItemID")
                MyItem.Detail = dr("Detail")
                MyItem.Reference = dr("Reference")
                MyItem.PicData1 = dr("PicData1")
                MyItem.PicData1b = dr("PicData1b")
                MyItem.PicData2 = dr("PicData2")
                MyItem.PicData2b = dr("PicData2b")
                MyItem.PicData3 = dr("PicData3")
                MyItem.PicData3b = dr("PicData3b")
                MyItem.SellingFormat = dr("SellingFormat")
                MyItem.DateModified = dr("DateModified")
                Exit For
            End If
        Next
        ' The check may call the category service, so this step can take as long as that call.
        Dim Mycheck As Boolean = CheckItemValid(MyItem)
        MyItem.IsValid = Mycheck
        MyItem.IsCategorised = Mycheck
        Try

            ' Both flags receive the same result. A write error is swallowed, and the row keeps
            ' its earlier flags.
            dr("IsValid") = Mycheck
            dr("IsCategorised") = Mycheck
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' False for the user's tables that hold no listings: last categories, category version, auto
    ''' update, activity log, postage details and list-till-sold. True for any other name.
    ''' </summary>
    Public Function IsItemTable(ByVal sTableName As String, ByVal sUser As String) As Boolean
        ' And evaluates every clause, so all six comparisons run. The recycle bin is not among the
        ' exclusions, so callers using this filter search recycled items as well.
        Return sTableName <> "tbl_LastCat_" + sUser And sTableName <> "CatVer_" + sUser And sTableName <> "AutoUpdate_" + sUser And _
               sTableName <> "tbl_ActivityLog_" + sUser And sTableName <> "tbl_ItemDetails_" + sUser And sTableName <> "tbl_ListTillSold_" + sUser
    End Function

    ''' <summary>
    ''' Returns the first table, in dataset order, that holds the item, skipping the user's tbl_OA_
    ''' and postage tables. Returns Nothing when the item is only in tbl_OA_ or nowhere. The recycle
    ''' bin is searched too; the list-till-sold table, which holds only ItemIDs, is not.
    ''' </summary>
    Public Function FindItem(ByVal anItem As Item, ByVal Login As Login) As String
        ' Built as tbl_OA_<user>, so rows of that table are passed over in the loop below.
        Dim mydtString As String = "tbl_OA" + "_" + Login.GetUserName
        For Each dt As DataTable In dsItemMan.Tables
            If dt.TableName.EndsWith(Login.GetUserName) Then
                If IsItemTable(dt.TableName, Login.GetUserName) Then
                    Dim aRow As DataRow
                    For Each aRow In dt.Rows
                        ' The tbl_OA_ test is made per row, so that table is still scanned but is
                        ' never returned.
                        If anItem.ItemID = aRow("ItemID") And dt.TableName <> mydtString Then
                            Return dt.TableName
                        End If
                    Next
                End If
            End If
        Next
        ' Callers get Nothing, not an empty string, when no table holds the item.
        Return Nothing
    End Function

    ''' <summary>
    ''' Like the Item overload, but takes a text ID and has no tbl_OA_ exception, so an item found
    ''' first in tbl_OA_ returns that table's name. Tables are tried in DataSet order, which is the
    ''' order they were added.
    ''' </summary>
    Public Function FindItem(ByVal ItemID As String, ByVal Login As Login) As String
        For Each dt As DataTable In dsItemMan.Tables
            If dt.TableName.EndsWith(Login.GetUserName) Then
                If IsItemTable(dt.TableName, Login.GetUserName) Then
                    Dim aRow As DataRow
                    For Each aRow In dt.Rows
                        ' Text compared late-bound with the Int32 column gives a numeric match, so
                        ' "15" finds 15.
                        If ItemID = aRow("ItemID") Then
                            Return dt.TableName
                        End If
                    Next
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the ItemID, as text, of the first Details.xml row whose Detail matches sPattern, or
    ''' an empty string when none does. MatchWord means the whole Detail must equal the pattern;
    ''' otherwise any substring counts. CaseSensitive decides whether letter case must agree.
    ''' Example with Detail "Red Bike" and pattern "bike": it is found when neither flag is set and
    ''' missed in the other three combinations.
    ''' </summary>
    Public Function SearchDescription(ByVal sPattern As String, ByVal MyLogin As Login, ByVal MatchWord As Boolean, ByVal CaseSensitive As Boolean) As String
        Dim MyDetail As DataSet
        Dim mypath As String = Application.StartupPath + "\UserDat\" + MyLogin.GetUserName + "\Details.xml"
        MyDetail = New DataSet
        ' The file is required. A missing Details.xml throws to the caller, since this method has
        ' no handler.
        MyDetail.ReadXml(mypath, XmlReadMode.ReadSchema)
        Dim MytbDetail As DataTable = MyDetail.Tables(0)
        Dim arow As DataRow
        For Each arow In MytbDetail.Rows

            If CaseSensitive Then
                If MatchWord Then
                    ' String.Compare with ignoreCase False returns 0 only for the same text,
                    ' letter case included.
                    If String.Compare(CStr(arow("Detail")), sPattern, False) = 0 Then
                        Return CStr(arow("ItemID"))
                    End If
                Else
                    ' InStr is 1-based and returns 0 when the pattern is absent, so any positive
                    ' value is a hit.
                    If InStr(CStr(arow("Detail")), sPattern, CompareMethod.Binary) > 0 Then
                        Return CStr(arow("ItemID"))
                    End If
                End If
            Else
                If MatchWord Then
                    If String.Compare(CStr(arow("Detail")), sPattern, True) = 0 Then
                        Return CStr(arow("ItemID"))
                    End If
                Else
                    If InStr(CStr(arow("Detail")), sPattern, CompareMethod.Text) > 0 Then
                        Return CStr(arow("ItemID"))
                    End If
                End If
            End If
        Next
        Return ""
    End Function
    ''' <summary>
    ''' Returns the Title of the first matching row in the user's item tables, recycle bin included.
    ''' It gives an empty string both when the ID is not found and on any error, so the result alone
    ''' does not tell the two apart.
    ''' </summary>
    Public Function GetTitle(ByVal ItemID As String, ByVal MyLogin As Login) As String
        Try
            For Each dt As DataTable In dsItemMan.Tables
                If dt.TableName.EndsWith(MyLogin.GetUserName) Then
                    If IsItemTable(dt.TableName, MyLogin.GetUserName) Then
                        Dim aRow As DataRow
                        For Each aRow In dt.Rows
                            If ItemID = aRow("ItemID") Then
                                ' CStr of a DBNull title throws, and the catch below turns that
                                ' into an empty string.
                                Return CStr(aRow("Title"))
                            End If
                        Next
                    End If
                End If
            Next
            Return ""
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Same search as GetTitle but for the SubTitle column, with the same empty result for missing
    ''' or failing lookups.
    ''' </summary>
    Public Function GetSubtitle(ByVal ItemID As String, ByVal MyLogin As Login) As String
        Try
            For Each dt As DataTable In dsItemMan.Tables
                If dt.TableName.EndsWith(MyLogin.GetUserName) Then
                    If IsItemTable(dt.TableName, MyLogin.GetUserName) Then
                        Dim aRow As DataRow
                        For Each aRow In dt.Rows
                            If ItemID = aRow("ItemID") Then
                                Return CStr(aRow("SubTitle"))
                            End If
                        Next
                    End If
                End If
            Next
            Return ""
        Catch ex As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Returns the CatID of the first matching row, or Nothing when the ID is in none of the user's
    ''' item tables. There is no handler, so errors reach the caller.
    ''' </summary>
    Public Function GetCatIDByItemID(ByVal ItemID As String, ByVal Login As Login) As String
        Dim dsi As DataTable

        For Each dsi In dsItemMan.Tables
            If dsi.TableName.EndsWith(Login.GetUserName) Then
                If IsItemTable(dsi.TableName, Login.GetUserName) Then
                    Dim aRow As DataRow
                    For Each aRow In dsi.Rows
                        If ItemID = aRow("ItemID") Then
                            ' The value is converted to String on return, so a DBNull CatID throws
                            ' here.
                            Return aRow("CatID")
                        End If
                    Next
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Sets ColName(i) to value(i) on every row whose ItemID is in itemID, in every item table of
    ''' the user except postage and list-till-sold, recycle bin included. value needs at least as many entries as
    ''' ColName. All copies of an ID are changed.
    ''' </summary>
    Public Sub UpdateItem(ByVal itemID() As String, ByVal ColName As ArrayList, ByVal value As ArrayList, ByVal Login As Login)
        ' anum comes from ColName, so entries of value beyond that count are ignored.
        Dim anum As Integer = ColName.Count
        Dim bnum As Integer = itemID.Length
        Dim dsi As DataTable
        Dim arow As DataRow
        Dim i As Integer = 0
        Dim x As Integer = 0
        For Each dsi In dsItemMan.Tables
            If dsi.TableName.EndsWith(Login.GetUserName) Then
                If IsItemTable(dsi.TableName, Login.GetUserName) Then
                    For Each arow In dsi.Rows
                        For x = 0 To bnum - 1
                            ' Each row is compared with every ID, and the ID text meets the Int32
                            ' column through late binding.
                            If itemID(x) = arow("ItemID") Then
                                For i = 0 To anum - 1
                                    ' Column names resolve case-insensitively, and each value is
                                    ' converted to the column type on assignment. A value that
                                    ' does not convert throws and stops the update part way, with
                                    ' earlier rows already changed.
                                    arow.Item(ColName(i)) = value(i)
                                Next
                            End If
                        Next
                    Next
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the column values like the overload above, then syncs two side tables for the same
    ''' IDs. tbl_ListTillSold_ gets one mark per ID when bHasListTillSold is True and loses them all
    ''' when it is False. tbl_ItemDetails_ loses every row for the IDs in Mode 1, gets the postage
    ''' values written or inserted in Mode 0, and is untouched otherwise. Both side tables must
    ''' exist. With no handler, errors reach the caller after earlier steps are applied.
    ''' </summary>
    Public Sub UpdateItem(ByVal itemID() As String, ByVal ColName As ArrayList, ByVal value As ArrayList, ByVal Login As Login, ByVal Mode As Integer, ByVal PostageValues() As String, ByVal bHasListTillSold As Boolean)
        Dim anum As Integer = ColName.Count
        Dim bnum As Integer = itemID.Length
        Dim dt, datl As DataTable
        Dim arow, ItemDetailRow, ListTillSoldRow As DataRow
        Dim i As Integer = 0
        Dim x As Integer = 0
        For Each dt In dsItemMan.Tables
            If dt.TableName.EndsWith(Login.GetUserName) Then
                If IsItemTable(dt.TableName, Login.GetUserName) Then
                    For Each arow In dt.Rows
                        For x = 0 To bnum - 1
                            If itemID(x) = arow("ItemID") Then
                                For i = 0 To anum - 1
                                    arow.Item(ColName(i)) = value(i)
                                Next
                            End If
                        Next
                    Next
                End If
            End If
        Next

        ' There is no Nothing check, so the user's list-till-sold table has to exist before this
        ' call, as CreateListUntilSoldTable makes it.
        datl = dsItemMan.Tables("tbl_ListTillSold_" + Login.GetUserName)
        ListTillSoldRow = Nothing
        If bHasListTillSold Then
            For i = 0 To itemID.Length - 1
                ' The ID goes into a Select filter, so it must be numeric text. A mark is added
                ' only when none exists, which keeps one row per ID.
                If datl.Select("ItemID = " & itemID(i)).Length <= 0 Then
                    ListTillSoldRow = datl.NewRow
                    ListTillSoldRow("ItemID") = itemID(i)
                    datl.Rows.Add(ListTillSoldRow)
                End If
            Next
        Else
            ' Removing by index with a manual counter drops every duplicate mark of each ID.
            Dim place As Integer = 0
            For i = 0 To itemID.Length - 1
                Do While place < datl.Rows.Count
                    If itemID(i) = CStr(datl.Rows(place).Item("ItemID")) Then
                        datl.Rows.RemoveAt(place)
                    Else
                        place += 1
                    End If
                Loop
                place = 0
            Next
        End If

        dt = dsItemMan.Tables("tbl_ItemDetails_" + Login.GetUserName)
        If Mode = 1 Then
            Dim place As Integer = 0
            For i = 0 To itemID.Length - 1
                Do While place < dt.Rows.Count
                    If itemID(i) = CStr(dt.Rows(place).Item("ItemID")) Then
                        dt.Rows.RemoveAt(place)
                    Else
                        place += 1
                    End If
                Loop
                place = 0
            Next
        End If
        If Mode = 0 Then
            Dim place As Integer = 0
            Dim bExist As Boolean = False
            Dim tmpRow() As DataRow
            For i = 0 To itemID.Length - 1
                ' Select gives an empty array when the ID has no postage row, and the length test
                ' then picks insert over update.
                tmpRow = dt.Select("ItemID = " & itemID(i))
                If Not tmpRow Is Nothing Then
                    If tmpRow.Length > 0 Then
                        ' Only the first matching row is updated. PostageValues is zero-based from
                        ' Weight: 0 Weight, 1 to 3 Length, Height and Width, 4 and 6 offer flags
                        ' kept as text, 5 and 7 their fixed rates, and 8 to 15 one rate per state
                        ' column. UpdateItemDetail uses the same order shifted by one, with the
                        ' ItemID at index 0.
                        tmpRow(0).Item("Weight") = CInt(PostageValues(0))
                        tmpRow(0).Item("Length") = CInt(PostageValues(1))
                        tmpRow(0).Item("Height") = CInt(PostageValues(2))
                        tmpRow(0).Item("Width") = CInt(PostageValues(3))
                        tmpRow(0).Item("OfferAPRegular") = PostageValues(4)
                        tmpRow(0).Item("FixedRateAPRegular") = CDec(PostageValues(5))
                        tmpRow(0).Item("OfferAPExpress") = PostageValues(6)
                        tmpRow(0).Item("FixedRateAPExpress") = CDec(PostageValues(7))
                        tmpRow(0).Item("ACT") = CDec(PostageValues(8))
                        tmpRow(0).Item("VIC") = CDec(PostageValues(9))
                        tmpRow(0).Item("NSW") = CDec(PostageValues(10))
                        tmpRow(0).Item("QLD") = CDec(PostageValues(11))
                        tmpRow(0).Item("WA") = CDec(PostageValues(12))
                        tmpRow(0).Item("NT") = CDec(PostageValues(13))
                        tmpRow(0).Item("SA") = CDec(PostageValues(14))
                        tmpRow(0).Item("TAS") = CDec(PostageValues(15))
                    Else
                        ItemDetailRow = dt.NewRow
                        ' The inserted row's ItemID comes from the itemID entry, so CInt needs
                        ' numeric text there.
                        ItemDetailRow("ItemID") = CInt(itemID(i))
                        ItemDetailRow("Weight") = CInt(PostageValues(0))
                        ItemDetailRow("Length") = CInt(PostageValues(1))
                        ItemDetailRow("Height") = CInt(PostageValues(2))
                        ItemDetailRow("Width") = CInt(PostageValues(3))
                        ItemDetailRow("OfferAPRegular") = PostageValues(4)
                        ItemDetailRow("FixedRateAPRegular") = CDec(PostageValues(5))
                        ItemDetailRow("OfferAPExpress") = PostageValues(6)
                        ItemDetailRow("FixedRateAPExpress") = CDec(PostageValues(7))
                        ItemDetailRow("ACT") = CDec(PostageValues(8))
                        ItemDetailRow("VIC") = CDec(PostageValues(9))
                        ItemDetailRow("NSW") = CDec(PostageValues(10))
                        ItemDetailRow("QLD") = CDec(PostageValues(11))
                        ItemDetailRow("WA") = CDec(PostageValues(12))
                        ItemDetailRow("NT") = CDec(PostageValues(13))
                        ItemDetailRow("SA") = CDec(PostageValues(14))
                        ItemDetailRow("TAS") = CDec(PostageValues(15))
                        dt.Rows.Add(ItemDetailRow)
                    End If
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Sets the Detail text for one ID in Details.xml and writes the file back. A single existing
    ''' row is edited in place, and an ID with no row gets a new row at the end. Several rows for
    ''' the ID are all removed and replaced by one new row at the end; for example, three rows for
    ''' 12 become one row for 12 holding Desc. Errors before the write, such as a missing file or a
    ''' non-numeric ID, show a message box and leave the file unchanged.
    ''' </summary>
    Public Sub UpdateDescSingleItem(ByVal ItemID As String, ByVal Desc As String, ByVal MyLogin As Login)
        Dim myDetail As DataSet
        Try
            Dim mypath As String = Application.StartupPath + "\UserDat\" + MyLogin.GetUserName + "\Details.xml"
            myDetail = New DataSet
            myDetail.ReadXml(mypath, XmlReadMode.ReadSchema)
            Dim mydt As DataTable = myDetail.Tables(0)
            Dim anssdr() As DataRow = mydt.Select("ItemID = " & ItemID)
            Dim atmpDR As DataRow
            Dim i As Integer = 0
            Dim bNeedConfirm As Boolean = False
            If anssdr.Length > 1 Then
                Do While i < mydt.Rows.Count
                    If ItemID = CStr(mydt.Rows(i).Item("ItemID")) Then
                        mydt.Rows.RemoveAt(i)
                    Else
                        i += 1
                    End If
                Loop
                atmpDR = mydt.NewRow
                ' The ID text is converted to the column's schema type on assignment, so "12" is
                ' stored as the number 12.
                atmpDR("ItemID") = ItemID
                atmpDR("Detail") = Desc
                mydt.Rows.Add(atmpDR)

            ElseIf anssdr.Length = 0 Then
                atmpDR = mydt.NewRow
                atmpDR("ItemID") = ItemID
                atmpDR("Detail") = Desc
                mydt.Rows.Add(atmpDR)
            Else
                For Each aRow As DataRow In mydt.Rows
                    ' Late-bound comparison, so the single stored row matches the text ID
                    ' numerically.
                    If aRow("ItemID") = ItemID Then
                        aRow("Detail") = Desc
                    End If
                Next
            End If

            myDetail.WriteXml(mypath, XmlWriteMode.WriteSchema)
            myDetail = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the user's tbl_ItemDetails_ postage row for one ID. Mode 1 removes every row for it;
    ''' Mode 0 updates every matching row, or inserts one when none exists; other modes do nothing.
    ''' Values holds 17 entries: index 0 is the ItemID and 1 to 16 are the postage fields in table
    ''' order. Errors show a message box and are not rethrown, so UpdateSingleItem carries on after
    ''' a failure here.
    ''' </summary>
    Public Sub UpdateItemDetail(ByVal ItemID As String, ByVal MyLogin As Login, ByVal Mode As Integer, ByVal Values() As String)
        Dim dt As DataTable
        Dim bfound As Boolean = False
        Dim i As Integer = 0
        Dim arowdesc As DataRow
        Try
            dt = dsItemMan.Tables("tbl_ItemDetails_" + MyLogin.GetUserName)
            If Mode = 1 Then
                i = 0
                Do While i < dt.Rows.Count
                    ' CStr on the stored ID makes this a text match, so "12" matches 12 but "012"
                    ' does not.
                    If ItemID = CStr(dt.Rows(i).Item("ItemID")) Then
                        dt.Rows.RemoveAt(i)
                    Else
                        i += 1
                    End If
                Loop
                i = 0
            End If
            If Mode = 0 Then
                For Each arowdesc In dt.Rows
                    ' There is no Exit For, so every duplicate row receives the values.
                    If CStr(arowdesc("ItemID")) = ItemID Then
                        arowdesc("Weight") = CInt(Values(1))
                        arowdesc("Length") = CInt(Values(2))
                        arowdesc("Height") = CInt(Values(3))
                        arowdesc("Width") = CInt(Values(4))
                        arowdesc("OfferAPRegular") = Values(5)
                        arowdesc("FixedRateAPRegular") = CDec(Values(6))
                        arowdesc("OfferAPExpress") = Values(7)
                        arowdesc("FixedRateAPExpress") = CDec(Values(8))
                        arowdesc("ACT") = CDec(Values(9))
                        arowdesc("VIC") = CDec(Values(10))
                        arowdesc("NSW") = CDec(Values(11))
                        arowdesc("QLD") = CDec(Values(12))
                        arowdesc("WA") = CDec(Values(13))
                        arowdesc("NT") = CDec(Values(14))
                        arowdesc("SA") = CDec(Values(15))
                        arowdesc("TAS") = CDec(Values(16))
                        bfound = True
                    End If
                Next
                If Not bfound Then
                    arowdesc = dt.NewRow
                    ' The inserted row's ItemID comes from Values(0), not from the ItemID
                    ' argument.
                    arowdesc("ItemID") = CInt(Values(0))
                    arowdesc("Weight") = CInt(Values(1))
                    arowdesc("Length") = CInt(Values(2))
                    arowdesc("Height") = CInt(Values(3))
                    arowdesc("Width") = CInt(Values(4))
                    arowdesc("OfferAPRegular") = Values(5)
                    arowdesc("FixedRateAPRegular") = CDec(Values(6))
                    arowdesc("OfferAPExpress") = Values(7)
                    arowdesc("FixedRateAPExpress") = CDec(Values(8))
                    arowdesc("ACT") = CDec(Values(9))
                    arowdesc("VIC") = CDec(Values(10))
                    arowdesc("NSW") = CDec(Values(11))
                    arowdesc("QLD") = CDec(Values(12))
                    arowdesc("WA") = CDec(Values(13))
                    arowdesc("NT") = CDec(Values(14))
                    arowdesc("SA") = CDec(Values(15))
                    arowdesc("TAS") = CDec(Values(16))

                    dt.Rows.Add(arowdesc)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Express Lister Update Item Detail Exception")
        End Try


    End Sub

    ''' <summary>
    ''' Writes an edited Item back over row RowToEdit of TableToEdit, then syncs the item's postage
    ''' row and its list-till-sold mark. QuickSave leaves the stored description, pictures, relist,
    ''' extend and resell settings and display flags as they are. Errors show an Update Error box,
    ''' and writes made before the error stay.
    ''' </summary>
    Public Sub UpdateSingleItem(ByVal MyItem As Item, ByVal RowToEdit As Integer, ByVal TableToEdit As String, ByVal myLogin As Login, ByVal QuickSave As Boolean, ByVal Values() As String, ByVal bHasAutoRelistUntilSold As Boolean)
        Dim dt, datl As DataTable
        Dim arow, newRow As DataRow
        Try
            dt = dsItemMan.Tables(TableToEdit)
            ' RowToEdit is a position in the table's Rows, not an ItemID. A position out of range
            ' throws into the catch before anything is written.
            arow = dt.Rows(RowToEdit)
            arow("Seller") = MyItem.Seller

            ' StartTime is replaced only when the new value is later, comparing fields from year
            ' down to second. Example on the same day: old 10:15:30 with new 10:14:59 keeps the
            ' old time, while new 10:16:00 replaces it. A value equal to the second keeps the
            ' stored one.
            Dim MyNewTime As Date = MyItem.StartTime
            Dim oldTime As Date = arow("StartTime")
            If MyNewTime.Year > oldTime.Year Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month > oldTime.Month Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month = oldTime.Month And MyNewTime.Day > oldTime.Day Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month = oldTime.Month And MyNewTime.Day = oldTime.Day And MyNewTime.Hour > oldTime.Hour Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month = oldTime.Month And MyNewTime.Day = oldTime.Day And MyNewTime.Hour = oldTime.Hour And MyNewTime.Minute > oldTime.Minute Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month = oldTime.Month And MyNewTime.Day = oldTime.Day And MyNewTime.Hour = oldTime.Hour And MyNewTime.Minute = oldTime.Minute And MyNewTime.Second > oldTime.Second Then
                arow("StartTime") = MyItem.StartTime
            End If

            ' EndTime, unlike StartTime, is always overwritten.
            arow("EndTime") = MyItem.EndTime

            arow("Title") = MyItem.Title
            arow("StartPrice") = MyItem.StartPrice
            arow("BidIncre") = MyItem.BidIncre
            arow("Viewed") = MyItem.Viewed
            arow("Status") = MyItem.Status
            arow("Suburb") = MyItem.Suburb
            arow("State") = MyItem.State
            arow("Postcode") = MyItem.Postcode
            arow("PayMethod") = MyItem.PayMethod
            arow("PayInst") = MyItem.PayInstruction
            arow("Postage") = MyItem.Postage
            ' Postage of -1, -4, or zero and above drops the postage row (Mode 1). Any other
            ' value, such as -2 or -3, writes Values into it (Mode 0). Example: postage -2 with
            ' Values(0) = "42" updates or inserts the postage row for ID 42.
            If MyItem.Postage = -1 Or MyItem.Postage = -4 Or MyItem.Postage >= 0 Then
                UpdateItemDetail(CStr(MyItem.ItemID), myLogin, 1, Values)
            Else
                UpdateItemDetail(CStr(MyItem.ItemID), myLogin, 0, Values)
            End If
            arow("PostLoc") = MyItem.PostLoc
            arow("PostInst") = MyItem.PostInstruction
            arow("Bnew") = MyItem.Bnew

            arow("Duration") = MyItem.Duration
            arow("HrsToStart") = MyItem.HrsToStart
            arow("PicCount") = MyItem.PicCount
            arow("BuyNow") = MyItem.BuyNow

            arow("SubTitle") = MyItem.SubTitle
            arow("BuyNowOnly") = MyItem.BuyNowOnly
            arow("Quantity") = MyItem.Quantity
            arow("PicFileName") = MyItem.PicFileName
            arow("PicLoc") = MyItem.PicLoc

            arow("bidcount2") = MyItem.Bidcount2
            arow("currentbid2") = MyItem.Currentbid2
            arow("CatID") = MyItem.CatID
            arow("CatTree") = MyItem.CatTree
            ' ItemID is rewritten too, so a changed MyItem.ItemID renumbers the row in place.
            arow("ItemID") = MyItem.ItemID
            If Not QuickSave Then
                arow("Detail") = MyItem.Detail
                arow("PicData1") = MyItem.PicData1
                arow("PicData1b") = MyItem.PicData1b
                arow("PicData2") = MyItem.PicData2
                arow("PicData2b") = MyItem.PicData2b
                arow("PicData3") = MyItem.PicData3
                arow("PicData3b") = MyItem.PicData3b
                arow("AutoRelist") = MyItem.AutoRelist
                arow("ExtendTime") = MyItem.Extime
                arow("AutoResell") = MyItem.AutoResell
                arow("ShowF1") = MyItem.ShowF1
                arow("ShowF2") = MyItem.ShowF2
                arow("ShowF3") = MyItem.ShowF3
                arow("ShowF4") = MyItem.ShowF4
                arow("ShowF5") = MyItem.ShowF5
                arow("ShowF6") = MyItem.ShowF6
                arow("ShowEndTime") = MyItem.ShowEndTime
                arow("ShowHighlight") = MyItem.ShowHighlight
            End If
            arow("Reference") = MyItem.Reference
            arow("IsValid") = MyItem.IsValid
            arow("IsCategorised") = MyItem.IsCategorised
            arow("SellingFormat") = MyItem.SellingFormat
            arow("DateModified") = MyItem.DateModified
            ' The list-till-sold table must exist. Without it, the Select below throws, and the
            ' box shows after the item row is already updated.
            datl = dsItemMan.Tables("tbl_ListTillSold_" + myLogin.GetUserName)
            newRow = Nothing
            If bHasAutoRelistUntilSold Then
                ' One mark per ID is kept, because the row is added only when Select finds none.
                If datl.Select("ItemID = " & MyItem.ItemID).Length <= 0 Then
                    newRow = datl.NewRow
                    newRow("ItemID") = MyItem.ItemID
                    datl.Rows.Add(newRow)
                End If
            Else
                Dim i As Integer = 0
                ' Every mark for the ID is removed when the flag is off.
                Do While i < datl.Rows.Count
                    If CStr(MyItem.ItemID) = CStr(datl.Rows(i).Item("ItemID")) Then
                        datl.Rows.RemoveAt(i)
                    Else
                        i += 1
                    End If
                Loop
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Update Error")

        End Try


    End Sub

    ''' <summary>
    ''' Same write-back as the overload above, but it takes no Values and leaves the postage and
    ''' list-till-sold tables untouched.
    ''' </summary>
    Public Sub UpdateSingleItem(ByVal MyItem As Item, ByVal RowToEdit As Integer, ByVal TableToEdit As String, ByVal myLogin As Login, ByVal QuickSave As Boolean)
        Dim dt As DataTable
        Dim arow As DataRow
        Try
            dt = dsItemMan.Tables(TableToEdit)
            arow = dt.Rows(RowToEdit)
            arow("Seller") = MyItem.Seller
            Dim MyNewTime As Date = MyItem.StartTime
            ' The same later-only rule for StartTime applies: an earlier or equal new time keeps
            ' the stored one.
            Dim oldTime As Date = arow("StartTime")
            If MyNewTime.Year > oldTime.Year Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month > oldTime.Month Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month = oldTime.Month And MyNewTime.Day > oldTime.Day Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month = oldTime.Month And MyNewTime.Day = oldTime.Day And MyNewTime.Hour > oldTime.Hour Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month = oldTime.Month And MyNewTime.Day = oldTime.Day And MyNewTime.Hour = oldTime.Hour And MyNewTime.Minute > oldTime.Minute Then
                arow("StartTime") = MyItem.StartTime
            ElseIf MyNewTime.Year = oldTime.Year And MyNewTime.Month = oldTime.Month And MyNewTime.Day = oldTime.Day And MyNewTime.Hour = oldTime.Hour And MyNewTime.Minute = oldTime.Minute And MyNewTime.Second > oldTime.Second Then
                arow("StartTime") = MyItem.StartTime
            End If

            arow("EndTime") = MyItem.EndTime

            arow("Title") = MyItem.Title
            arow("StartPrice") = MyItem.StartPrice
            arow("BidIncre") = MyItem.BidIncre
            arow("Viewed") = MyItem.Viewed
            arow("Status") = MyItem.Status
            arow("Suburb") = MyItem.Suburb
            arow("State") = MyItem.State
            arow("Postcode") = MyItem.Postcode
            arow("PayMethod") = MyItem.PayMethod
            arow("PayInst") = MyItem.PayInstruction
            arow("Postage") = MyItem.Postage
            arow("PostLoc") = MyItem.PostLoc
            arow("PostInst") = MyItem.PostInstruction
            arow("Bnew") = MyItem.Bnew

            arow("Duration") = MyItem.Duration
            arow("HrsToStart") = MyItem.HrsToStart
            arow("PicCount") = MyItem.PicCount
            arow("BuyNow") = MyItem.BuyNow

            arow("SubTitle") = MyItem.SubTitle
            arow("BuyNowOnly") = MyItem.BuyNowOnly
            arow("Quantity") = MyItem.Quantity
            arow("PicFileName") = MyItem.PicFileName
            arow("PicLoc") = MyItem.PicLoc

            arow("bidcount2") = MyItem.Bidcount2
            arow("currentbid2") = MyItem.Currentbid2
            arow("CatID") = MyItem.CatID
            arow("CatTree") = MyItem.CatTree
            arow("ItemID") = MyItem.ItemID
            If Not QuickSave Then
                arow("Detail") = MyItem.Detail
                arow("PicData1") = MyItem.PicData1
                arow("PicData1b") = MyItem.PicData1b
                arow("PicData2") = MyItem.PicData2
                arow("PicData2b") = MyItem.PicData2b
                arow("PicData3") = MyItem.PicData3
                arow("PicData3b") = MyItem.PicData3b
                arow("AutoRelist") = MyItem.AutoRelist
                arow("ExtendTime") = MyItem.Extime
                arow("AutoResell") = MyItem.AutoResell
                arow("ShowF1") = MyItem.ShowF1
                arow("ShowF2") = MyItem.ShowF2
                arow("ShowF3") = MyItem.ShowF3
                arow("ShowF4") = MyItem.ShowF4
                arow("ShowF5") = MyItem.ShowF5
                arow("ShowF6") = MyItem.ShowF6
                arow("ShowEndTime") = MyItem.ShowEndTime
                arow("ShowHighlight") = MyItem.ShowHighlight
            End If
            arow("Reference") = MyItem.Reference
            arow("IsValid") = MyItem.IsValid
            arow("IsCategorised") = MyItem.IsCategorised
            arow("SellingFormat") = MyItem.SellingFormat
            arow("DateModified") = MyItem.DateModified

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Update Error")

        End Try


    End Sub

    ''' <summary>
    ''' Typed view of the same dsItemMan field that ItemMan exposes as Object.
    ''' </summary>
    Public Property GetItemMan() As Data.DataSet
        Get
            Return dsItemMan
        End Get
        Set(ByVal value As Data.DataSet)
            dsItemMan = value
        End Set
    End Property

    ''' <summary>
    ''' Creates the per-user Details.xml with ItemID and Detail columns, but only when that file
    ''' does not exist yet, so this method never overwrites existing descriptions. The table is
    ''' named TableName_LoginName inside a DataSet named dsPicData. Errors are swallowed without a
    ''' message.
    ''' </summary>
    Public Sub CreateImageDescTable(ByVal TableName As String, ByVal LoginName As String)
        If File.Exists(Application.StartupPath & "\UserDat\" + LoginName + "\Details.xml") Then
            Exit Sub
        End If
        Dim dtID As New DataTable(TableName + "_" + LoginName)
        Try

            Dim dc As DataColumn
            dc = New DataColumn("ItemID", System.Type.GetType("System.Int32"))
            dtID.Columns.Add(dc)
            dc = New DataColumn("Detail", System.Type.GetType("System.String"))
            dtID.Columns.Add(dc)

            Dim mypath As String = Application.StartupPath + "\UserDat\" + LoginName

            ' Pics is created only together with a missing user folder. An existing user folder
            ' without Pics is left as it is.
            If Not FileIO.FileSystem.DirectoryExists(mypath) Then
                FileIO.FileSystem.CreateDirectory(mypath)
                FileIO.FileSystem.CreateDirectory(mypath + "\Pics")
            End If
            Dim dsDetail As DataSet = New DataSet("dsPicData")
            dsDetail.Tables.Add(dtID)
            Dim PicData As String = Application.StartupPath + "\UserDat\" + LoginName + "\Details.xml"
            ' Written with the schema so the ReadSchema reads elsewhere in this class get a typed
            ' ItemID column.
            dsDetail.WriteXml(PicData, XmlWriteMode.WriteSchema)
            dsDetail = Nothing

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Builds the 54 item columns, in a different order from CreateTable, and adds
    ''' TableName_LoginName to dsItemMan.
    ''' </summary>
    Public Sub CreateTableStructure(ByVal TableName As String, ByVal LoginName As String)
        Dim dt As New DataTable(TableName + "_" + LoginName)
        Dim dc As DataColumn
        ' The name check runs before any column is built, so an existing table is left untouched
        ' and nothing is created.
        If dsItemMan.Tables.Contains(dt.TableName) Then
            Exit Sub
        End If
        Try
            dc = New DataColumn("Seller", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Title", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("SubTitle", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("StartPrice", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("BidIncre", System.Type.GetType("System.Double"))
            dt.Columns.Add(dc)

            dc = New DataColumn("BuyNow", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Quantity", System.Type.GetType("System.Int16"))
            dt.Columns.Add(dc)
            dc = New DataColumn("StartTime", System.Type.GetType("System.DateTime"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Duration", System.Type.GetType("System.Byte"))
            dt.Columns.Add(dc)
            dc = New DataColumn("EndTime", System.Type.GetType("System.DateTime"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Viewed", System.Type.GetType("System.Int16"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Status", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ShowEndTime", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ShowHighlight", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Suburb", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("State", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Postcode", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ShowF1", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ShowF2", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ShowF3", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ShowF4", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ShowF5", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ShowF6", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PayMethod", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PayInst", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Postage", System.Type.GetType("System.Double"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PostLoc", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PostInst", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Bnew", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)

            dc = New DataColumn("ExtendTime", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("HrsToStart", System.Type.GetType("System.Byte"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PicCount", System.Type.GetType("System.Int16"))
            dt.Columns.Add(dc)
            dc = New DataColumn("AutoRelist", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("BuyNowOnly", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("AutoResell", System.Type.GetType("System.Char"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PicFileName", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PicLoc", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)

            dc = New DataColumn("Bidcount2", System.Type.GetType("System.Int16"))
            dt.Columns.Add(dc)
            dc = New DataColumn("currentbid2", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("CatID", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("CatTree", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ItemID", System.Type.GetType("System.Int32"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Detail", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Reference", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PicData1", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PicData1b", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PicData2", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PicData2b", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PicData3", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("PicData3b", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("IsValid", System.Type.GetType("System.Boolean"))
            dt.Columns.Add(dc)
            dc = New DataColumn("IsCategorised", System.Type.GetType("System.Boolean"))
            dt.Columns.Add(dc)
            dc = New DataColumn("SellingFormat", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("DateModified", System.Type.GetType("System.DateTime"))
            dt.Columns.Add(dc)

            dsItemMan.Tables.Add(dt)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Creates CatVer_&lt;user&gt; and seeds it with one row: CatVerID 1, the CatVer value set
    ''' below, and the current time. An existing table is left with its rows.
    ''' </summary>
    Public Sub CreateCatVerTable(ByVal LoginName As String)
        Dim dt As New DataTable("CatVer_" + LoginName)
        Dim dc As DataColumn
        If dsItemMan.Tables.Contains(dt.TableName) Then
            Exit Sub
        End If
        Dim dr As DataRow
        Try
            dc = New DataColumn("CatVerID", System.Type.GetType("System.Int32"))
            dt.Columns.Add(dc)
            dc = New DataColumn("CatVer", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("OnDate", System.Type.GetType("System.DateTime"))
            dt.Columns.Add(dc)

            dsItemMan.Tables.Add(dt)
            dr = dt.NewRow
            dr("CatVerID") = 1
            ' The column is String, so the integer is stored as its text form.
            dr("CatVer") = 68
            dr("OnDate") = Date.Now
            dt.Rows.Add(dr)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Creates AutoUpdate_&lt;user&gt; with one Boolean column and no rows, unless it already
    ''' exists.
    ''' </summary>
    Public Sub CreateAutoUpdateTable(ByVal LoginName As String)
        Dim dt As New DataTable("AutoUpdate_" + LoginName)
        Dim dc As DataColumn
        If dsItemMan.Tables.Contains(dt.TableName) Then
            Exit Sub
        End If
        Try
            dc = New DataColumn("IsAutoUpdate", System.Type.GetType("System.Boolean"))
            dt.Columns.Add(dc)
            dsItemMan.Tables.Add(dt)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Creates tbl_LastCat_&lt;user&gt; with a single CatName text column and no rows, unless it
    ''' already exists.
    ''' </summary>
    Public Sub CreateLastCat(ByVal LoginName As String)
        Dim dt As New DataTable("tbl_LastCat_" + LoginName)
        Dim dc As DataColumn
        If dsItemMan.Tables.Contains(dt.TableName) Then
            Exit Sub
        End If

        Try
            dc = New DataColumn("CatName", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)


            dsItemMan.Tables.Add(dt)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Creates tbl_ActivityLog_&lt;user&gt; with id, time and action columns. No rows are added
    ''' here.
    ''' </summary>
    Public Sub CreateActivityLog(ByVal LoginName As String)
        Dim dt As New DataTable("tbl_ActivityLog_" + LoginName)
        Dim dc As DataColumn
        If dsItemMan.Tables.Contains(dt.TableName) Then
            Exit Sub
        End If

        Try
            dc = New DataColumn("ActID", System.Type.GetType("System.Int32"))
            dt.Columns.Add(dc)
            dc = New DataColumn("OnDate", System.Type.GetType("System.DateTime"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Action", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dsItemMan.Tables.Add(dt)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Adds a new row, built from every Item field, to the named table. Any error is swallowed
    ''' silently and no row is added, whether it is an unknown table name or a value that does not
    ''' fit its column type.
    ''' </summary>
    Public Sub AddItemToTable(ByVal MyItem As Item, ByVal MyTable As String)
        Dim arow As DataRow

        Try
            Dim targetTable As DataTable = dsItemMan.Tables(MyTable)
            arow = targetTable.NewRow
            arow("Seller") = MyItem.Seller
            arow("StartTime") = MyItem.StartTime
            arow("EndTime") = MyItem.EndTime
            arow("Title") = MyItem.Title
            arow("StartPrice") = MyItem.StartPrice
            arow("BidIncre") = MyItem.BidIncre
            arow("Viewed") = MyItem.Viewed
            arow("Status") = MyItem.Status
            arow("ShowEndTime") = MyItem.ShowEndTime
            arow("ShowHighlight") = MyItem.ShowHighlight
            arow("Suburb") = MyItem.Suburb
            arow("State") = MyItem.State
            arow("Postcode") = MyItem.Postcode
            arow("ShowF1") = MyItem.ShowF1
            arow("ShowF2") = MyItem.ShowF2
            arow("ShowF3") = MyItem.ShowF3
            arow("ShowF4") = MyItem.ShowF4
            arow("ShowF5") = MyItem.ShowF5
            arow("ShowF6") = MyItem.ShowF6
            arow("PayMethod") = MyItem.PayMethod
            arow("PayInst") = MyItem.PayInstruction
            arow("Postage") = MyItem.Postage
            arow("PostLoc") = MyItem.PostLoc
            arow("PostInst") = MyItem.PostInstruction
            arow("Bnew") = MyItem.Bnew

            arow("ExtendTime") = MyItem.Extime
            arow("Duration") = MyItem.Duration
            arow("HrsToStart") = MyItem.HrsToStart
            arow("PicCount") = MyItem.PicCount
            arow("BuyNow") = MyItem.BuyNow
            arow("AutoRelist") = MyItem.AutoRelist

            arow("SubTitle") = MyItem.SubTitle
            arow("BuyNowOnly") = MyItem.BuyNowOnly
            arow("Quantity") = MyItem.Quantity
            arow("AutoResell") = MyItem.AutoResell
            arow("PicFileName") = MyItem.PicFileName
            arow("PicLoc") = MyItem.PicLoc

            arow("bidcount2") = MyItem.Bidcount2
            arow("currentbid2") = MyItem.Currentbid2
            ' "catID" finds the CatID column because DataTable column lookup ignores case when
            ' only one column matches.
            arow("catID") = MyItem.CatID
            arow("CatTree") = MyItem.CatTree
            arow("ItemID") = MyItem.ItemID
            arow("Detail") = MyItem.Detail
            arow("Reference") = MyItem.Reference
            arow("PicData1") = MyItem.PicData1
            arow("PicData1b") = MyItem.PicData1b
            arow("PicData2") = MyItem.PicData2
            arow("PicData2b") = MyItem.PicData2b
            arow("PicData3") = MyItem.PicData3
            arow("PicData3b") = MyItem.PicData3b
            arow("IsValid") = MyItem.IsValid
            arow("IsCategorised") = MyItem.IsCategorised
            arow("SellingFormat") = MyItem.SellingFormat
            arow("DateModified") = MyItem.DateModified
            ' The row joins the table only here, after every field is set, so a failure above
            ' leaves the table unchanged.
            targetTable.Rows.Add(arow)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same as the overload above, but the table is looked up again in dsItemMan by
    ''' MyTable.TableName. The row goes to the DataSet's table of that name even when MyTable is a
    ''' different object.
    ''' </summary>
    Public Sub AddItemToTable(ByVal MyItem As Item, ByVal MyTable As DataTable)
        Dim arow As DataRow

        Try
            Dim targetTable As DataTable = dsItemMan.Tables(MyTable.TableName)
            arow = targetTable.NewRow
            arow("Seller") = MyItem.Seller
            arow("StartTime") = MyItem.StartTime
            arow("EndTime") = MyItem.EndTime
            arow("Title") = MyItem.Title
            arow("StartPrice") = MyItem.StartPrice
            arow("BidIncre") = MyItem.BidIncre
            arow("Viewed") = MyItem.Viewed
            arow("Status") = MyItem.Status
            arow("ShowEndTime") = MyItem.ShowEndTime
            arow("ShowHighlight") = MyItem.ShowHighlight
            arow("Suburb") = MyItem.Suburb
            arow("State") = MyItem.State
            arow("Postcode") = MyItem.Postcode
            arow("ShowF1") = MyItem.ShowF1
            arow("ShowF2") = MyItem.ShowF2
            arow("ShowF3") = MyItem.ShowF3
            arow("ShowF4") = MyItem.ShowF4
            arow("ShowF5") = MyItem.ShowF5
            arow("ShowF6") = MyItem.ShowF6
            arow("PayMethod") = MyItem.PayMethod
            arow("PayInst") = MyItem.PayInstruction
            arow("Postage") = MyItem.Postage
            arow("PostLoc") = MyItem.PostLoc
            arow("PostInst") = MyItem.PostInstruction
            arow("Bnew") = MyItem.Bnew

            arow("ExtendTime") = MyItem.Extime
            arow("Duration") = MyItem.Duration
            arow("HrsToStart") = MyItem.HrsToStart
            arow("PicCount") = MyItem.PicCount
            arow("BuyNow") = MyItem.BuyNow
            arow("AutoRelist") = MyItem.AutoRelist

            arow("SubTitle") = MyItem.SubTitle
            arow("BuyNowOnly") = MyItem.BuyNowOnly
            arow("Quantity") = MyItem.Quantity
            arow("AutoResell") = MyItem.AutoResell
            arow("PicFileName") = MyItem.PicFileName
            arow("PicLoc") = MyItem.PicLoc

            arow("bidcount2") = MyItem.Bidcount2
            arow("currentbid2") = MyItem.Currentbid2
            arow("catID") = MyItem.CatID
            arow("CatTree") = MyItem.CatTree
            arow("ItemID") = MyItem.ItemID
            arow("Detail") = MyItem.Detail
            arow("Reference") = MyItem.Reference
            arow("PicData1") = MyItem.PicData1
            arow("PicData1b") = MyItem.PicData1b
            arow("PicData2") = MyItem.PicData2
            arow("PicData2b") = MyItem.PicData2b
            arow("PicData3") = MyItem.PicData3
            arow("PicData3b") = MyItem.PicData3b
            arow("IsValid") = MyItem.IsValid
            arow("IsCategorised") = MyItem.IsCategorised
            arow("SellingFormat") = MyItem.SellingFormat
            arow("DateModified") = MyItem.DateModified
            targetTable.Rows.Add(arow)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds a DateTime column of the given name to each table in dsItemMan with more than 40
    ''' columns, skipping tables that already have it. Item tables have 54 columns and qualify. The
    ''' postage table has 17, category version and activity log have 3, and the remaining small
    ''' tables have 1, so none of those is changed.
    ''' </summary>
    Public Sub AddNewCol(ByVal sColName As String)
        Try
            Dim dc As DataColumn
            Dim aTable As DataTable
            For Each aTable In dsItemMan.Tables
                If aTable.Columns.Count > 40 Then 'check if this is an actual item stock table such as temp_, OA_ 
                    If Not aTable.Columns.Contains(sColName) Then
                        ' Existing rows get DBNull in the new column.
                        dc = New DataColumn(sColName, System.Type.GetType("System.DateTime"))
                        aTable.Columns.Add(dc)
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Express Lister")

        End Try
    End Sub

    ''' <summary>
    ''' Same as above, with the type named in sDataType, such as "System.String" or
    ''' "System.Decimal", and resolved through Type.GetType.
    ''' </summary>
    Public Sub AddNewCol(ByVal sColName As String, ByVal sDataType As String)
        Try
            Dim dc As DataColumn
            Dim aTable As DataTable
            For Each aTable In dsItemMan.Tables
                If aTable.Columns.Count > 40 Then 'check if this is an actual item stock table such as temp_, OA_ 
                    If Not aTable.Columns.Contains(sColName) Then
                        dc = New DataColumn(sColName, System.Type.GetType(sDataType))
                        aTable.Columns.Add(dc)
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Express Lister")

        End Try
    End Sub
    ''' <summary>
    ''' Creates the per-user postage table, unless it exists, with 17 columns: ItemID, four Int32
    ''' measures, two offer flags kept as text each with a Decimal fixed rate, and one Decimal rate
    ''' per state column. UpdateItem and UpdateItemDetail fill it in this column order.
    ''' </summary>
    Public Sub CreatePostageTable(ByVal TableName As String, ByVal LoginName As String)
        If dsItemMan.Tables.Contains(TableName + "_" + LoginName) Then
            Exit Sub
        End If
        Dim dt As New DataTable(TableName + "_" + LoginName)
        Dim dc As DataColumn
        Try
            dc = New DataColumn("ItemID", System.Type.GetType("System.Int32"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Weight", System.Type.GetType("System.Int32"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Length", System.Type.GetType("System.Int32"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Height", System.Type.GetType("System.Int32"))
            dt.Columns.Add(dc)
            dc = New DataColumn("Width", System.Type.GetType("System.Int32"))
            dt.Columns.Add(dc)
            dc = New DataColumn("OfferAPRegular", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("FixedRateAPRegular", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("OfferAPExpress", System.Type.GetType("System.String"))
            dt.Columns.Add(dc)
            dc = New DataColumn("FixedRateAPExpress", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("ACT", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("VIC", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("NSW", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("QLD", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("WA", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("NT", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("SA", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dc = New DataColumn("TAS", System.Type.GetType("System.Decimal"))
            dt.Columns.Add(dc)
            dsItemMan.Tables.Add(dt)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the per-user list-till-sold table with a single Int32 ItemID column. A row's
    ''' presence marks the item, and HasAutoRelistUntilSold and the update methods read and write
    ''' these marks.
    ''' </summary>
    Public Sub CreateListUntilSoldTable(ByVal TableName As String, ByVal LoginName As String)
        If dsItemMan.Tables.Contains(TableName + "_" + LoginName) Then
            Exit Sub
        End If
        Dim dt As New DataTable(TableName + "_" + LoginName)
        Dim dc As DataColumn
        Try
            dc = New DataColumn("ItemID", System.Type.GetType("System.Int32"))
            dt.Columns.Add(dc)
            dsItemMan.Tables.Add(dt)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the named column of the first tbl_ItemDetails_ row whose ItemID text equals ItemID,
    ''' as a string, or Nothing when no row matches. DBNull gives an empty string. Errors show a
    ''' message box and are then rethrown, so the caller also receives the exception.
    ''' </summary>
    Public Function GetValuesFromItemDetails(ByVal ItemID As String, ByVal Colname As String, ByVal MyLogin As Login) As String
        Dim dt As DataTable
        Dim Counter As Integer
        Try
            dt = dsItemMan.Tables("tbl_ItemDetails_" + MyLogin.GetUserName)
            For Counter = 0 To dt.Rows.Count - 1
                ' ToString on the stored Int32 gives plain digits, so "12" matches but " 12" does
                ' not.
                If dt.Rows(Counter).Item("ItemID").ToString = ItemID Then

                    Return dt.Rows(Counter).Item(Colname).ToString

                End If
            Next
            Return Nothing
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Express Lister Postage Calculator Exception")
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' True when the user's list-till-sold table has a row for ItemID. Any error gives False,
    ''' including a missing table or a non-numeric ID that breaks the Select filter.
    ''' </summary>
    Public Function HasAutoRelistUntilSold(ByVal ItemID As String, ByVal MyLogin As Login) As Boolean
        Try
            Dim dt As DataTable = dsItemMan.Tables("tbl_ListTillSold_" + MyLogin.GetUserName)
            If dt.Select("ItemID = " & ItemID).Length > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub ChangeUsername(ByVal sNewUN As String)
    End Sub


End Class
