''' <summary>
''' The About box: the program's name and version. The version is the one the upload compares
''' with the newest release (frmMainForm.lblMajorVer / lblMinorVer).
''' </summary>
Public Class SplashScreen1

    Private Sub SplashScreen1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "Version " & frmMainForm.lblMajorVer.Text & "." & frmMainForm.lblMinorVer.Text
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
