''' <summary>
''' Makes a number of copies of the items selected in the main grid, in the folder the grid shows
''' (frmMainForm.DuplicateSelectedItems). Shown modally through its default instance, so the
''' selection is read each time it becomes visible.
''' </summary>
Public Class frmDuplicateItem

    Private Sub frmDuplicateItem_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then Exit Sub
        nudCopies.Value = 1
        Dim iSelected As Integer = frmMainForm.dgOverView.SelectedRows.Count
        If iSelected = 1 Then
            lblItem.Text = "Item: " & CStr(frmMainForm.dgOverView.SelectedRows(0).Cells("Title").Value)
        ElseIf iSelected > 1 Then
            lblItem.Text = iSelected & " items selected: each is copied."
        Else
            lblItem.Text = "No item selected."
        End If
        btnOK.Enabled = iSelected > 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim iCopies As Integer = CInt(nudCopies.Value)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
        frmMainForm.DuplicateSelectedItems(iCopies)
    End Sub

End Class
