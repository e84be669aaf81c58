''' <summary>
''' The listing policy the user accepts before an upload (frmMainForm.AcceptListingPolicy):
''' "I Accept" closes with DialogResult.OK, Cancel or the close box with Cancel.
''' </summary>
Public Class frmListingPolicy

    ''' <summary>
    ''' Runs before the form is first shown, so the policy text and caret position are in place
    ''' before the user can accept.
    ''' </summary>
    Private Sub frmListingPolicy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The policy wording lives only in this string, with a blank line between numbered points,
        ' so a wording change is made here.
        txtPolicy.Text = "By uploading these items you confirm that:" & vbCrLf & vbCrLf & _
            "1. You own each item, or are allowed to sell it, and can deliver it as described." & vbCrLf & vbCrLf & _
            "2. Titles, descriptions, pictures, prices and postage details are accurate and not misleading." & vbCrLf & vbCrLf & _
            "3. No item is illegal, stolen, counterfeit, recalled or otherwise prohibited from sale, and the listing does not infringe anyone's rights." & vbCrLf & vbCrLf & _
            "4. Each item is listed in a category that fits it, and pictures and text are your own or used with permission." & vbCrLf & vbCrLf & _
            "5. Listing fees and any feature fees apply to every item uploaded, whether or not it sells." & vbCrLf & vbCrLf & _
            "6. You will honour every sale made through your listings and answer buyers' questions promptly." & vbCrLf & vbCrLf & _
            "Listings that break this policy may be removed without a refund of their fees."
        ' Sets the caret to the start with nothing selected, so the policy opens at its first line
        ' rather than highlighted.
        txtPolicy.SelectionStart = 0
        txtPolicy.SelectionLength = 0
    End Sub

End Class
