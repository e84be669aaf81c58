' The program's start: login through the service's sign-in, the user's data store and main window.
Public Class StartTests
    Implements IClassFixture(Of ServiceFixture)
    ''' <summary>
    ''' The shared service fixture. Only its Url is read here, to put the updater's service address
    ''' back after a test points it somewhere else.
    ''' </summary>
    Private ReadOnly fx As ServiceFixture

    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

    <Fact>
    Public Sub NewUserLogsInAndGetsTreeGridAndSavedData()
        ' Each test starts with App.Reset and then drives the forms inside Ui.Run. Ui.Run runs the
        ' body on its own STA thread and rethrows an assertion failure together with the message
        ' boxes seen so far.
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   Assert.True(main.Login.IsAuthorised)
                   Assert.Equal("My Items", main.tvItemMan.Nodes(0).Text)
                   ' The grid is bound to the user's own table. A DataTable's ToString gives its
                   ' TableName, so the name carries the user suffix, "tbl_OA_" & "demo".
                   Assert.Equal("tbl_OA_demo", main.dgOverView.DataSource.ToString)
                   Assert.Contains("Update complete!", Ui.Messages)
               End Sub)
        ' The store is read after Ui.Run has returned and the forms are disposed, so these checks
        ' see what was written to disk, not the in-memory DataSet.
        Dim ds As DataSet = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_SALT").ReadEncryptedXML(Path.Combine(App.Folder, "sys.bin"))
        Assert.Equal("demo", ds.Tables("tbl_Users").Rows(0)("UN"))
        ' The stored password must match Login's hash of "demo123", not the typed text itself.
        Assert.Equal(New Login().GetHashedPassword("demo123"), ds.Tables("tbl_Users").Rows(0)("PWD"))
        Assert.NotNull(ds.Tables("tbl_OA_demo"))
        Assert.True(File.Exists(Path.Combine(App.Folder, "UserDat", "demo", "Details.xml")))
        Assert.True(File.Exists(Path.Combine(App.Folder, "CTV2.bin")))
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "wrong")
                   ' An unknown combination leaves Login unauthorised and gets the combined
                   ' user-name-or-password message. Compare this with the password-only message in
                   ' the case test below.
                   Assert.False(main.Login.IsAuthorised)
                   Assert.Contains("The user name or password is incorrect. Please try again.", Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedDataIsReadBackByANewItemManager()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' A category path row goes into the user's last-category table before SaveData.
                   ' The separate ItemManager built with an empty argument then has to find that
                   ' row, which shows the data went through the saved store rather than shared
                   ' memory.
                   main.ItemMan.GetItemMan.Tables("tbl_LastCat_demo").Rows.Add("Books-->Books>>Fiction")
                   main.SaveData()
                   Dim im As New ItemManager("")
                   Assert.Equal("Books-->Books>>Fiction", im.GetItemMan.Tables("tbl_LastCat_demo").Rows(0)("CatName"))
               End Sub)
    End Sub

    <Fact>
    Public Sub KnownUserWorksOfflineWhenTheServiceIsDown()
        App.Reset()
        ' This first start runs against the working service and creates the demo user, so the two
        ' later starts below are of a known user.
        Ui.Run(Sub() App.Start("demo", "demo123"))
        Try
            ' A service that takes the call and never answers: Cancel stops the waiting check.
            Dim silent As New TcpListener(IPAddress.Loopback, 0)
            ' Port 0 lets the system pick a free port. The listener is started but nothing is ever
            ' accepted or answered, so the program's check waits on the call until it is
            ' cancelled.
            silent.Start()
            ' This points the updater's service setting at the silent port. The Finally block
            ' restores fx.Url, so later tests in this class get the working address back even if
            ' an assertion fails.
            Global.ExpressListerUpdater.jalsania.My.MySettings.Default.TorviVioWS_Stage_EL2 = "http://127.0.0.1:" & CType(silent.LocalEndpoint, IPEndPoint).Port & "/EL2.asmx"
            Ui.Run(Sub()
                       Dim main As frmMainForm = ExpressLister.My.MyProject.Forms.frmMainForm
                       ' The timer polls every 500 ms on the UI thread. It stops itself before
                       ' clicking, so the cancel button is clicked at most once, and only once it
                       ' is visible.
                       Dim cancel As New System.Windows.Forms.Timer With {.Interval = 500}
                       AddHandler cancel.Tick, Sub()
                                                   If main.btnCancelDownload IsNot Nothing AndAlso main.btnCancelDownload.Visible Then
                                                       cancel.Stop()
                                                       main.btnCancelDownload.PerformClick()
                                                   End If
                                               End Sub
                       cancel.Start()
                       App.Start("demo", "demo123")
                       ' The check thread is read through reflection from the form's non-public
                       ' field "thd". Join(10000) asserts that the cancel has ended it within 10
                       ' s.
                       Dim check As Thread = CType(GetType(frmMainForm).GetField("thd", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main), Thread)
                       Assert.True(check.Join(10000))
                   End Sub)
            silent.Stop()
            ' Second phase: the address cannot be reached at all. The 20 s timer is only a
            ' fallback. If App.Start returns first, it is stopped at once and never fires.
            Global.ExpressListerUpdater.jalsania.My.MySettings.Default.TorviVioWS_Stage_EL2 = ServiceFixture.UnreachableUrl()
            Ui.Run(Sub()
                       Dim main As frmMainForm = ExpressLister.My.MyProject.Forms.frmMainForm
                       ' A user still waiting after 20 s cancels the check.
                       Dim cancel As New System.Windows.Forms.Timer With {.Interval = 20000}
                       AddHandler cancel.Tick, Sub()
                                                   cancel.Stop()
                                                   If main.btnCancelDownload.Visible Then main.btnCancelDownload.PerformClick()
                                               End Sub
                       cancel.Start()
                       App.Start("demo", "demo123")
                       cancel.Stop()
                       ' Offline use means the window stays enabled, and within 5 s the
                       ' auto-update menu and the grid become usable, with the grid showing the
                       ' stored "tbl_OA_demo".
                       Assert.True(main.Enabled)
                       Assert.True(Ui.WaitFor(Function() main.TurnOffAutoUpdateToolStripMenuItem.Enabled AndAlso main.dgOverView.Enabled, 5))
                       Assert.Equal("tbl_OA_demo", main.dgOverView.DataSource.ToString)
                       ' The menu entry is a toggle. Its text flips from "Turn Off" to "Turn On
                       ' Auto Update" when clicked.
                       main.TurnOffAutoUpdateToolStripMenuItem.PerformClick()
                       Assert.Equal("Turn On Auto Update", main.TurnOffAutoUpdateToolStripMenuItem.Text)
                   End Sub)
        Finally
            Global.ExpressListerUpdater.jalsania.My.MySettings.Default.TorviVioWS_Stage_EL2 = fx.Url
        End Try
    End Sub

    <Fact>
    Public Sub KnownUserNameTypedInAnotherCaseIsThatUser()
        App.Reset()
        ' The first start creates "demo". The later starts type "DEMO", so these checks are about
        ' matching the user name regardless of case.
        Ui.Run(Sub() App.Start("demo", "demo123"))
        Ui.Run(Sub()
                   App.Start("DEMO", "wrong")
                   ' A wrong password now gets the password-only message rather than the
                   ' user-name-or-password one, so "DEMO" was matched to the existing user.
                   Assert.Contains("The password is incorrect. Please try again.", Ui.Messages)
               End Sub)
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("DEMO", "demo123")
                   ' The status bar shows the stored name "demo", not the typed "DEMO". A single
                   ' user row means no second user was created for the upper-case name.
                   Assert.Equal("User: demo", main.ToolStripStatusLabel1.Text)
                   Assert.Equal(1, main.ItemMan.GetItemMan.Tables("tbl_Users").Rows.Count)
               End Sub)
    End Sub

End Class
