/*
 * The drive's folder and file pages, for 002_SkyDriveManager's manage tab and its move/copy dialog,
 * in the shapes baseHttpAbstract's parsers read. <path> is a path in the account's drive folder.
 *   browse.aspx/<path>     a folder: its subfolders as tree entries (getFolderList: tvLink and the
 *                          tvItemSecIcon offset) and its files (getFileList), linked to their
 *                          self.aspx pages (DriveServer.Transfer.cs), which give the direct links
 *   newfolder.aspx/<path>, rename.aspx/<path>, delete.aspx/<path> (a file or a folder): forms (GET)
 *                          whose POST acts and redirects to the page of the result
 *   movecopyhome.aspx, movecopy.aspx/<path>: the move/copy dialog's target folder: the way to it
 *                          (getDirectoryList), its subfolders (getMoveFolderList), and a form that
 *                          moves the item mcItem (a browse.aspx or self.aspx address) there, or
 *                          copies it when mcAction is "copy"
 * A refused action shows its form again with the reason, so the client stays on the form's address.
 * The owner sees the whole drive; anyone may read the folder "public" and what is in it.
 */
using System;
using System.IO;
using System.Text;

namespace SkyDriveServer
{
    public partial class DriveServer
    {
        private const string TopUrl = "/home.aspx?lc=2052";

        private void RegisterManage()
        {
            Route("cid", "/browse.aspx/", Browse);
            Route("cid", "/newfolder.aspx/", NewFolder);
            Route("cid", "/rename.aspx/", Rename);
            Route("cid", "/delete.aspx/", Delete);
            Route("cid", "/movecopyhome.aspx", MoveCopy);
            Route("cid", "/movecopy.aspx/", MoveCopy);
        }

        /// <summary>The drive path after the page name: "/browse.aspx/A/B" gives "A/B", "/home.aspx" "".</summary>
        private static string PagePath(string urlPath)
        {
            int slash = urlPath.IndexOf('/', 1);
            return slash == -1 ? "" : urlPath.Substring(slash + 1).Trim('/');
        }

        private static string Child(string path, string name)
        {
            return path.Length == 0 ? name : path + "/" + name;
        }

        private static string Parent(string path)
        {
            return path.IndexOf('/') == -1 ? "" : path.Substring(0, path.LastIndexOf('/'));
        }

        private static string Escape(string path)
        {
            return string.Join("/", Array.ConvertAll(path.Split('/'), Uri.EscapeDataString));
        }

        private string PageUrl(string account, string page, string path)
        {
            return DriveUrl(account) + "/" + page + "/" + Escape(path);
        }

        /// <summary>Where a folder is shown: the drive's home page for the top.</summary>
        private static string FolderUrl(string path)
        {
            return path.Length == 0 ? TopUrl : "/browse.aspx/" + Escape(path);
        }

        /// <summary>The file or folder on disk, or null for a path that would leave the drive.</summary>
        private string Local(string account, string path)
        {
            return Array.IndexOf(path.Split('/'), "..") != -1 ? null : System.IO.Path.Combine(DriveFolder(account), path);
        }

        /// <summary>Text for a page with every character that HTML or a URL treats specially written as
        /// a numeric reference, the only kind the client decodes.</summary>
        private static string Refs(string text)
        {
            StringBuilder s = new StringBuilder();
            foreach (char c in text)
            {
                s.Append("&<>\"'#;:/?=%".IndexOf(c) == -1 ? c.ToString() : "&#" + (int)c + ";");
            }
            return s.ToString();
        }

        /// <summary>A name the drive accepts: not blank and without \ / : * ? " &lt; &gt; |.</summary>
        private static string CheckName(string name)
        {
            if (name == null || name.Trim().Length == 0 || name.IndexOfAny("\\/:*?\"<>|".ToCharArray()) != -1)
            {
                throw new IOException("名称无效: " + name);
            }
            return name;
        }

        /// <summary>
        /// Null when the request may read path; else the answer: the sign-in page without a live
        /// session, "not found" when signed in to another drive (signing in again would not help).
        /// </summary>
        private Response Denied(Request r, string path)
        {
            if (HostAccount(r) == null) return NotFound();
            if (Session(r) != null || path.Split('/')[0].Equals("public", StringComparison.OrdinalIgnoreCase)) return null;
            string session;
            return r.Cookies.TryGetValue("SDAuth", out session) && sessions.ContainsKey(session) ? NotFound() : SignInAgain();
        }

