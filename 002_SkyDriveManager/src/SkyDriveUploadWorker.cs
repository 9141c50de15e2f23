/*
 * Carries out one upload to an account's drive by requesting its web pages. upload fetches the
 * account home page to work out the target folder, then checks that folder's feed for a file of
 * the same name. If the file exists, it only collects that file's links. Otherwise it posts the
 * file as a multipart form and reads the new file's links back from the feed. Links reach the UI
 * through DataUpdate and account space through OnReportAccountSpace, every path ends in
 * OnUploadCompleted, and requests run with the account's session cookies.
 */
using System;
using System.Threading;
using System.Windows.Forms;


namespace SkyDriveManager
{
    /// <summary>
    /// 上传实例操作类
    /// </summary>
    class SkyDriveUploadWorker : baseHttpAbstract
    {
        /// <summary>
        /// 上传网址: the folder's upload.aspx address with ?ref=1 and the home page's query
        /// </summary>
        string uploadURL;

        /// <summary>
        /// 上传实例操作类构造函数
        /// </summary>
        /// <param name="_sender">发送者</param>
        /// <param name="_uploadProgress">上传进度委托</param>
        /// <param name="_uploadMessage">上传事件委托</param>
        /// <param name="_uploadDataUpdate">上传数据委托</param>
        /// <param name="_uploadCompleted">上传结束委托</param>
        /// <param name="_reportAccountSpace">报告所有空间委托</param>
        /// <param name="_uploadInstance">上传实例</param>
        /// <param name="_accountInstance">账户实例</param>
        /// <param name="_exeLocalPath">执行文件所在目录</param>
        /// <param name="_returnCookieSession">保存Cookie委托</param>
        public SkyDriveUploadWorker(ContainerControl _sender, Delegate _uploadProgress, Delegate _uploadMessage, Delegate _uploadDataUpdate, Delegate _uploadCompleted, Delegate _reportAccountSpace, uploadInstance _uploadInstance, accountInstance _accountInstance, string _exeLocalPath, Delegate _returnCookieSession)
        {
            sender = _sender;
            uploadProgress = _uploadProgress;
            reportUploadMessage = _uploadMessage;

            uploadDataUpdate = _uploadDataUpdate;
            uploadCompleted = _uploadCompleted;

            mUploadInstance = _uploadInstance;
            mAccountInstance = _accountInstance;

            reportAccountSpace = _reportAccountSpace;

            exeLocalPath = _exeLocalPath;

            // Requests start with the account's session cookies from MySession.
            mCookieList = mAccountInstance.MySession;

            returnCookieSession = _returnCookieSession;

            // A 200 ms timer wired to the base class's ti2_Elapsed; it is created here but not
            // started.
            ti2 = new System.Timers.Timer(200);
            ti2.Elapsed += new System.Timers.ElapsedEventHandler(ti2_Elapsed);
        }

        /// <summary>
        /// 传递上传报告信息
        /// </summary>
        /// <param name="messageType">信息类型</param>
        /// <param name="message">信息</param>
        public override void OnReportMessage(int messageType, string message)
        {
            // Queued on the owning control's UI thread without waiting, tagged with the task ID.
            sender.BeginInvoke(reportUploadMessage, new object[] { mUploadInstance.InstanceID, messageType, message });
        }

        /// <summary>
        ///  传递上传数据
        /// </summary>
        /// <param name="updateType">数据类型</param>
        /// <param name="updateString">数据</param>
        public override void DataUpdate(int updateType, string updateString)
        {
            sender.BeginInvoke(uploadDataUpdate, new object[] { mUploadInstance.InstanceID, updateType, updateString });
        }

