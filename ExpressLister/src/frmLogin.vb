''' <summary>
''' Signs a user in. A user already in tbl_Users is let in when the hashed password matches PWD;
''' an unknown user is checked with the service's sign-in and, when accepted, added to tbl_Users
''' and given the user's tables.
''' </summary>
Public Class frmLogin

    Private Sub frmLogin_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtPassword.Text = ""
        txtUserName.Focus()
    End Sub

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        Dim sUserName As String = txtUserName.Text.Trim
        If sUserName = "" Then
            MsgBox("Please enter your user name.", MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        End If
        Try
            Dim im As ItemManager = frmMainForm.ItemMan
            Dim dtUsers As DataTable = im.GetItemMan.Tables("tbl_Users")
            Dim drUser As DataRow = Nothing
            For Each dr As DataRow In dtUsers.Rows
                ' The name is matched ignoring case, as the service's sign-in and the user's
                ' tables are; the user goes on under the stored spelling.
                If String.Equals(CStr(dr("UN")), sUserName, StringComparison.OrdinalIgnoreCase) Then drUser = dr
            Next
            If drUser IsNot Nothing Then sUserName = CStr(drUser("UN"))
            Dim NewLogin As New Login(sUserName, txtPassword.Text, True)
            Dim sHashed As String = NewLogin.GetHashedPassword(txtPassword.Text)

            If drUser IsNot Nothing Then
                If CStr(drUser("PWD")) <> sHashed Then
                    MsgBox("The password is incorrect. Please try again.", MsgBoxStyle.Information, "Express Lister")
                    txtPassword.SelectAll()
                    txtPassword.Focus()
                    Exit Sub
                End If
            Else
                Dim ws As New TorviVioWS_Stage.EL2
                If Not ws.IsValidLogin(sUserName, txtPassword.Text) Then
                    MsgBox("The user name or password is incorrect. Please try again.", MsgBoxStyle.Information, "Express Lister")
                    txtPassword.SelectAll()
                    txtPassword.Focus()
                    Exit Sub
                End If
                drUser = dtUsers.NewRow
                drUser("UN") = sUserName
                drUser("PWD") = sHashed
                dtUsers.Rows.Add(drUser)
            End If

            CreateUserTables(im, sUserName)
            NewLogin.IsAuthorised = True
            frmMainForm.Login = NewLogin
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Hide()
            frmMainForm.ShowUserData()
        Catch ex As System.Net.WebException
            MsgBox("The service is not available at the moment! Please try again later.", MsgBoxStyle.Information, "Express Lister")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' The user's tables, Details.xml and pictures folder; the Create methods leave what exists.
    ''' </summary>
    Private Sub CreateUserTables(ByVal im As ItemManager, ByVal sUserName As String)
        im.CreateTableStructure("tbl_OA", sUserName)
        im.CreateTableStructure("tbl_UploadList", sUserName)
        im.CreateTableStructure("tbl_UploadedList", sUserName)
        im.CreateTableStructure("tbl_RecycleBin", sUserName)
        im.CreatePostageTable("tbl_ItemDetails", sUserName)
        im.CreateListUntilSoldTable("tbl_ListTillSold", sUserName)
        im.CreateCatVerTable(sUserName)
        im.CreateAutoUpdateTable(sUserName)
        im.CreateLastCat(sUserName)
        im.CreateActivityLog(sUserName)
        im.CreateImageDescTable("tbl_Details", sUserName)
        Dim dtAutoUpdate As DataTable = im.GetItemMan.Tables("AutoUpdate_" & sUserName)
        ' Auto update is on until the user turns it off.
        If dtAutoUpdate.Rows.Count = 0 Then dtAutoUpdate.Rows.Add(True)
        FileIO.FileSystem.CreateDirectory(Application.StartupPath & "\UserDat\" & sUserName & "\Pics")
    End Sub

End Class
