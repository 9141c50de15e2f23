/*
 * Carries out one download task and reports back to the UI through BeginInvoke on the owning
 * control. downloadFile resolves the direct file link and hands it to the base class's GetFile.
 * Every path, the exception path included, ends in an OnDownloadCompleted call. The overrides
 * forward log messages and data updates tagged with the task's ID.
 */
using System;
using System.Windows.Forms;
using System.Threading;

namespace SkyDriveManager
{
    /// <summary>
    /// 下载实例操作类
    /// </summary>
    class SkyDriveDownloadWorker : baseHttpAbstract
    {
        /// <summary>
        /// 下载实例操作类构造函数
        /// </summary>
        /// <param name="_sender">发送者</param>
        /// <param name="_downloadProgress">下载进度委托</param>
        /// <param name="_downloadMessage">下载事件委托</param>
        /// <param name="_downloadDataUpdate">下载数据委托</param>
        /// <param name="_downloadCompleted">下载结束委托</param>
        /// <param name="_downloadInstance">下载实例</param>
        /// <param name="_exeLocalPath">执行文件所在目录</param>
        public SkyDriveDownloadWorker(ContainerControl _sender, Delegate _downloadProgress, Delegate _downloadMessage, Delegate _downloadDataUpdate, Delegate _downloadCompleted, downloadInstance _downloadInstance, string _exeLocalPath)
        {
            sender = _sender;
            downloadProgress = _downloadProgress;
            reportDownloadMessage = _downloadMessage;

            downloadDataUpdate = _downloadDataUpdate;
            downloadCompleted = _downloadCompleted;

            mDownloadInstance = _downloadInstance;

            exeLocalPath = _exeLocalPath;

            // A 200 ms timer wired to the base class's ti_Elapsed handler; it is created here but
            // not started.
            ti = new System.Timers.Timer(200);
            ti.Elapsed += new System.Timers.ElapsedEventHandler(ti_Elapsed);
        }

        /// <summary>
        /// 下载实例操作
        /// </summary>
        public void downloadFile()
        {
            try
            {
                string downloadUrl = "";

                // Logged before any network work, so the task's log records the attempt even if
                // the first request fails.
                OnReportMessage(0, "开始下载");

                //如果不是隐藏下载地址则先获取隐藏地址
                if (mDownloadInstance.Url.IndexOf(".livefilestore.com") == -1)
                {
                    // A page link is fetched first, and the direct link is scraped from its HTML
                    // and passed through decodeString before use.
                    if (!GetHtml(mDownloadInstance.Url, "GET"))
                    {
                        // A failed fetch after the user asked to stop is reported as completed
                        // with true; any other failure reports false.
                        if (userStop)
                            OnDownloadCompleted(true);
                        else
                            OnDownloadCompleted(false);

                        return;
                    }
                    downloadUrl = getString("href=\"([^\"]+?.livefilestore.com[^\"]+)\"");
                    if (string.IsNullOrEmpty(downloadUrl))
                    {
                        OnReportMessage(1, "找不到下载连结");
                        OnDownloadCompleted(false);
                        return;
                    }

                    downloadUrl = decodeString(downloadUrl);

                    // ?download is appended only if missing, so a link that already carries it is
                    // left unchanged.
                    if (downloadUrl.LastIndexOf("?download") == -1)
                        downloadUrl += "?download";

                }
                else
                {
                    // The URL is already a direct link, so it is used as is apart from the
                    // download flag.
                    downloadUrl = mDownloadInstance.Url;

                    if (downloadUrl.LastIndexOf("?download") == -1)
                        downloadUrl += "?download";
                }

                if (!GetFile(downloadUrl))
                {
                    if (userStop)
                        OnDownloadCompleted(true);
                    else
                        OnDownloadCompleted(false);

                    return;
                }


                // Reached only when GetFile returned true.
                OnDownloadCompleted(true);
            }
            catch (Exception ex)
            {
                // Any exception becomes an error-type log entry with message, source and stack
                // trace, followed by a failed completion.
                OnReportMessage(1, "未知的错误: " + ex.Message + "\r\nSource: " + ex.Source + "\r\nStackTrace: " + ex.StackTrace);
                OnDownloadCompleted(false);
            }
        }

        /// <summary>
        /// 传递下载报告信息
        /// </summary>
        /// <param name="messageType">信息类型</param>
        /// <param name="message">信息</param>
        public override void OnReportMessage(int messageType, string message)
        {
            // BeginInvoke queues the call on the control's UI thread without waiting; the delegate
            // must take the instance ID, the type and the message in this order.
            sender.BeginInvoke(reportDownloadMessage, new object[] { mDownloadInstance.InstanceID, messageType, message });
        }

        /// <summary>
        /// 传递下载数据
        /// </summary>
        /// <param name="updateType">数据类型</param>
        /// <param name="updateString">数据</param>
        public override void DataUpdate(int updateType, string updateString)
        {
            // Same marshalling as OnReportMessage, carrying the update type and its text.
            sender.BeginInvoke(downloadDataUpdate, new object[] { mDownloadInstance.InstanceID, updateType, updateString });
        }
    }
}
