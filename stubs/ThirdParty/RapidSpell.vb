' A small stand-in for Keyoti RapidSpell, written from this program's calls: a spell-check dialog
' component that checks a text box against a Hunspell dictionary (through WeCantSpell.Hunspell)
' and the user's own word list, and the rich text box and types the designer sets.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports WeCantSpell.Hunspell

Namespace Keyoti.RapidSpell

    Public Enum LanguageType
        ENGLISH
    End Enum

    Public Enum SuggestionsMethodType
        HashingSuggestions
        PhoneticSuggestions
    End Enum

    ''' <summary>A RichTextBox with the settings the designer gives it.</summary>
    Public Class AYTRichTextBox
        Inherits RichTextBox

        Public Property ContextMenuStripDefault As ContextMenuStrip
        Public Property ShowCutCopyPasteContextMenu As Boolean
        Public Property UnderlineYOffset As Integer
        Public Property UseUndoCompatibleTextAccess As Boolean
    End Class

    ''' <summary>The captions of the spell-check dialog.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class DialogTexts
        Public Property AddButtonText As String = "A&dd"
        Public Property CancelButtonText As String = "Canc&el"
        Public Property ChangeAllButtonText As String = "Chan&ge All"
        Public Property ChangeButtonText As String = "&Change"
        Public Property CheckCompletePopUpText As String = "The spelling check is complete."
        Public Property CheckCompletePopUpTitle As String = "Spelling"
        Public Property CheckingSpellingText As String = "Checking Document..."
        Public Property DialogTitleText As String = "Spelling"
        Public Property FindingSuggestionsLabelText As String = "Finding Suggestions..."
        Public Property FindSuggestionsLabelText As String = "Find Suggestions?"
        Public Property FinishedCheckingSelectionPopUpText As String = ""
        Public Property FinishedCheckingSelectionPopUpTitle As String = ""
        Public Property IgnoreAllButtonText As String = "Ignore &All"
        Public Property IgnoreButtonText As String = "&Ignore"
        Public Property InDictionaryLabelText As String = "In Dictionary:"
        Public Property NoSuggestionsText As String = "No Suggestions."
        Public Property NotInDictionaryLabelText As String = "Not In Dictionary:"
        Public Property RemoveDuplicateWordText As String = "Remove duplicate word"
        Public Property ResumeButtonText As String = "&Resume"
        Public Property SuggestionsLabelText As String = "Suggestions:"
    End Class

    ''' <summary>Checks the spelling of TextBoxBaseToCheck, asking the user about each unknown word.</summary>
    Public Class RapidSpellDialog
        Inherits Component

        Private ReadOnly _texts As New DialogTexts()

        Public Event SpellCheckFinished(ByVal sender As Object, ByVal e As [Event].SpellCheckEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Texts As DialogTexts
            Get
                Return _texts
            End Get
        End Property

        Public Property DictFilePath As String
        Public Property UserDictionaryFile As String
        Public Property TextBoxBaseToCheck As TextBoxBase
        Public Property ThirdPartyTextComponentToCheck As Object

        ''' <summary>
        ''' Of these settings, the check reads only IgnoreCapitalizedWords,
        ''' IgnoreURLsAndEmailAddresses, IgnoreWordsWithDigits, IgnoreXML and ShowFinishedBoxAtEnd,
        ''' and the window reads only ControlBox, FormBorderStyle, Icon, MinimizeBox, ShowInTaskbar,
        ''' StartPosition and TopMost; the rest are just stored. So, unlike RapidSpell, Modal does
        ''' not make the check block, and SuggestionsMethod does not change the suggestions, which
        ''' always come from Hunspell.
        ''' </summary>
        Public Property AllowAnyCase As Boolean
        Public Property AllowMixedCase As Boolean
        Public Property AlwaysShowDialog As Boolean
        Public Property BackColor As Color
        Public Property CheckCompoundWords As Boolean
        Public Property ConsiderationRange As Integer
        Public Property ControlBox As Boolean = True
        Public Property FindCapitalizedSuggestions As Boolean
        Public Property ForeColor As Color
        Public Property FormBorderStyle As FormBorderStyle = FormBorderStyle.Sizable
        Public Property GUILanguage As LanguageType
        Public Property Icon As Icon
        Public Property IgnoreCapitalizedWords As Boolean
        Public Property IgnoreURLsAndEmailAddresses As Boolean
        Public Property IgnoreWordsWithDigits As Boolean
        Public Property IgnoreXML As Boolean
        Public Property IncludeUserDictionaryInSuggestions As Boolean
        Public Property LanguageParser As LanguageType
        Public Property Location As Point
        Public Property LookIntoHyphenatedText As Boolean
        Public Property MdiParent As Form
        Public Property MinimizeBox As Boolean = True
        Public Property Modal As Boolean
        Public Property ModalAutoDispose As Boolean
        Public Property ModalOwner As Form
        Public Property QueryTextBoxMultiline As Boolean
        Public Property SeparateHyphenWords As Boolean
        Public Property ShowFinishedBoxAtEnd As Boolean
        Public Property ShowInTaskbar As Boolean
        Public Property SizeGripStyle As SizeGripStyle
        Public Property StartPosition As FormStartPosition
        Public Property SuggestionsMethod As SuggestionsMethodType
        Public Property SuggestSplitWords As Boolean
        Public Property TopLevel As Boolean = True
        Public Property TopMost As Boolean
        Public Property V2Parser As Boolean
        Public Property WarnDuplicates As Boolean

        ' The loaded Hunspell dictionary and the .dic file it came from.
        Private _wordList As WordList
        Private _wordListPath As String
        Private _userWords As HashSet(Of String)
        Private _form As SpellDialogForm
        ' Where the search for the next word starts in the checked text.
        Private _position As Integer
        Private _wordStart As Integer
        Private _word As String

        ''' <summary>
        ''' Starts checking TextBoxBaseToCheck. Each word that is neither in the Hunspell dictionary
        ''' nor in UserDictionaryFile is selected and shown in a dialog; when the end of the text
        ''' is reached or the dialog is cancelled, SpellCheckFinished is raised.
        ''' </summary>
        Public Sub Check()
            Try
                Dim dicPath As String = FindDictionary(DictFilePath)
                If _wordList Is Nothing OrElse _wordListPath <> dicPath Then
                    ' This stub checks words against a Hunspell .dic and .aff pair rather than
                    ' RapidSpell's own dictionary format, so DictFilePath is only a starting point
                    ' for FindDictionary's search.
                    _wordList = WordList.CreateFromFiles(dicPath, Path.ChangeExtension(dicPath, ".aff"))
                    _wordListPath = dicPath
                End If
                _userWords = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                If Not String.IsNullOrEmpty(UserDictionaryFile) AndAlso File.Exists(UserDictionaryFile) Then
                    For Each line As String In File.ReadAllLines(UserDictionaryFile)
                        If line.Trim().Length > 0 Then _userWords.Add(line.Trim())
                    Next
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, Texts.DialogTitleText)
                RaiseEvent SpellCheckFinished(Me, New [Event].SpellCheckEventArgs())
                Return
            End Try
            _position = 0
            NextWord()
        End Sub

        ''' <summary>
        ''' The Hunspell .dic to use: DictFilePath itself when it is one (its .aff beside it), else
        ''' en_AU.dic or en_US.dic in DictFilePath's folder, else those in /usr/share/hunspell.
        ''' </summary>
        Private Shared Function FindDictionary(ByVal dictPath As String) As String
            Dim candidates As New List(Of String)
            If Not String.IsNullOrEmpty(dictPath) Then
                ' The program builds its paths with "\"; on Linux that is not a separator.
                dictPath = dictPath.Replace("\"c, Path.DirectorySeparatorChar)
                If Path.GetExtension(dictPath).ToLowerInvariant() = ".dic" Then candidates.Add(dictPath)
                Dim folder As String = Path.GetDirectoryName(dictPath)
                If Not String.IsNullOrEmpty(folder) Then
                    candidates.Add(Path.Combine(folder, "en_AU.dic"))
                    candidates.Add(Path.Combine(folder, "en_US.dic"))
                End If
            End If
            candidates.Add("/usr/share/hunspell/en_AU.dic")
            candidates.Add("/usr/share/hunspell/en_US.dic")
            For Each dic As String In candidates
                If File.Exists(dic) AndAlso File.Exists(Path.ChangeExtension(dic, ".aff")) Then Return dic
            Next
            Throw New FileNotFoundException("No Hunspell dictionary (en_AU.dic and en_AU.aff) was found beside " & dictPath & ".")
        End Function

        ''' <summary>Finds the next unknown word from _position and shows it, or finishes.</summary>
        Private Sub NextWord()
            Dim text As String = TextBoxBaseToCheck.Text
            Dim skipped As List(Of Match) = SkippedSpans(text)
            Dim m As Match = Regex.Match(text.Substring(Math.Min(_position, text.Length)), "[\p{L}\d]+(?:['\u2019][\p{L}]+)*")
            Dim offset As Integer = Math.Min(_position, text.Length)
            Do While m.Success
                Dim start As Integer = offset + m.Index
                Dim word As String = m.Value
                If Not IsSkipped(skipped, start) AndAlso Not IsKnown(word) Then
                    _wordStart = start
                    _word = word
                    ShowWord()
                    Return
                End If
                m = m.NextMatch()
            Loop
            Finish(True)
        End Sub

        ''' <summary>Spans not checked: XML/HTML tags and entities, URLs and e-mail addresses, as the Ignore settings say.</summary>
        Private Function SkippedSpans(ByVal text As String) As List(Of Match)
            Dim spans As New List(Of Match)
            If IgnoreXML Then
                For Each m As Match In Regex.Matches(text, "<[^>]*>|&#?\w+;")
                    spans.Add(m)
                Next
            End If
            If IgnoreURLsAndEmailAddresses Then
                For Each m As Match In Regex.Matches(text, "(?:https?://|ftp://|www\.)[^\s<>""']+|[\w.+-]+@[\w-]+(?:\.[\w-]+)+", RegexOptions.IgnoreCase)
                    spans.Add(m)
                Next
            End If
            Return spans
        End Function

        Private Shared Function IsSkipped(ByVal spans As List(Of Match), ByVal position As Integer) As Boolean
            For Each m As Match In spans
                If position >= m.Index AndAlso position < m.Index + m.Length Then Return True
            Next
            Return False
        End Function

        Private Function IsKnown(ByVal word As String) As Boolean
            If IgnoreWordsWithDigits AndAlso Regex.IsMatch(word, "\d") Then Return True
            If Regex.IsMatch(word, "^\d+$") Then Return True
            If IgnoreCapitalizedWords AndAlso word = word.ToUpperInvariant() Then Return True
            Return _userWords.Contains(word) OrElse _wordList.Check(word)
        End Function

        Private Sub ShowWord()
            TextBoxBaseToCheck.Select(_wordStart, _word.Length)
            TextBoxBaseToCheck.ScrollToCaret()
            If _form Is Nothing OrElse _form.IsDisposed Then
                _form = New SpellDialogForm(Me)
                _form.Show(TextBoxBaseToCheck.FindForm())
            End If
            Dim suggestions As New List(Of String)(_wordList.Suggest(_word))
            _form.ShowWord(_word, suggestions)
        End Sub

        ''' <summary>Replaces the current word by newWord and goes on after it.</summary>
        Friend Sub ChangeWord(ByVal newWord As String)
            TextBoxBaseToCheck.Select(_wordStart, _word.Length)
            TextBoxBaseToCheck.SelectedText = newWord
            _position = _wordStart + newWord.Length
            NextWord()
        End Sub

        ''' <summary>Leaves the current word and goes on after it.</summary>
        Friend Sub IgnoreWord()
            _position = _wordStart + _word.Length
            NextWord()
        End Sub

        ''' <summary>Appends the current word to UserDictionaryFile and goes on after it.</summary>
        Friend Sub AddWord()
            _userWords.Add(_word)
            If Not String.IsNullOrEmpty(UserDictionaryFile) Then
                File.AppendAllText(UserDictionaryFile, _word & Environment.NewLine)
            End If
            IgnoreWord()
        End Sub

        ''' <summary>Closes the dialog and raises SpellCheckFinished.</summary>
        Friend Sub Finish(ByVal complete As Boolean)
            If _form IsNot Nothing Then
                Dim f As SpellDialogForm = _form
                _form = Nothing
                If Not f.IsDisposed Then f.Close()
            End If
            If complete AndAlso ShowFinishedBoxAtEnd Then
                MsgBox(Texts.CheckCompletePopUpText, MsgBoxStyle.Information, Texts.CheckCompletePopUpTitle)
            End If
            RaiseEvent SpellCheckFinished(Me, New [Event].SpellCheckEventArgs())
        End Sub
    End Class

    ''' <summary>The window that shows one unknown word with its suggestions.</summary>
    Friend Class SpellDialogForm
        Inherits Form

        Private ReadOnly _owner As RapidSpellDialog
        Private ReadOnly _lblNotIn As New Label()
        Private ReadOnly _txtWord As New TextBox()
        Private ReadOnly _lblSuggestions As New Label()
        Private ReadOnly _lstSuggestions As New ListBox()
        Private ReadOnly _btnChange As New Button()
        Private ReadOnly _btnIgnore As New Button()
        Private ReadOnly _btnAdd As New Button()
        Private ReadOnly _btnCancel As New Button()
        ' True while the owner closes the window itself, so closing raises no second finish.
        Private _finishing As Boolean
        Private _word As String

        Public Sub New(ByVal owner As RapidSpellDialog)
            _owner = owner
            Dim t As DialogTexts = owner.Texts
            Text = t.DialogTitleText
            FormBorderStyle = owner.FormBorderStyle
            ControlBox = owner.ControlBox
            MinimizeBox = owner.MinimizeBox
            MaximizeBox = False
            ShowInTaskbar = owner.ShowInTaskbar
            TopMost = owner.TopMost
            StartPosition = owner.StartPosition
            If owner.Icon IsNot Nothing Then Icon = owner.Icon
            ClientSize = New Size(360, 220)

            _lblNotIn.Text = t.NotInDictionaryLabelText
            _lblNotIn.SetBounds(10, 10, 230, 18)
            _txtWord.SetBounds(10, 30, 230, 22)
            _lblSuggestions.Text = t.SuggestionsLabelText
            _lblSuggestions.SetBounds(10, 60, 230, 18)
            _lstSuggestions.SetBounds(10, 80, 230, 130)
            _btnChange.Text = t.ChangeButtonText
            _btnChange.SetBounds(250, 30, 100, 26)
            _btnIgnore.Text = t.IgnoreButtonText
            _btnIgnore.SetBounds(250, 62, 100, 26)
            _btnAdd.Text = t.AddButtonText
            _btnAdd.SetBounds(250, 94, 100, 26)
            _btnCancel.Text = t.CancelButtonText
            _btnCancel.SetBounds(250, 184, 100, 26)
            ' The window has only Change, Ignore, Add and Cancel buttons, so the Change All and
            ' Ignore All captions in DialogTexts are never shown, unlike RapidSpell's dialog,
            ' which offers those actions.
            Controls.AddRange(New Control() {_lblNotIn, _txtWord, _lblSuggestions, _lstSuggestions, _btnChange, _btnIgnore, _btnAdd, _btnCancel})
            AcceptButton = _btnChange
            CancelButton = _btnCancel

            AddHandler _lstSuggestions.SelectedIndexChanged, AddressOf Suggestion_Selected
            AddHandler _lstSuggestions.DoubleClick, AddressOf btnChange_Click
            AddHandler _btnChange.Click, AddressOf btnChange_Click
            AddHandler _btnIgnore.Click, AddressOf btnIgnore_Click
            AddHandler _btnAdd.Click, AddressOf btnAdd_Click
            AddHandler _btnCancel.Click, AddressOf btnCancel_Click
        End Sub

        Public Sub ShowWord(ByVal word As String, ByVal suggestions As List(Of String))
            _word = word
            _lstSuggestions.Items.Clear()
            If suggestions.Count = 0 Then
                _lstSuggestions.Items.Add(_owner.Texts.NoSuggestionsText)
                _lstSuggestions.Enabled = False
            Else
                _lstSuggestions.Enabled = True
                _lstSuggestions.Items.AddRange(suggestions.ToArray())
                _lstSuggestions.SelectedIndex = 0
            End If
            ' The box shows the unknown word; picking a suggestion or typing replaces it.
            _txtWord.Text = word
            _txtWord.SelectAll()
            _txtWord.Focus()
        End Sub

        Private Sub Suggestion_Selected(ByVal sender As Object, ByVal e As EventArgs)
            If _lstSuggestions.Enabled AndAlso _lstSuggestions.SelectedItem IsNot Nothing Then
                _txtWord.Text = CStr(_lstSuggestions.SelectedItem)
            End If
        End Sub

        ''' <summary>Changes the word to the text typed in the box, else to the selected suggestion.</summary>
        Private Sub btnChange_Click(ByVal sender As Object, ByVal e As EventArgs)
            If _txtWord.Text = _word AndAlso _lstSuggestions.Enabled AndAlso _lstSuggestions.SelectedItem IsNot Nothing Then
                _owner.ChangeWord(CStr(_lstSuggestions.SelectedItem))
            Else
                _owner.ChangeWord(_txtWord.Text)
            End If
        End Sub

        Private Sub btnIgnore_Click(ByVal sender As Object, ByVal e As EventArgs)
            _owner.IgnoreWord()
        End Sub

        Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
            _owner.AddWord()
        End Sub

        Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
            _owner.Finish(False)
        End Sub

        Public Shadows Sub Close()
            _finishing = True
            MyBase.Close()
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            ' Closed by the user (Cancel or the window's close box): the check ends here.
            If Not _finishing Then _owner.Finish(False)
        End Sub
    End Class

End Namespace

Namespace Keyoti.RapidSpell.Event

    Public Class SpellCheckEventArgs
        Inherits EventArgs
    End Class

End Namespace
