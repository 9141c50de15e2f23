/*
 * The manage tab's worker: runs one text command (browse, mkdir, renamefolder, deletefolder,
 * deletefile, renamefile, getreallink) against the account's drive on a background thread and
 * reports through the delegates mainGUI hands in. Only what mainGUI calls is here so far; the
 * commands themselves come with the manage tab (issue 7). Until then every command ends at once,
 * unsuccessful, which gives the tab its controls back.
 */
using System;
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
            OnProcessComplete(false);
        }
    }
}
