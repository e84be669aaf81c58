Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    Private Sub FindToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindToolStripMenuItem.Click
        frmSearch.Show()
        ' Each click returns the search window to its first tab, even when another tab was left
        ' selected.
        frmSearch.TabControl1.SelectTab(0)
    End Sub

End Class
