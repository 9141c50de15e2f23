/*
 * newMoveGUI's worker: walks the drive's move/copy pages and moves or copies there, one command
 * per thread, reporting through the dialog's delegates.
 *   list <url>            the target page: the way to it (OnAddDirectoryList), the page itself
 *                         (OnAddTopItem) and its subfolders (OnAddFolderItem)
 *   move <url> u1|u2|     each item (a folder or file address) into the target page's folder,
 *   copy <url> u1|u2|     through the page's form, one POST per item
 * Each ends with OnActionComplete(success, moveSuccess); moveSuccess tells that the items were
 * moved or copied.
 */
using System;
using System.Web;
using System.Windows.Forms;

namespace SkyDriveManager
{
    class SkyDriveMoveWorker : baseHttpAbstract
    {
        public SkyDriveMoveWorker(ContainerControl _sender, Delegate _addFolderItem, Delegate _addTopItem, Delegate _addDirectoryList,
            Delegate _actionCompleted, Delegate _reportLogMessage, Delegate _reportAccountSpace, Delegate _returnCookieSession,
            accountInstance _accountInstance, string _command, string _exeLocalPath)
        {
            sender = _sender;
            addFolderItem = _addFolderItem;
            addTopItem = _addTopItem;
            addDirectoryList = _addDirectoryList;
            actionCompleted = _actionCompleted;
            reportLogMessage = _reportLogMessage;
            reportAccountSpace = _reportAccountSpace;
            returnCookieSession = _returnCookieSession;
            mAccountInstance = _accountInstance;
            mCookieList = mAccountInstance.MySession;
            execCommand = _command;
            exeLocalPath = _exeLocalPath;
        }

        public override void OnReportMessage(int messageType, string message)
        {
            sender.BeginInvoke(reportLogMessage, new object[] { messageType, message });
        }

        public override void DataUpdate(int updateType, string updateString)
        {
        }

        public void exec()
        {
            try
            {
                string[] command = execCommand.Split(' ');
                if (command[0] == "list")
                {
                    bool success = GetHtml(command[1], "GET");
                    if (success)
                    {
                        getDirectoryList();
                        OnAddDirectoryList(directoryName, directoryLink);
                        OnAddTopItem(currentUrl);
                        getMoveFolderList();
                        OnAddFolderItem(folderName, folderLink);
                    }
                    OnActionComplete(success, false);
                }
                else
                {
                    bool success = moveItems(command[0], command[1], command[2]);
                    OnReportMessage(success ? 0 : 1, success ? "完成" : "失败");
                    OnActionComplete(success, success);
                }
            }
            catch (Exception ex)
            {
                OnReportMessage(1, "未知的错误: " + ex.Message);
                OnActionComplete(false, false);
            }
        }

        /// <summary>
        /// The target's form takes one item at a time; the site then shows the target folder,
        /// with the used space.
        /// </summary>
        private bool moveItems(string action, string targetUrl, string items)
        {
            bool success = true;
            foreach (string item in items.Split(new char[] { '|' }, StringSplitOptions.RemoveEmptyEntries))
            {
                if (userStop)
                    return false;
                OnReportMessage(0, (action == "copy" ? "复制: " : "移动: ") + item);
                if (!postForm(targetUrl, "mcItem=" + HttpUtility.UrlEncode(item) + "&mcAction=" + action))
                    success = false;
                else if (currentUrl.IndexOf("movecopy") != -1)
                {
                    OnReportMessage(1, "错误: 无法" + (action == "copy" ? "复制 " : "移动 ") + item);
                    success = false;
                }
            }
            if (success && _htmlContent.IndexOf("id=\"fillingImg\"") != -1 && getSize())
                OnReportAccountSpace(usedSize, totalSize);
            return success;
        }
    }
}
