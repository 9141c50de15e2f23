/*
 * Dialog that moves a folder, or moves or copies files (deleteFile null means copy), to a folder
 * the user picks, doing its own requests. Only what mainGUI calls is here so far; the dialog and
 * its worker come with the manage tab (issue 7). Until then OK is never returned.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace SkyDriveManager
{
    public partial class newMoveGUI : Form
    {
        private accountInstance account;
        private config _config;
        private string exeLocalPath;
        private string folderUrl;
        private List<string> fileUrls;
        private ContainerControl owner;
        private Delegate reportLogMessage, deleteFile, reportAccountSpace, returnCookieSession;

        /// <summary>
        /// 移动文件夹
        /// </summary>
        public void setData(accountInstance _account, config c, string _exeLocalPath, string _folderUrl, ContainerControl _owner,
            Delegate _reportLogMessage, Delegate _reportAccountSpace, Delegate _returnCookieSession)
        {
            setData(_account, c, _exeLocalPath, (List<string>)null, _owner, _reportLogMessage, null, _reportAccountSpace, _returnCookieSession);
            folderUrl = _folderUrl;
        }

        /// <summary>
        /// 移动 / 复制文件
        /// </summary>
        public void setData(accountInstance _account, config c, string _exeLocalPath, List<string> _fileUrls, ContainerControl _owner,
            Delegate _reportLogMessage, Delegate _deleteFile, Delegate _reportAccountSpace, Delegate _returnCookieSession)
        {
            account = _account;
            _config = c;
            exeLocalPath = _exeLocalPath;
            fileUrls = _fileUrls;
            owner = _owner;
            reportLogMessage = _reportLogMessage;
            deleteFile = _deleteFile;
            reportAccountSpace = _reportAccountSpace;
            returnCookieSession = _returnCookieSession;
        }
    }
}
