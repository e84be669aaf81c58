' Provides the description editor window, where an HTML editor and a plain-text source box show
' the same description and are kept in step by copying BodyHtml back and forth. When the form is
' shown, the description and the user's saved templates are loaded. Toggling the source view,
' running the spell check and the spell checker's finished event each swap the source box and the
' toolbar state, and each copies text between the two views. On closing, the user can keep the
' changes, which are written back to the item's description box, or discard them; cancelling keeps
' the window open.
Imports System.IO
Public Class frmSpellChecker
    ''' <summary>
    ''' Filled by LoadExistingTemplates and searched by the template list; each row is expected to
    ''' carry TemplateName and Detail columns.
    ''' </summary>
    Dim dsTemplates As DataSet
    Private HasChanges As Boolean = False
    ''' <summary>
    ''' Read after the URL image dialog closes; an empty value means no image is inserted.
    ''' </summary>
    Public URLImage As String = ""
    Private Sub frmSpellChecker_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ClientSizeChanged
        rtbSource.Width = editor.Width
        ' The source box is sized to the editor minus both of its toolstrips, so it covers only
        ' the editing area.
        rtbSource.Height = editor.Height - editor.MyToolStripMain.Height - editor.MyToolStrip.Height
        rtbSource.Top = editor.MyToolStrip.Height + 1
    End Sub
    Private Sub frmSpellChecker_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The find window stops being topmost here so it cannot hide the save prompt; a cancelled
        ' close sets it back.
        frmFindAndReplaceInDescBuilder.TopMost = False
        frmMainForm.Select()
        Dim intResult As Integer = MsgBox("Do you want to save the changes?", MsgBoxStyle.YesNoCancel, "Save Changes")
        If intResult = MsgBoxResult.Yes Then
            ' While the source view is open it may hold newer edits than the editor, so those
            ' edits are pushed into the editor before the editor's HTML is saved.
            If rtbSource.Visible = True Then
                editor.BodyHtml = rtbSource.Text
            End If
            frmAddNewItem2.txtDesc.Text = editor.BodyHtml
            ' Clearing both dictionary paths undoes the paths that the spell check button set.
            SpellCheck.DictFilePath = ""
            SpellCheck.UserDictionaryFile = ""
            If frmFindAndReplaceInDescBuilder.Visible = True Then
                frmFindAndReplaceInDescBuilder.Dispose()
            End If
            ' Posted to the main window, so the form is disposed after its modal loop has ended.
            frmMainForm.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))

        ElseIf intResult = MsgBoxResult.No Then
            SpellCheck.DictFilePath = ""
            SpellCheck.UserDictionaryFile = ""
            If frmFindAndReplaceInDescBuilder.Visible = True Then
                frmFindAndReplaceInDescBuilder.Dispose()
            End If
            ' Posted to the main window, so the form is disposed after its modal loop has ended.
            frmMainForm.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))
        Else
            e.Cancel = True
            frmFindAndReplaceInDescBuilder.TopMost = True
        End If

    End Sub
    Public Sub LoadExistingTemplates()
        ' Templates are kept in one XML file per logged-in user; if the file does not exist, the
        ' list keeps only its "None" entry.
        Dim strConfigFile As String = Application.StartupPath & "\UserDat\Template_" & frmMainForm.Login.GetUserName & ".xml"
        Try
            If File.Exists(strConfigFile) Then
                dsTemplates = New DataSet
                dsTemplates.ReadXml(strConfigFile)
                For Each dr1 As DataRow In dsTemplates.Tables(0).Rows
                    Me.tsbTemplate.Items.Add(dr1("TemplateName"))
                Next
            End If

        Catch xe1 As Exception
            MsgBox(xe1.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles between the HTML editor and the source box. When the source box is opened, only the
    ''' view and spell check buttons stay enabled, so editor commands cannot change the HTML while
    ''' the source is being edited.
    ''' </summary>
    Private Sub tsbViewSource_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbViewSource.Click
        With editor.MyToolStripMain
            If rtbSource.Visible = True Then
                editor.BodyHtml = rtbSource.Text
                rtbSource.Visible = False
                tsbQuickFind.Visible = False
                btnURLImage.Visible = True
                tsbPasteFromOtherSources.Visible = True
                For i As Integer = 0 To .Items.Count - 1
                    .Items(i).Enabled = True
                Next
            Else
                rtbSource.Text = editor.BodyHtml
                rtbSource.Visible = True
                rtbSource.Select()
                tsbQuickFind.Visible = True
                btnURLImage.Visible = False
                tsbPasteFromOtherSources.Visible = False
                For i As Integer = 0 To .Items.Count - 1
                    If .Items(i).Name = tsbViewSource.Name Or .Items(i).Name = tsbSpellCheck.Name Then
                        .Items(i).Enabled = True
                    Else
                        .Items(i).Enabled = False
                    End If
                Next
            End If
        End With
    End Sub

    Private Sub tsbSpellCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbSpellCheck.Click
        SpellCheck.DictFilePath = Application.StartupPath & "\au-english-v2-whole.dict"
        SpellCheck.UserDictionaryFile = Application.StartupPath & "\mydict.dict"
        With editor.MyToolStripMain
            ' All three branches leave the source box visible and in step with the editor: an
            ' empty or hidden box is reloaded from the editor, and a visible box is written into
            ' the editor.
            If rtbSource.Text = "" Then
                rtbSource.Text = editor.BodyHtml
                rtbSource.Visible = True
                tsbQuickFind.Visible = True
                btnURLImage.Visible = False
                tsbPasteFromOtherSources.Visible = False
            ElseIf Not rtbSource.Visible Then
                rtbSource.Text = editor.BodyHtml
                rtbSource.Visible = True
                tsbQuickFind.Visible = True
                btnURLImage.Visible = False
                tsbPasteFromOtherSources.Visible = False
            Else
                editor.BodyHtml = rtbSource.Text
                tsbQuickFind.Visible = True
                btnURLImage.Visible = False
                tsbPasteFromOtherSources.Visible = False
            End If
            For i As Integer = 0 To .Items.Count - 1
                If .Items(i).Name = tsbViewSource.Name Or .Items(i).Name = tsbSpellCheck.Name Then
                    .Items(i).Enabled = True
                Else
                    .Items(i).Enabled = False
                End If
            Next
        End With
        ' The finished handler later copies the source box back into the editor, so the two views
        ' have to agree before the check begins.
        SpellCheck.Check()
    End Sub

    ''' <summary>
    ''' Restores the editor view and its buttons, and makes the checked source text the editor's
    ''' HTML.
    ''' </summary>
    Private Sub SpellCheck_SpellCheckFinished(ByVal sender As Object, ByVal e As Keyoti.RapidSpell.Event.SpellCheckEventArgs) Handles SpellCheck.SpellCheckFinished
        With editor.MyToolStripMain
            For i As Integer = 0 To .Items.Count - 1
                .Items(i).Enabled = True
            Next
        End With
        rtbSource.Visible = False
        tsbQuickFind.Visible = False
        btnURLImage.Visible = True
        tsbPasteFromOtherSources.Visible = True
        editor.BodyHtml = rtbSource.Text
    End Sub
    Private Sub tsbTemplate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbTemplate.SelectedIndexChanged
        Try
            ' Index 0 is the "Apply template-None" entry and -1 means nothing is selected; in both
            ' cases the editor is left unchanged.
            If tsbTemplate.SelectedIndex <= 0 Then Exit Sub
            Dim Template As String = tsbTemplate.Text
            Dim dr As DataRow
            For Each dr In dsTemplates.Tables(0).Rows
                ' Templates are matched by name, and the first row found wins if a name appears
                ' more than once.
                If dr("TemplateName") = Template Then
                    editor.BodyHtml = dr("Detail")
                    Exit For
                End If
            Next
        Catch xe1 As Exception
            MsgBox(xe1.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub
    Private Sub tsbClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbClose.Click
        Me.Close()
    End Sub
    Public Sub GetControls()
        For Each _ctrl In editor.Controls
            MsgBox(_ctrl.ToString)
        Next
    End Sub

    Private Sub frmSpellChecker_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The list is rebuilt each time the form is shown, so the "None" entry stays at index 0
        ' and templates are not added twice.
        Me.tsbTemplate.Items.Clear()
        Me.tsbTemplate.Items.Add("Apply template-None")
        LoadExistingTemplates()
        Me.tsbTemplate.SelectedIndex = 0
        ' The editor and the source box both start from the item's current description.
        editor.BodyHtml = frmAddNewItem2.txtDesc.Text
        Me.rtbSource.Text = editor.BodyHtml
        frmAddNewItem2.btnDescBuilder.Enabled = True
        HasChanges = False
    End Sub

    Private Sub btnURLImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnURLImage.Click
        Try
            InsertURLImage()
            If URLImage.Length > 0 Then
                editor.insertImage(URLImage)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub InsertURLImage()
        Try
            frmInsertURLImage.ShowDialog(Me)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tsbPasteFromOtherSources_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPasteFromOtherSources.Click
        Dim rtf As String = ""
        Try
            ' If the clipboard holds no HTML, GetData returns Nothing, ToString fails inside the
            ' Try, and nothing is pasted.
            rtf = System.Windows.Forms.Clipboard.GetData(DataFormats.Html).ToString()
            ' HTML read from the clipboard starts with a header of offsets ahead of the markup, so
            ' the text is cut from "<!DOCTYPE". If that tag is absent, only the marked fragment is
            ' taken; if it is at position 0, the whole string is inserted.
            Dim i As Integer = rtf.IndexOf("<!DOCTYPE")
            If i > 0 Then
                rtf = rtf.Substring(i)
            ElseIf i < 0 Then
                Dim s As Integer = rtf.IndexOf("<!--StartFragment-->")
                Dim f As Integer = rtf.IndexOf("<!--EndFragment-->")
                If s >= 0 AndAlso f > s Then
                    ' The start marker is 20 characters long. For example, with s = 100 and f =
                    ' 150 the text taken is 30 characters starting at 120, which is exactly what
                    ' lies between the two markers.
                    rtf = rtf.Substring(s + 20, f - s - 20)
                End If
            End If
            editor.insertHtmlTextAtCursor(rtf)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub rtbSource_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbSource.KeyDown
        Try
            ' Ctrl+F in the source box opens the same find window as the quick find button.
            If e.KeyCode = Keys.F And e.Control = True Then FindAndReplace()
        Catch ex As Exception
        End Try
    End Sub
    Public Sub FindAndReplace()
        Try
            ' Show is not modal, so the find window stays open alongside this form; the closing
            ' handler disposes of it if it is still visible.
            frmFindAndReplaceInDescBuilder.Show()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsbQuickFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbQuickFind.Click
        Try
            FindAndReplace()
        Catch ex As Exception
        End Try
    End Sub
End Class
