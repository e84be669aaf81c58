' Service stand-in for the marketplace's web service EL2: upload batches and listings.
' Uploads.tsv holds the batches, Charges.tsv the upload fees, Listings.tsv the listings that
' SubmitItem3 received (plus seeded ones), ItemPostage.tsv their postage details, and
' data\pic\<PicLoc>\<ItemID>_N.jpg (large) and data\pic\<PicLoc>s\<ItemID>_N_md.jpg (small) their
' pictures, which the host serves under FS_URL.

Partial Public Class EL2Service

    ''' <summary>Opens an upload batch for an active lister and returns its id; 0 (no batch) for anyone else.</summary>
    <WebMethod()>
    Public Function ELUpload_AddNew(ByVal sUserName As String) As Integer
        If Not IsValidListerUser2(sUserName) Then Return 0
        Dim uploads As DataTable = LoadTable("Uploads")
        Dim id As Integer = NextID(uploads, "UploadID", 1)
        uploads.Rows.Add(id, CStr(FindUser(sUserName)("UserName")), Now, 0)
        SaveTable(uploads)
        Return id
    End Function

    ''' <summary>Charges the lister the upload fee (Fees_EL) for that many items; False for anyone else.</summary>
    <WebMethod()>
    Public Function AddUploadFees(ByVal sUserName As String, ByVal iItemCount As Integer) As Boolean
        If Not IsValidListerUser2(sUserName) Then Return False
        Dim charges As DataTable = LoadTable("Charges")
        Dim fee As Decimal = Decimal.Parse(ConfigValue("Fees_EL"), CultureInfo.InvariantCulture)
        charges.Rows.Add(NextID(charges, "ChargeID", 1), CStr(FindUser(sUserName)("UserName")), Now, iItemCount, fee * iItemCount)
        SaveTable(charges)
        Return True
    End Function

    ''' <summary>Records how many items of the batch were sent; False for an unknown batch.</summary>
    <WebMethod()>
    Public Function ELUpload_SetUploadCount(ByVal sUploadID As String, ByVal iUploadCount As Integer) As Boolean
        Dim uploads As DataTable = LoadTable("Uploads")
        Dim batch As DataRow = uploads.Rows.Cast(Of DataRow)().FirstOrDefault(Function(r) CStr(r("UploadID")) = sUploadID)
        If batch Is Nothing Then Return False
        batch("UploadCount") = iUploadCount
        SaveTable(uploads)
        Return True
    End Function

    ''' <summary>
    ''' Lists the first row of dsItem's first table (an item row of the program's upload list)
    ''' under the batch's user and returns the new listing's id; "-1" refuses (unknown batch, no
    ''' row). Status "GO" starts it now for Duration days, "NA" keeps its StartTime and EndTime.
    ''' PicData1..3 (small) and PicData1b..3b (large) are base64 JPEGs, each with the one extra
    ''' zero byte the program's encoder adds; "" means no picture. A table of dsItem that has a
    ''' Weight column gives the item's postage details, one named tbl_ListTillSold… lists it
    ''' until sold; both are matched by the program's ItemID.
    ''' </summary>
    <WebMethod()>
    Public Function SubmitItem3(ByVal dsItem As DataSet, ByVal sUploadID As String, ByVal sUploadSpace As String) As String
        Dim batch As DataRow = LoadTable("Uploads").Rows.Cast(Of DataRow)().FirstOrDefault(Function(r) CStr(r("UploadID")) = sUploadID)
        If batch Is Nothing OrElse dsItem Is Nothing OrElse dsItem.Tables.Count = 0 OrElse dsItem.Tables(0).Rows.Count = 0 Then Return "-1"
        Dim src As DataRow = dsItem.Tables(0).Rows(0)
        Dim listings As DataTable = LoadTable("Listings")
        Dim id As Integer = NextID(listings, "ItemID", 100001)
        Dim row As DataRow = listings.NewRow()
        For Each col As DataColumn In listings.Columns
            Dim srcName As String = col.ColumnName
            Select Case srcName
                Case "PayInstruction" : srcName = "PayInst"
                Case "PostInstruction" : srcName = "PostInst"
                Case "Extime" : srcName = "ExtendTime"
                Case "CatNum" : srcName = "CatID"
            End Select
            If src.Table.Columns.Contains(srcName) Then row(col) = src(srcName)
        Next
        row("ItemID") = id
        row("UploadID") = batch("UploadID")
        row("SubmittedItemID") = src("ItemID")
        row("UploadSpace") = sUploadSpace
        row("Seller") = batch("UserName")
        If row("Status").ToString() = "GO" Then
            row("StartTime") = Now
            row("EndTime") = Now.AddDays(CDbl(row("Duration")))
        End If
        row("PicLoc") = Now.ToString("yyyyMM")
        row("PicCount") = 0
        For n As Integer = 1 To 3
            SavePicture(src, "PicData" & n & "b", CStr(row("PicLoc")), id & "_" & n & ".jpg")
            If SavePicture(src, "PicData" & n, CStr(row("PicLoc")) & "s", id & "_" & n & "_md.jpg") Then row("PicCount") = n
        Next
        row("Sold") = False
        row("Downloaded") = False
        row("ListTillSold") = False
        For Each t As DataTable In dsItem.Tables
            If Not t.Columns.Contains("ItemID") Then Continue For
            Dim mine() As DataRow = t.Select("ItemID = " & CInt(src("ItemID")))
            If mine.Length = 0 Then Continue For
            If t.TableName.StartsWith("tbl_ListTillSold") Then row("ListTillSold") = True
            If t.Columns.Contains("Weight") Then
                Dim postage As DataTable = LoadTable("ItemPostage")
                Dim p As DataRow = postage.NewRow()
                For Each col As DataColumn In postage.Columns
                    If t.Columns.Contains(col.ColumnName) Then p(col) = mine(0)(col.ColumnName)
                Next
                p("ItemID") = id
                postage.Rows.Add(p)
                SaveTable(postage)
            End If
        Next
        listings.Rows.Add(row)
        SaveTable(listings)
        Return CStr(id)
    End Function

    ''' <summary>Stores one base64 picture cell as data\pic\folder\name; False when the cell holds none.</summary>
    Private Shared Function SavePicture(ByVal src As DataRow, ByVal column As String, ByVal folder As String, ByVal name As String) As Boolean
        If Not src.Table.Columns.Contains(column) OrElse IsDBNull(src(column)) OrElse CStr(src(column)).Length < 5 Then Return False
        Dim bytes() As Byte = Convert.FromBase64String(CStr(src(column)))
        If bytes.Length > 0 AndAlso bytes(bytes.Length - 1) = 0 Then ReDim Preserve bytes(bytes.Length - 2)
        Dim dir As String = Path.Combine(DataFolder, "pic", folder)
        Directory.CreateDirectory(dir)
        File.WriteAllBytes(Path.Combine(dir, name), bytes)
        Return True
    End Function

    Private Shared Function NextID(ByVal t As DataTable, ByVal column As String, ByVal first As Integer) As Integer
        Return Math.Max(first, If(t.Rows.Count = 0, 0, t.Rows.Cast(Of DataRow)().Max(Function(r) CInt(r(column))) + 1))
    End Function

    ''' <summary>
    ''' The seller's listings of one kind within the last iGetSeconds (selling: listed in it and
    ''' not yet ended; sold / unsold: ended in it, sold or not), already downloaded or not, as
    ''' GZip of one table (ItemID, Title, CatNum); an empty answer when there are none.
    ''' </summary>
    Private Shared Function PreviewList(ByVal seller As String, ByVal seconds As Integer, ByVal kind As String, ByVal downloaded As Boolean) As Byte()
        Dim now As Date = Date.Now
        Dim since As Date = now.AddSeconds(-seconds)
        Dim result As New DataTable("PreviewList")
        result.Columns.Add("ItemID", GetType(Integer))
        result.Columns.Add("Title", GetType(String))
        result.Columns.Add("CatNum", GetType(String))
        For Each r As DataRow In LoadTable("Listings").Rows
            If Not String.Equals(CStr(r("Seller")), seller, StringComparison.OrdinalIgnoreCase) OrElse CBool(r("Downloaded")) <> downloaded Then Continue For
            Dim ended As Boolean = CDate(r("EndTime")) <= now
            Dim take As Boolean
            Select Case kind
                Case "Selling" : take = Not ended AndAlso Not CBool(r("Sold")) AndAlso CDate(r("StartTime")) >= since
                Case "Sold" : take = CBool(r("Sold")) AndAlso CDate(r("EndTime")) >= since
                Case Else : take = ended AndAlso Not CBool(r("Sold")) AndAlso CDate(r("EndTime")) >= since
            End Select
            If take Then result.Rows.Add(r("ItemID"), r("Title"), r("CatNum"))
        Next
        If result.Rows.Count = 0 Then Return New Byte() {}
        Return Compress(AsDataSet("Items", result))
    End Function

    <WebMethod()>
    Public Function DownloadSellingItemsPreviewList(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As Byte()
        Return PreviewList(sGetName, iGetSeconds, "Selling", False)
    End Function

    <WebMethod()>
    Public Function DownloadSellingItemsPreviewListDownloaded(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As Byte()
        Return PreviewList(sGetName, iGetSeconds, "Selling", True)
    End Function

    <WebMethod()>
    Public Function DownloadSoldItemsPreviewList(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As Byte()
        Return PreviewList(sGetName, iGetSeconds, "Sold", False)
    End Function

    <WebMethod()>
    Public Function DownloadSoldItemsPreviewListDownloaded(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As Byte()
        Return PreviewList(sGetName, iGetSeconds, "Sold", True)
    End Function

    <WebMethod()>
    Public Function DownloadUnsoldItemsPreviewList(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As Byte()
        Return PreviewList(sGetName, iGetSeconds, "Unsold", False)
    End Function

    <WebMethod()>
    Public Function DownloadUnsoldItemsPreviewListDownloaded(ByVal sToken As String, ByVal sGetName As String, ByVal iGetSeconds As Integer) As Byte()
        Return PreviewList(sGetName, iGetSeconds, "Unsold", True)
    End Function

    ''' <summary>
    ''' The listings with the ids in "id,id,…" (only the seller's own when seller is given) as GZip
    ''' of one table with the columns the program's download reads, marked downloaded; an empty
    ''' answer when none is found.
    ''' </summary>
    Private Shared Function DownloadItems(ByVal itemArray As String, ByVal seller As String) As Byte()
        Dim ids As New HashSet(Of String)((If(itemArray, "")).Split(","c).Select(Function(s) s.Trim()))
        Dim listings As DataTable = LoadTable("Listings")
        Dim result As DataTable = listings.Clone()
        result.TableName = "Items"
        For Each r As DataRow In listings.Rows
            If Not ids.Contains(CStr(r("ItemID"))) Then Continue For
            If seller IsNot Nothing AndAlso Not String.Equals(CStr(r("Seller")), seller, StringComparison.OrdinalIgnoreCase) Then Continue For
            r("Downloaded") = True
            result.ImportRow(r)
        Next
        If result.Rows.Count = 0 Then Return New Byte() {}
        SaveTable(listings)
        Return Compress(AsDataSet("Items", result))
    End Function

    <WebMethod()>
    Public Function DownloadItemsByArray(ByVal sToken As String, ByVal itemArray As String) As Byte()
        Return DownloadItems(itemArray, Nothing)
    End Function

    <WebMethod()>
    Public Function GetValidSingleItemSeller(ByVal sToken As String, ByVal sGetName As String, ByVal itemArray As String) As Byte()
        Return DownloadItems(itemArray, If(sGetName, ""))
    End Function

    ''' <summary>The listing's postage details as GZip of one table; the table is empty when it has none.</summary>
    <WebMethod()>
    Public Function GetCompressedPostageDetail(ByVal sItemID As String) As Byte()
        Dim postage As DataTable = LoadTable("ItemPostage")
        Dim result As DataTable = postage.Clone()
        For Each r As DataRow In postage.Rows
            If CStr(r("ItemID")) = sItemID Then result.ImportRow(r)
        Next
        Return Compress(AsDataSet("PostageDetail", result))
    End Function

    ''' <summary>Whether the listing is relisted until sold.</summary>
    <WebMethod()>
    Public Function ListTillSold_Has(ByVal sItemID As String) As Boolean
        Return LoadTable("Listings").Rows.Cast(Of DataRow)().Any(Function(r) CStr(r("ItemID")) = sItemID AndAlso CBool(r("ListTillSold")))
    End Function

End Class
