''' <summary>
''' Keeps a checkbox as the inverse of frmMainForm.ShowFee: loading sets the box from the flag, each
''' change writes the flag back, and OK returns focus to the main form before disposing this dialog.
''' </summary>
Public Class frmShowFees

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        frmMainForm.Select() : Me.Dispose()
    End Sub

    Private Sub chkShowMe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowMe.CheckedChanged
        If chkShowMe.Checked Then frmMainForm.ShowFee = False Else frmMainForm.ShowFee = True
    End Sub

    Private Sub frmShowFees_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        chkShowMe.Checked = Not frmMainForm.ShowFee
    End Sub
End Class
