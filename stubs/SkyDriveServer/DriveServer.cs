/*
 * Stand-in for the cloud drive's web site (its sign-in service and the drive pages) that
 * 002_SkyDriveManager talks to; the real service is gone. The manager reaches it as its HTTP proxy
 * (config.xml: ProxyMode 2, ProxyAddress http://127.0.0.1:PORT), so the host names the manager's
 * code checks stay as they are. This file is the plumbing: a small HTTP/1.1 server on 127.0.0.1
 * (one request per connection, the way the manager sends them), cookies, form parsing, and a
 * routing table of (host, path) handlers. The pages live in the other DriveServer.*.cs files;
 * "cid" as a route's host stands for every drive host cid-<id>.skydrive.live.com.
 * Each account given in the configuration has its drive in the folder <root>/<account>.
 *
 *   SkyDriveServer.exe PORT ROOT ACCOUNT:PASSWORD [ACCOUNT:PASSWORD ...]
 */
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using System.Threading;

namespace SkyDriveServer
{
    public class Request
    {
        public string Method;
        public Uri Url;
        public string Host { get { return Url.Host; } }
        public string Path { get { return Uri.UnescapeDataString(Url.AbsolutePath); } }
        public NameValueCollection Query = new NameValueCollection();
        public NameValueCollection Headers = new NameValueCollection();
        public Dictionary<string, string> Cookies = new Dictionary<string, string>();
        public byte[] Body = new byte[0];
        /// <summary>The body of an application/x-www-form-urlencoded POST.</summary>
        public NameValueCollection Form = new NameValueCollection();
    }

    public class Response
    {
        public int Status = 200;
        public string ContentType = "text/html; charset=utf-8";
        public List<string> Headers = new List<string>();
        public byte[] Body = new byte[0];

        public static Response Html(string html)
        {
            return new Response { Body = Encoding.UTF8.GetBytes(html) };
        }

        public static Response Redirect(string location)
        {
            Response r = Html("");
            r.Status = 302;
            r.Headers.Add("Location: " + location);
            return r;
        }

        /// <summary>Each cookie goes in its own Set-Cookie header and always carries "; path=/".</summary>
        public Response Cookie(string name, string value, string domain)
        {
            Headers.Add("Set-Cookie: " + name + "=" + value + (domain == null ? "" : "; domain=" + domain) + "; path=/");
            return this;
        }
    }

    public partial class DriveServer
    {
        private readonly string root;
        private readonly Dictionary<string, string> passwords = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, string> accountOfCid = new Dictionary<string, string>();
        private readonly List<KeyValuePair<string, KeyValuePair<string, Func<Request, Response>>>> routes =
            new List<KeyValuePair<string, KeyValuePair<string, Func<Request, Response>>>>();
        private readonly object sync = new object();
        private TcpListener listener;

        public DriveServer(string rootFolder, IDictionary<string, string> accountPasswords)
        {
            root = rootFolder;
            foreach (KeyValuePair<string, string> a in accountPasswords)
            {
                passwords[a.Key] = a.Value;
                accountOfCid[Cid(a.Key)] = a.Key;
                Directory.CreateDirectory(DriveFolder(a.Key));
            }
            RegisterSignIn();
            RegisterManage();
            RegisterTransfer();
        }

        public int Port { get; private set; }

        /// <summary>Listens on 127.0.0.1:port (0 takes a free port) and returns the port.</summary>
        public int Start(int port)
        {
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Port = ((IPEndPoint)listener.LocalEndpoint).Port;
            Thread accept = new Thread(AcceptLoop);
            accept.IsBackground = true;
            accept.Start();
            return Port;
        }

        public void Stop()
        {
            listener.Stop();
        }

        /// <summary>The drive host's id of an account: cid-&lt;id&gt;.skydrive.live.com.</summary>
        public static string Cid(string account)
        {
            byte[] hash = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(account.ToLowerInvariant()));
            return BitConverter.ToString(hash, 0, 8).Replace("-", "").ToLowerInvariant();
        }

        public string DriveFolder(string account)
        {
            return System.IO.Path.Combine(root, account);
        }

        /// <summary>
        /// Adds a page. host "cid" matches every drive host; a path ending in "/" matches every
        /// path below it, any other path only itself (case-insensitive, query aside). The exact
        /// path wins, then the longest.
        /// </summary>
        protected void Route(string host, string path, Func<Request, Response> handler)
        {
            routes.Add(new KeyValuePair<string, KeyValuePair<string, Func<Request, Response>>>(host,
                new KeyValuePair<string, Func<Request, Response>>(path, handler)));
        }

