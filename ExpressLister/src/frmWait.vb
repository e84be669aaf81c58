''' <summary>
''' The modeless "please wait" window that the program shows before and hides after a long step.
''' </summary>
Public Class frmWait

    Private Sub frmWait_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' The caller goes on working on the UI thread, so the window paints itself at once.
        Me.Refresh()
    End Sub

End Class
