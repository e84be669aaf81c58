Imports System.IO
Imports System.Threading

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    Public ReadOnly Property AppLogWriter() As AppLog
        Get
            Return el
        End Get
    End Property

    Public ReadOnly Property LastSearches() As ArrayList
        Get
            Return aLastSearches
        End Get
    End Property

    Public ReadOnly Property LastReplace() As ArrayList
        Get
            Return aLastReplace
        End Get
    End Property

    Public Property ShowFee() As Boolean
        Get
            Return cShowFee
        End Get
        Set(ByVal value As Boolean)
            cShowFee = value
        End Set
    End Property

    ''' <summary>
    ''' The signed-out state: the data store from sys.bin, the grid's columns on the mapped table.
    ''' </summary>
    Private Sub frmMainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Order matters here: the mapped table is built and bound to the grid before
            ' HideColsMappedTable runs, because columns can only be hidden once binding has
            ' created them.
            MyLogin = New Login()
            LastCat = New ArrayList
            im = New ItemManager("")
            cMappedTable = CreateMappedTable("")
            FormatDGVView()
            dgOverView.DataSource = cMappedTable
            HideColsMappedTable()
            DisableControls()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' After a login: the user's folder tree, items, ItemID counter, last categories and activity
    ''' log; then the data is saved and, when the user's auto update is on, the categories updated.
    ''' </summary>
    Public Sub ShowUserData()
        Dim sUser As String = MyLogin.GetUserName
        ' Each user has their own folder under UserDat, and the item tree is stored there as
        ' fs.xml.
        Dim sTreeFile As String = Application.StartupPath & "\UserDat\" & sUser & "\fs.xml"
        tvItemMan.Nodes.Clear()
        If File.Exists(sTreeFile) Then
            TreeViewDataAccess.TreeViewDataAccess.LoadTreeViewData(tvItemMan, sTreeFile)
        End If
        ' A missing or empty tree file still leaves one root node tagged "0", so later code can
        ' always use Nodes(0).
        If tvItemMan.Nodes.Count = 0 Then
            Dim root As New TreeNode("My Items")
            root.Tag = "0"
            tvItemMan.Nodes.Add(root)
        End If
        ' New folders get tags from this counter. For example, existing tags 0, 3 and 7 give 8, so
        ' the table names built from tags cannot clash with existing ones.
        NodeTagID = MaxNodeTag(tvItemMan.Nodes) + 1
        tvItemMan.ExpandAll()

        ' New items are numbered from one past the highest stored ItemID for this login.
        ItemID = im.GetMaxItemID(MyLogin) + 1

        LastCat = New ArrayList
        ' The per-user tables read here are looked up by name without a Nothing check, so they
        ' must already exist in the item manager's data set.
        For Each dr As DataRow In im.GetItemMan.Tables("tbl_LastCat_" & sUser).Rows
            LastCat.Add(dr("CatName"))
        Next

        lvActLog.Items.Clear()
        For Each dr As DataRow In im.GetItemMan.Tables("tbl_ActivityLog_" & sUser).Rows
            AddActivity(ActivityItem(dr))
            ' MaxActID only ever grows while the log loads, so it ends at the highest ActID in the
            ' log.
            If CInt(dr("ActID")) > MaxActID Then MaxActID = CInt(dr("ActID"))
        Next

        MapDataTable(im.GetItemMan.Tables("tbl_OA_" & sUser))
        dgOverView.DataSource = cMappedTable
        HideColsMappedTable()
        dgOverView.ClearSelection()
        ' ToString on the bound table gives its table name, which is kept here.
        dgvTableSourceName = dgOverView.DataSource.ToString
        lblPath.Text = "Current Folder:\Item Explorer\" & tvItemMan.Nodes(0).FullPath

        ToolStripStatusLabel1.Text = "User: " & sUser
        ToolStripStatusLabel4.Text = "| Status: Connected"
        DisableControls2(True)
        ' The data is saved before any auto update starts on another thread.
        SaveData()
        ShowAutoUpdateState()

        Dim dtAutoUpdate As DataTable = im.GetItemMan.Tables("AutoUpdate_" & sUser)
        ' Only the first row's IsAutoUpdate flag counts. An empty table means no update.
        If dtAutoUpdate.Rows.Count > 0 AndAlso CBool(dtAutoUpdate.Rows(0)("IsAutoUpdate")) Then
            DownloadComplete = False
            thd = New Thread(AddressOf AutoUpdate_CheckCatVer)
            thd.Start()
            ' The waiting form opens only after the thread has started, so the update runs while
            ' it is shown.
            WaitingForm()
        End If
    End Sub

    Private Function MaxNodeTag(ByVal nodes As TreeNodeCollection) As Integer
        Dim iMax As Integer = 0
        For Each nd As TreeNode In nodes
            ' Tags that are not numeric are skipped. An empty collection returns 0, and children
            ' are searched recursively.
            If IsNumeric(nd.Tag) Then iMax = Math.Max(iMax, CInt(nd.Tag))
            iMax = Math.Max(iMax, MaxNodeTag(nd.Nodes))
        Next
        Return iMax
    End Function

    ''' <summary>
    ''' Ends the worker threads, writes the last categories back and saves.
    ''' </summary>
    Private Sub frmMainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Threads that were never created are Nothing and are skipped.
            For Each t As Thread In New Thread() {thd, thd2, thd3, thdLoadData, thdUpload, thdImport}
                If t IsNot Nothing AndAlso t.IsAlive Then t.Abort()
            Next
            ' Signed-out sessions save nothing.
            If MyLogin IsNot Nothing AndAlso MyLogin.IsAuthorised Then
                Dim dtLastCat As DataTable = im.GetItemMan.Tables("tbl_LastCat_" & MyLogin.GetUserName)
                If dtLastCat IsNot Nothing Then
                    ' The table is emptied and then refilled from LastCat in list order, so it
                    ' matches the in-memory list exactly.
                    dtLastCat.Rows.Clear()
                    For Each sCat As Object In LastCat
                        dtLastCat.Rows.Add(sCat)
                    Next
                End If
                SaveData()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

End Class
