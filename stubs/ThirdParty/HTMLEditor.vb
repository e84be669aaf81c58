' A small stand-in for the winHTMLEditorControl HTML editor, written from this program's calls.
' There is no HTML renderer under Mono, so the description's HTML is edited as text in a
' TextBox below the editor's two tool strips.
Imports System.ComponentModel

Namespace winHTMLEditorControl

    Public Class winHTMLEditorControl
        Inherits UserControl

        Private ReadOnly _toolStripMain As New ToolStrip()
        Private ReadOnly _toolStrip As New ToolStrip()
        Private ReadOnly _text As New TextBox()

        Public Sub New()
            _text.Multiline = True
            _text.ScrollBars = ScrollBars.Both
            _text.WordWrap = True
            _text.AcceptsReturn = True
            _text.AcceptsTab = True
            _text.Dock = DockStyle.Fill
            _toolStripMain.Dock = DockStyle.Top
            _toolStrip.Dock = DockStyle.Top
            ' Docked controls are laid out from the last added, so the text box goes first and
            ' MyToolStripMain ends on top with MyToolStrip below it.
            Controls.Add(_text)
            Controls.Add(_toolStrip)
            Controls.Add(_toolStripMain)
        End Sub

        ''' <summary>The main tool strip, at the top.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property MyToolStripMain As ToolStrip
            Get
                Return _toolStripMain
            End Get
        End Property

        ''' <summary>The second tool strip, below the main one; the program adds its own buttons here.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property MyToolStrip As ToolStrip
            Get
                Return _toolStrip
            End Get
        End Property

        ''' <summary>The document's HTML.</summary>
        Public Property BodyHtml As String
            Get
                Return _text.Text
            End Get
            Set(ByVal value As String)
                _text.Text = value
            End Set
        End Property

        ''' <summary>The document's text. Without a renderer this is the same text as BodyHtml.</summary>
        Public Property BodyText As String
            Get
                Return _text.Text
            End Get
            Set(ByVal value As String)
                _text.Text = value
            End Set
        End Property

        Public Property bodyColor As Color
            Get
                Return _text.BackColor
            End Get
            Set(ByVal value As Color)
                _text.BackColor = value
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return _text.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                _text.ReadOnly = value
            End Set
        End Property

        Public Property ImageInsertButtonVisible As Boolean
        Public Property NewButtonVisible As Boolean
        Public Property OpenButtonVisible As Boolean
        Public Property SaveButtonVisible As Boolean
        Public Property LicenseKey As String

        ''' <summary>Inserts an img tag for url at the caret.</summary>
        Public Sub insertImage(ByVal url As String)
            insertHtmlTextAtCursor("<img src=""" & url & """>")
        End Sub

        ''' <summary>Inserts html at the caret, replacing any selection.</summary>
        Public Sub insertHtmlTextAtCursor(ByVal html As String)
            _text.SelectedText = html
        End Sub
    End Class

End Namespace
