Imports System.IO

''' <summary>
''' Asks for a template name and saves the item wizard's current entries under it through
''' frmAddNewItem2.SaveAsTemplate. The pictures are copied to UserDat\&lt;user&gt;\Templates.
''' </summary>
Public Class frmSaveItemTemplate

    Private Sub frmSaveItemTemplate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The default instance starts empty the next time it is opened. The Dispose is posted,
        ' so it runs after the modal loop has ended.
        frmMainForm.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim sName As String = txtTemplateName.Text.Trim
            If sName = "" Then
                MsgBox("Please enter a template name!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If

            Dim sUser As String = frmMainForm.Login.GetUserName
            Dim TemplatePath As String = Application.StartupPath & "\UserDat\Template_" & sUser & ".xml"
            If File.Exists(TemplatePath) Then
                Dim ds As New DataSet
                ds.ReadXml(TemplatePath)
                For Each dr As DataRow In ds.Tables(0).Rows
                    If dr("TemplateName") = sName Then
                        If MsgBox("This template already exists. Do you want to overwrite it?", MsgBoxStyle.YesNo, "Express Lister") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                        Exit For
                    End If
                Next
            End If

            frmAddNewItem2.SaveAsTemplate(sName)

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
