''' <summary>
''' A confirmation dialog whose Result property tells the caller whether the user chose OK. Result
''' is reset to False on load, set to True by OK and to False by Cancel, and both buttons close the
''' form. The link label opens a help page, and any failure to open it is shown in a message box.
''' </summary>
Public Class frmHowToImportEL1
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Dim IE As New Process
            IE.StartInfo = New ProcessStartInfo("iexplore")
            ' Passing a URL string to Process.Start hands it to the shell, so the page opens in
            ' the system's default browser.
            Process.Start("http://www.torvivio.com.au/content/0012005/help/lister/faq2.aspx#1")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' Backing field for Result, which is declared without a type and so is exposed as Object.
    ''' </summary>
    Dim cResult As Boolean
    Public Property Result()
        Get
            Return cResult
        End Get
        Set(ByVal Value)
            cResult = Value
        End Set
    End Property
    Private Sub frmHowToImportEL1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Resetting on every load means that closing through the title bar reports False.
        cResult = False
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        cResult = True
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        cResult = False
        Me.Close()
    End Sub

End Class
