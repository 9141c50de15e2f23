/*
 * The manage tab's worker: runs one text command against the account's drive on a background
 * thread and reports through the delegates mainGUI hands in. The command is split at spaces: the
 * verb first, the address (or "u1|u2|" list) last, a name (which may hold spaces) between.
 *   browse <url>                  the folder's subfolders (OnReturnFolderList) and files
 *   mkdir <name> <parentUrl>      a top-level folder under home.aspx, else a subfolder
 *   renamefolder <new> <url>, deletefolder <url>, deletefile u1|u2|, renamefile <new> <url>,
 *   getreallink u1|u2|            the direct link of each file page
 * Every change is the drive's own form: GET it, send back its __VIEWSTATE and canary with the
 * fields, follow the redirect; the page the site goes on to tells the outcome. Every command ends
 * with OnProcessComplete.
 */
using System;
using System.Collections.Generic;
using System.Web;
using System.Windows.Forms;

namespace SkyDriveManager
{
    class SkyDriveManageWorker : baseHttpAbstract
    {
        public SkyDriveManageWorker(ContainerControl _sender, Delegate _returnFolderList, Delegate _processComplete, Delegate _reportLogMessage,
            accountInstance _accountInstance, string _command, string _exeLocalPath, int _treeNodeID, Delegate _returnFileList,
            Delegate _renameFolder, Delegate _deleteFolder, Delegate _deleteFile, Delegate _renameFile, Delegate _receiveRealLink,
            Delegate _reportAccountSpace, Delegate _returnCookieSession)
        {
            sender = _sender;
            returnFolderList = _returnFolderList;
            processComplete = _processComplete;
            reportLogMessage = _reportLogMessage;
            mAccountInstance = _accountInstance;
            execCommand = _command;
            exeLocalPath = _exeLocalPath;
            treeNodeID = _treeNodeID;
            returnFileList = _returnFileList;
            renameFolder = _renameFolder;
            deleteFolder = _deleteFolder;
            deleteFile = _deleteFile;
            renameFile = _renameFile;
            receiveRealLink = _receiveRealLink;
            reportAccountSpace = _reportAccountSpace;
            returnCookieSession = _returnCookieSession;
            // A typed address may be browsed without an account; then no session cookies go out.
            if (mAccountInstance != null)
                mCookieList = mAccountInstance.MySession;
        }

        public override void OnReportMessage(int messageType, string message)
        {
            sender.BeginInvoke(reportLogMessage, new object[] { messageType, message });
        }

        public override void DataUpdate(int updateType, string updateString)
        {
        }

        /// <summary>
        /// 执行 execCommand
        /// </summary>
        public void exec()
        {
            try
            {
                string command = execCommand.Substring(0, execCommand.IndexOf(" "));
                string url = execCommand.Substring(execCommand.LastIndexOf(" ") + 1);
                string name = execCommand.Substring(command.Length + 1, Math.Max(0, execCommand.Length - command.Length - url.Length - 2));
                bool success;
                switch (command)
                {
                    case "browse": success = browse(url); break;
                    case "mkdir": success = mkdir(name, url); break;
                    case "renamefolder": success = renameRemoteFolder(name, url); break;
                    case "deletefolder": success = deleteRemoteFolder(url); break;
                    case "deletefile": success = deleteRemoteFiles(url); break;
                    case "renamefile": success = renameRemoteFile(name, url); break;
                    case "getreallink": success = getRealLinks(url); break;
                    default:
                        OnReportMessage(1, "未知的指令: " + command);
                        success = false;
                        break;
                }
                OnReportMessage(success ? 0 : 1, success ? "完成" : "失败");
                OnProcessComplete(success);
            }
            catch (Exception ex)
            {
                OnReportMessage(1, "未知的错误: " + ex.Message);
                OnProcessComplete(false);
            }
        }

        private bool browse(string url)
        {
            if (!GetHtml(url, "GET"))
                return false;
            getFolderList();
            List<folderInstance> folders = new List<folderInstance>();
            for (int i = 0; i < folderNameList.Count; i++)
            {
                folderInstance folder = new folderInstance(folderNameList[i], folderLinkList[i]);
                // The tree icons stand beside the folders in the same order; without them a folder is an ordinary one.
                folder.FolderState = i < folderLevelList.Count ? folderLevelList[i] : 3;
                folders.Add(folder);
            }
            OnReturnFolderList(treeNodeID, folders);
            getFileList();
            List<fileInstance> files = new List<fileInstance>();
            for (int i = 0; i < fileNameList.Count; i++)
                files.Add(new fileInstance(i + 1, fileNameList[i], fileLinkList[i]));
            OnReturnFileList(files);
            OnReportMessage(0, "文件夹: " + folders.Count + ", 文件: " + files.Count);
            // The account's own pages show its used space.
            if (mAccountInstance != null && _htmlContent.IndexOf("id=\"fillingImg\"") != -1 && getSize())
                OnReportAccountSpace(usedSize, totalSize);
            return true;
        }

