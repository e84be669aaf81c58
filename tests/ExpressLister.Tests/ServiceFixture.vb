' Test fixture: runs the EL2 service stand-in (stubs/ELService) for the tests. It copies the built
' ELService.exe and its seed files to a fresh temporary folder (so every run starts from the seed
' data), starts it under Mono on a free loopback port, points EL2's address setting at it, and
' kills that process on Dispose.

' Each test class gets its own stand-in with fresh seed data (IClassFixture), and the classes run
' one after another: they share the program's folder (sys.bin, UserDat) and its default forms.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ServiceFixture
    Implements IDisposable

    ''' <summary>The service address, e.g. http://127.0.0.1:40123/EL2.asmx.</summary>
    Public ReadOnly Url As String
    ''' <summary>The running service's folder; its data files are in DataFolder.</summary>
    Public ReadOnly Folder As String
    Private ReadOnly proc As Process

    Public Sub New()
        Dim exe As String = FindServiceExe()
        Folder = Path.Combine(Path.GetTempPath(), "ELService_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "seed"))
        For Each f As String In Directory.GetFiles(Path.GetDirectoryName(exe))
            File.Copy(f, Path.Combine(Folder, Path.GetFileName(f)))
        Next
        For Each f As String In Directory.GetFiles(Path.Combine(Path.GetDirectoryName(exe), "seed"))
            File.Copy(f, Path.Combine(Folder, "seed", Path.GetFileName(f)))
        Next

        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()

        Dim ready As New ManualResetEvent(False)
        Dim errors As New Text.StringBuilder
        proc = New Process With {.StartInfo = New ProcessStartInfo("mono", "ELService.exe " & port) With {
            .WorkingDirectory = Folder, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}}
        AddHandler proc.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing AndAlso e.Data.StartsWith("listening on ") Then ready.Set()
        AddHandler proc.ErrorDataReceived, Sub(s, e) errors.AppendLine(e.Data)
        proc.Start()
        proc.BeginOutputReadLine()
        proc.BeginErrorReadLine()
        If Not ready.WaitOne(TimeSpan.FromSeconds(60)) Then
            Dispose()
            Throw New InvalidOperationException("ELService did not start: " & errors.ToString())
        End If
        Url = "http://127.0.0.1:" & port & "/EL2.asmx"
        Global.ExpressListerUpdater.jalsania.My.MySettings.Default.TorviVioWS_Stage_EL2 = Url
    End Sub

    Public ReadOnly Property DataFolder As String
        Get
            Return Path.Combine(Folder, "data")
        End Get
    End Property

    ''' <summary>
    ''' The newest ELService.exe built beside this test assembly's tree: stubs/ELService/bin/… in
    ''' the work tree, or ELService/… in an artifacts folder.
    ''' </summary>
    Private Shared Function FindServiceExe() As String
        Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            For Each candidate As String In {Path.Combine(dir.FullName, "stubs", "ELService", "bin"), Path.Combine(dir.FullName, "ELService")}
                If Directory.Exists(candidate) Then
                    Dim found As FileInfo = New DirectoryInfo(candidate).GetFiles("ELService.exe", SearchOption.AllDirectories).
                        OrderByDescending(Function(f) f.LastWriteTimeUtc).FirstOrDefault()
                    If found IsNot Nothing Then Return found.FullName
                End If
            Next
            dir = dir.Parent
        End While
        Throw New FileNotFoundException("ELService.exe not built")
    End Function

    ''' <summary>An address on a loopback port that nothing listens on: the service unreachable.</summary>
    Public Shared Function UnreachableUrl() As String
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim closedPort As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Return "http://127.0.0.1:" & closedPort & "/EL2.asmx"
    End Function

    ''' <summary>Reads a compressed answer as the program does (XMLConverter.Decompress, then UTF-8 text into ReadXml).</summary>
    Public Shared Function ReadCompressed(ByVal data() As Byte) As DataSet
        Dim xml As New MemoryStream
        Using zip As New GZipStream(New MemoryStream(data), CompressionMode.Decompress)
            zip.CopyTo(xml)
        End Using
        Dim ds As New DataSet
        ds.ReadXml(New StringReader(Text.Encoding.UTF8.GetString(xml.ToArray())))
        Return ds
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Not proc.HasExited Then proc.Kill()
            proc.WaitForExit(10000)
        Catch ex As InvalidOperationException
        End Try
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

End Class

