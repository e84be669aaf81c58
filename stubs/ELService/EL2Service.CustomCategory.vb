' Service stand-in for the marketplace's web service EL2: each seller's vShop custom categories,
' kept in data\CustomCategories.tsv (UserName, CatNum, CatName, ParentNum; ParentNum 0 = top
' level). The file is written by the first change. Category numbers are unique over all users.

Partial Public Class EL2Service

    Private Shared ReadOnly CustomCategoryLock As New Object

    ''' <summary>Every user's categories; an empty table before the first change.</summary>
    Private Shared Function LoadCustomCategories() As DataTable
        If File.Exists(Path.Combine(DataFolder, "CustomCategories.tsv")) Then Return LoadTable("CustomCategories")
        Dim dt As New DataTable("CustomCategories")
        dt.Columns.Add("UserName", GetType(String))
        dt.Columns.Add("CatNum", GetType(Integer))
        dt.Columns.Add("CatName", GetType(String))
        dt.Columns.Add("ParentNum", GetType(Integer))
        Return dt
    End Function

    Private Shared Function IsUsersRow(ByVal row As DataRow, ByVal userName As String) As Boolean
        Return String.Equals(CStr(row("UserName")), userName, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>The answer of every method that returns the list: table CustomCategory with the user's rows.</summary>
    Private Shared Function UserCategories(ByVal all As DataTable, ByVal userName As String) As DataSet
        Dim result As New DataTable("CustomCategory")
        result.Columns.Add("CatNum", GetType(Integer))
        result.Columns.Add("CatName", GetType(String))
        result.Columns.Add("ParentNum", GetType(Integer))
        For Each row As DataRow In all.Rows
            If IsUsersRow(row, userName) Then result.Rows.Add(row("CatNum"), row("CatName"), row("ParentNum"))
        Next
        Return AsDataSet("CustomCategories", result)
    End Function

    ''' <summary>The user's custom categories.</summary>
    <WebMethod()>
    Public Function GetCustomCategory(ByVal sUserName As String) As DataSet
        SyncLock CustomCategoryLock
            Return UserCategories(LoadCustomCategories(), sUserName)
        End SyncLock
    End Function

    ''' <summary>
    ''' Adds a category named sCatName under iParentNum (0 or one of the user's categories) and
    ''' returns the user's categories.
    ''' </summary>
    <WebMethod()>
    Public Function CreateCustomCategory(ByVal sUserName As String, ByVal sCatName As String, ByVal iParentNum As Integer) As DataSet
        SyncLock CustomCategoryLock
            Dim all As DataTable = LoadCustomCategories()
            Dim parentFound As Boolean = (iParentNum = 0) OrElse
                all.Rows.Cast(Of DataRow)().Any(Function(r) IsUsersRow(r, sUserName) AndAlso CInt(r("CatNum")) = iParentNum)
            If parentFound AndAlso Not String.IsNullOrEmpty(sCatName) Then
                Dim newNum As Integer = 1
                For Each row As DataRow In all.Rows
                    newNum = Math.Max(newNum, CInt(row("CatNum")) + 1)
                Next
                all.Rows.Add(sUserName, newNum, sCatName, iParentNum)
                SaveTable(all)
            End If
            Return UserCategories(all, sUserName)
        End SyncLock
    End Function

    ''' <summary>Renames one of the user's categories; False when the user has no such category.</summary>
    <WebMethod()>
    Public Function ChangeCustomCategoryName(ByVal sUserName As String, ByVal iCatNum As Integer, ByVal sCatName As String) As Boolean
        SyncLock CustomCategoryLock
            If String.IsNullOrEmpty(sCatName) Then Return False
            Dim all As DataTable = LoadCustomCategories()
            For Each row As DataRow In all.Rows
                If IsUsersRow(row, sUserName) AndAlso CInt(row("CatNum")) = iCatNum Then
                    row("CatName") = sCatName
                    SaveTable(all)
                    Return True
                End If
            Next
            Return False
        End SyncLock
    End Function

    ''' <summary>Deletes one of the user's categories with the categories under it, and returns the user's categories.</summary>
    <WebMethod()>
    Public Function DeleteCustomCategory(ByVal sUserName As String, ByVal iCatNum As Integer) As DataSet
        SyncLock CustomCategoryLock
            Dim all As DataTable = LoadCustomCategories()
            Dim doomed As New List(Of Integer) From {iCatNum}
            Dim grown As Boolean = True
            While grown
                grown = False
                For Each row As DataRow In all.Rows
                    If IsUsersRow(row, sUserName) AndAlso doomed.Contains(CInt(row("ParentNum"))) AndAlso Not doomed.Contains(CInt(row("CatNum"))) Then
                        doomed.Add(CInt(row("CatNum")))
                        grown = True
                    End If
                Next
            End While
            Dim removed As Boolean = False
            For Each row As DataRow In all.Rows.Cast(Of DataRow)().ToList()
                If IsUsersRow(row, sUserName) AndAlso doomed.Contains(CInt(row("CatNum"))) Then
                    all.Rows.Remove(row)
                    removed = True
                End If
            Next
            If removed Then SaveTable(all)
            Return UserCategories(all, sUserName)
        End SyncLock
    End Function

End Class
