' Menu and toolbar handlers of the main form. Help commands open web pages, and the edit command
' looks up the selected uploaded item's Detail value to build an edit page address. Several
' commands open modal dialogs owned by this form. MapeBayCat checks connectivity through a web
' service, runs a mapping dialog, then rebinds the overview grid to the current import table.
' DownloadItems adds a timestamped tree node with a per-user table, binds the grid to it, saves,
' and starts RetrieveItems on a background thread while a waiting form is shown. Form-level state
' such as MyLogin, im, NodeTagID, TargetImportTable and cMappedTable is shared across these steps.
Imports System.Diagnostics
Imports System.Data
Imports Aurigma.GraphicsMill
Imports Aurigma.GraphicsMill.Transforms
Imports System.Threading
Imports DataAccess.Common

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Exposes the MyLogin field, whose GetUserName value names the per-user tables used below.
    ''' </summary>
    Public Property Login() As Login
        Get
            Return MyLogin
        End Get
        Set(ByVal value As Login)
            MyLogin = value
        End Set
    End Property

    Private Sub ExpressListerFAQsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpressListerFAQsToolStripMenuItem.Click
        Try
            Dim p As New Process()
            p.StartInfo = New ProcessStartInfo("iexplore")
            ' Passing an address to Process.Start opens it with the system's default handler, and
            ' any failure is reported in a message box.
            Process.Start("http://www.auctions.example/content/0012005/help/lister/faq2.aspx")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    Private Sub ContactTorvivioToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactTorvivioToolStripMenuItem1.Click
        Try
            Dim p As New Process()
            p.StartInfo = New ProcessStartInfo("iexplore")
            Process.Start("http://www.auctions.example/public/contactus.aspx")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub EditIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditIToolStripMenuItem.Click
        Try
            ' Exactly one row must be selected; zero or several rows end the handler with a
            ' message.
            If dgOverView.SelectedRows.Count <= 0 Then
                MsgBox("You have no item to edit", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            ElseIf dgOverView.SelectedRows.Count > 1 Then
                MsgBox("Please select only one item to edit", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            Dim dataGv As DataGridViewRow
            dataGv = dgOverView.SelectedRows(0)
            Dim dt As DataTable = im.GetItemMan.Tables("tbl_UploadedList_" & MyLogin.GetUserName)
            Dim dr As DataRow

            Dim id As String = ""
            ' Finds the Detail value for the selected ItemID in this user's uploaded list table;
            ' if no row matches, id stays empty and the page opens without an item id.
            For Each dr In dt.Rows
                If dr("ItemID") = dataGv.Cells("ItemID").Value Then
                    id = dr("Detail")
                    Exit For
                End If
            Next
            If Not dataGv Is Nothing Then
                Dim p As New Process()
                p.StartInfo = New ProcessStartInfo("iexplore")
                Process.Start("http://www.auctions.example/secure/OA/itemactions/oa_edit.aspx?itemid=" & id)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    Private Sub tsbScheduleStartStime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbScheduleStartTime.Click
        ShowSchedule()
    End Sub
    Public Sub ShowSchedule()
        Try
            My.Forms.frmScheduleStartTime.ShowDialog(Me)
            ' The dialog ends itself with Dispose; Mono then leaves its owner disabled, where
            ' Windows enables it again when the modal loop ends.
            Me.Enabled = True
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DuplicateItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateItemsToolStripMenuItem.Click
        Try
            ' Errors from opening the dialog are swallowed silently, as in the other dialog
            ' handlers here.
            My.Forms.frmDuplicateItem.ShowDialog(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DuplicateItemsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DuplicateItemsToolStripMenuItem1.Click
        Try
            My.Forms.frmDuplicateItem.ShowDialog(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Try
            ' Passes the current login and item manager so the mapping dialog works on this form's
            ' data.
            MapeBayCat(MyLogin, im)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub MapeBayCat(ByVal sender As Login, ByVal sender2 As ItemManager)
        ' The wait form is closed in this method only when the connectivity check or an outer step
        ' fails.
        My.Forms.frmWait.Show()
        Try
            Dim sender4 As TorviVioWS_Stage.EL2
            Dim checkinternet As Boolean
            Try
                sender4 = New TorviVioWS_Stage.EL2
                ' A WebException is treated as no connection and gets a fixed message, and any
                ' other error shows its own text; both stop before the dialog opens.
                checkinternet = sender4.checkInternet()
            Catch ex As System.Net.WebException
                My.Forms.frmWait.Close()
                MsgBox("Your internet connection is currently unavailable, please connect and try again.", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            Catch ex As Exception
                My.Forms.frmWait.Close()
                MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End Try

            Try
                My.Forms.frmEbayList.UserLoginName = sender
                My.Forms.frmEbayList.MapItemManager = sender2
                My.Forms.frmEbayList.ShowDialog()
                ' From another thread the refresh is marshalled through the form; on the UI thread
                ' dgOverView.Invoke runs the delegate synchronously, so both branches refresh the
                ' grid before the table is remapped.
                If dgOverView.InvokeRequired Then
                    Me.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                Else
                    dgOverView.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
                End If

                ' Remaps whatever table TargetImportTable names; if that table is absent from the
                ' item manager, the grid gets only the refresh above.
                Dim DataTable As System.Data.DataTable = im.GetItemMan.Tables(TargetImportTable)
                If Not DataTable Is Nothing Then
                    MapDataTable(DataTable)
                    If dgOverView.InvokeRequired Then
                        Me.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                        Me.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
                    Else
                        dgOverView.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                        dgOverView.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
                    End If
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            My.Forms.frmWait.Close()
        End Try
    End Sub

    Private Sub VShopManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VShopManagerToolStripMenuItem.Click
        Try
            My.Forms.frmVShopManager.ShowDialog(Me)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Public Sub DownloadItems()
        Try
            Dim FinalNodeName As String = ""
            ' The node caption records the download type and the time, and its Tag takes the next
            ' NodeTagID so each download gets a distinct number.
            Dim tn As New TreeNode("Downloaded " & sDownloadType & " Items (" & Date.Now.ToShortDateString & " " & Date.Now.ToLongTimeString & ")")
            tn.Tag = NodeTagID : NodeTagID = NodeTagID + 1
            tvItemMan.Nodes(0).Nodes.Add(tn)
            ClearTreeNodeBackColor(tvItemMan.Nodes)
            tn.BackColor = Color.LightGray
            ClearItemContainerBackColor()
            SortTreeView()
            tvItemMan.SelectedNode = tn
            ' For example, Tag 7 and user name ann give Table7_ann; the table is created in the
            ' item manager before it is mapped and bound.
            FinalNodeName = "Table" & CStr(tn.Tag) & "_" & MyLogin.GetUserName
            im.CreateTable(FinalNodeName)
            Dim DataTable As System.Data.DataTable = im.GetItemMan.Tables(FinalNodeName)
            MapDataTable(DataTable)
            dgOverView.DataSource = cMappedTable
            ' Both target names are read from the bound data source after binding, so they match
            ' what the grid shows.
            TargetImportTable = dgOverView.DataSource.ToString()
            HideColsMappedTable()
            sTargetMappingTable = dgOverView.DataSource.ToString()
            ' Data is saved and the target names are assigned before the import thread starts, so
            ' they are already set when RetrieveItems begins; ImportWaitingForm runs on the UI
            ' thread after Start returns.
            SaveData()
            ImportFrom = 3
            thdImport = New System.Threading.Thread(AddressOf RetrieveItems)
            thdImport.Start()
            ImportWaitingForm()
        Catch ex As Exception

        End Try
    End Sub
End Class
