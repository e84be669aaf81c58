#Region "Imports"

Imports System.Security.Cryptography
Imports System.Text
#End Region

''' <summary>
''' Changes the logged-in user's password by comparing SHA1 hashes against the PWD column of the
''' matching tbl_Users row, then saving the new hash through the main form.
''' </summary>
Public Class frmChangePassword
#Region "Privates"


#End Region


#Region "Event Handlers"

    Private Sub btnChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChange.Click

        ' The old and confirm boxes are checked untrimmed, so a box holding only spaces passes
        ' here and becomes empty when trimmed below, while the new box is trimmed before its
        ' check.
        If txtOldPwd.Text.Length <= 0 Then
            MsgBox("Please enter old password!", MsgBoxStyle.Information, "Password")
            Exit Sub
        End If


        If txtNewPWD.Text.Trim.Length <= 0 Then
            MsgBox("Please enter new password!", MsgBoxStyle.Information, "Password")
            Exit Sub
        End If

        If txtConfirmedPWD.Text.Length <= 0 Then
            MsgBox("Please enter confirm new password!", MsgBoxStyle.Information, "Password")
            Exit Sub
        End If

        Try
            Dim sOriginalPwd As String = "", sNewPassword As String = ""
            Dim sHashedOldPwd As String, sHashedNewPwd As String
            Dim sConfirmNewPassword As String = ""

            sOriginalPwd = txtOldPwd.Text.Trim
            sNewPassword = txtNewPWD.Text.Trim
            sConfirmNewPassword = txtConfirmedPWD.Text.Trim

            ' Both checks run before anything is written, so a mismatch or a wrong old password
            ' leaves the stored data unchanged.
            If IsNewPWDMatchConfirmedPWD(sNewPassword, sConfirmNewPassword) = False Then
                MsgBox("New password and confirm new password are not matched!", MsgBoxStyle.Information, "Password not matched")
                Exit Sub
            End If

            ' Stored passwords are compared as hashes, so this must use the same GetHashedPassword
            ' format that produced them.
            sHashedOldPwd = GetHashedPassword(sOriginalPwd)
            If IsOldPWDValid(frmMainForm.Login.GetUserName, sHashedOldPwd) = False Then
                MsgBox("Old password is not correct!", MsgBoxStyle.Information, "Password not matched")
                Exit Sub
            End If

            sHashedNewPwd = GetHashedPassword(sNewPassword)
            ChangePWD(frmMainForm.Login.GetUserName, sHashedNewPwd)
            ' The form closes after ChangePWD even when it found no row and changed nothing.
            Me.Close()

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "Cannot change password")
        End Try

    End Sub

    'Decide whether the old password that the user entered
    'is valid or not.
    Private Function IsOldPWDValid(ByVal sUsername As String, ByVal sOldPwd As String) As Boolean
        Try
            Dim dtPWD As DataTable
            Dim drPwd() As DataRow

            dtPWD = frmMainForm.ItemMan.GetItemMan.Tables("tbl_Users")

            ' Single quotes are doubled so the name stays one literal in the filter expression, so
            ' it's becomes 'it''s'.
            drPwd = dtPWD.Select("UN = '" & Replace(sUsername, "'", "''") & "'")
            ' With no matching row the function reaches its end and returns False, the Boolean
            ' default.
            If drPwd.Length > 0 Then
                ' The comparison is case-sensitive, so it matches only when the stored hash uses
                ' the same uppercase hex that GetHashedPassword writes.
                If String.Compare(sOldPwd, drPwd(0).Item("PWD").ToString, False) = 0 Then
                    'Old password is valid
                    Return True
                Else
                    'Current password is invalid 
                    Return False
                End If
            End If

        Catch ex As Exception
            ' The exception goes back to btnChange_Click, whose handler shows its message.
            Throw ex
        End Try

    End Function

    'Decide whether the new password is matched with the confirm new password
    'that users enter, or not
    Private Function IsNewPWDMatchConfirmedPWD(ByVal sNewPWD As String, ByVal sConfirmedPWD As String) As Boolean
        If String.Compare(sNewPWD, sConfirmedPWD, False) = 0 Then
            'New password matched confirm password
            Return True
        Else
            'New password is differred from confirm password
            Return False

        End If

    End Function

    'Change new password for the user that is currently login
    Public Sub ChangePWD(ByVal sUsername As String, ByVal sNewPWD As String)
        Try
            Dim dtPWD As DataTable
            Dim drPwd() As DataRow

            dtPWD = frmMainForm.ItemMan.GetItemMan.Tables("tbl_Users")

            drPwd = dtPWD.Select("UN = '" & Replace(sUsername, "'", "''") & "'")
            ' If no row has the name, nothing is changed, saved or reported.
            If drPwd.Length > 0 Then
                drPwd(0).Item("PWD") = sNewPWD
                'Saved, so that the new password works at the next login
                frmMainForm.SaveData()

                'Show message informing that the password has been changed
                'successfully
                MsgBox("Password has been changed successfully!", MsgBoxStyle.Information, "Done")

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Get SHA1 hashed password from the original password that users enter
    Public Function GetHashedPassword(ByVal sPwd As String) As String
        Dim d As Byte
        Dim hash As Byte()

        Dim sText As String = sPwd
        ' The bytes are ASCII, so the hash of any password with non-ASCII characters depends on
        ' this encoding, and changing it would stop existing hashes matching.
        Dim ByteSourceText As Byte() = ASCIIEncoding.ASCII.GetBytes(sText)
        Dim Sha1 As New System.Security.Cryptography.SHA1CryptoServiceProvider

        hash = Sha1.ComputeHash(ByteSourceText)
        Dim sHashed As Object = ""

        For Each d In hash
            ' Each byte becomes two uppercase hex digits, so byte 10 gives "0A" and the 20-byte
            ' SHA1 hash gives 40 characters.
            sHashed += String.Format("{0,2:X2}", d)
        Next

        Return CStr(sHashed)
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmChangePassword_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close, by either button or the window frame, disposes the form.
        Dispose()
    End Sub

#End Region

End Class
