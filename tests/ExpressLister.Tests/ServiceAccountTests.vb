' Tests of the EL2 service stand-in through EL2: users and sign-in, lister versions, fees and keys.
Public Class ServiceAccountTests
    Implements IClassFixture(Of ServiceFixture)
    Private ReadOnly fx As ServiceFixture
    ''' <summary>
    ''' A new EL2 proxy is made per test instance; it reaches the service at the address the fixture
    ''' set, since xUnit builds the fixture before the test class.
    ''' </summary>
    Private ReadOnly ws As New TorviVioWS_Stage.EL2

    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub UsersAndSignIn()
        Assert.Equal(1, ws.GetUserNumByID("demo"))
        Assert.Equal(0, ws.GetUserNumByID("nobody"))
        ' HasUser answers "-1" for a known user, another user name for "oldseller" and "-2" for an
        ' unknown one.
        Assert.Equal("-1", ws.HasUser("demo"))
        Assert.Equal("newseller", ws.HasUser("oldseller"))
        Assert.Equal("-2", ws.HasUser("nobody"))
        Assert.True(ws.IsValidListerUser2("demo"))
        Assert.False(ws.IsValidListerUser2("buyer"))
        Assert.False(ws.IsValidListerUser2("nobody"))
        Assert.True(ws.IsValidLogin("demo", "demo123"))
        Assert.False(ws.IsValidLogin("demo", "wrong"))
        Assert.False(ws.IsValidLogin("nobody", "demo123"))
    End Sub

    <Fact>
    Public Sub VersionsAndFees()
        Assert.True(ws.checkInternet())
        Assert.Equal(3, ws.GetListerMajorVer())
        Assert.Equal(2, ws.GetListerMinorVer())
        ' An update is forced for 3.1, which is below the current 3.2, and not for 3.2 itself.
        Assert.Equal("Y", ws.GetListerForceUpdate(3, 1, "L"))
        Assert.Equal("N", ws.GetListerForceUpdate(3, 2, "L"))
        Dim fees As DataTable = ws.GetAllFeesForEL().Tables(0)
        Assert.Equal(6, fees.Rows.Count)
        Assert.Equal(GetType(Decimal), fees.Columns("KeyValue").DataType)
        Assert.Equal(0.1D, CDec(fees.Select("KeyID = 'Fees_EL'")(0)("KeyValue")))
        Assert.Equal(15D, ws.GetFees_ClassifiedFee("7001"))
        Assert.Equal(0D, ws.GetFees_ClassifiedFee("5002"))
        ' FS_URL is the service address with "EL2.asmx" removed, and an unknown key gives "".
        Assert.Equal(fx.Url.Replace("EL2.asmx", ""), ws.Key_Get("FS_URL"))
        Assert.Equal("", ws.Key_Get("NoSuchKey"))
        ' The server's time must be within five minutes of the local clock, either way.
        Assert.InRange(ws.GetTorviVioToday(), Now.AddMinutes(-5), Now.AddMinutes(5))
    End Sub
End Class
