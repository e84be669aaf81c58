' Service stand-in for the marketplace's web service EL2: the program that hosts EL2Service.
' Run as `mono ELService.exe <port>`. It serves http://127.0.0.1:<port>/EL2.asmx through ASP.NET's
' own web service handler inside this process (no web server needed), and the listing pictures
' under /pic/ from the data folder, until it is killed.

Module Program

    ''' <summary>
    ''' Main takes the port from its first argument (8080 when none is given), copies its own
    ''' assembly into bin\ as a .dll, creates ServiceHost inside a new ASP.NET application domain
    ''' rooted at the program folder, and calls Run there. Run takes each HttpListener request in
    ''' turn: a GET under /pic/ is answered from the data folder as a JPEG, or 404 when the file is
    ''' missing. Any other request is wrapped in a ListenerWorkerRequest, which reads the whole body
    ''' up front and buffers all output, and is passed to HttpRuntime. The loop then waits on Done,
    ''' which EndOfRequest sets after it has sent the buffered output with its length.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        Dim port As Integer = 8080
        If args.Length > 0 Then port = CInt(args(0))
        ' ASP.NET loads the service class from bin\ under the application folder, which is the
        ' folder of this program (it holds EL2.asmx).
        Dim appDir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim exe As String = Reflection.Assembly.GetExecutingAssembly().Location
        Directory.CreateDirectory(Path.Combine(appDir, "bin"))
        File.Copy(exe, Path.Combine(appDir, "bin", Path.GetFileNameWithoutExtension(exe) & ".dll"), True)
        Dim host As ServiceHost = CType(ApplicationHost.CreateApplicationHost(GetType(ServiceHost), "/", appDir), ServiceHost)
        host.Run(port)
        Return 0
    End Function

End Module

''' <summary>Lives in the ASP.NET application domain: listens and hands each request to HttpRuntime.</summary>
Public Class ServiceHost
    Inherits MarshalByRefObject

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    Public Sub Run(ByVal port As Integer)
        Dim dataDir As String = EL2Service.DataFolder
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("listening on http://127.0.0.1:" & port & "/EL2.asmx")
        Console.Out.Flush()
        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Try
                Dim urlPath As String = ctx.Request.Url.AbsolutePath
                If ctx.Request.HttpMethod = "GET" AndAlso urlPath.StartsWith("/pic/") Then
                    ServePicture(ctx, Path.Combine(dataDir, Uri.UnescapeDataString(urlPath.Substring(1))))
                Else
                    ' One request at a time: the data files need no locking.
                    Dim wr As New ListenerWorkerRequest(ctx)
                    HttpRuntime.ProcessRequest(wr)
                    wr.Done.WaitOne()
                End If
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString)
                Try
                    ctx.Response.Abort()
                Catch
                End Try
            End Try
        Loop
    End Sub

    Private Sub ServePicture(ByVal ctx As HttpListenerContext, ByVal file As String)
        If file.Contains("..") OrElse Not IO.File.Exists(file) Then
            ctx.Response.StatusCode = 404
        Else
            Dim bytes() As Byte = IO.File.ReadAllBytes(file)
            ctx.Response.ContentType = "image/jpeg"
            ctx.Response.ContentLength64 = bytes.Length
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        End If
        ctx.Response.Close()
    End Sub

End Class

''' <summary>One HttpListener request as ASP.NET sees it; the response is buffered and sent at the end.</summary>
Public Class ListenerWorkerRequest
    Inherits SimpleWorkerRequest

    Public ReadOnly Done As New ManualResetEvent(False)
    Private ReadOnly ctx As HttpListenerContext
    Private ReadOnly body() As Byte
    Private ReadOnly output As New MemoryStream

    Public Sub New(ByVal ctx As HttpListenerContext)
        MyBase.New(ctx.Request.Url.AbsolutePath.TrimStart("/"c), ctx.Request.Url.Query.TrimStart("?"c), TextWriter.Null)
        Me.ctx = ctx
        Dim ms As New MemoryStream
        ctx.Request.InputStream.CopyTo(ms)
        body = ms.ToArray()
    End Sub

    Public Overrides Function GetHttpVerbName() As String
        Return ctx.Request.HttpMethod
    End Function

    Public Overrides Function GetRawUrl() As String
        Return ctx.Request.RawUrl
    End Function

    Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
        Return ctx.Request.Headers(GetKnownRequestHeaderName(index))
    End Function

    Public Overrides Function GetUnknownRequestHeader(ByVal name As String) As String
        Return ctx.Request.Headers(name)
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Dim list As New List(Of String())
        For Each name As String In ctx.Request.Headers.AllKeys
            If GetKnownRequestHeaderIndex(name) < 0 Then list.Add(New String() {name, ctx.Request.Headers(name)})
        Next
        Return list.ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return body
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    Public Overrides Function GetTotalEntityBodyLength() As Integer
        Return body.Length
    End Function

    Public Overrides Function GetServerName() As String
        Return ctx.Request.Url.Host
    End Function

    Public Overrides Function GetLocalPort() As Integer
        Return ctx.Request.LocalEndPoint.Port
    End Function

    Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
        ctx.Response.StatusCode = statusCode
    End Sub

    Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
        Select Case index
            Case HeaderContentType
                ctx.Response.ContentType = value
            Case HeaderContentLength, HeaderTransferEncoding, HeaderConnection, HeaderServer, HeaderDate
            Case Else
                ctx.Response.Headers(GetKnownResponseHeaderName(index)) = value
        End Select
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
        ctx.Response.Headers(name) = value
    End Sub

    Public Overrides Sub SendResponseFromMemory(ByVal data() As Byte, ByVal length As Integer)
        output.Write(data, 0, length)
    End Sub

    Public Overrides Sub SendResponseFromFile(ByVal filename As String, ByVal offset As Long, ByVal length As Long)
        Using fs As New FileStream(filename, FileMode.Open, FileAccess.Read)
            SendResponseFromStream(fs, offset, length)
        End Using
    End Sub

    Public Overrides Sub SendResponseFromFile(ByVal handle As IntPtr, ByVal offset As Long, ByVal length As Long)
        Using fs As New FileStream(New Microsoft.Win32.SafeHandles.SafeFileHandle(handle, False), FileAccess.Read)
            SendResponseFromStream(fs, offset, length)
        End Using
    End Sub

    Private Sub SendResponseFromStream(ByVal fs As Stream, ByVal offset As Long, ByVal length As Long)
        Dim buf(CInt(length) - 1) As Byte
        fs.Seek(offset, SeekOrigin.Begin)
        fs.Read(buf, 0, buf.Length)
        output.Write(buf, 0, buf.Length)
    End Sub

    Public Overrides Sub FlushResponse(ByVal finalFlush As Boolean)
    End Sub

    Public Overrides Sub EndOfRequest()
        Try
            ctx.Response.ContentLength64 = output.Length
            output.WriteTo(ctx.Response.OutputStream)
            ctx.Response.Close()
        Finally
            Done.Set()
        End Try
    End Sub

End Class
