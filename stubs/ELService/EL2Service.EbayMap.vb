' Service stand-in for the marketplace's web service EL2: the map from the other marketplace's
' category numbers to this one's. EbayCats.tsv holds the default map (TorvivioCatID 0 = no
' match), UserCats.tsv each user's own choices, keyed by user number and EbayCatID.

Partial Public Class EL2Service

    ''' <summary>A table UserCat with the user's own choices among the given ids.</summary>
    Private Shared Function UserCatTable(ByVal userNum As Integer, ByVal ids As ICollection(Of Integer)) As DataTable
        Dim result As New DataTable("UserCat")
        result.Columns.Add("EbayCatID", GetType(Integer))
        result.Columns.Add("EbayCatTree", GetType(String))
        result.Columns.Add("TorvivioCatID", GetType(Integer))
        result.Columns.Add("TorvivioCatTree", GetType(String))
        For Each r As DataRow In LoadTable("UserCats").Rows
            If CInt(r("UserNum")) = userNum AndAlso ids.Contains(CInt(r("EbayCatID"))) Then
                result.Rows.Add(r("EbayCatID"), r("EbayCatTree"), r("TorvivioCatID"), r("TorvivioCatTree"))
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' A table EbayCat with the default map of the given ids; TorvivioCatTree and TorvivioLeaf
    ''' (a category with no children) come from the current category tree.
    ''' </summary>
    Private Shared Function EbayCatTable(ByVal ids As ICollection(Of Integer)) As DataTable
        Dim cats As DataTable = CategoryTable()
        Dim result As New DataTable("EbayCat")
        result.Columns.Add("EbayCatID", GetType(Integer))
        result.Columns.Add("EbayCatTree", GetType(String))
        result.Columns.Add("TorvivioCatID", GetType(Integer))
        result.Columns.Add("TorvivioCatTree", GetType(String))
        result.Columns.Add("TorvivioLeaf", GetType(Boolean))
        For Each r As DataRow In LoadTable("EbayCats").Rows
            If Not ids.Contains(CInt(r("EbayCatID"))) Then Continue For
            Dim cat() As DataRow = cats.Select("CatNum = " & CInt(r("TorvivioCatID")))
            Dim tree As String = If(cat.Length = 0, "", CStr(cat(0)("CatTree")))
            Dim leaf As Boolean = cat.Length > 0 AndAlso cats.Select("ParentNum = " & CInt(r("TorvivioCatID"))).Length = 0
            result.Rows.Add(r("EbayCatID"), r("EbayCatTree"), r("TorvivioCatID"), tree, leaf)
        Next
        Return result
    End Function

    ''' <summary>For the given ids: the user's own choices (UserCat) and the default map (EbayCat).</summary>
    <WebMethod()>
    Public Function ProcessEbayCats(ByVal iUserNum As Integer, ByVal sAllCats() As Integer) As DataSet
        Dim ids As New HashSet(Of Integer)(If(sAllCats, New Integer() {}))
        Return AsDataSet("EbayCats", UserCatTable(iUserNum, ids), EbayCatTable(ids))
    End Function

    <WebMethod()>
    Public Function HasUserCat(ByVal iUserNum As Integer, ByVal iEbayID As Integer) As Boolean
        Return UserCatTable(iUserNum, {iEbayID}).Rows.Count > 0
    End Function

    <WebMethod()>
    Public Function GetUserCat(ByVal iUserNum As Integer, ByVal iEbayID As Integer) As DataSet
        Return AsDataSet("UserCats", UserCatTable(iUserNum, {iEbayID}))
    End Function

    <WebMethod()>
    Public Function GetEbayMap(ByVal iCatID As Integer) As DataSet
        Return AsDataSet("EbayCats", EbayCatTable({iCatID}))
    End Function

    ''' <summary>
    ''' Keeps the user's choices from the program's UserCat.xml text (&lt;CatRoot&gt;&lt;UserCats&gt;
    ''' rows), each replacing the user's earlier choice for the same EbayCatID; returns how many
    ''' were kept, or "-1" for an unknown user number or unreadable text.
    ''' </summary>
    <WebMethod()>
    Public Function SaveUserCat(ByVal iUserNum As Integer, ByVal sData As String) As String
        If Not LoadTable("Users").Rows.Cast(Of DataRow)().Any(Function(u) CInt(u("UserNum")) = iUserNum) Then Return "-1"
        Dim doc As New XmlDocument
        Try
            doc.LoadXml(sData)
        Catch ex As XmlException
            Return "-1"
        End Try
        Dim userCats As DataTable = LoadTable("UserCats")
        Dim count As Integer = 0
        For Each node As XmlNode In doc.SelectNodes("/CatRoot/UserCats")
            Dim ebayID As Integer = CInt(node("EbayCatID").InnerText)
            For Each old As DataRow In userCats.Select("UserNum = " & iUserNum & " AND EbayCatID = " & ebayID)
                old.Delete()
            Next
            userCats.Rows.Add(iUserNum, ebayID, node("EbayCatTree").InnerText, CInt(node("TorvivioCatID").InnerText), node("TorvivioCatTree").InnerText)
            count += 1
        Next
        SaveTable(userCats)
        Return CStr(count)
    End Function

End Class
