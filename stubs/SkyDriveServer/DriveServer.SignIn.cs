/*
 * The sign-in pages and the drive's home page, in the page shapes, cookies and redirects that
 * 002_SkyDriveManager's SkyDriveLoginWorker (and baseHttpAbstract.ReLogin) parse:
 *   front page (tracking images, sign-in link) -> sign-in form (srf_uPost, PPFT) -> credential
 *   POST (refused with the form again on a wrong account or password) -> confirm page (fmHF form
 *   carrying the one-time token t) -> fmHF POST (sets the drive session cookie SDAuth) ->
 *   cid-<id>.skydrive.live.com/home.aspx (used space, top-level folders); the new-folder form
 *   that makes the public folder is in DriveServer.Manage.cs.
 * A drive page asked for without a valid session for its cid redirects to login.srf, which makes
 * the manager sign in again. Session() gives the later drive pages the signed-in account.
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
        private const string LoginPage = "http://login.live.com/login.srf?wa=wsignin1.0&wreply=http%3A%2F%2Fskydrive.live.com%2F";
        private readonly HashSet<string> formTokens = new HashSet<string>();
        private readonly Dictionary<string, string> signInTokens = new Dictionary<string, string>();
        private readonly Dictionary<string, string> sessions = new Dictionary<string, string>();
        private readonly Dictionary<string, string> canaries = new Dictionary<string, string>();

        private void RegisterSignIn()
        {
            Route("skydrive.live.com", "/", FrontPage);
            Route("c.live.com", "/c.gif", TrackingImage);
            Route("login.live.com", "/login.srf", SignInForm);
            Route("login.live.com", "/ppsecure/post.srf", Credentials);
            Route("login.live.com", "/ppsecure/sha1auth.srf", Confirm);
            Route("skydrive.live.com", "/wlsignin.aspx", OpenSession);
            Route("cid", "/home.aspx", Home);
            Route("cid", "/summary.aspx", Home);
            Route("cid", "/newlivefolder.aspx", NewFolder);
            Route("cid", "/upload.aspx/", UploadForm);
        }

        private static string NewToken()
        {
            return Guid.NewGuid().ToString("N");
        }

        private static string Page(string body)
        {
            return "<html><head><meta http-equiv=\"Content-Type\" content=\"text/html; charset=utf-8\" /></head><body>\r\n" +
                "<img id=\"uxp_sitetrack\" style=\"display:none;\" alt=\"\" src=\"//c.live.com/c.gif?DI=4050&amp;PI=" + NewToken() + "\" />\r\n" +
                "<img id=\"ctag\" alt=\"\" src=\"http://c.live.com/c.gif?DI=4050&amp;ctag=1\" />\r\n" +
                body + "\r\n</body></html>";
        }

        private Response FrontPage(Request r)
        {
            return Response.Html(Page("<a id=\"c_signin\" href=\"" + WebUtility.HtmlEncode(LoginPage) + "\">登入</a>"))
                .Cookie("PreScript", "1", null).Cookie("mcid", NewToken(), ".live.com");
        }

        private Response TrackingImage(Request r)
        {
            Response gif = new Response { ContentType = "image/gif" };
            gif.Body = Convert.FromBase64String("R0lGODlhAQABAAAAACwAAAAAAQABAAA=");
            return gif;
        }

        private Response SignInForm(Request r)
        {
            return Response.Html(SignInFormHtml("")).Cookie("MSPRequ", NewToken(), "login.live.com");
        }

        private string SignInFormHtml(string error)
        {
            string token = NewToken();
            formTokens.Add(token);
            const string post = "http://login.live.com/ppsecure/post.srf?wa=wsignin1.0";
            return Page("<script type=\"text/javascript\">var srf_uPost='" + post + "';</script>\r\n" +
                "<div id=\"idTd_Tile_Error\">" + error + "</div>\r\n" +
                "<form name=\"f1\" method=\"post\" action=\"" + post + "\">\r\n" +
                "<input type=\"text\" name=\"login\" /><input type=\"password\" name=\"passwd\" />\r\n" +
                "<input type=\"hidden\" name=\"PPFT\" id=\"i0327\" value=\"" + token + "\" />\r\n</form>");
        }

        /// <summary>
        /// Checks the form token, the account and the password. A good pair gets the one-time
        /// token t and a refresh to the confirm page; anything else gets the form again.
        /// </summary>
        private Response Credentials(Request r)
        {
            string account = r.Form["login"] ?? "";
            string password;
            if (!formTokens.Remove(r.Form["PPFT"] ?? "") || !passwords.TryGetValue(account, out password) || password != r.Form["passwd"])
            {
                return Response.Html(SignInFormHtml("账号或密码不正确"));
            }
            string t = NewToken();
            signInTokens[t] = account;
            return Response.Html("<html><head><meta http-equiv=\"REFRESH\" content=\"0; URL=http://login.live.com/ppsecure/sha1auth.srf?lc=2052&amp;token=" + t + "\"/></head><body></body></html>")
                .Cookie("MSPAuth", t, ".live.com");
        }

        private Response Confirm(Request r)
        {
            string t = r.Query["token"] ?? "";
            if (!signInTokens.ContainsKey(t))
            {
                return Response.Redirect(LoginPage);
            }
            StringBuilder form = new StringBuilder();
            form.Append("<form name=\"fmHF\" id=\"fmHF\" action=\"http://skydrive.live.com/wlsignin.aspx?wa=wsignin1.0\" method=\"post\" target=\"_top\">\r\n");
            foreach (string name in new[] { "NAPExp", "NAP", "ANON", "ANONExp" })
            {
                form.Append("<input type=\"hidden\" name=\"" + name + "\" id=\"" + name + "\" value=\"" + NewToken() + "\">\r\n");
            }
            form.Append("<input type=\"hidden\" name=\"t\" id=\"t\" value=\"" + t + "\">\r\n</form>");
            return Response.Html(Page(form.ToString()));
        }

        /// <summary>Trades the token t for a drive session and refreshes to the account's drive.</summary>
        private Response OpenSession(Request r)
        {
            string t = r.Form["t"] ?? "", account;
            if (!signInTokens.TryGetValue(t, out account))
            {
                return Response.Html(Page("登入已过期"));
            }
            signInTokens.Remove(t);
            string session = NewToken();
            sessions[session] = account;
            canaries[session] = NewToken();
            return Response.Html("<html><head><meta http-equiv=\"REFRESH\" content=\"0; URL=http://cid-" + Cid(account) + ".skydrive.live.com/summary.aspx?lc=2052\"/></head><body></body></html>")
                .Cookie("SDAuth", session, ".skydrive.live.com");
        }

        /// <summary>
        /// The account signed in to this drive host, or null (then answer with SignInAgain).
        /// </summary>
        protected string Session(Request r)
        {
            string session, account;
            if (r.Cookies.TryGetValue("SDAuth", out session) && sessions.TryGetValue(session, out account) && HostAccount(r) == account)
            {
                return account;
            }
            return null;
        }

        protected static Response SignInAgain()
        {
            return Response.Redirect(LoginPage);
        }

        protected string Canary(Request r)
        {
            return canaries[r.Cookies["SDAuth"]];
        }

        protected string DriveUrl(string account)
        {
            return "http://cid-" + Cid(account) + ".skydrive.live.com";
        }

        /// <summary>Used space as the quota image shows it, e.g. "12.50&#32;KB".</summary>
        private string UsedSpace(string account)
        {
            long bytes = 0;
            foreach (string file in Directory.GetFiles(DriveFolder(account), "*", SearchOption.AllDirectories))
            {
                bytes += new FileInfo(file).Length;
            }
            System.Globalization.CultureInfo c = System.Globalization.CultureInfo.InvariantCulture;
            if (bytes >= 1000000000) return (bytes / 1e9).ToString("0.00", c) + "&#32;GB";
            if (bytes >= 1000000) return (bytes / 1e6).ToString("0.00", c) + "&#32;MB";
            return (bytes / 1e3).ToString("0.00", c) + "&#32;KB";
        }

        /// <summary>The quota image the manager reads the used space from.</summary>
        private string Quota(string account)
        {
            return "<div id=\"quota\"><img id=\"fillingImg\" class=\"filling\" src=\"/img/filling.gif\" alt=\"已使用 " + UsedSpace(account) + "\" /></div>\r\n";
        }

        private Response Home(Request r)
        {
            string account = Session(r);
            if (account == null) return Denied(r, "");
            return Response.Html(Page(Quota(account) + Tree(account, "")));
        }

        private string FormPage(Request r, string action, string fields)
        {
            return Page("<form method=\"post\" action=\"" + action + "\">\r\n" +
                "<input type=\"hidden\" name=\"__VIEWSTATE\" id=\"__VIEWSTATE\" value=\"" + NewToken() + "\" />\r\n" +
                "<input type=\"hidden\" name=\"canary\" value=\"" + Canary(r) + "\" />\r\n" + fields + "\r\n</form>");
        }

        /// <summary>The upload form of a folder (GET); a POST is the upload itself (DriveServer.Transfer.cs).</summary>
        private Response UploadForm(Request r)
        {
            string account = Session(r);
            if (account == null) return SignInAgain();
            if (r.Method == "POST") return Upload(r, account);
            if (!Directory.Exists(Local(account, PagePath(r.Path)))) return NotFound();
            return Response.Html(FormPage(r, r.Url.PathAndQuery, "<input type=\"hidden\" name=\"hiddenInput\" value=\"\" />" +
                "<input type=\"file\" name=\"fileUpload1\" />"));
        }
    }
}
