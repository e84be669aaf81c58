Imports System.IO

''' <summary>
''' The program's log: each call appends one dated line to ErrorLog.txt in the program's folder.
''' The worker threads write to it too, so the writes are serialised.
''' </summary>
Public Class AppLog

    Private Shared ReadOnly LogLock As New Object

    Public Sub WriteToErrorLog(ByVal msg As String, ByVal detail As String, ByVal source As String)
        SyncLock LogLock
            File.AppendAllText(Path.Combine(Application.StartupPath, "ErrorLog.txt"), _
                Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & source & vbTab & msg & vbTab & detail & Environment.NewLine)
        End SyncLock
    End Sub

End Class
