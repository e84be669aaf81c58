Public Class frmDimensionsReminder
   

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Closed, not disposed: Mono cannot dispose a form inside its own ShowDialog, and the
        ' reminder keeps no state between showings.
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Closed, not disposed: Mono cannot dispose a form inside its own ShowDialog, and the
        ' reminder keeps no state between showings.
        Me.Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        Try
            Dim pObj As New System.Diagnostics.Process

            pObj.StartInfo = New System.Diagnostics.ProcessStartInfo("iexplore")

            System.Diagnostics.Process.Start("http://www1.auspost.com.au/pac/define.asp?id=9")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub
End Class
