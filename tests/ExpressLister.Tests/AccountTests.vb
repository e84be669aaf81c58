Imports System.Windows.Forms
Imports ExpressLister

' Account jobs of the main window: change password, change login and exit.
Public Class AccountTests
    Implements IClassFixture(Of ServiceFixture)
    Private ReadOnly fx As ServiceFixture

    Public Sub New(ByVal fx As ServiceFixture)
        Me.fx = fx
    End Sub

    ''' <summary>
    ''' Fills the three boxes and presses Change. A refused change leaves the dialog open, so Cancel
    ''' closes it; that lets the test go on to the next call with no dialog left on screen.
    ''' </summary>
    Private Shared Sub ChangePassword(ByVal main As frmMainForm, ByVal oldPwd As String, ByVal newPwd As String, ByVal confirmPwd As String)
        Ui.WhenShown(Of frmChangePassword)(Sub(f)
                                               f.txtOldPwd.Text = oldPwd
                                               f.txtNewPWD.Text = newPwd
                                               f.txtConfirmedPWD.Text = confirmPwd
                                               f.btnChange.PerformClick()
                                               If f.Visible Then f.btnCancel.PerformClick()
                                           End Sub)
        ' The answers above are arranged first, because this click is what opens
        ' frmChangePassword.
        main.ChangePasswordToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>
    ''' Reads the stored PWD value from the in-memory tbl_Users table for the first row whose UN
    ''' equals user. If no row matches, Select returns an empty array and (0) throws.
    ''' </summary>
    Private Shared Function Hash(ByVal main As frmMainForm, ByVal user As String) As String
        Return CStr(main.ItemMan.GetItemMan.Tables("tbl_Users").Select("UN = '" & user & "'")(0)("PWD"))
    End Function

    <Fact>
    Public Sub NewPasswordIsSavedAndWorksAtTheNextLogin()
        ' Gives the shipped sys.bin back, so demo logs in with demo123 even though an earlier test
        ' may have changed it.
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ChangePassword(main, "demo123", "abc", "abc")
                   Assert.Equal("Password has been changed successfully!", Ui.Messages.Last)
                   ' Saved at once, as the uppercase hex SHA-1 of the password.
                   Dim ds As DataSet = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_SALT").ReadEncryptedXML(Path.Combine(App.Folder, "sys.bin"))
                   ' The row comes from sys.bin on disk, not from main.ItemMan, so this proves the
                   ' file itself holds the new value before Exit is pressed.
                   Assert.Equal("A9993E364706816ABA3E25717850C26C9CD0D89D", ds.Tables("tbl_Users").Select("UN = 'demo'")(0)("PWD"))
                   main.ExitToolStripMenuItem.PerformClick()
                   ' Exit may either dispose the window or only hide it; the assertion accepts
                   ' both.
                   Assert.True(main.IsDisposed OrElse Not main.Visible)
               End Sub)
        ' The program started again; change login to another user, then back to demo, whose old
        ' password is refused.
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "abc")
                   ' A login with the new password "abc" succeeding shows that the saved value
                   ' outlived the first run.
                   Assert.True(main.Login.IsAuthorised)
                   Ui.WhenShown(Of frmLogin)(Sub(f)
                                                 f.txtUserName.Text = "newseller"
                                                 f.txtPassword.Text = "new123"
                                                 f.btnLogin.PerformClick()
                                             End Sub)
                   main.ChangeLoginToolStripMenuItem.PerformClick()
                   ' The status bar names the logged-in user, so it shows whether the change of
                   ' login took effect.
                   Assert.Equal("User: newseller", main.ToolStripStatusLabel1.Text)
                   Ui.WhenShown(Of frmLogin)(Sub(f)
                                                 f.txtUserName.Text = "demo"
                                                 f.txtPassword.Text = "demo123"
                                                 f.btnLogin.PerformClick()
                                                 ' The old password is refused and the dialog stays
                                                 ' open, so the retry with "abc" below reuses the
                                                 ' same dialog without reopening it.
                                                 Assert.Equal("The password is incorrect. Please try again.", Ui.Messages.Last)
                                                 f.txtPassword.Text = "abc"
                                                 f.btnLogin.PerformClick()
                                             End Sub)
                   main.ChangeLoginToolStripMenuItem.PerformClick()
                   Assert.Equal("User: demo", main.ToolStripStatusLabel1.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub ChangePasswordChecksTheOldAndTheConfirmedPassword()
        App.Reset()
        Ui.Run(Sub()
                   Dim main As frmMainForm = App.Start("demo", "demo123")
                   ' Taken before the three refused attempts, so the final assertion can prove
                   ' that none of them altered the stored value.
                   Dim before As String = Hash(main, "demo")
                   ' The old password is checked first: the new and confirmed ones match here, yet
                   ' the message is about the empty old one.
                   ChangePassword(main, "", "abc", "abc")
                   Assert.Equal("Please enter old password!", Ui.Messages.Last)
                   ChangePassword(main, "demo123", "abc", "abd")
                   Assert.Equal("New password and confirm new password are not matched!", Ui.Messages.Last)
                   ' "Demo123" differs from the real password only in its first letter's case, so
                   ' this shows the old-password check is case-sensitive.
                   ChangePassword(main, "Demo123", "abc", "abc")
                   Assert.Equal("Old password is not correct!", Ui.Messages.Last)
                   Assert.Equal(before, Hash(main, "demo"))
               End Sub)
    End Sub

End Class
