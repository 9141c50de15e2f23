/*
 * The delete queue's worker: deletes one queued file of a signed-in account on a background thread,
 * with the account's session cookies. The file's page address (self.aspx) gives its delete form
 * (delete.aspx); delete posts it back through postForm, reads the home page again for the used
 * space and ends with OnDeleteCompleted.
 */
using System;
using System.Web;
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 删除实例操作类
    /// </summary>
    class SkyDriveDeleteWorker : baseHttpAbstract
    {
        public SkyDriveDeleteWorker(ContainerControl _sender, Delegate _deleteMessage, Delegate _deleteCompleted,
            Delegate _reportAccountSpace, Delegate _returnCookieSession, deleteInstance _deleteInstance, accountInstance _accountInstance)
        {
            sender = _sender;
            reportDeleteMessage = _deleteMessage;
            deleteCompleted = _deleteCompleted;
            reportAccountSpace = _reportAccountSpace;
            returnCookieSession = _returnCookieSession;
            mDeleteInstance = _deleteInstance;
            mAccountInstance = _accountInstance;

            // Requests go out with the account's session cookies, as in the upload worker.
            mCookieList = mAccountInstance.MySession;
        }

        public override void OnReportMessage(int messageType, string message)
        {
            sender.BeginInvoke(reportDeleteMessage, new object[] { mDeleteInstance.InstanceID, messageType, message });
        }

        public override void DataUpdate(int updateType, string updateString)
        {
        }

        /// <summary>
        /// 删除
        /// </summary>
        public void delete()
        {
            try
            {
                OnReportMessage(0, "开始删除");
                if (!postForm(mDeleteInstance.Url.Replace("/self.aspx/", "/delete.aspx/"), "DeleteItem=" + HttpUtility.UrlEncode("删除")))
                {
                    OnDeleteCompleted(false);
                    return;
                }

                OnReportMessage(0, "获取网络硬盘使用状态...");
                if (!GetHtml(mAccountInstance.HomeUrl, "GET") || !getSize())
                {
                    OnDeleteCompleted(false);
                    return;
                }
                OnReportAccountSpace(usedSize, totalSize);
                OnDeleteCompleted(true);
            }
            catch (Exception ex)
            {
                OnReportMessage(1, "未知的错误: " + ex.Message + "\r\nSource: " + ex.Source + "\r\nStackTrace: " + ex.StackTrace);
                OnDeleteCompleted(false);
            }
        }
    }
}