        private bool mkdir(string name, string url)
        {
            string formUrl;
            if (url.IndexOf("/home.aspx") != -1)
                formUrl = url.Substring(0, url.IndexOf("/home.aspx")) + "/newlivefolder.aspx?ct=skydrive";
            else
                formUrl = url.Replace("/browse.aspx/", "/newfolder.aspx/");
            if (!postForm(formUrl, "LiveFolderName=" + HttpUtility.UrlEncode(name)))
                return false;
            // A new folder opens at its upload page, whose address names it.
            if (currentUrl.IndexOf("/upload.aspx/") == -1)
            {
                OnReportMessage(1, "错误: 无法新增文件夹 " + name);
                return false;
            }
            string newUrl = currentUrl.IndexOf("?") == -1 ? currentUrl : currentUrl.Substring(0, currentUrl.IndexOf("?"));
            List<folderInstance> folders = new List<folderInstance>();
            folders.Add(new folderInstance(name, newUrl.Replace("/upload.aspx/", "/browse.aspx/")));
            OnReturnFolderList(treeNodeID, folders);
            return true;
        }

        private bool renameRemoteFolder(string name, string url)
        {
            if (!postForm(url.Replace("/browse.aspx/", "/rename.aspx/"), "NewName=" + HttpUtility.UrlEncode(name)))
                return false;
            if (currentUrl.IndexOf("/browse.aspx/") == -1)
            {
                OnReportMessage(1, "错误: 无法重新命名文件夹 " + name);
                return false;
            }
            OnRenameFolder(treeNodeID, name, currentUrl);
            return true;
        }

        /// <summary>
        /// A deleted item's form sends the site on to the folder that held it.
        /// </summary>
        private bool deleteRemote(string url, string page)
        {
            if (!postForm(url.Replace(page, "/delete.aspx/"), "DeleteItem=1"))
                return false;
            if (currentUrl.IndexOf("/delete.aspx/") != -1)
            {
                OnReportMessage(1, "错误: 无法删除 " + url);
                return false;
            }
            return true;
        }

        private bool deleteRemoteFolder(string url)
        {
            if (!deleteRemote(url, "/browse.aspx/"))
                return false;
            OnDeleteFolder(treeNodeID);
            return true;
        }

        private bool deleteRemoteFiles(string urls)
        {
            bool success = true;
            foreach (string url in urls.Split(new char[] { '|' }, StringSplitOptions.RemoveEmptyEntries))
            {
                if (userStop)
                    return false;
                if (deleteRemote(url, "/self.aspx/"))
                    OnDeleteFile(url);
                else
                    success = false;
            }
            return success;
        }

        /// <summary>
        /// The name comes without its extension; the site keeps the old one and goes on to the
        /// renamed file's page.
        /// </summary>
        private bool renameRemoteFile(string name, string url)
        {
            if (!postForm(url.Replace("/self.aspx/", "/rename.aspx/"), "NewName=" + HttpUtility.UrlEncode(name)))
                return false;
            if (currentUrl.IndexOf("/self.aspx/") == -1)
            {
                OnReportMessage(1, "错误: 无法重新命名文件 " + name);
                return false;
            }
            OnRenameFile(url, HttpUtility.UrlDecode(currentUrl.Substring(currentUrl.LastIndexOf("/") + 1)), currentUrl);
            return true;
        }

        /// <summary>
        /// Each file page carries the direct link first on its line, as the upload worker reads it.
        /// </summary>
        private bool getRealLinks(string urls)
        {
            bool success = true;
            foreach (string url in urls.Split(new char[] { '|' }, StringSplitOptions.RemoveEmptyEntries))
            {
                if (userStop)
                    return false;
                string realUrl = GetHtml(url, "GET") ? decodeString(getString("href=\"([^\"]+?.livefilestore.com[^\"]+)\"")) : "";
                if (string.IsNullOrEmpty(realUrl))
                {
                    OnReportMessage(1, "找不到下载连结: " + url);
                    success = false;
                    continue;
                }
                if (realUrl.LastIndexOf("?download") != -1)
                    realUrl = realUrl.Substring(0, realUrl.LastIndexOf("?download"));
                OnReceiveRealLink(url, realUrl);
            }
            return success;
        }
    }
}
