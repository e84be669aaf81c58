''' <summary>
''' The marketplace category picker of frmEbayList: shows the category tree with the owner's
''' current match selected and records the category picked for the owner's eBay category in
''' catMap.xml and UserCat.xml, then writes it into the owner's grid row.
''' </summary>
Public Class frmTorvivioCat
    Private oCatProcessor As New TorvivioCatProcessor

    Private Sub frmTorvivioCat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim frmOwner As frmEbayList = CType(Me.Owner, frmEbayList)
            lblEbayCat.Text = "eBay category: " & CStr(frmOwner.SelectedEbayID) & " - " & CStr(frmOwner.SelectedEbayCatTree)
            lblTorvivioCat.Text = "Matched category: " & CStr(frmOwner.SelectedTorvivioID) & " - " & CStr(frmOwner.SelectedTorvivioCatTree)

            ' The tree is the one frmCatV2 shows: Text is the category name, Tag its number.
            tvCat.Nodes.Clear()
            TreeViewDataAccess.TreeViewDataAccess.LoadTreeViewData(tvCat, Application.StartupPath & "\CatV2.tbl")
            tvCat.Sort()
            btnOK.Enabled = False
            Dim tn As TreeNode = oCatProcessor.GetNodeByTag(tvCat.Nodes, CStr(frmOwner.SelectedTorvivioID))
            If tn IsNot Nothing Then
                tvCat.SelectedNode = tn
                tn.EnsureVisible()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
        ' frmEbayList shows the wait window before opening this form.
        frmWait.Hide()
    End Sub

    Private Sub frmTorvivioCat_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmWait.Hide()
        ' The default instance loads the tree and the owner's row again the next time it opens.
        Me.Dispose()
    End Sub

    Private Sub tvCat_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvCat.AfterSelect
        ' Only a category without sub-categories can be matched.
        btnOK.Enabled = (e.Node.Nodes.Count = 0)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim tn As TreeNode = tvCat.SelectedNode
            If tn Is Nothing OrElse oCatProcessor.IsChild(tvCat, CStr(tn.Tag)) = False Then
                MsgBox("Please select a category that has no sub-categories!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If

            Dim frmOwner As frmEbayList = CType(Me.Owner, frmEbayList)
            Dim iEbayID As Integer = CInt(frmOwner.SelectedEbayID)
            Dim iNewID As Integer = CInt(tn.Tag)
            Dim sTree As String = oCatProcessor.GetCatTree(tvCat, iNewID)

            oCatProcessor.UpdateXMlData(iEbayID, iNewID, sTree)
            oCatProcessor.SaveUserCat(iEbayID, iNewID, CStr(frmOwner.SelectedEbayCatTree), sTree)
            frmOwner.SelectedTorvivioID = iNewID
            frmOwner.SelectedTorvivioCatTree = sTree
            frmOwner.RefreshDGVCell(iNewID, sTree)

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
