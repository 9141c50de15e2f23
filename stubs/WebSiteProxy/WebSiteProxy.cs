/*
 * Stand-in for the web sites that 001_NovelReader and 003_VIPSearch read (novel sites, rankings, search engines,
 * news, music, ads), none of which can be reached here. It is an HTTP proxy on 127.0.0.1: the programs reach it
 * through the http_proxy environment variable, and it answers every proxied GET from a folder of pages instead
 * of the site. The request line carries the absolute URL, and the page is the file
 *     <folder>/<host>/<path>
 * where a path ending in "/" gets "index.html" added (so does a path naming a folder, as a site's server answers
 * "/book/1" with its folder "/book/1/"), and a query becomes part of the file name: "%3F" for the
 * "?", then the query as sent, with each of / \ : * ? " < > | written as %XX (two hex digits), so that any file
 * system can hold the name. Example: http://www.pashu.org/Book/Search.aspx?SearchKey=%CD%F5&SearchClass=1 is
 *     <folder>/www.pashu.org/Book/Search.aspx%3FSearchKey=%CD%F5&SearchClass=1
 * The file's bytes are sent as they are (no gzip), with Content-Length and a Content-Type from the URL path's
 * extension (text/html when it has none or an unlisted one). No file gives 404; a method other than GET, 405.
 * Start it as a process:  mono WebSiteProxy.exe <port> <folder>
 * or in-process:          var p = new WebSiteProxy(0, folder); p.Start(); ... p.Port ... p.Stop();
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

public class WebSiteProxy
{
    static readonly Dictionary<string, string> Types = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
    {
        { ".txt", "text/plain" }, { ".lrc", "text/plain" }, { ".xml", "text/xml" }, { ".css", "text/css" },
        { ".js", "application/x-javascript" }, { ".jpg", "image/jpeg" }, { ".jpeg", "image/jpeg" },
        { ".gif", "image/gif" }, { ".png", "image/png" }, { ".bmp", "image/bmp" }, { ".mp3", "audio/mpeg" },
        { ".wma", "audio/x-ms-wma" }, { ".swf", "application/x-shockwave-flash" }, { ".flv", "video/x-flv" },
        { ".zip", "application/zip" }, { ".rar", "application/octet-stream" }, { ".exe", "application/octet-stream" },
    };

    readonly string folder;
    TcpListener listener;

    public WebSiteProxy(int port, string folder)
    {
        Port = port;
        this.folder = folder;
    }

    /// <summary>The port listened on; after Start, the one the system chose when 0 was given.</summary>
    public int Port { get; private set; }

    public static void Main(string[] args)
    {
        if (args.Length != 2)
        {
            Console.Error.WriteLine("usage: mono WebSiteProxy.exe <port> <folder>");
            Environment.Exit(2);
        }
        var proxy = new WebSiteProxy(int.Parse(args[0]), Path.GetFullPath(args[1]));
        proxy.Start();
        Console.WriteLine("WebSiteProxy: http://127.0.0.1:{0}/ answering from {1}", proxy.Port, proxy.folder);
        Thread.Sleep(Timeout.Infinite);
    }

    public void Start()
    {
        listener = new TcpListener(IPAddress.Loopback, Port);
        listener.Start();
        Port = ((IPEndPoint)listener.LocalEndpoint).Port;
        var thread = new Thread(Accept) { IsBackground = true };
        thread.Start(listener);
    }

    public void Stop()
    {
        listener.Stop();
    }

    void Accept(object state)
    {
        var l = (TcpListener)state;
        try
        {
            while (true)
            {
                TcpClient client = l.AcceptTcpClient();
                ThreadPool.QueueUserWorkItem(Answer, client);
            }
        }
        catch (SocketException) { }
        catch (ObjectDisposedException) { }
    }

    void Answer(object state)
    {
        using (var client = (TcpClient)state)
        using (NetworkStream stream = client.GetStream())
        {
            try
            {
                var reader = new StreamReader(stream, Encoding.UTF8);
                string[] request = (reader.ReadLine() ?? "").Split(' ');
                string host = "";
                string line;
                while (!string.IsNullOrEmpty(line = reader.ReadLine()))
                    if (line.StartsWith("Host:", StringComparison.OrdinalIgnoreCase)) host = line.Substring(5).Trim();
                if (request.Length < 2 || request[0] != "GET")
                {
                    Send(stream, "405 Method Not Allowed", "text/plain", Encoding.ASCII.GetBytes("GET only\n"));
                    return;
                }
                string file = FileFor(request[1], host, out string path);
                Console.WriteLine("GET {0} -> {1}", request[1], file);
                if (Directory.Exists(file)) file = Path.Combine(file, "index.html");
                if (File.Exists(file))
                    Send(stream, "200 OK", ContentType(path), File.ReadAllBytes(file));
                else
                    Send(stream, "404 Not Found", "text/plain", Encoding.UTF8.GetBytes("no file " + file + "\n"));
            }
            catch (IOException) { }
        }
    }

    /// <summary>The file that answers a request target (absolute URL, or a path with the Host header).</summary>
    string FileFor(string target, string host, out string path)
    {
        path = target;
        int scheme = target.IndexOf("://", StringComparison.Ordinal);
        if (scheme >= 0)
        {
            string rest = target.Substring(scheme + 3);
            int slash = rest.IndexOf('/');
            host = slash < 0 ? rest : rest.Substring(0, slash);
            path = slash < 0 ? "/" : rest.Substring(slash);
        }
        string query = null;
        int mark = path.IndexOf('?');
        if (mark >= 0)
        {
            query = path.Substring(mark + 1);
            path = path.Substring(0, mark);
        }
        if (path.EndsWith("/")) path += "index.html";
        string name = path.TrimStart('/');
        if (query != null) name += "%3F" + Escape(query);
        return Path.Combine(folder, host.ToLowerInvariant(), name.Replace('/', Path.DirectorySeparatorChar));
    }

    static string Escape(string query)
    {
        var sb = new StringBuilder();
        foreach (char c in query)
            if ("/\\:*?\"<>|".IndexOf(c) >= 0) sb.Append('%').Append(((int)c).ToString("X2"));
            else sb.Append(c);
        return sb.ToString();
    }

    static string ContentType(string path)
    {
        string type;
        return Types.TryGetValue(Path.GetExtension(path), out type) ? type : "text/html";
    }

    static void Send(Stream stream, string status, string type, byte[] body)
    {
        byte[] head = Encoding.ASCII.GetBytes("HTTP/1.1 " + status + "\r\nContent-Type: " + type + "\r\nContent-Length: " +
            body.Length + "\r\nConnection: close\r\n\r\n");
        stream.Write(head, 0, head.Length);
        stream.Write(body, 0, body.Length);
    }
}
