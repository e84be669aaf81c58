''' <summary>
''' Dialog that offers a help link and records whether the user confirmed. Load sets cResult to
''' False, OK sets it True and Cancel sets it False before closing, and the caller reads the outcome
''' through Result.
''' </summary>
Public Class frmShowMeHowToImport

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Dim psi As New System.Diagnostics.Process
            psi.StartInfo = New System.Diagnostics.ProcessStartInfo("iexplore")
            ' Process.Start with a URL opens it through the shell's default handler; any failure
            ' is shown in a message box rather than raised.
            System.Diagnostics.Process.Start("http://www.auctionhelp.example/content/0012005/help/lister/faq2.aspx#2")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    Private cResult As Boolean
    ''' <summary>
    ''' Typed as Object but backed by a Boolean, so an assigned value is converted to Boolean on
    ''' Set.
    ''' </summary>
    Public Property Result() As Object
        Get
            Return cResult
        End Get
        Set(ByVal Value As Object)
            cResult = Value
        End Set
    End Property

    Private Sub frmShowMeHowToImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting at False makes closing the window without either button report no confirmation.
        cResult = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        cResult = True : Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        cResult = False : Me.Close()
    End Sub
End Class
