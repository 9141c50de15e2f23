/*
 * The drive pages that 002_SkyDriveManager's upload, download and delete workers use, in the page
 * shapes they parse:
 *   feed.aspx/<folder>    the folder's files as an RSS feed, <title>name</title> then <link> to the
 *                         file page (signed in);
 *   upload.aspx/<folder>  POST: the multipart upload form (__VIEWSTATE, canary, hiddenInput,
 *                         fileUpload1), stores the file in the folder and answers 200 (signed in);
 *   self.aspx/<path>      the file page, whose first href on its line is the direct link (open to
 *                         all: the download worker has no session);
 *   storage.livefilestore.com/<cid>/<path>  the file itself, with Content-Length and
 *                         Content-Disposition;
 *   (delete.aspx/<path>, the delete form, is in DriveServer.Manage.cs.)
 * <folder> and <path> are relative to the account's drive folder; a missing one is a 404.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;

namespace SkyDriveServer
{
    public partial class DriveServer
    {
        private const string FileStore = "storage.livefilestore.com";

        private void RegisterTransfer()
        {
            Route("cid", "/feed.aspx/", Feed);
            Route("cid", "/self.aspx/", FilePage);
            Route(FileStore, "/", FileDownload);
        }

        /// <summary>The escaped drive path of a local file, e.g. public/a%20b.txt.</summary>
        private string DrivePath(string account, string file)
        {
            return Escape(file.Substring(DriveFolder(account).Length + 1).Replace(System.IO.Path.DirectorySeparatorChar, '/'));
        }

        private static Response NotFound()
        {
            Response notFound = Response.Html("<html><body>404 Not Found</body></html>");
            notFound.Status = 404;
            return notFound;
        }

        private Response Feed(Request r)
        {
            string account = Session(r);
            if (account == null) return SignInAgain();
            string folder = Local(account, PagePath(r.Path));
            if (!Directory.Exists(folder)) return NotFound();
            StringBuilder feed = new StringBuilder("<?xml version=\"1.0\" encoding=\"utf-8\"?>\r\n<rss version=\"2.0\"><channel>\r\n");
            foreach (string file in Directory.GetFiles(folder))
            {
                feed.Append("<item>\r\n<title>" + System.IO.Path.GetFileName(file).Replace("&", "&amp;") + "</title>\r\n<link>" +
                    DriveUrl(account) + "/self.aspx/" + DrivePath(account, file) + "</link>\r\n</item>\r\n");
            }
            Response response = Response.Html(feed + "</channel></rss>");
            response.ContentType = "text/xml; charset=utf-8";
            return response;
        }

        /// <summary>
        /// The upload POST: checks the canary and stores the part fileUpload1 under its file name in
        /// the folder the upload address names.
        /// </summary>
        private Response Upload(Request r, string account)
        {
            string folder = Local(account, PagePath(r.Path));
            Dictionary<string, string> fields = new Dictionary<string, string>();
            string fileName = null;
            byte[] content = null;
            // Latin-1 keeps one char per byte, so positions in the text are positions in the body.
            string body = Encoding.GetEncoding(28591).GetString(r.Body);
            string contentType = r.Headers["Content-Type"] ?? "";
            string boundary = "--" + contentType.Substring(contentType.IndexOf("boundary=") + 9);
            foreach (string part in body.Split(new[] { boundary }, StringSplitOptions.None))
            {
                int headEnd = part.IndexOf("\r\n\r\n");
                if (headEnd < 0 || !part.EndsWith("\r\n")) continue;
                string head = Encoding.UTF8.GetString(Encoding.GetEncoding(28591).GetBytes(part.Substring(0, headEnd)));
                string value = part.Substring(headEnd + 4, part.Length - headEnd - 6);
                int name = head.IndexOf("name=\"") + 6;
                int file = head.IndexOf("filename=\"");
                if (file < 0)
                {
                    fields[head.Substring(name, head.IndexOf('"', name) - name)] = value;
                }
                else
                {
                    fileName = System.IO.Path.GetFileName(head.Substring(file + 10, head.IndexOf('"', file + 10) - file - 10));
                    content = Encoding.GetEncoding(28591).GetBytes(value);
                }
            }
            string canary;
            if (!fields.TryGetValue("canary", out canary) || canary != Canary(r) || string.IsNullOrEmpty(fileName) || !Directory.Exists(folder))
            {
                return Response.Html(Page("无法上传文件"));
            }
            File.WriteAllBytes(System.IO.Path.Combine(folder, fileName), content);
            return Response.Html(Page("上传完成: " + WebUtility.HtmlEncode(fileName)));
        }

        /// <summary>The account whose drive host the request names (pages open to everyone).</summary>
        private string HostAccount(Request r)
        {
            string account;
            accountOfCid.TryGetValue(r.Host.Substring(4, r.Host.IndexOf('.') - 4), out account);
            return account;
        }

        private Response FilePage(Request r)
        {
            string account = HostAccount(r);
            string file = account == null ? null : Local(account, PagePath(r.Path));
            if (file == null || !File.Exists(file)) return NotFound();
            string name = System.IO.Path.GetFileName(file);
            return Response.Html(Page("<h1>" + WebUtility.HtmlEncode(name) + "</h1>\r\n<div>" + new FileInfo(file).Length + " bytes</div>\r\n" +
                "<a id=\"downloadLink\" href=\"http://" + FileStore + "/" + Cid(account) + "/" + DrivePath(account, file) + "?download\">下载</a>"));
        }

        private Response FileDownload(Request r)
        {
            string account;
            if (!accountOfCid.TryGetValue(r.Path.Split('/')[1], out account)) return NotFound();
            string file = Local(account, PagePath(r.Path));
            if (!File.Exists(file)) return NotFound();
            Response response = new Response { ContentType = "application/octet-stream", Body = File.ReadAllBytes(file) };
            response.Headers.Add("Content-Disposition: attachment; filename=\"" + Uri.EscapeDataString(System.IO.Path.GetFileName(file)) + "\"");
            return response;
        }
    }
}
