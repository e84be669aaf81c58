Imports System.Windows.Forms
Imports ExpressLister

''' <summary>
''' Starts the program as a user does: the default main window on a fresh data folder (the
''' shipped sys.bin, no user data, no category files), with the login dialog answered.
''' </summary>
Public Module App

    Public ReadOnly Property Folder As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    Public Sub Reset()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "shipped", "sys.bin"), Path.Combine(Folder, "sys.bin"), True)
        For Each name As String In {"UserDat", "C:"}
            If Directory.Exists(Path.Combine(Folder, name)) Then Directory.Delete(Path.Combine(Folder, name), True)
        Next
        For Each name As String In {"CTV2.bin", "CatV2.tbl", "sys_temp.bin"}
            File.Delete(Path.Combine(Folder, name))
        Next
    End Sub

    ''' <summary>Shows the main window, logs the user in; on a wrong login the dialog is cancelled.</summary>
    Public Function Start(ByVal user As String, ByVal password As String) As frmMainForm
        Ui.WhenShown(Of frmLogin)(Sub(f)
                                      f.txtUserName.Text = user
                                      f.txtPassword.Text = password
                                      f.btnLogin.PerformClick()
                                      If f.Visible Then f.btnCancel.PerformClick()
                                  End Sub)
        Dim firstUpdate As Boolean = Not File.Exists(Path.Combine(Folder, "CTV2.bin"))
        Dim main As frmMainForm = ExpressLister.My.MyProject.Forms.frmMainForm
        main.Show()
        Ui.WaitFor(Function() Not Application.OpenForms.OfType(Of frmLogin).Any(Function(f) f.Visible))
        ' The first login downloads the categories; its thread ends with a message.
        If firstUpdate AndAlso main.Login.IsAuthorised Then Ui.WaitFor(Function() Ui.Messages.Contains("Update complete!"))
        Return main
    End Function

End Module
