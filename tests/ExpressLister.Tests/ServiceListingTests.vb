' Tests of the EL2 service stand-in through EL2: upload batch, SubmitItem3, preview lists, downloads,
' postage details, list-till-sold and the pictures served under FS_URL.
Public Class ServiceListingTests
    Implements IClassFixture(Of ServiceFixture)
    Private ReadOnly ws As New TorviVioWS_Stage.EL2
    ''' <summary>
    ''' These bytes are uploaded as the first picture and expected back unchanged from both picture
    ''' addresses.
    ''' </summary>
    Private Shared ReadOnly Picture() As Byte = {&HFF, &HD8, &HFF, &HE0, 1, 2, 3, &HFF, &HD9}

    Public Sub New(ByVal fx As ServiceFixture)
    End Sub

    ''' <summary>One item row of tbl_UploadList_demo as frmMainForm.StartUploading sends it, with the postage and list-till-sold tables beside it.</summary>
    Private Shared Function UploadSet(ByVal itemID As Integer, ByVal status As String) As DataSet
        Dim t As New DataTable("tbl_UploadList_demo")
        ' Each spec is Name or Name:Type. With no type the column holds strings; otherwise
        ' "System." plus the type name is resolved, so "Quantity:Int16" gives an Int16 column.
        For Each spec As String In ("Seller Title SubTitle Status Suburb State Postcode PayMethod PayInst PostLoc PostInst PicFileName PicLoc CatID CatTree " &
                "Detail Reference PicData1 PicData1b PicData2 PicData2b PicData3 PicData3b SellingFormat Quantity:Int16 Viewed:Int16 PicCount:Int16 " &
                "Bidcount2:Int16 StartPrice:Decimal BuyNow:Decimal currentbid2:Decimal BidIncre:Double Postage:Double StartTime:DateTime EndTime:DateTime " &
                "DateModified:DateTime ShowEndTime:Char ShowHighlight:Char ShowF1:Char ShowF2:Char ShowF3:Char ShowF4:Char ShowF5:Char ShowF6:Char Bnew:Char " &
                "ExtendTime:Char AutoRelist:Char BuyNowOnly:Char AutoResell:Char Duration:Byte HrsToStart:Byte ItemID:Int32 IsValid:Boolean IsCategorised:Boolean").Split(" "c)
            Dim p() As String = spec.Split(":"c)
            t.Columns.Add(p(0), If(p.Length = 1, GetType(String), Type.GetType("System." & p(1))))
        Next
        Dim r As DataRow = t.NewRow()
        For Each c As DataColumn In t.Columns
            ' Every column gets a default: "" for strings, "N" for chars, True for booleans, nine
            ' days ago for dates and 1 for numbers, so Quantity is 1 and StartPrice is 1D.
            r(c) = If(c.DataType Is GetType(String), "", If(c.DataType Is GetType(Char), CObj("N"c), If(c.DataType Is GetType(Boolean), CObj(True),
                   If(c.DataType Is GetType(Date), CObj(Now.AddDays(-9)), Convert.ChangeType(1, c.DataType)))))
        Next
        ' Seller is set to "someone", yet the downloaded item reports "demo", so the stored seller
        ' does not come from this column.
        r("Seller") = "someone" : r("Title") = "Walnut table" : r("Status") = status : r("PayInst") = "Pay now" : r("PostInst") = "Courier"
        r("ExtendTime") = "Y"c : r("CatID") = "1003" : r("Postage") = -2 : r("Duration") = 7 : r("ItemID") = itemID : r("Detail") = "<b>Café</b>"
        ' A zero byte is appended before encoding; the pictures served later equal Picture without
        ' it.
        Dim enc As String = Convert.ToBase64String(Picture.Concat({CByte(0)}).ToArray())
        r("PicData1") = enc : r("PicData1b") = enc
        t.Rows.Add(r)
        Dim postage As New DataTable("tbl_ItemDetails_demo")
        For Each c As String In "ItemID Weight Length Height Width".Split(" "c) : postage.Columns.Add(c, GetType(Integer)) : Next
        postage.Columns.Add("OfferAPRegular") : postage.Columns.Add("OfferAPExpress")
        For Each c As String In "FixedRateAPRegular FixedRateAPExpress ACT VIC NSW QLD WA NT SA TAS".Split(" "c) : postage.Columns.Add(c, GetType(Decimal)) : Next
        ' Values follow the column order: ItemID, weight 800, the three sizes, both offers "Y",
        ' fixed rates 12.5 and 20, then one rate per state.
        postage.Rows.Add(itemID, 800, 60, 40, 90, "Y", "Y", 12.5D, 20D, 1D, 2D, 3D, 4D, 5D, 6D, 7D, 8D)
        Dim tillSold As New DataTable("tbl_ListTillSold_demo")
        tillSold.Columns.Add("ItemID", GetType(Integer))
        tillSold.Rows.Add(itemID)
        Dim ds As New DataSet("Uploaded Item")
        ' The item, postage and list-till-sold tables travel together in one set.
        ds.Tables.AddRange({t, postage, tillSold})
        Return ds
    End Function

    <Fact>
    Public Sub UploadBatchAndSubmit()
        ' No batch is opened for "buyer", so the answer is 0.
        Assert.Equal(0, ws.ELUpload_AddNew("buyer"))
        Dim batch As Integer = ws.ELUpload_AddNew("demo")
        Assert.True(batch > 0)
        Assert.True(ws.AddUploadFees("demo", 2))
        ' An unknown batch number makes SubmitItem3 answer "-1".
        Assert.Equal("-1", ws.SubmitItem3(UploadSet(7, "GO"), "999999", "testuser"))
        Dim liveID As String = ws.SubmitItem3(UploadSet(7, "GO"), batch.ToString(), "testuser")
        ' Status "GO" lists the item as selling, while "NA" puts it among the unsold, as the
        ' downloads below check.
        Dim endedID As String = ws.SubmitItem3(UploadSet(8, "NA"), batch.ToString(), "testuser")
        Assert.True(CInt(liveID) > 0)
        Assert.True(ws.ELUpload_SetUploadCount(batch.ToString(), 2))
        Assert.False(ws.ELUpload_SetUploadCount("999999", 2))

        Dim selling As DataTable = ServiceFixture.ReadCompressed(ws.DownloadSellingItemsPreviewList("YOUR_API_TOKEN", "demo", 86400)).Tables(0)
        ' Other tests upload as demo too: the batch's items are among the listings, not alone.
        Dim sellingRow As DataRow = selling.Rows.Cast(Of DataRow).Single(Function(x) CStr(x(0)) = liveID)
        ' Column 0 holds the ItemID and column 2 holds the category.
        Assert.Equal("1003", CStr(sellingRow(2)))
        Assert.DoesNotContain(endedID, selling.Rows.Cast(Of DataRow).Select(Function(x) CStr(x(0))))
        Dim unsold As DataTable = ServiceFixture.ReadCompressed(ws.DownloadUnsoldItemsPreviewList("YOUR_API_TOKEN", "demo", 86400 * 30)).Tables(0)
        Assert.Contains(endedID, unsold.Rows.Cast(Of DataRow).Select(Function(x) CStr(x(0))))
        Assert.DoesNotContain(liveID, unsold.Rows.Cast(Of DataRow).Select(Function(x) CStr(x(0))))

        ' The downloaded item uses different column names from the upload: PayInst comes back as
        ' PayInstruction, PostInst as PostInstruction, ExtendTime as Extime and CatID as CatNum.
        Dim item As DataRow = ServiceFixture.ReadCompressed(ws.DownloadItemsByArray("demo_user", liveID)).Tables(0).Rows(0)
        Assert.Equal("demo", CStr(item("Seller")))
        Assert.Equal("Pay now", CStr(item("PayInstruction")))
        Assert.Equal("Courier", CStr(item("PostInstruction")))
        Assert.Equal("Y", CStr(item("Extime")))
        Assert.Equal("1003", CStr(item("CatNum")))
        Assert.Equal("<b>Café</b>", CStr(item("Detail")))
        Assert.Equal(1, CInt(item("PicCount")))
        ' Picture addresses join FS_URL, "pic/" and PicLoc. With PicLoc "a" and item 5, one
        ' picture is at pic/a/5_1.jpg and the other at pic/as/5_1_md.jpg.
        Dim picURL As String = ws.Key_Get("FS_URL") & "pic/" & CStr(item("PicLoc"))
        Assert.Equal(Picture, New Net.WebClient().DownloadData(picURL & "/" & liveID & "_1.jpg"))
        Assert.Equal(Picture, New Net.WebClient().DownloadData(picURL & "s/" & liveID & "_1_md.jpg"))

        Dim postage As DataRow = ServiceFixture.ReadCompressed(ws.GetCompressedPostageDetail(liveID)).Tables(0).Rows(0)
        Assert.Equal(800, CInt(postage("Weight")))
        Assert.Equal(12.5D, CDec(postage("FixedRateAPRegular")))
        ' An unknown item gives a compressed table with no rows rather than an empty answer.
        Assert.Equal(0, ServiceFixture.ReadCompressed(ws.GetCompressedPostageDetail("1")).Tables(0).Rows.Count)
        Assert.True(ws.ListTillSold_Has(liveID))
        Assert.False(ws.ListTillSold_Has("100001"))

        ' After the earlier call, the same selling list comes back empty; the Downloaded variant
        ' still returns the live item as its first row.
        Assert.Empty(ws.DownloadSellingItemsPreviewList("YOUR_API_TOKEN", "demo", 86400))
        Dim downloaded As DataTable = ServiceFixture.ReadCompressed(ws.DownloadSellingItemsPreviewListDownloaded("YOUR_API_TOKEN", "demo", 86400)).Tables(0)
        Assert.Equal(liveID, CStr(downloaded.Rows(0)("ItemID")))
    End Sub

    <Fact>
    Public Sub SeededListsAndOwnItemsOnly()
        Dim sold As DataTable = ServiceFixture.ReadCompressed(ws.DownloadSoldItemsPreviewList("YOUR_API_TOKEN", "demo", Integer.MaxValue)).Tables(0)
        ' The seeded data hold sold item 100002, but a third argument of 60 leaves nothing, and
        ' empty lists come back as an empty byte array.
        Assert.Equal("100002", CStr(sold.Rows(0)("ItemID")))
        Assert.Empty(ws.DownloadSoldItemsPreviewList("YOUR_API_TOKEN", "demo", 60))
        Assert.Empty(ws.DownloadSoldItemsPreviewListDownloaded("YOUR_API_TOKEN", "nobody", Integer.MaxValue))
        ' "demo" does not sell 100004. From the list "100004,100001", only 100004 is returned for
        ' "newseller".
        Assert.Empty(ws.GetValidSingleItemSeller("demo_user", "demo", "100004"))
        Dim own As DataTable = ServiceFixture.ReadCompressed(ws.GetValidSingleItemSeller("demo_user", "newseller", "100004,100001")).Tables(0)
        Assert.Equal({"100004"}, own.Rows.Cast(Of DataRow).Select(Function(x) CStr(x("ItemID"))).ToArray())
        ' An unknown item id gives an empty answer.
        Assert.Empty(ws.DownloadItemsByArray("demo_user", "424242"))
    End Sub
End Class