        /// <summary>
        /// The subfolders of a folder as tree entries. Each icon's offset tells what the folder holds:
        /// -16 folders, -32 only files, 0 nothing (getFolderList reads them as states 2, 1 and 0).
        /// </summary>
        private string Tree(string account, string path)
        {
            StringBuilder tree = new StringBuilder("<div id=\"folders\">\r\n");
            string[] dirs = Directory.GetDirectories(Local(account, path));
            Array.Sort(dirs, StringComparer.Ordinal);
            foreach (string dir in dirs)
            {
                string name = System.IO.Path.GetFileName(dir);
                int top = Directory.GetDirectories(dir).Length > 0 ? -16 : Directory.GetFiles(dir).Length > 0 ? -32 : 0;
                tree.Append("<a class=\"tvLink\" title=\"" + Refs(name) + "\" href=\"" + PageUrl(account, "browse.aspx", Child(path, name)) +
                    "\"><span class=\"tvItemText\">" + Refs(name) + "</span></a><span class=\"tvItemSecIcon\"><img src=\"/img/tv.gif\" alt=\"\" style=\"top: " +
                    top + "px\" /></span>\r\n");
            }
            return tree + "</div>";
        }

        private Response Browse(Request r)
        {
            string path = PagePath(r.Path);
            Response denied = Denied(r, path);
            if (denied != null) return denied;
            string account = HostAccount(r), dir = Local(account, path);
            if (dir == null || !Directory.Exists(dir)) return NotFound();
            StringBuilder files = new StringBuilder("<ul id=\"files\">\r\n");
            string[] names = Array.ConvertAll(Directory.GetFiles(dir), System.IO.Path.GetFileName);
            Array.Sort(names, StringComparer.Ordinal);
            foreach (string name in names)
            {
                files.Append("<li><a onmouseout=\"this.style.visibility='hidden';\" href=\"" + PageUrl(account, "self.aspx", Child(path, name)) +
                    "\"><span class=\"tvItemText\">" + Refs(name) + "</span></a></li>\r\n");
            }
            return Response.Html(Page((Session(r) != null ? Quota(account) : "") + Tree(account, path) + "\r\n" + files + "</ul>"));
        }

        /// <summary>
        /// GET: the form at this address. POST: checks the canary and runs act(account, path, request),
        /// which returns the address to go on to or throws with the reason, shown on the form again.
        /// </summary>
        private Response FormAction(Request r, string fields, Func<string, string, Request, string> act)
        {
            string account = Session(r);
            if (account == null) return Denied(r, "");
            string error = "";
            if (r.Method == "POST")
            {
                try
                {
                    if (r.Form["canary"] != Canary(r)) throw new IOException("canary 不符");
                    return Response.Redirect(act(account, PagePath(r.Path), r));
                }
                catch (Exception ex)
                {
                    error = ex.Message;
                }
            }
            return Response.Html(FormPage(r, r.Url.PathAndQuery, "<div id=\"error\">" + Refs(error) + "</div>\r\n" + fields));
        }

        /// <summary>
        /// The new-folder form (newlivefolder.aspx for the top, newfolder.aspx/&lt;path&gt; inside a
        /// folder): makes LiveFolderName and goes on to its upload page.
        /// </summary>
        private Response NewFolder(Request r)
        {
            return FormAction(r, "<input type=\"text\" name=\"LiveFolderName\" />", delegate(string account, string path, Request q)
            {
                string parent = Local(account, path), name = CheckName(q.Form["LiveFolderName"]);
                if (parent == null || !Directory.Exists(parent)) throw new IOException("找不到文件夹: " + path);
                if (Directory.Exists(System.IO.Path.Combine(parent, name))) throw new IOException("已有同名文件夹: " + name);
                Directory.CreateDirectory(System.IO.Path.Combine(parent, name));
                return "/upload.aspx/" + Escape(Child(path, name)) + "?ref=1";
            });
        }

