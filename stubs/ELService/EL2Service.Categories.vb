' Service stand-in for the marketplace's web service EL2: the category tree (Categories.tsv),
' its version (Config.tsv key CatVer) and the category numbers each version retired
' (CatRemaps.tsv), served whole as the program's category file.

Partial Public Class EL2Service

    ''' <summary>
    ''' The active categories with the columns of the program's CTV2.bin, each parent before its
    ''' children (roots first, then level by level, siblings in their Sorting order); a category
    ''' under an inactive or missing parent is left out.
    ''' </summary>
    Public Shared Function CategoryTable() As DataTable
        Dim all As DataTable = LoadTable("Categories")
        Dim result As DataTable = all.Clone()
        result.TableName = "tbl_CategoryV2"
        Dim level As New List(Of Integer) From {0}
        While level.Count > 0
            Dim nextLevel As New List(Of Integer)
            For Each parentNum As Integer In level
                For Each r As DataRow In all.Select("ParentNum = " & parentNum & " AND Active = 'Y'", "Sorting, CatNum")
                    result.ImportRow(r)
                    nextLevel.Add(CInt(r("CatNum")))
                Next
            Next
            level = nextLevel
        End While
        Return result
    End Function

    <WebMethod()>
    Public Function GetCatVer() As Integer
        Return CInt(ConfigValue("CatVer"))
    End Function

    ''' <summary>
    ''' Always one table (OldCatNum, NewCatNum, CatVer): every category number retired up to and
    ''' including that version, so a listing still in one of them must be recategorised.
    ''' </summary>
    <WebMethod()>
    Public Function GetMappedCatNum(ByVal iCatVer As Integer) As DataSet
        Dim remaps As DataTable = LoadTable("CatRemaps")
        Dim result As New DataTable("MappedCatNum")
        result.Columns.Add("OldCatNum", GetType(Integer))
        result.Columns.Add("NewCatNum", GetType(Integer))
        result.Columns.Add("CatVer", GetType(Integer))
        For Each r As DataRow In remaps.Select("CatVer <= " & iCatVer, "CatVer, OldCatNum")
            result.Rows.Add(r("OldCatNum"), r("NewCatNum"), r("CatVer"))
        Next
        Return AsDataSet("MappedCatNum", result)
    End Function

    ''' <summary>The category table as GZip of its XML with schema (the program's CTV2.bin contents).</summary>
    <WebMethod()>
    Public Function GetCompressedCatFile() As Byte()
        Return Compress(AsDataSet("CategoryV2", CategoryTable()))
    End Function

    ''' <summary>The length of what GetCompressedCatFile returns now.</summary>
    <WebMethod()>
    Public Function GetCompressedCatFileSize() As Long
        Return GetCompressedCatFile().Length
    End Function

    ''' <summary>The category table itself.</summary>
    <WebMethod()>
    Public Function GetCategoryFromServer2() As DataSet
        Return AsDataSet("CategoryV2", CategoryTable())
    End Function

    ''' <summary>
    ''' Writes the category table with its schema to data\CategoryV2.xml as the program writes its
    ''' CTV2Temp.xml, and returns that file's full path (the program reads it from this machine).
    ''' </summary>
    <WebMethod()>
    Public Function CreateCategoryFile() As String
        Dim file As String = Path.Combine(DataFolder, "CategoryV2.xml")
        Using writer As New StreamWriter(file, False, New UTF8Encoding(False))
            AsDataSet("CategoryV2", CategoryTable()).WriteXml(writer, XmlWriteMode.WriteSchema)
        End Using
        Return file
    End Function

    <WebMethod()>
    Public Function GetCategoryFilePath() As String
        Return CreateCategoryFile()
    End Function

    <WebMethod()>
    Public Function GetCategoryFileSize() As Long
        Return New FileInfo(CreateCategoryFile()).Length
    End Function

End Class
