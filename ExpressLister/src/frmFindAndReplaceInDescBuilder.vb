''' <summary>
''' Find-and-replace dialog that searches and edits the rich text box rtbSource on frmSpellChecker.
''' The two checkbox handlers copy the match-case and whole-word options into fields, and each
''' search turns those two flags into RichTextBoxFinds options. FoundPos is shared state. SearchText
''' starts from it and leaves it one past the last match. The Replace button sets it to the
''' selection start before searching again, and ReplaceAll and the Shown handler reset it to 0.
''' Search and replacement strings are added to their combo box lists unless an exact,
''' case-sensitive match is already listed.
''' </summary>
Public Class frmFindAndReplaceInDescBuilder
    Dim IsMatchCase As Boolean = False
    Dim IsMatchWholeWord As Boolean = False
    ''' <summary>
    ''' Character index where the next Find begins. A failed search sets it to -1, and SearchText
    ''' then adds 1, which brings it back to 0.
    ''' </summary>
    Dim FoundPos As Integer = 0

    Private Sub FindAndReplaceInDescBuilder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the form as it closes, so this instance's controls and combo box lists are not
        ' kept once the dialog is shut.
        Me.Dispose()
    End Sub


    Private Sub chkMatchCase_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMatchCase.CheckedChanged
        If chkMatchCase.Checked = True Then
            IsMatchCase = True
        Else
            IsMatchCase = False
        End If
    End Sub

    Private Sub chkMatchWholeWord_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMatchWholeWord.CheckedChanged
        If chkMatchWholeWord.Checked = True Then
            IsMatchWholeWord = True
        Else
            IsMatchWholeWord = False
        End If
    End Sub

    Private Sub cbxQuickFind_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxQuickFind.TextChanged
        ' The length is checked before trimming, so text made only of spaces still enables Find
        ' Next.
        If cbxQuickFind.Text.Length > 0 Then
            btnQuickFindNext.Enabled = True
        Else
            btnQuickFindNext.Enabled = False
        End If

    End Sub

    Private Sub btnQuickFindNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuickFindNext.Click
        SearchText(cbxQuickFind.Text.Trim)
    End Sub

    Public Sub SearchText(ByVal s As String)
        Try
            Dim sSearchText As String = ""
            sSearchText = s
            If IsSearchInCombobox(sSearchText) = False Then
                cbxQuickFind.Items.Add(sSearchText)
            End If
            ' The four branches cover every combination of the two flags. Every branch searches
            ' from FoundPos to the end of the text; the first uses the overload whose end index of
            ' -1 means the end.
            If IsMatchCase = True And IsMatchWholeWord = True Then
                FoundPos = frmSpellChecker.rtbSource.Find(sSearchText, FoundPos, -1, RichTextBoxFinds.MatchCase Or RichTextBoxFinds.WholeWord)

            ElseIf IsMatchCase = True And IsMatchWholeWord = False Then
                FoundPos = frmSpellChecker.rtbSource.Find(sSearchText, FoundPos, RichTextBoxFinds.MatchCase)

            ElseIf IsMatchCase = False And IsMatchWholeWord = True Then
                FoundPos = frmSpellChecker.rtbSource.Find(sSearchText, FoundPos, RichTextBoxFinds.WholeWord)

            ElseIf IsMatchCase = False And IsMatchWholeWord = False Then
                FoundPos = frmSpellChecker.rtbSource.Find(sSearchText, FoundPos, RichTextBoxFinds.None)
            End If

            ' Find returns -1 when no match lies between FoundPos and the end of the text.
            If FoundPos > -1 Then
                ' Find selects the match on Windows but not on Mono, so it is selected here.
                frmSpellChecker.rtbSource.Select(FoundPos, sSearchText.Length)
            Else
                MsgBox("The search has reached the end of document. Cannot find " + """" + sSearchText + """" + ".", MsgBoxStyle.Information, "Express Lister")
            End If
            ' For example, a match at index 10 leaves FoundPos at 11, so the next click finds a
            ' later match. After a miss, -1 + 1 gives 0, so the next click starts again from the
            ' top.
            FoundPos = FoundPos + 1

        Catch ex As Exception
            ' If Find throws, for example because FoundPos lies past the end after the text was
            ' shortened, the next search starts from the beginning.
            FoundPos = 0
        End Try
    End Sub

    Private Sub btnQuickCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuickCancel.Click
        Me.Close()
    End Sub

    Public Function IsSearchInCombobox(ByVal s As String) As Boolean
        Try
            Dim i As Integer = 0
            If (Me.cbxQuickFind.Items.Count <= 0) Then
                Return False
            Else
                For i = 0 To Me.cbxQuickFind.Items.Count - 1
                    ' Passing False for ignoreCase makes the check case-sensitive, so "Word" and
                    ' "word" are both added as separate entries.
                    If String.Compare(s, Me.cbxQuickFind.Items.Item(i).ToString, False) = 0 Then
                        Return True
                    End If
                Next
                Return False
            End If
        Catch ex As Exception
        End Try
    End Function

    Public Function IsReplaceInCombobox(ByVal s As String) As Boolean
        Try
            Dim i As Integer = 0
            If (Me.cbxQuickReplace.Items.Count <= 0) Then
                Return False
            Else
                ' Same exact, case-sensitive duplicate check, applied to the replacement list.
                For i = 0 To Me.cbxQuickReplace.Items.Count - 1
                    If String.Compare(s, Me.cbxQuickReplace.Items.Item(i).ToString, False) = 0 Then
                        Return True
                    End If
                Next
                Return False
            End If
        Catch ex As Exception
        End Try
    End Function

    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click
        Try
            Dim sReplaceText As String = ""
            sReplaceText = cbxQuickReplace.Text.Trim

            ' After the replacement, the search continues from the end of the replaced text.

            If IsReplaceInCombobox(sReplaceText) = False Then
                cbxQuickReplace.Items.Add(sReplaceText)
            End If

            ' The text is replaced only if a previous search left a selection; with nothing
            ' selected, ReplaceSelectedText changes nothing.
            ReplaceSelectedText(cbxQuickReplace.Text.Trim)
            ' This replaces the one-past-the-match value that SearchText left. The following
            ' search therefore starts from the caret position after the edit.
            FoundPos = frmSpellChecker.rtbSource.SelectionStart
            SearchText(cbxQuickFind.Text.Trim())
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ReplaceSelectedText(ByVal sTextToReplace As String)
        Try
            ' The length guard stops Replace from inserting text at the caret when no match is
            ' selected.
            If frmSpellChecker.rtbSource.SelectedText.Length > 0 Then
                frmSpellChecker.rtbSource.SelectedText = sTextToReplace
            End If

        Catch ex As Exception

        End Try
    End Sub

    Public Sub ReplaceAll(ByVal sOldText As String, ByVal sNewText As String)
        Try
            Dim nTotalReplaced As Integer = 0
            Dim sSearchText As String = ""
            sSearchText = sOldText
            ' Replace All always scans from the start of the document, whatever position Find Next
            ' had reached.
            FoundPos = 0
            If IsSearchInCombobox(sSearchText) = False Then
                cbxQuickFind.Items.Add(sSearchText)
            End If
            While True
                If IsMatchCase = True And IsMatchWholeWord = True Then
                    FoundPos = frmSpellChecker.rtbSource.Find(sSearchText, FoundPos, -1, RichTextBoxFinds.MatchCase Or RichTextBoxFinds.WholeWord)
                ElseIf IsMatchCase = True And IsMatchWholeWord = False Then
                    FoundPos = frmSpellChecker.rtbSource.Find(sSearchText, FoundPos, RichTextBoxFinds.MatchCase)
                ElseIf IsMatchCase = False And IsMatchWholeWord = True Then
                    FoundPos = frmSpellChecker.rtbSource.Find(sSearchText, FoundPos, RichTextBoxFinds.WholeWord)
                ElseIf IsMatchCase = False And IsMatchWholeWord = False Then
                    FoundPos = frmSpellChecker.rtbSource.Find(sSearchText, FoundPos, RichTextBoxFinds.None)
                End If
                If FoundPos <= -1 Then
                    Exit While
                End If
                ' The match is selected, as RichTextBox.Find does on Windows but not on Mono, so the
                ' selection is the text being replaced.
                frmSpellChecker.rtbSource.Select(FoundPos, sSearchText.Length)
                If frmSpellChecker.rtbSource.SelectedText.Length > 0 Then
                    frmSpellChecker.rtbSource.SelectedText = sNewText
                    nTotalReplaced = nTotalReplaced + 1
                    ' Moving FoundPos past the inserted text keeps the new text from being
                    ' searched again. For example, replacing "a" with "aa" at index 3 moves
                    ' FoundPos to 5, so the inserted "aa" is not matched again and the loop can
                    ' reach the end.
                    FoundPos = FoundPos + sNewText.Length
                End If
            End While
            ' The count starts at 0 and only increases, so these three cases cover every value it
            ' can have and choose singular or plural wording.
            Select Case nTotalReplaced
                Case 0
                    MsgBox("0 occurrence replaced!", MsgBoxStyle.Information, "Replace")
                Case 1
                    MsgBox("1 occurrence replaced!", MsgBoxStyle.Information, "Replace")
                Case Is > 1
                    MsgBox(nTotalReplaced & " occurrences replaced!", MsgBoxStyle.Information, "Replace")
            End Select
            ' Resetting FoundPos here makes the next Find Next start from the top of the edited
            ' text.
            FoundPos = 0
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click
        ReplaceAll(cbxQuickFind.Text.Trim, cbxQuickReplace.Text.Trim)
    End Sub

    Private Sub FindAndReplaceInDescBuilder_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Each time the dialog is shown, searching restarts at the beginning of the text.
        FoundPos = 0
    End Sub
End Class