        private Response Dispatch(Request request)
        {
            string host = request.Host.StartsWith("cid-") && request.Host.EndsWith(".skydrive.live.com") ? "cid" : request.Host;
            string path = request.Path;
            Func<Request, Response> best = null;
            int bestLength = -1;
            foreach (var route in routes)
            {
                string p = route.Value.Key;
                int length = string.Equals(path, p, StringComparison.OrdinalIgnoreCase) ? int.MaxValue :
                    p.EndsWith("/") && path.StartsWith(p, StringComparison.OrdinalIgnoreCase) ? p.Length : -1;
                if (route.Key == host && length > bestLength)
                {
                    best = route.Value.Value;
                    bestLength = length;
                }
            }
            return best != null ? best(request) : NotFound();
        }

        private void AcceptLoop()
        {
            try
            {
                while (true)
                {
                    TcpClient client = listener.AcceptTcpClient();
                    ThreadPool.QueueUserWorkItem(Serve, client);
                }
            }
            catch (SocketException)
            {
            }
            catch (ObjectDisposedException)
            {
            }
        }

        private void Serve(object state)
        {
            using (TcpClient client = (TcpClient)state)
            {
                try
                {
                    NetworkStream stream = client.GetStream();
                    Request request = Read(stream);
                    Response response;
                    lock (sync)
                    {
                        response = Dispatch(request);
                    }
                    Write(stream, response);
                }
                catch (Exception ex)
                {
                    Console.Error.WriteLine(ex.Message);
                }
            }
        }

        private static string ReadLine(Stream stream)
        {
            StringBuilder line = new StringBuilder();
            int b;
            while ((b = stream.ReadByte()) != -1 && b != '\n')
            {
                if (b != '\r') line.Append((char)b);
            }
            return line.ToString();
        }

        /// <summary>
        /// Reads one request. Through a proxy the request line holds the absolute URL; otherwise
        /// the Host header names the host.
        /// </summary>
        private static Request Read(Stream stream)
        {
            Request request = new Request();
            string[] requestLine = ReadLine(stream).Split(' ');
            request.Method = requestLine[0].ToUpperInvariant();
            string line;
            while ((line = ReadLine(stream)).Length > 0)
            {
                int colon = line.IndexOf(':');
                request.Headers.Add(line.Substring(0, colon).Trim(), line.Substring(colon + 1).Trim());
            }
            string target = requestLine[1];
            request.Url = new Uri(target.StartsWith("http://") ? target : "http://" + request.Headers["Host"] + target);
            ParseQuery(request.Url.Query.TrimStart('?'), request.Query);

            int length = Convert.ToInt32(request.Headers["Content-Length"] ?? "0");
            request.Body = new byte[length];
            for (int read = 0; read < length; )
            {
                int n = stream.Read(request.Body, read, length - read);
                if (n == 0) break;
                read += n;
            }
            if ((request.Headers["Content-Type"] ?? "").StartsWith("application/x-www-form-urlencoded"))
            {
                ParseQuery(Encoding.ASCII.GetString(request.Body), request.Form);
            }

            foreach (string cookie in (request.Headers["Cookie"] ?? "").Split(';'))
            {
                int eq = cookie.IndexOf('=');
                if (eq > 0) request.Cookies[cookie.Substring(0, eq).Trim()] = cookie.Substring(eq + 1).Trim();
            }
            return request;
        }

        private static void ParseQuery(string text, NameValueCollection into)
        {
            foreach (string pair in text.Split('&'))
            {
                if (pair.Length == 0) continue;
                int eq = pair.IndexOf('=');
                into.Add(WebUtility.UrlDecode(eq < 0 ? pair : pair.Substring(0, eq)), eq < 0 ? "" : WebUtility.UrlDecode(pair.Substring(eq + 1)));
            }
        }

        private static void Write(Stream stream, Response response)
        {
            StringBuilder head = new StringBuilder();
            head.Append("HTTP/1.1 ").Append(response.Status).Append(response.Status == 200 ? " OK" : response.Status == 302 ? " Found" : " Not Found").Append("\r\n");
            head.Append("Content-Type: ").Append(response.ContentType).Append("\r\n");
            head.Append("Content-Length: ").Append(response.Body.Length).Append("\r\n");
            head.Append("Connection: close\r\n");
            foreach (string header in response.Headers) head.Append(header).Append("\r\n");
            head.Append("\r\n");
            byte[] bytes = Encoding.UTF8.GetBytes(head.ToString());
            stream.Write(bytes, 0, bytes.Length);
            stream.Write(response.Body, 0, response.Body.Length);
            stream.Flush();
        }

        public static void Main(string[] args)
        {
            Dictionary<string, string> accounts = new Dictionary<string, string>();
            for (int i = 2; i < args.Length; i++)
            {
                int colon = args[i].IndexOf(':');
                accounts[args[i].Substring(0, colon)] = args[i].Substring(colon + 1);
            }
            DriveServer server = new DriveServer(args[1], accounts);
            server.Start(Convert.ToInt32(args[0]));
            Console.WriteLine("SkyDriveServer on 127.0.0.1:" + server.Port + ", drives in " + args[1]);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}
