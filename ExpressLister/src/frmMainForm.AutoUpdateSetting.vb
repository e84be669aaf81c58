Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns the category update at login on or off for the signed-in user: the one row of
    ''' AutoUpdate_&lt;user&gt; is flipped and saved, and the menu entry names what a click will do.
    ''' </summary>
    Private Sub TurnOffAutoUpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TurnOffAutoUpdateToolStripMenuItem.Click
        Try
            Dim dtAutoUpdate As DataTable = im.GetItemMan.Tables("AutoUpdate_" & MyLogin.GetUserName)
            dtAutoUpdate.Rows(0)("IsAutoUpdate") = Not CBool(dtAutoUpdate.Rows(0)("IsAutoUpdate"))
            SaveData()
            ShowAutoUpdateState()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' "Turn Off Auto Update" while the user's auto update is on, "Turn On Auto Update" while it
    ''' is off.
    ''' </summary>
    Public Sub ShowAutoUpdateState()
        Dim dtAutoUpdate As DataTable = im.GetItemMan.Tables("AutoUpdate_" & MyLogin.GetUserName)
        If dtAutoUpdate.Rows.Count > 0 AndAlso Not CBool(dtAutoUpdate.Rows(0)("IsAutoUpdate")) Then
            TurnOffAutoUpdateToolStripMenuItem.Text = "Turn On Auto Update"
        Else
            TurnOffAutoUpdateToolStripMenuItem.Text = "Turn Off Auto Update"
        End If
    End Sub

End Class
