' Tests of the EL2 service stand-in through EL2: the category map from the other marketplace and a user's own choices.
Public Class ServiceEbayMapTests
    Implements IClassFixture(Of ServiceFixture)
    Private ReadOnly ws As New TorviVioWS_Stage.EL2

    Public Sub New(ByVal fx As ServiceFixture)
    End Sub

    <Fact>
    Public Sub DefaultMapAndUserChoices()
        ' User 1 asks for five ids. 12345 and 0 get no row at all, since EbayCat holds just the
        ' three rows checked below.
        Dim ds As DataSet = ws.ProcessEbayCats(1, {11700, 11701, 99999, 12345, 0})
        Dim userCat As DataTable = ds.Tables("UserCat")
        Assert.Equal(GetType(Integer), userCat.Columns("EbayCatID").DataType)
        ' ArrayList.IndexOf uses Equals, so a boxed Integer 11701 is found only if the column
        ' value is an Integer too, not a Long or String.
        Assert.Equal(0, New ArrayList({11701}).IndexOf(userCat.Rows(0)("EbayCatID")))
        ' User 1's own choice for 11701 is 1003.
        Assert.Equal(1003, CInt(userCat.Rows(0)("TorvivioCatID")))
        Dim ebayCat As DataTable = ds.Tables("EbayCat")
        Assert.Equal(3, ebayCat.Rows.Count)
        Assert.True(CBool(ebayCat.Select("EbayCatID = 11700")(0)("TorvivioLeaf")))
        Assert.Equal("Antiques & Art>>Furniture>>Chairs", CStr(ebayCat.Select("EbayCatID = 11700")(0)("TorvivioCatTree")))
        Assert.False(CBool(ebayCat.Select("EbayCatID = 11701")(0)("TorvivioLeaf")))
        ' An id with no mapping still gets a row, with 0 and an empty tree.
        Dim unmatched As DataRow = ebayCat.Select("EbayCatID = 99999")(0)
        Assert.Equal(0, CInt(unmatched("TorvivioCatID")))
        Assert.Equal("", unmatched("TorvivioCatTree"))

        Dim xml As String = "<?xml version=""1.0""?><CatRoot><UserCats><EbayCatID>11700</EbayCatID><EbayCatTree>Home &amp; Garden&gt;&gt;Furniture&gt;&gt;Chairs</EbayCatTree>" &
            "<TorvivioCatID>1004</TorvivioCatID><TorvivioCatTree>Antiques &amp; Art &gt;&gt; Paintings</TorvivioCatTree></UserCats></CatRoot>"
        ' Saving answers "1" for user 3 and "-1" for user 999.
        Assert.Equal("1", ws.SaveUserCat(3, xml))
        Assert.Equal("-1", ws.SaveUserCat(999, xml))
        Assert.True(ws.HasUserCat(3, 11700))
        ' The saved choice maps 11700 to 1004 for user 3 only. User 1 gets no choice for it, and
        ' the default map still gives 1002.
        Assert.Equal(1004, CInt(ws.ProcessEbayCats(3, {11700}).Tables("UserCat").Rows(0)("TorvivioCatID")))
        Assert.Equal(0, ws.ProcessEbayCats(1, {11700}).Tables("UserCat").Rows.Count)
        Assert.Equal(1, ws.GetUserCat(3, 11700).Tables(0).Rows.Count)
        Assert.Equal(1002, CInt(ws.GetEbayMap(11700).Tables(0).Rows(0)("TorvivioCatID")))
    End Sub
End Class
