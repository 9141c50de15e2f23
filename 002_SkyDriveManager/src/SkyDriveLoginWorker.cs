/*
 * Signs one account into the storage service by replaying its web sign-in pages in order: each
 * page is scraped with getString for the next link or hidden form value, which is then requested
 * through the inherited GetHtml. After each request the code reads the response from _htmlContent
 * and currentUrl, and it sets postData before every POST. All reports to the window go through the
 * owning control's BeginInvoke. Once signed in, it reports usage, cookies and the home address,
 * and calls createRootFolder to add a public folder when the home page links to none.
 */
using System;
using System.Text;
using System.Web;
using System.Windows.Forms;


namespace SkyDriveManager
{
    class SkyDriveLoginWorker : baseHttpAbstract
    {
        /// <summary>
        /// Keeps the window control and its callback delegates, which every later report is sent
        /// through, plus the account whose credentials login posts.
        /// </summary>
        public SkyDriveLoginWorker(ContainerControl _sender, Delegate _reportAccountSpace, Delegate _reportLoginMessage, Delegate _returnCookieSession, Delegate _completedLogin, Delegate _returnHomeUrl, accountInstance _accountInstance, string _exeLocalPath)
        {
            sender = _sender;
            reportAccountSpace = _reportAccountSpace;            
            reportLoginMessage = _reportLoginMessage;
            returnCookieSession = _returnCookieSession;
            completedLogin = _completedLogin;
            returnHomeUrl = _returnHomeUrl;
           
            mAccountInstance = _accountInstance;
            exeLocalPath = _exeLocalPath;            
        }

        #region virtual function to implement
        public override void OnReportMessage(int messageType, string message)
        {
            // BeginInvoke queues the delegate on the control's thread and returns at once, so
            // messages reach the window asynchronously; the account's InstanceID is passed first,
            // ahead of the type and text.
            sender.BeginInvoke(reportLoginMessage, new object[] { mAccountInstance.InstanceID, messageType, message });
        }
        public override void DataUpdate(int type, string updatestring)
        {
           
        }
        #endregion

