' Tests of the EL2 service stand-in through EL2: category version, remapped numbers and the category file.
Public Class ServiceCategoryTests
    Implements IClassFixture(Of ServiceFixture)
    Private ReadOnly ws As New TorviVioWS_Stage.EL2

    Public Sub New(ByVal fx As ServiceFixture)
    End Sub

    <Fact>
    Public Sub VersionAndRemaps()
        Dim ver As Integer = ws.GetCatVer()
        Assert.Equal(70, ver)
        ' Remaps depend on the version asked for: three old numbers for 70, two for 69 and none
        ' for 1.
        Dim remaps As DataTable = ws.GetMappedCatNum(ver).Tables(0)
        Assert.Equal({"1010", "2010", "3010"}, remaps.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("OldCatNum"))).OrderBy(Function(s) s).ToArray())
        Assert.Equal(2, ws.GetMappedCatNum(69).Tables(0).Rows.Count)
        Assert.Equal(0, ws.GetMappedCatNum(1).Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub CompressedCategoryFile()
        Dim data() As Byte = ws.GetCompressedCatFile()
        ' The size call reports the compressed byte count.
        Assert.Equal(CLng(data.Length), ws.GetCompressedCatFileSize())
        Dim cats As DataTable = ServiceFixture.ReadCompressed(data).Tables(0)
        Assert.Equal(19, cats.Rows.Count)
        ' Every row's parent must be "0" or a row seen earlier, so parents come before their
        ' children in the file.
        Dim seen As New HashSet(Of String) From {"0"}
        For Each r As DataRow In cats.Rows
            Assert.Contains(CStr(r("ParentNum")), seen)
            seen.Add(CStr(r("CatNum")))
        Next
        ' The "é" comes through intact only when the text is read back as UTF-8.
        Assert.Equal("Antiques & Art>>Café Collectables", CStr(cats.Select("CatNum = 1005")(0)("CatTree")))
        Assert.Equal("Y", CStr(cats.Select("CatNum = 3001")(0)("IsClassified")))
        Assert.Equal("Y", CStr(cats.Select("CatNum = 5001")(0)("IsBuyNow")))
        ' CreateCategoryFile returns a path that can be read on this machine, and its length must
        ' match the reported size.
        Assert.Equal(New FileInfo(ws.CreateCategoryFile()).Length, ws.GetCategoryFileSize())
        Assert.Equal(19, ws.GetCategoryFromServer2().Tables(0).Rows.Count)
    End Sub
End Class
