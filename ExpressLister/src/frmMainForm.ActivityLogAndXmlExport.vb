' Keeps the activity log list view and the current user's activity log table in step: a
' right-click sets up the log's context menu, and its Delete and Empty items remove rows from
' both. A separate routine writes a data set, with its schema, to an XML file.
Imports System.IO

Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

#Region " Activity Log Code "

    Private Sub lvActLog_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvActLog.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right-click attaches the log menu. Delete is enabled only when at least one
                ' entry is selected, while Empty is always enabled.
                Me.lvActLog.ContextMenuStrip = ctxMnuActLog

                If lvActLog.SelectedItems.Count <= 0 Then
                    Me.DeleteToolStripMenuItem3.Enabled = False
                    Me.EmptyActivityLogToolStripMenuItem.Enabled = True
                Else
                    Me.DeleteToolStripMenuItem3.Enabled = True
                    Me.EmptyActivityLogToolStripMenuItem.Enabled = True
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    Private Sub DeleteToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem3.Click
        Try
            ' Each entry's Tag holds its ActID, the key of its row in the user's log table.
            Dim dtActivity As DataTable = im.GetItemMan.Tables("tbl_ActivityLog_" & MyLogin.GetUserName)
            ' The selection is copied first because removing items from lvActLog changes
            ' SelectedItems while the loop is still running.
            Dim alSelected As New ArrayList(lvActLog.SelectedItems)
            For Each lvItem As ListViewItem In alSelected
                ' Select returns an array of matching rows, so removing rows inside this loop does
                ' not disturb it. If a Tag fails CInt, the message box shows, but entries already
                ' handled stay removed.
                For Each dr As DataRow In dtActivity.Select("ActID = " & CInt(lvItem.Tag))
                    dtActivity.Rows.Remove(dr)
                Next
                lvActLog.Items.Remove(lvItem)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    Private Sub EmptyActivityLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmptyActivityLogToolStripMenuItem.Click
        ' The log table's name ends with the user name, so each user empties only their own log.
        Dim dtActivity As DataTable = im.GetItemMan.Tables("tbl_ActivityLog_" & MyLogin.GetUserName)
        dtActivity.Rows.Clear()
        lvActLog.Items.Clear()
    End Sub

#End Region

#Region " XML "

    ''' <summary>
    ''' A path without the extension gets one added, so "items" becomes "items.xml". Writing the
    ''' schema alongside the rows lets a reader rebuild the column types.
    ''' </summary>
    Public Sub ExportItemsXML(ByVal ds As DataSet, ByVal sPath As String)
        Try
            Dim fileName As String = sPath
            ' Letter case is ignored, so "data.XML" stays as it is.
            If fileName.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) = False Then
                fileName = fileName + ".xml"
            End If
            ds.WriteXml(fileName, XmlWriteMode.WriteSchema)
            Dim writer As StreamWriter = New StreamWriter(fileName)
            ds.WriteXml(writer, XmlWriteMode.WriteSchema)
            writer.Flush()
            writer.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

#End Region

End Class
