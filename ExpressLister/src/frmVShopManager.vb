''' <summary>
''' The vShop manager: the user's custom categories, read from the service, in tvCustomCat under
''' the root "All" (each node's Tag is its category number, "0" for All); the items of the chosen
''' category in dgvItems; and moving the selected items to another category. vShopCreator keeps
''' the assignments in UserDat\&lt;user&gt;\vshop\vShop.xml and reads tvCustomCat, pbLoadingItems
''' and CallEvent of this form's default instance, through which the main form shows it.
''' </summary>
Public Class frmVShopManager

    Private oVShop As vShopCreator
    ''' <summary>True while the tree is refilled, so AfterSelect leaves the grid alone.</summary>
    Private bLoading As Boolean = False

    Private ReadOnly Property UserName() As String
        Get
            Return frmMainForm.Login.GetUserName
        End Get
    End Property

    ''' <summary>
    ''' The default instance is shown again after each close, so the categories are read whenever
    ''' the form becomes visible.
    ''' </summary>
    Private Sub frmVShopManager_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then LoadCustomCategories()
    End Sub

    ''' <summary>Progress of vShopCreator.GetItemsForCustomCat, in percent.</summary>
    Public Sub CallEvent(ByVal iPercent As Integer)
        pbLoadingItems.Value = iPercent
    End Sub

    Private Sub LoadCustomCategories()
        Try
            Me.Cursor = Cursors.WaitCursor
            oVShop = New vShopCreator(UserName, tvCustomCat)
            Dim oEL2 As New TorviVioWS_Stage.EL2
            FillTree(oEL2.GetCustomCategory(UserName))
            ' Creates the vShop files when missing, puts new items under All and moves the items
            ' of categories deleted since to All.
            oVShop.InitializeCustomCatForItems()
            SelectCategory("0")
            SetControls(True)
        Catch ex As Exception
            tvCustomCat.Nodes.Clear()
            cboMoveTo.Items.Clear()
            dgvItems.DataSource = Nothing
            SetControls(False)
            MsgBox("Your custom categories could not be loaded. " & ex.Message, MsgBoxStyle.Information, "vShop Manager")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the service's answer (table CustomCategory: CatNum, CatName,
    ''' ParentNum) and the list of categories to move to.
    ''' </summary>
    Private Sub FillTree(ByVal ds As DataSet)
        bLoading = True
        tvCustomCat.Nodes.Clear()
        Dim root As New TreeNode("All")
        root.Tag = "0"
        tvCustomCat.Nodes.Add(root)
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
            Dim alRows As New ArrayList(ds.Tables(0).Select())
            Dim bAdded As Boolean = True
            ' A category is added once its parent is in the tree, whatever the order of the rows.
            While alRows.Count > 0 And bAdded
                bAdded = False
                For Each dr As DataRow In alRows.ToArray
                    Dim parent As TreeNode = oVShop.GetNodeByTag(tvCustomCat.Nodes, CStr(dr("ParentNum")))
                    If Not parent Is Nothing Then
                        Dim node As New TreeNode(CStr(dr("CatName")))
                        node.Tag = CStr(dr("CatNum"))
                        parent.Nodes.Add(node)
                        alRows.Remove(dr)
                        bAdded = True
                    End If
                Next
            End While
        End If
        tvCustomCat.ExpandAll()
        FillMoveList()
        bLoading = False
    End Sub

    Private Sub FillMoveList()
        cboMoveTo.Items.Clear()
        AddToMoveList(tvCustomCat.Nodes)
        If cboMoveTo.Items.Count > 0 Then cboMoveTo.SelectedIndex = 0
    End Sub

    Private Sub AddToMoveList(ByVal tnc As TreeNodeCollection)
        For Each node As TreeNode In tnc
            cboMoveTo.Items.Add(node)
            AddToMoveList(node.Nodes)
        Next
    End Sub

    ''' <summary>Selects the category with this number (All when there is none) and shows its items.</summary>
    Private Sub SelectCategory(ByVal sCatNum As String)
        Dim node As TreeNode = oVShop.GetNodeByTag(tvCustomCat.Nodes, sCatNum)
        If node Is Nothing Then node = tvCustomCat.Nodes(0)
        bLoading = True
        tvCustomCat.SelectedNode = node
        bLoading = False
        ShowItems()
    End Sub

    ''' <summary>Shows the items of the selected category.</summary>
    Private Sub ShowItems()
        If tvCustomCat.SelectedNode Is Nothing Then Exit Sub
        Dim sCatNum As String = CStr(tvCustomCat.SelectedNode.Tag)
        ' A category without items may have no table yet.
        oVShop.CreateCategoryTable(sCatNum)
        dgvItems.DataSource = oVShop.GetItemsForCustomCat("Table_" & sCatNum)
        If Not dgvItems.Columns("vShopCatNum") Is Nothing Then dgvItems.Columns("vShopCatNum").Visible = False
        If Not dgvItems.Columns("ItemID") Is Nothing Then dgvItems.Columns("ItemID").Visible = False
        If Not dgvItems.Columns("vShopCatTree") Is Nothing Then dgvItems.Columns("vShopCatTree").HeaderText = "vShop Category"
        dgvItems.ClearSelection()
    End Sub

    Private Sub SetControls(ByVal value As Boolean)
        btnNewCat.Enabled = value
        btnRenameCat.Enabled = value
        btnDeleteCat.Enabled = value
        cboMoveTo.Enabled = value
        btnMove.Enabled = value
    End Sub

    Private Sub tvCustomCat_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvCustomCat.AfterSelect
        If bLoading Or oVShop Is Nothing Then Exit Sub
        ShowItems()
    End Sub

    Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMove.Click
        Try
            If tvCustomCat.SelectedNode Is Nothing Or cboMoveTo.SelectedItem Is Nothing Then Exit Sub
            If dgvItems.SelectedRows.Count <= 0 Then
                MsgBox("Please select the items to move.", MsgBoxStyle.Information, "vShop Manager")
                Exit Sub
            End If
            Dim sOldCatNum As String = CStr(tvCustomCat.SelectedNode.Tag)
            Dim sNewCatNum As String = CStr(CType(cboMoveTo.SelectedItem, TreeNode).Tag)
            ' The items are in that category already.
            If sOldCatNum = sNewCatNum Then Exit Sub

            Dim alItemIDs As New ArrayList
            For Each r As DataGridViewRow In dgvItems.SelectedRows
                alItemIDs.Add(CStr(r.Cells("ItemID").Value))
            Next
            oVShop.ChangeCustomCat(alItemIDs, sOldCatNum, sNewCatNum)
            ShowItems()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "vShop Manager")
        End Try
    End Sub

    Private Sub btnNewCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCat.Click
        Try
            Dim sName As String = InputBox("Name of the new category:", "New Category").Trim
            If sName = "" Then Exit Sub
            ' The new category goes under the selected one.
            Dim iParentNum As Integer = 0
            If Not tvCustomCat.SelectedNode Is Nothing Then iParentNum = CInt(tvCustomCat.SelectedNode.Tag)
            Dim oEL2 As New TorviVioWS_Stage.EL2
            FillTree(oEL2.CreateCustomCategory(UserName, sName, iParentNum))
            SelectCategory(CStr(iParentNum))
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "vShop Manager")
        End Try
    End Sub

    Private Sub btnRenameCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRenameCat.Click
        Try
            Dim node As TreeNode = tvCustomCat.SelectedNode
            If node Is Nothing Then Exit Sub
            If node.Parent Is Nothing Then
                MsgBox("The category All cannot be renamed.", MsgBoxStyle.Information, "vShop Manager")
                Exit Sub
            End If
            Dim sName As String = InputBox("New name of the category:", "Rename Category", node.Text).Trim
            If sName = "" Or sName = node.Text Then Exit Sub
            Dim oEL2 As New TorviVioWS_Stage.EL2
            If oEL2.ChangeCustomCategoryName(UserName, CInt(node.Tag), sName) Then
                node.Text = sName
                FillMoveList()
                ' The items of the category and of those under it take the new path.
                oVShop.UpdateCustomCatTree()
                ShowItems()
            Else
                MsgBox("The category could not be renamed.", MsgBoxStyle.Information, "vShop Manager")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "vShop Manager")
        End Try
    End Sub

    Private Sub btnDeleteCat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCat.Click
        Try
            Dim node As TreeNode = tvCustomCat.SelectedNode
            If node Is Nothing Then Exit Sub
            If node.Parent Is Nothing Then
                MsgBox("The category All cannot be deleted.", MsgBoxStyle.Information, "vShop Manager")
                Exit Sub
            End If
            If MsgBox("Delete the category '" & node.Text & "' and the categories under it? Their items are moved to All.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "vShop Manager") <> MsgBoxResult.Yes Then Exit Sub
            Dim oEL2 As New TorviVioWS_Stage.EL2
            FillTree(oEL2.DeleteCustomCategory(UserName, CInt(node.Tag)))
            ' The items of the deleted categories go back to All.
            oVShop.InitializeCustomCatForItems()
            SelectCategory("0")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "vShop Manager")
        End Try
    End Sub

End Class