        /// <summary>
        /// 上传实例操作
        /// </summary>
        public void upload()
        {
            try
            {
                string downloadUrl = "";
                string browsePageUrl;
                string feedUrl;
                string fileLink;
                string homeURL = mAccountInstance.HomeUrl;
                string openPageUrl;

                //获取Home URL A
                if (!GetHtml(homeURL, "GET"))
                {
                    // A failed home page fetch completes with true if the user stopped, false
                    // otherwise.
                    if (userStop)
                        OnUploadCompleted(true);
                    else
                        OnUploadCompleted(false);

                    return;
                }

                //获取page ref
                string pageRef = "&" + homeURL.Substring(homeURL.IndexOf("?") + 1);

                homeURL = homeURL.Substring(0, homeURL.IndexOf("?"));
                homeURL = homeURL.Replace("/home.aspx", "");

                //获取 Public Folder URL, Browse URL, Upload URL
                if (_htmlContent.ToLower().IndexOf("skydrive.live.com/browse.aspx/.public") != -1)
                {
                    // The lowercased home page HTML names the public folder as .public or public,
                    // and the matching spelling is used for both the browse and the upload paths.
                    openPageUrl = homeURL + "/browse.aspx/.Public";
                    uploadURL = homeURL + "/upload.aspx/.Public?ref=1";
                }
                else
                {
                    openPageUrl = homeURL + "/browse.aspx/public";
                    uploadURL = homeURL + "/upload.aspx/public?ref=1";
                }


                //若手动设定上传目录, 则.
                if (!string.IsNullOrEmpty(mUploadInstance.UploadUrl))
                {
                    openPageUrl = mUploadInstance.UploadUrl;
                    uploadURL = openPageUrl.Replace("/browse.aspx/", "/upload.aspx/") + "?ref=1";
                }
                // The page ref goes on last, after ?ref=1, so it joins as one more query
                // parameter.
                uploadURL += pageRef;

                //开始
                OnReportMessage(0, "检查目标文件是否存在....");

                // The folder page is sent as the referer for the feed request.
                referer = openPageUrl;
                // The folder's feed lists its files and is reached by swapping browse.aspx for
                // feed.aspx in the folder URL.
                feedUrl = openPageUrl.Replace("browse.aspx", "feed.aspx");

                //Fileck Feed, 查询目标文件是否已存在
                if (!GetHtml(feedUrl, "GET"))
                {
                    if (userStop)
                        OnUploadCompleted(true);
                    else
                        OnUploadCompleted(false);

                    return;
                }

                // Only the file name part of the local path is matched, escaped so that dots or
                // brackets in it are literal in the pattern.
                string fileName = System.IO.Path.GetFileName(mUploadInstance.FilePath);
                fileLink = getString("<title>" + System.Text.RegularExpressions.Regex.Escape(fileName) + "</title>[^<]+<link>(http://.+?.skydrive.live.com/self.aspx[^<]+)</link>", true);
                // A feed entry with the same title means the file is already there, and the upload
                // is skipped.
                bool fileExisted = !string.IsNullOrEmpty(fileLink);
                //目标文件存在, 只取载点
                if (fileExisted)
                {
                    OnReportMessage(0, "目标文件存在, 只取载点....");

                    dontEscape = true;
                    if (!GetHtml(fileLink, "GET"))
                    {
                        if (userStop)
                            OnUploadCompleted(true);
                        else
                            OnUploadCompleted(false);

                        return;
                    }

                    // The file page is scraped for the direct file-store link, which is decoded
                    // and then stripped of any ?download suffix, the reverse of what the download
                    // worker does.
                    downloadUrl = getString("href=\"([^\"]+?.livefilestore.com[^\"]+)\"");
                    if (string.IsNullOrEmpty(downloadUrl))
                    {
                        OnReportMessage(1, "找不到下载连结");
                        OnUploadCompleted(false);
                        return;
                    }

                    downloadUrl = decodeString(downloadUrl);

                    if (downloadUrl.LastIndexOf("?download") != -1)
                    {
                        downloadUrl = downloadUrl.Substring(0, downloadUrl.LastIndexOf("?download"));
                    }

                    // Update type 0 carries the file page link and type 1 the direct link; the
                    // receiver gets each one with the task ID.
                    DataUpdate(0, fileLink);
                    DataUpdate(1, downloadUrl);

                    // An existing file is reported as a successful upload.
                    OnUploadCompleted(true);
                    return;
                }
                else //进行上传
                {
                    OnReportMessage(0, "开始上传");
                    referer = openPageUrl;
                    if (!GetHtml(uploadURL, "GET"))
                    {
                        if (userStop)
                            OnUploadCompleted(true);
                        else
                            OnUploadCompleted(false);

                        return;
                    }

                    // The upload form's hidden __VIEWSTATE and canary values are scraped from the
                    // page and posted back; without either one, the post is not attempted.
                    string viewState = getString("name=\"__VIEWSTATE\".+?value=\"([^\"]+)\"");
                    string canary = getString("name=\"canary\".+?value=\"([^\"]+)\"");

                    if (string.IsNullOrEmpty(viewState) || string.IsNullOrEmpty(canary))
                    {
                        OnReportMessage(1, "找不到 VIEWSTATE/canary 字段");
                        OnUploadCompleted(false);
                        return;
                    }

                    // The multipart boundary is the current tick count in hex, padded with dashes
                    // to 39 characters; a 15-digit hex value gets 24 dashes.
                    string timeKey = DateTime.Now.Ticks.ToString("x");
                    string dashes = "";
                    for (int i = 0, ni = 39 - timeKey.Length; i < ni; i++) dashes += "-";
                    this.boundary = dashes + timeKey;

                    setFormField("__VIEWSTATE", viewState);
                    setFormField("canary", canary);
                    // hiddenInput is sent as an empty field.
                    setFormField("hiddenInput", "");

                    // The file goes in the form field fileUpload1, with cookies built for the
                    // upload URL.
                    if (!UploadFile(mUploadInstance.FilePath, uploadURL, "fileUpload1", "", formCookie(uploadURL)))
                    {
                        OnUploadCompleted(false);
                        return;
                    }

                    // The feed is read again after the post to find the new file's page link.
                    feedUrl = openPageUrl.Replace("browse.aspx", "feed.aspx");
                    if (!GetHtml(feedUrl, "GET"))
                    {
                        if (userStop)
                            OnUploadCompleted(true);
                        else
                            OnUploadCompleted(false);

                        return;
                    }
                    fileName = System.IO.Path.GetFileName(mUploadInstance.FilePath);
                    fileLink = getString("<title>" + System.Text.RegularExpressions.Regex.Escape(fileName) + "</title>[^<]+<link>(http://.+?.skydrive.live.com/self.aspx[^<]+)</link>", true);

                    dontEscape = true;
                    if (!GetHtml(fileLink, "GET"))
                    {
                        if (userStop)
                            OnUploadCompleted(true);
                        else
                            OnUploadCompleted(false);

                        return;
                    }

                    downloadUrl = getString("href=\"([^\"]+?.livefilestore.com[^\"]+)\"");
                    if (string.IsNullOrEmpty(downloadUrl))
                    {
                        OnReportMessage(1, "找不到下载连结");
                        OnUploadCompleted(false);
                        return;
                    }

                    downloadUrl = decodeString(downloadUrl);

                    if (downloadUrl.LastIndexOf("?download") != -1)
                    {
                        downloadUrl = downloadUrl.Substring(0, downloadUrl.LastIndexOf("?download"));
                    }

                    // Besides the two links, type 5 carries the folder page URL the file was sent
                    // to.
                    DataUpdate(0, fileLink);
                    DataUpdate(1, downloadUrl);
                    DataUpdate(5, openPageUrl);

                    OnReportMessage(0, "获取网络硬盘使用状态...");
                    // The home page is fetched again before getSize; a failure here still ends the
                    // task with a completion call even though the file was already sent.
                    if (!GetHtml(mAccountInstance.HomeUrl, "GET"))
                    {
                        if (userStop)
                            OnUploadCompleted(true);
                        else
                            OnUploadCompleted(false);

                        return;
                    }

                    if (!getSize())
                    {
                        if (userStop)
                            OnUploadCompleted(true);
                        else
                            OnUploadCompleted(false);

                        return;
                    }

                    // Passes the used and total space figures to the UI before completion.
                    OnReportAccountSpace(usedSize, totalSize);


                    OnUploadCompleted(true);
                    return;
                }
            }
            catch (Exception ex)
            {
                // Any exception, including one from a home URL without ?, becomes an error entry
                // with message, source and stack trace, followed by a failed completion.
                OnReportMessage(1, "未知的错误: " + ex.Message + "\r\nSource: " + ex.Source + "\r\nStackTrace: " + ex.StackTrace);
                OnUploadCompleted(false);
            }
        }
    }
}
