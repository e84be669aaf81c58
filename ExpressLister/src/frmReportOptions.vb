''' <summary>
''' Lets the user choose one report from a checked list and opens the report form for it. Load
''' checks the first entry, each click unchecks the other entries and stores the clicked index on
''' frmReport, and OK passes the first checked index before showing frmReport modally.
''' </summary>
Public Class frmReportOptions


#Region "Button Click Events"
    ' OK Button
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Stops here when nothing is checked, so CheckedIndices(0) below always has an entry.
        If fieldsListBox.CheckedItems.Count = 0 Then
            MsgBox("Please select a report!", MsgBoxStyle.Information, "Express Lister Report")
            Return
        Else
            Me.Visible = False
            My.Forms.frmMainForm.Select()
            ' Clicks uncheck every other entry, so the first checked index is normally the only
            ' one.
            My.Forms.frmReport.SelectedReport = fieldsListBox.CheckedIndices(0)
            My.Forms.frmReport.ShowDialog(Me)
        End If
    End Sub

    ' Cancel Button
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region


#Region "Form - Others"

    Private Sub fieldsListBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fieldsListBox.Click
        Dim i As Integer = 0
        Dim selectedItem As Integer = fieldsListBox.SelectedIndex
        For i = 0 To fieldsListBox.Items.Count - 1
            If i <> selectedItem Then
                fieldsListBox.SetItemChecked(i, False)
            Else
                ' Stores the index as soon as it is clicked, before OK is pressed.
                My.Forms.frmReport.SelectedReport = fieldsListBox.SelectedIndex
            End If
        Next
    End Sub

    Private Sub frmReportOptions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Forms.frmMainForm.Select()
        Me.Dispose()
    End Sub

    Private Sub frmReportOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Pre-checks the first report so OK works without a click; this needs at least one item in
        ' the list.
        fieldsListBox.SetItemChecked(0, True)
    End Sub

#End Region

End Class
