''' <summary>
''' Shows item listings from the main form's data as printable reports, one range at a time. On load
''' it walks the main form's item tree depth-first, filling the toolbar combo with node texts and a
''' parallel list with node tags. Picking an entry turns its tag into a per-user table name, and
''' SelectedReport then picks one of six layouts. Each layout copies chosen columns of that table
''' into a typed list, binds it through BindingSource1 and loads an embedded RDLC definition into
''' ReportViewer1. Errors are shown in a message box rather than passed to the caller.
''' </summary>
Public Class frmReport
    ''' <summary>
    ''' Kept parallel to tsbItemRanges.Items: entry i holds the tag of the node whose text is combo
    ''' item i, so both are cleared and filled together.
    ''' </summary>
    Private TableIndex As New ArrayList
    ''' <summary>
    ''' Values 0 to 5 pick ViewReport through ViewReport6; any other value renders nothing. It is
    ''' read at each selection change, so a new value shows on the next selection or on a direct
    ''' ChangeItemReportView call.
    ''' </summary>
    Public SelectedReport As Integer = 0
    ''' <summary>
    ''' Holds the table name last worked out from the selected range.
    ''' </summary>
    Public tbl_DataSource As String = ""

    ''' <summary>
    ''' Returns focus to the main form and disposes this instance, so showing the report again needs
    ''' a new form.
    ''' </summary>
    Private Sub frmReport_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmMainForm.Select()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Both lists are cleared before refilling so their indexes stay aligned. Setting SelectedIndex
    ''' to 0 raises SelectedIndexChanged, which renders the first range at once; with an empty tree
    ''' nothing is selected and the viewer stays blank.
    ''' </summary>
    Private Sub frmReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            tsbItemRanges.Items.Clear()
            TableIndex.Clear()
            AddItemRanges(frmMainForm.tvItemMan.Nodes)

            If tsbItemRanges.Items.Count > 0 Then
                tsbItemRanges.SelectedIndex = 0
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister Report")
        End Try
    End Sub

    ''' <summary>
    ''' Adds nodes in pre-order, each node before its children: roots A (children B, C) and D give
    ''' combo order A, B, C, D, matching the TableIndex order.
    ''' </summary>
    Public Sub AddItemRanges(ByVal tNodes As TreeNodeCollection)
        For Each tNode As TreeNode In tNodes
            tsbItemRanges.Items.Add(tNode.Text)
            TableIndex.Add(tNode.Tag.ToString)

            Dim tNodes1 As TreeNodeCollection = tNode.Nodes
            ' The check only skips the call for leaf nodes; recursing into an empty collection
            ' would add nothing either.
            If tNodes1.Count > 0 Then
                AddItemRanges(tNodes1)
            End If
        Next
    End Sub

    Private Sub tsbItemRanges_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbItemRanges.SelectedIndexChanged
        Try
            ' Since the lists are parallel, the combo index reads the tag directly from
            ' TableIndex; with no selection the index is -1 and the lookup throws, which the
            ' handler below reports.
            Dim iIndex As Integer = tsbItemRanges.SelectedIndex
            Dim t_Index As String = TableIndex(iIndex).ToString
            ' Tag "0" maps to the tbl_OA_ table, a tag already equal to the user's imported-items
            ' name is used as is, and any other tag is wrapped: tag "12" for user "bob" gives
            ' "Table12_bob".
            If t_Index = "0" Then
                tbl_DataSource = "tbl_OA_" & frmMainForm.Login.GetUserName
            ElseIf t_Index = "tbl_ImportedItems_" & frmMainForm.Login.GetUserName Then
                tbl_DataSource = "tbl_ImportedItems_" & frmMainForm.Login.GetUserName
            Else
                tbl_DataSource = "Table" & t_Index & "_" & frmMainForm.Login.GetUserName
            End If

            ' Passes the field value, so the current SelectedReport decides the layout.
            ChangeItemReportView(tbl_DataSource, SelectedReport)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister Report")
        End Try
    End Sub

    ''' <summary>
    ''' The parameter shadows the field of the same name, so only the passed table name is used.
    ''' Case Else leaves whatever report was shown before.
    ''' </summary>
    Public Sub ChangeItemReportView(ByVal tbl_DataSource As String, ByVal iSelectedReport As Integer)
        Try
            Select Case iSelectedReport
                Case 0
                    ViewReport(tbl_DataSource)
                Case 1
                    ViewReport2(tbl_DataSource)
                Case 2
                    ViewReport3(tbl_DataSource)
                Case 3
                    ViewReport4(tbl_DataSource)
                Case 4
                    ViewReport5(tbl_DataSource)
                Case 5
                    ViewReport6(tbl_DataSource)
                Case Else

            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister Report")
        End Try
    End Sub

    ''' <summary>
    ''' Layout 0 uses Title, CatTree, StartPrice, BuyNow and Quantity. The table is looked up by
    ''' name in the DataSet from the main form's ItemManager; if no table has that name the lookup
    ''' gives Nothing and the loop throws, ending in the message box. Each cell goes through
    ''' ToString, so a DBNull value becomes an empty string.
    ''' </summary>
    Public Sub ViewReport(ByVal tbl_DataSource As String)
        Try
            Dim objItemMan1 As ItemManager = frmMainForm.ItemMan
            Dim dsItems1 As DataSet = objItemMan1.GetItemMan
            Dim ItemTable1 As DataTable = dsItems1.Tables(tbl_DataSource)
            Dim rItems1 As New RptItems()

            For Each itemRow As DataRow In ItemTable1.Rows
                Dim rItem1 As New RptItem()
                rItem1.Title = itemRow("Title").ToString
                rItem1.CatTree = itemRow("CatTree").ToString
                rItem1.StartPrice = itemRow("StartPrice").ToString
                rItem1.BuyNow = itemRow("BuyNow").ToString
                rItem1.Quantity = itemRow("Quantity").ToString
                rItems1.Add(rItem1)
            Next

            ' The name given to the ReportDataSource must match the dataset name the RDLC
            ' definition expects, or the viewer reports a missing data source.
            Dim reportDataSource As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource("ExpressLister_RptItems", Me.BindingSource1)
            ' Clearing first leaves exactly one data source when the viewer switches from another
            ' layout.
            Me.ReportViewer1.LocalReport.DataSources.Clear()
            Me.ReportViewer1.LocalReport.DataSources.Add(reportDataSource)
            Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "ExpressLister.Report2.rdlc"
            ' The ReportDataSource points at BindingSource1 rather than the list, so replacing the
            ' binding source's DataSource is what supplies the rows.
            Me.BindingSource1.DataSource = rItems1
            ' Renders with the newly set definition and data.
            Me.ReportViewer1.RefreshReport()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister Report")
        End Try
    End Sub

    ''' <summary>
    ''' Layout 1 adds BidIncre, StartTime and Duration to the price columns, binds as
    ''' ExpressLister_RptItems2 and shows Report3.rdlc; each ViewReportN method uses report number
    ''' N+1.
    ''' </summary>
    Public Sub ViewReport2(ByVal tbl_DataSource As String)
        Try
            Dim objItemMan1 As ItemManager = frmMainForm.ItemMan
            Dim dsItems1 As DataSet = objItemMan1.GetItemMan
            Dim ItemTable1 As DataTable = dsItems1.Tables(tbl_DataSource)
            Dim rItems1 As New RptItems2()

            For Each itemRow As DataRow In ItemTable1.Rows
                Dim rItem1 As New RptItem2()
                rItem1.Title = itemRow("Title").ToString
                rItem1.StartPrice = itemRow("StartPrice").ToString
                rItem1.BidIncre = itemRow("BidIncre").ToString
                rItem1.BuyNow = itemRow("BuyNow").ToString
                rItem1.Quantity = itemRow("Quantity").ToString
                rItem1.StartTime = itemRow("StartTime").ToString
                rItem1.Duration = itemRow("Duration").ToString
                rItems1.Add(rItem1)
            Next

            Dim reportDataSource As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource("ExpressLister_RptItems2", Me.BindingSource1)
            Me.ReportViewer1.LocalReport.DataSources.Clear()
            Me.ReportViewer1.LocalReport.DataSources.Add(reportDataSource)
            Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "ExpressLister.Report3.rdlc"
            Me.BindingSource1.DataSource = rItems1
            Me.ReportViewer1.RefreshReport()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister Report")
        End Try
    End Sub

    ''' <summary>
    ''' Layout 2 drops Quantity and CatTree, keeping price, buy-now and timing columns for
    ''' Report4.rdlc under the ExpressLister_RptItems3 name.
    ''' </summary>
    Public Sub ViewReport3(ByVal tbl_DataSource As String)
        Try
            Dim objItemMan1 As ItemManager = frmMainForm.ItemMan
            Dim dsItems1 As DataSet = objItemMan1.GetItemMan
            Dim ItemTable1 As DataTable = dsItems1.Tables(tbl_DataSource)
            Dim rItems1 As New RptItems3()

            For Each itemRow As DataRow In ItemTable1.Rows
                Dim rItem1 As New RptItem3()
                rItem1.Title = itemRow("Title").ToString
                rItem1.StartPrice = itemRow("StartPrice").ToString
                rItem1.BuyNow = itemRow("BuyNow").ToString
                rItem1.StartTime = itemRow("StartTime").ToString
                rItem1.Duration = itemRow("Duration").ToString
                rItems1.Add(rItem1)
            Next

            Dim reportDataSource As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource("ExpressLister_RptItems3", Me.BindingSource1)
            Me.ReportViewer1.LocalReport.DataSources.Clear()
            Me.ReportViewer1.LocalReport.DataSources.Add(reportDataSource)
            Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "ExpressLister.Report4.rdlc"
            Me.BindingSource1.DataSource = rItems1
            Me.ReportViewer1.RefreshReport()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister Report")
        End Try
    End Sub

    ''' <summary>
    ''' Layout 3 lists Quantity instead of StartPrice next to BuyNow, StartTime and Duration, for
    ''' Report5.rdlc.
    ''' </summary>
    Public Sub ViewReport4(ByVal tbl_DataSource As String)
        Try
            Dim objItemMan1 As ItemManager = frmMainForm.ItemMan
            Dim dsItems1 As DataSet = objItemMan1.GetItemMan
            Dim ItemTable1 As DataTable = dsItems1.Tables(tbl_DataSource)
            Dim rItems1 As New RptItems4()

            For Each itemRow As DataRow In ItemTable1.Rows
                Dim rItem1 As New RptItem4()
                rItem1.Title = itemRow("Title").ToString
                rItem1.Quantity = itemRow("Quantity").ToString
                rItem1.BuyNow = itemRow("BuyNow").ToString
                rItem1.StartTime = itemRow("StartTime").ToString
                rItem1.Duration = itemRow("Duration").ToString
                rItems1.Add(rItem1)
            Next

            Dim reportDataSource As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource("ExpressLister_RptItems4", Me.BindingSource1)
            Me.ReportViewer1.LocalReport.DataSources.Clear()
            Me.ReportViewer1.LocalReport.DataSources.Add(reportDataSource)
            Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "ExpressLister.Report5.rdlc"
            Me.BindingSource1.DataSource = rItems1
            Me.ReportViewer1.RefreshReport()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister Report")
        End Try
    End Sub

    ''' <summary>
    ''' Layout 4 keeps CatTree with quantity, prices and StartTime but omits Duration, for
    ''' Report6.rdlc.
    ''' </summary>
    Public Sub ViewReport5(ByVal tbl_DataSource As String)
        Try
            Dim objItemMan1 As ItemManager = frmMainForm.ItemMan
            Dim dsItems1 As DataSet = objItemMan1.GetItemMan
            Dim ItemTable1 As DataTable = dsItems1.Tables(tbl_DataSource)
            Dim rItems1 As New RptItems5()

            For Each itemRow As DataRow In ItemTable1.Rows
                Dim rItem1 As New RptItem5()
                rItem1.Title = itemRow("Title").ToString
                rItem1.CatTree = itemRow("CatTree").ToString
                rItem1.Quantity = itemRow("Quantity").ToString
                rItem1.BuyNow = itemRow("BuyNow").ToString
                rItem1.StartTime = itemRow("StartTime").ToString
                rItem1.StartPrice = itemRow("StartPrice").ToString
                rItems1.Add(rItem1)
            Next

            Dim reportDataSource As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource("ExpressLister_RptItems5", Me.BindingSource1)
            Me.ReportViewer1.LocalReport.DataSources.Clear()
            Me.ReportViewer1.LocalReport.DataSources.Add(reportDataSource)
            Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "ExpressLister.Report6.rdlc"
            Me.BindingSource1.DataSource = rItems1
            Me.ReportViewer1.RefreshReport()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister Report")
        End Try
    End Sub

    ''' <summary>
    ''' Layout 5 is like layout 4 with Duration in place of Quantity, for Report7.rdlc.
    ''' </summary>
    Public Sub ViewReport6(ByVal tbl_DataSource As String)
        Try
            Dim objItemMan1 As ItemManager = frmMainForm.ItemMan
            Dim dsItems1 As DataSet = objItemMan1.GetItemMan
            Dim ItemTable1 As DataTable = dsItems1.Tables(tbl_DataSource)
            Dim rItems1 As New RptItems6()

            For Each itemRow As DataRow In ItemTable1.Rows
                Dim rItem1 As New RptItem6()
                rItem1.Title = itemRow("Title").ToString
                rItem1.CatTree = itemRow("CatTree").ToString
                rItem1.Duration = itemRow("Duration").ToString
                rItem1.BuyNow = itemRow("BuyNow").ToString
                rItem1.StartTime = itemRow("StartTime").ToString
                rItem1.StartPrice = itemRow("StartPrice").ToString
                rItems1.Add(rItem1)
            Next

            ' Same binding steps as the other layouts; only the data source name and embedded
            ' report differ.
            Dim reportDataSource As Microsoft.Reporting.WinForms.ReportDataSource = New Microsoft.Reporting.WinForms.ReportDataSource("ExpressLister_RptItems6", Me.BindingSource1)
            Me.ReportViewer1.LocalReport.DataSources.Clear()
            Me.ReportViewer1.LocalReport.DataSources.Add(reportDataSource)
            Me.ReportViewer1.LocalReport.ReportEmbeddedResource = "ExpressLister.Report7.rdlc"
            Me.BindingSource1.DataSource = rItems1
            Me.ReportViewer1.RefreshReport()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister Report")
        End Try
    End Sub

End Class