        public void login()
        {
            try
            {
                isLoginMode = true;
                OnReportMessage(0, "开始登入");
                string url = "http://skydrive.live.com/";
                // Every step fails the same way: login ends, reporting completion as true if the
                // user stopped it and false otherwise, then returns.
                if (!GetHtml(url, "GET"))
                {
                    if (userStop)
                    {
                        OnCompletedLogin(true);
                    }
                    else
                    {
                        OnCompletedLogin(false);
                    }
                    return;
                }


                // These two cookies from the first page are dropped before any further request is
                // made.
                removeCookie("PreScript");
                removeCookie("mcid");



                // The home page is saved because the tracking-image request below replaces
                // _htmlContent, and the sign-in link must still be read from the home page
                // afterwards.
                string backupHtml = _htmlContent;

                string imgUrl = "http:"+getString("id=\"uxp_sitetrack\" style=\"display:none;\" alt=\"\" src=\"([^\"]+)\"");
                imgUrl = System.Web.HttpUtility.HtmlDecode(imgUrl);
                if (!GetHtml(imgUrl, "GET"))
                {
                    if (userStop)
                    {
                        OnCompletedLogin(true);
                    }
                    else
                    {
                        OnCompletedLogin(false);
                    }
                    return;
                }


                _htmlContent = backupHtml;
                // From here on, requests carry the home page address as referer.
                referer = url;
           

                string loginLink = getString("id=\"c_signin\" href=\"([^\"]+)\"");
                loginLink = System.Web.HttpUtility.HtmlDecode(loginLink);
                if (!GetHtml(loginLink, "GET"))
                {
                    if (userStop)
                    {
                        OnCompletedLogin(true);
                    }
                    else
                    {
                        OnCompletedLogin(false);
                    }
                    return;
                }

                // Fixed cookies are set on the sign-in domain before the credential POST; their
                // values are sent exactly as written.
                addOrUpdateCookie("CkTst", "G1228800870958", ".live.com");


                addOrUpdateCookie("wlidperf", "wlidperf=throughput=2&latency=1703&FR=L&ST=1228800907193", ".live.com");


                string postLoginUrl = getString("srf_uPost='([^']+)'");


                addOrUpdateCookie("MSPQFEVer", "6.0.2.1", ".live.com");
                addOrUpdateCookie("WLOpt", "RDCache=@livemail.tw:4", ".live.com");


                // PPFT is a hidden token from the sign-in form that must be posted back with the
                // credentials.
                string PPFT = getString("name=\"PPFT\" id=\".+?\" value=\"([^\"]+)\"");



                string userAccount = mAccountInstance.UserAccount;
                userAccount = System.Web.HttpUtility.UrlEncode(userAccount, System.Text.Encoding.GetEncoding(hostEncoding));
                string userPassword = mAccountInstance.UserPassword;


                // Passwords longer than 16 characters are cut to their first 16 before encoding,
                // e.g. a 20-character password sends only 16; padPasswd receives the length after
                // URL encoding, which can exceed 16.
                if (userPassword.Length > 16)
                {
                    userPassword = userPassword.Substring(0, 16);
                }

                userPassword = System.Web.HttpUtility.UrlEncode(userPassword, System.Text.Encoding.GetEncoding(hostEncoding));
                postData = "idsbho=1&PwdPad=" + padPasswd(userPassword.Length) + "&LoginOptions=2&CS=&FedState=&type=11&login=" + userAccount + "&passwd=" + userPassword + "&remMe=1&NewUser=1&PPFT=" + PPFT + "&i1=0&i2=2";


                if (!GetHtml(postLoginUrl, "POST"))
                {
                    if (userStop)
                    {
                        OnCompletedLogin(true);
                    }
                    else
                    {
                        OnCompletedLogin(false);
                    }
                    return;
                }

                normal = true;

                // The credential POST response carries the next address after "URL="; this step
                // runs with normal set to true, and normal is cleared again once it succeeds.
                string loginResultLink = getString("URL=([^\"]+)");
                if (!GetHtml(loginResultLink, "GET"))
                {
                    if (userStop)
                    {
                        OnCompletedLogin(true);
                    }
                    else
                    {
                        OnCompletedLogin(false);
                    }
                    return;
                }

                normal = false;

                // The hidden NAP, ANON and t values are URL-encoded because they are resent in a
                // form body to the fmHF action address.
                string fmHFLink = getString("name=\"fmHF\" id=\"fmHF\" action=\"([^\"]+)\"");
                string NAPExp = System.Web.HttpUtility.UrlEncode(getString("name=\"NAPExp\" id=\"NAPExp\" value=\"([^\"]+)\""));
                string NAP = System.Web.HttpUtility.UrlEncode(getString("name=\"NAP\" id=\"NAP\" value=\"([^\"]+)\""));
                string ANON = System.Web.HttpUtility.UrlEncode(getString("name=\"ANON\" id=\"ANON\" value=\"([^\"]+)\""));
                string ANONExp = System.Web.HttpUtility.UrlEncode(getString("name=\"ANONExp\" id=\"ANONExp\" value=\"([^\"]+)\""));
                string t = System.Web.HttpUtility.UrlEncode(getString("name=\"t\" id=\"t\" value=\"([^\"]+)\""));


                postData = "NAPExp=" + NAPExp + "&NAP=" + NAP + "&ANON=" + ANON + "&ANONExp=" + ANONExp + "&t=" + t;


                if (!GetHtml(fmHFLink, "POST"))
                {
                    if (userStop)
                    {
                        OnCompletedLogin(true);
                    }
                    else
                    {
                        OnCompletedLogin(false);
                    }
                    return;
                }

                string skydriveLink = getString("URL=([^\"]+)");
                skydriveLink = System.Web.HttpUtility.HtmlDecode(skydriveLink);
                // Swapping summary.aspx for home.aspx makes currentUrl contain "home.aspx", which
                // the path calculation below searches for.
                skydriveLink = skydriveLink.Replace("summary.aspx", "home.aspx");
                if (!GetHtml(skydriveLink, "GET"))
                {
                    if (userStop)
                    {
                        OnCompletedLogin(true);
                    }
                    else
                    {
                        OnCompletedLogin(false);
                    }
                    return;
                }

                OnReportMessage(0, "获取网络硬盘使用状态...");
                if (!getSize())
                {
                    if (userStop)
                    {
                        OnCompletedLogin(true);
                    }
                    else
                    {
                        OnCompletedLogin(false);
                    }
                    return;
                }

                // usedSize and totalSize are read only after getSize has succeeded.
                OnReportAccountSpace(usedSize, totalSize);
                OnReturnCookieSession(mCookieList);
                OnReturnHomeUrl(currentUrl);


                string currentPath = currentUrl.Substring(0,currentUrl.IndexOf("home.aspx"));
                // The page is compared in lower case and either ".public" or "public" counts as an
                // existing folder, so the folder is created only when neither link appears.
                if ((_htmlContent.ToLower().IndexOf("skydrive.live.com/browse.aspx/.public") == -1) && (_htmlContent.ToLower().IndexOf("skydrive.live.com/browse.aspx/public") == -1))
                {
                    OnReportMessage(0, "初始化网络硬盘(自动新增public文件夹)...");
                    if (!createRootFolder("public", currentPath + "newlivefolder.aspx?ct=skydrive"))
                    {
                        if (userStop)
                        {
                            OnCompletedLogin(true);
                        }
                        else
                        {
                            OnCompletedLogin(false);
                        }
                        return;
                    }
                }

               
                OnReportMessage(0, "登入完成");

                OnCompletedLogin(true);



            }
            catch (Exception ex)
            {
                OnReportMessage(1, "未知的错误: " + ex.Message + "\r\nSource: " + ex.Source + "\r\nStackTrace: " + ex.StackTrace);
                OnCompletedLogin(false);
            }
        }

        



        /// <summary>
        /// Creates a folder in two requests: a GET of the new-folder form to collect its
        /// __VIEWSTATE and canary values, then a POST of those values to the same address with the
        /// folder name, public sharing and the Contributor role; returns false if either request
        /// fails or the form is not accepted.
        /// </summary>
        private bool createRootFolder(string folderName, string parentFolderLink)
        {
            if (!GetHtml(parentFolderLink, "GET"))
            {
                return false;
            }

            string VIEWSTATE = HttpUtility.UrlEncode(getString("name=\"__VIEWSTATE\" id=\"__VIEWSTATE\" value=\"([^\"]+)\""));
            string canary = HttpUtility.UrlEncode(getString("name=\"canary\" value=\"([^\"]+)\""));
            // folderName is inserted without URL encoding, so it must already be valid form text.
            postData = "__VIEWSTATE=" + VIEWSTATE + "&canary=" + canary + "&LiveFolderName=" + folderName + "&PC_DropDownSelect=public&PC_ConnectionsRoleSelect=Contributor&cpselectedPC_AutoComplete=&cpselectedContactPicker1=&PC_Save=Next&PC_DefaultButton=PC_Save";
            if (!GetHtml(parentFolderLink, "POST"))
            {
                return false;
            }

            // The form counts as accepted only when the POST ends on an address containing
            // "/upload.aspx/"; any other final address is reported as an error.
            if (currentUrl.IndexOf("/upload.aspx/") == -1)
            {
                OnReportMessage(1, "错误: 新增文件夹出现问题");
                return false;
            }


            return true;
        }

       
    }

}
