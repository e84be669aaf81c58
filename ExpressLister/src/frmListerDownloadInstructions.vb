''' <summary>
''' Tells the user that a newer version must be installed before items can be uploaded
''' (frmMainForm.UploadItems and ForceUpdate, which lock the program afterwards).
''' </summary>
Public Class frmListerDownloadInstructions

    Private Sub frmListerDownloadInstructions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblInstructions.Text = "A newer version of Express Lister is available and must be installed before you can upload items." & vbCrLf & vbCrLf & _
            "Your items have been saved. To update:" & vbCrLf & _
            "1. Close Express Lister." & vbCrLf & _
            "2. Download the latest version from the website." & vbCrLf & _
            "3. Run the installer and follow its steps." & vbCrLf & _
            "4. Start Express Lister again and log in; your items are kept."
    End Sub

End Class