        /// <summary>Renames a folder or a file to NewName; a file keeps its extension.</summary>
        private Response Rename(Request r)
        {
            return FormAction(r, "<input type=\"text\" name=\"NewName\" />", delegate(string account, string path, Request q)
            {
                string old = Local(account, path), name = CheckName(q.Form["NewName"]);
                if (File.Exists(old))
                {
                    name += System.IO.Path.GetExtension(old);
                    File.Move(old, Local(account, Child(Parent(path), name)));
                    return "/self.aspx/" + Escape(Child(Parent(path), name));
                }
                if (path.Length == 0 || !Directory.Exists(old)) throw new IOException("找不到: " + path);
                Directory.Move(old, Local(account, Child(Parent(path), name)));
                return FolderUrl(Child(Parent(path), name));
            });
        }

        /// <summary>
        /// Deletes a file, or a folder with all it holds, and goes on to the folder it was in. A
        /// missing one is "not found", which the delete queue's worker takes as a failure.
        /// </summary>
        private Response Delete(Request r)
        {
            string path = PagePath(r.Path), owner = Session(r), target = owner == null ? null : Local(owner, path);
            if (owner != null && (target == null || !File.Exists(target) && (path.Length == 0 || !Directory.Exists(target)))) return NotFound();
            return FormAction(r, "<input type=\"submit\" name=\"DeleteItem\" value=\"删除\" />", delegate(string account, string at, Request q)
            {
                if (File.Exists(target)) File.Delete(target);
                else Directory.Delete(target, true);
                return FolderUrl(Parent(at));
            });
        }

        /// <summary>
        /// The move/copy dialog's page of a target folder. Files may not go to the top, a folder not
        /// into itself, and only files are copied.
        /// </summary>
        private Response MoveCopy(Request r)
        {
            string account = Session(r);
            if (account == null) return Denied(r, "");
            string path = PagePath(r.Path), dir = Local(account, path);
            if (dir == null || !Directory.Exists(dir)) return NotFound();
            StringBuilder page = new StringBuilder("<div id=\"trail\">\r\n<a href=\"" + Refs(DriveUrl(account) + "/movecopyhome.aspx?ref=1") + "\">根目录</a>\r\n");
            string way = "";
            foreach (string part in path.Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries))
            {
                way = Child(way, part);
                page.Append("<a href=\"" + Refs(PageUrl(account, "movecopy.aspx", way)) + "\">" + Refs(part) + "</a>\r\n");
            }
            page.Append("</div>\r\n<div id=\"folders\">\r\n");
            string[] dirs = Directory.GetDirectories(dir);
            Array.Sort(dirs, StringComparer.Ordinal);
            foreach (string sub in dirs)
            {
                string name = System.IO.Path.GetFileName(sub);
                page.Append("<a class=\"overflowEllipsis\" href=\"" + PageUrl(account, "movecopy.aspx", Child(path, name)) + "\" title=\"" + Refs(name) +
                    "\">\r\n<span id=\"" + Refs(name) + "\">" + Refs(name) + "</span></a>\r\n");
            }
            page.Append("</div>\r\n<input type=\"hidden\" name=\"mcItem\" value=\"\" /><input type=\"submit\" name=\"mcAction\" value=\"move\" />");
            return FormAction(r, page.ToString(), delegate(string owner, string target, Request q)
            {
                Uri item = new Uri(q.Form["mcItem"] ?? "");
                string itemPath = PagePath(Uri.UnescapeDataString(item.AbsolutePath)), from = Local(owner, itemPath);
                if (item.Host != q.Host || itemPath.Length == 0 || from == null) throw new IOException("无法处理: " + item);
                string to = System.IO.Path.Combine(Local(owner, target), System.IO.Path.GetFileName(from));
                bool copy = q.Form["mcAction"] == "copy";
                if (File.Exists(from))
                {
                    if (target.Length == 0) throw new IOException("文件不能放在根目录");
                    if (copy) File.Copy(from, to);
                    else File.Move(from, to);
                }
                else if (!copy && Directory.Exists(from) && !(target + "/").StartsWith(itemPath + "/"))
                {
                    Directory.Move(from, to);
                }
                else throw new IOException("无法处理: " + itemPath);
                return FolderUrl(target);
            });
        }
    }
}
