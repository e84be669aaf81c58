' Service stand-in for the marketplace's web service EL2: users and sign-in, the lister's
' versions, configuration keys and fees, answered from Users.tsv, ListerVersions.tsv,
' Config.tsv and ClassifiedFees.tsv in the data folder.

Partial Public Class EL2Service

    ''' <summary>The user's number, or 0 for an unknown user.</summary>
    <WebMethod()>
    Public Function GetUserNumByID(ByVal sUserName As String) As Integer
        Dim user As DataRow = FindUser(sUserName)
        Return If(user Is Nothing, 0, CInt(user("UserNum")))
    End Function

    ''' <summary>"-1" for a known user under the same name, the new name of a renamed user, "-2" for an unknown one.</summary>
    <WebMethod()>
    Public Function HasUser(ByVal sUserName As String) As String
        Dim user As DataRow = FindUser(sUserName)
        If user Is Nothing Then Return "-2"
        If CStr(user("NewName")) <> "" Then Return CStr(user("NewName"))
        Return "-1"
    End Function

    ''' <summary>True for an active user who may list.</summary>
    <WebMethod()>
    Public Function IsValidListerUser2(ByVal sUserName As String) As Boolean
        Dim user As DataRow = FindUser(sUserName)
        Return user IsNot Nothing AndAlso CBool(user("IsLister")) AndAlso CBool(user("Active"))
    End Function

    ''' <summary>
    ''' True when the password's SHA1, as uppercase hex of its ASCII bytes (the program's
    ''' Login.GetHashedPassword), equals the active user's stored hash.
    ''' </summary>
    <WebMethod()>
    Public Function IsValidLogin(ByVal sUserName As String, ByVal sPassword As String) As Boolean
        Dim user As DataRow = FindUser(sUserName)
        If user Is Nothing OrElse Not CBool(user("Active")) OrElse sPassword Is Nothing Then Return False
        Dim hash() As Byte = New SHA1CryptoServiceProvider().ComputeHash(Encoding.ASCII.GetBytes(sPassword))
        Return String.Concat(hash.Select(Function(b) b.ToString("X2"))) = CStr(user("PasswordHash"))
    End Function

    ''' <summary>Answers at all only when the service is reachable.</summary>
    <WebMethod()>
    Public Function checkInternet() As Boolean
        Return True
    End Function

    ''' <summary>The service's own date and time.</summary>
    <WebMethod()>
    Public Function GetTorviVioToday() As Date
        Return Now
    End Function

    ''' <summary>The newest release of the given application type ("L" the lister), or Nothing.</summary>
    Private Shared Function LatestRelease(ByVal appType As String) As DataRow
        Return LoadTable("ListerVersions").Rows.Cast(Of DataRow)().
            Where(Function(r) CStr(r("AppType")) = appType).
            OrderByDescending(Function(r) CInt(r("MajorVer"))).ThenByDescending(Function(r) CInt(r("MinorVer"))).
            FirstOrDefault()
    End Function

    <WebMethod()>
    Public Function GetListerMajorVer() As Integer
        Dim rel As DataRow = LatestRelease("L")
        Return If(rel Is Nothing, 0, CInt(rel("MajorVer")))
    End Function

    <WebMethod()>
    Public Function GetListerMinorVer() As Integer
        Dim rel As DataRow = LatestRelease("L")
        Return If(rel Is Nothing, 0, CInt(rel("MinorVer")))
    End Function

    ''' <summary>"Y" when that release of that application type must be installed, else "N".</summary>
    <WebMethod()>
    Public Function GetListerForceUpdate(ByVal iMajorVer As Integer, ByVal iMinorVer As Integer, ByVal sAppType As String) As String
        For Each r As DataRow In LoadTable("ListerVersions").Rows
            If CStr(r("AppType")) = sAppType AndAlso CInt(r("MajorVer")) = iMajorVer AndAlso CInt(r("MinorVer")) = iMinorVer Then Return CStr(r("ForceUpdate"))
        Next
        Return "N"
    End Function

    ''' <summary>
    ''' A configuration value, "" for an unknown key. FS_URL, where the listing pictures are, is
    ''' kept relative to this service and answered as an absolute URL ending in "/".
    ''' </summary>
    <WebMethod()>
    Public Function Key_Get(ByVal sKey As String) As String
        Dim value As String = ConfigValue(sKey)
        If value Is Nothing Then Return ""
        If sKey = "FS_URL" Then Return New Uri(Context.Request.Url, value).AbsoluteUri
        Return value
    End Function

    ''' <summary>Every fee key of Config.tsv (KeyID "Fees_…") with its amount as Decimal.</summary>
    <WebMethod()>
    Public Function GetAllFeesForEL() As DataSet
        Dim fees As New DataTable("Fees")
        fees.Columns.Add("KeyID", GetType(String))
        fees.Columns.Add("KeyValue", GetType(Decimal))
        For Each r As DataRow In LoadTable("Config").Rows
            If CStr(r("KeyID")).StartsWith("Fees_") Then fees.Rows.Add(r("KeyID"), Decimal.Parse(CStr(r("KeyValue")), Globalization.CultureInfo.InvariantCulture))
        Next
        Return AsDataSet("AllFees", fees)
    End Function

    ''' <summary>The listing fee of a classified category by its CatID, 0 for any other.</summary>
    <WebMethod()>
    Public Function GetFees_ClassifiedFee(ByVal sCatID As String) As Decimal
        For Each r As DataRow In LoadTable("ClassifiedFees").Rows
            If CStr(r("CatID")) = sCatID Then Return CDec(r("Fee"))
        Next
        Return 0D
    End Function

End Class
