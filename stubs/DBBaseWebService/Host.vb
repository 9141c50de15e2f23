'Host of the stand-in data web service (WebService.asmx, see WebService.vb). Debian's xsp4 does not start here, so this
'small HttpListener host hands each request to System.Web (ASP.NET under Mono) through a SimpleWorkerRequest.
'The site is this project's folder (WebService.asmx, Web.config), the host is built into its bin folder.
'Start in the folder that relative Web.config paths are taken from:  mono <this folder>/bin/DBBaseWebService.exe [port]
'It serves http://127.0.0.1:<port>/WebServices/WebService.asmx (port 65360 by default, as DBBase's default setting).
Imports System.Net
Imports System.Web
Imports System.Web.Hosting

Public Module Program
    Public Sub Main(ByVal args As String())
        Dim port As String = If(args.Length > 0, args(0), "65360")
        Dim site As String = Path.GetDirectoryName(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar))
        Dim host = CType(ApplicationHost.CreateApplicationHost(GetType(Host), "/WebServices", site), Host)
        host.Run("http://127.0.0.1:" & port & "/WebServices/")
    End Sub
End Module

''' <summary>Runs in the ASP.NET application domain: listens and hands every request to HttpRuntime.</summary>
Public Class Host
    Inherits MarshalByRefObject

    Public Sub Run(ByVal prefix As String)
        Dim listener As New HttpListener
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine("Listening on " & prefix)
        Do
            HttpRuntime.ProcessRequest(New ListenerWorkerRequest(listener.GetContext()))
        Loop
    End Sub

    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function
End Class

''' <summary>One HttpListener request as System.Web sees it: verb, headers, the whole body preloaded, and the answer.</summary>
Friend Class ListenerWorkerRequest
    Inherits SimpleWorkerRequest

    Private ReadOnly ctx As HttpListenerContext
    Private ReadOnly body As Byte()

    Public Sub New(ByVal ctx As HttpListenerContext)
        MyBase.New(ctx.Request.Url.AbsolutePath.Substring(HttpRuntime.AppDomainAppVirtualPath.Length).TrimStart("/"c), ctx.Request.Url.Query.TrimStart("?"c), TextWriter.Null)
        Me.ctx = ctx
        Using ms As New MemoryStream
            ctx.Request.InputStream.CopyTo(ms)
            body = ms.ToArray()
        End Using
    End Sub

    Public Overrides Function GetHttpVerbName() As String
        Return ctx.Request.HttpMethod
    End Function

    Public Overrides Function GetKnownRequestHeader(ByVal index As Integer) As String
        Return ctx.Request.Headers(GetKnownRequestHeaderName(index))
    End Function

    Public Overrides Function GetUnknownRequestHeader(ByVal name As String) As String
        Return ctx.Request.Headers(name)
    End Function

    Public Overrides Function GetUnknownRequestHeaders() As String()()
        Return ctx.Request.Headers.AllKeys.Where(Function(k) GetKnownRequestHeaderIndex(k) < 0).Select(Function(k) New String() {k, ctx.Request.Headers(k)}).ToArray()
    End Function

    Public Overrides Function GetPreloadedEntityBody() As Byte()
        Return body
    End Function

    Public Overrides Function IsEntireEntityBodyIsPreloaded() As Boolean
        Return True
    End Function

    Public Overrides Sub SendStatus(ByVal statusCode As Integer, ByVal statusDescription As String)
        ctx.Response.StatusCode = statusCode
        ctx.Response.StatusDescription = statusDescription
    End Sub

    Public Overrides Sub SendKnownResponseHeader(ByVal index As Integer, ByVal value As String)
        Select Case index
            Case HeaderContentType
                ctx.Response.ContentType = value
            Case HeaderContentLength
                ctx.Response.ContentLength64 = CLng(value)
            Case HeaderConnection, HeaderTransferEncoding
            Case Else
                ctx.Response.AddHeader(GetKnownResponseHeaderName(index), value)
        End Select
    End Sub

    Public Overrides Sub SendUnknownResponseHeader(ByVal name As String, ByVal value As String)
        ctx.Response.AddHeader(name, value)
    End Sub

    Public Overrides Sub SendResponseFromMemory(ByVal data As Byte(), ByVal length As Integer)
        ctx.Response.OutputStream.Write(data, 0, length)
    End Sub

    Public Overrides Sub FlushResponse(ByVal finalFlush As Boolean)
    End Sub

    Public Overrides Sub EndOfRequest()
        ctx.Response.Close()
    End Sub
End Class
