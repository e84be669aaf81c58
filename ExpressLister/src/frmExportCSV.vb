Public Class frmExportCSV

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub frmExportCSV_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing disposes the form, so each showing needs a new instance. The dispose waits until
        ' ShowDialog has returned: disposing the form inside its own modal loop makes ShowDialog
        ' throw under Mono instead of returning the DialogResult.
        Me.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))
    End Sub

    Private Sub frmExportCSV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' The fields ticked when Export was clicked, in the order of the list. Kept here because the
    ''' form is disposed when it closes.
    ''' </summary>
    Public Shared CheckedFields As New ArrayList

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        If Me.CheckedListBox1.CheckedItems.Count <= 0 Then
            MsgBox("Please select the fields to export.", MsgBoxStyle.Information, "Express Lister")
            Exit Sub
        End If
        CheckedFields.Clear()
        For Each oField As Object In Me.CheckedListBox1.CheckedItems
            CheckedFields.Add(CStr(oField))
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub chkSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAll.CheckedChanged
        For i As Integer = 0 To Me.CheckedListBox1.Items.Count - 1
            Me.CheckedListBox1.SetItemChecked(i, Me.chkSelectAll.Checked)
        Next
    End Sub
End Class
