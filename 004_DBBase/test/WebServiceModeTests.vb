' Starts the DBBaseWebService host as a child process and runs the shared AppDB jobs against it,
' plus a FileServer round trip. xUnit builds one StandIn per test class through IClassFixture,
' hands it to the constructor and disposes it after the class's last test, so all tests share one
' process. NewParams switches fresh direct-mode params to service mode by setting sp(6) and sp(7).
Imports DBBase

''' <summary>The stand-in web service (stubs/DBBaseWebService) on a free loopback port, for one test class.</summary>
Public Class StandIn
    Implements IDisposable

    Public ReadOnly Url As String
    ''' <summary>The folder it runs in; its Web.config keeps files under files\ here.</summary>
    Public ReadOnly Folder As String = Path.Combine(TestDb.Folder, "service")
    Private ReadOnly proc As Process

    Public Sub New()
        ' Port 0 lets the system pick a free port, which is released again so the host can bind
        ' it.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Directory.CreateDirectory(Folder)
        Dim exe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/DBBaseWebService/bin/DBBaseWebService.exe"))
        ' The working directory is Folder, so the files folder named in Web.config lands under it;
        ' output is redirected so the start line can be read.
        proc = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port) With {.WorkingDirectory = Folder, .UseShellExecute = False, .RedirectStandardOutput = True})
        ' Blocks until the host prints its first line; anything other than Listening means it did
        ' not start.
        Dim line As String = proc.StandardOutput.ReadLine()
        If line Is Nothing OrElse Not line.StartsWith("Listening") Then Throw New InvalidOperationException("stand-in did not start: " & line)
        Url = "http://127.0.0.1:" & port & "/WebServices/WebService.asmx"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill and then wait, so the process is gone before disposal finishes.
        proc.Kill()
        proc.WaitForExit()
    End Sub
End Class

''' <summary>The same AppDB jobs through the web service (sysParams(6) = "1", sysParams(7) = its address), and FileServer.</summary>
Public Class WebServiceModeTests
    Inherits AppDBJobs
    Implements IClassFixture(Of StandIn)

    Private ReadOnly service As StandIn

    Public Sub New(ByVal service As StandIn)
        Me.service = service
    End Sub

    Protected Overrides Function NewParams() As String()
        Dim sp As String() = TestDb.NewParams()
        sp(6) = "1"
        sp(7) = service.Url
        Return sp
    End Function

    <Fact>
    Public Sub FileServer_UploadFetchDelete()
        Dim sp = NewParams()
        Dim src As String = Path.Combine(TestDb.Folder, "up.txt")
        Dim dest As String = Path.Combine(TestDb.Folder, "down.txt")
        File.WriteAllText(src, "第一章 text")
        Assert.True(FileServer.uploadFileFromWS(sp, "books", "a.txt", src))
        ' The upload is checked directly on disk, in files/books under the host's folder.
        Assert.True(File.Exists(Path.Combine(service.Folder, "files", "books", "a.txt")))
        FileServer.getFileFromWS(sp, "books", "a.txt", dest)
        ' The fetched copy must match the source byte for byte, Chinese text included.
        Assert.Equal(File.ReadAllBytes(src), File.ReadAllBytes(dest))
        Assert.True(FileServer.deleteFileFromWS(sp, "books", "a.txt"))
        ' Once the file is deleted, fetching it throws ACException.
        Assert.Throws(Of ACException)(Function() FileServer.getFileFromWS(sp, "books", "a.txt", dest))
    End Sub
End Class
