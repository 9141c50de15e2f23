/*
 * Dialog that moves a folder, or moves or copies files (deleteFile null means copy), to a folder
 * the user picks in the drive's tree, doing its own requests through SkyDriveMoveWorker. It opens
 * at the drive's top: the list holds the folder shown (first) and its subfolders, a double-click
 * opens one, and the box above goes back up the way. The button moves or copies into the selected
 * folder (or the one shown) and closes with OK once that is done; a failure is shown below the
 * list and in the manage log.
 */
using System;
using System.Collections.Generic;
using System.Threading;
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
        private List<string> directoryLinks = new List<string>();
        private string currentMoveUrl;
        private SkyDriveMoveWorker worker;
        private Thread workerThread;

        private delegate void addFolderItemDelegate(List<string> folderName, List<string> folderUrl);
        private delegate void addTopItemDelegate(string currentMoveUrl);
        private delegate void addDirectoryListDelegate(List<string> directoryName, List<string> directoryLink);
        private delegate void actionCompletedDelegate(bool success, bool userStop, bool moveSuccess);

        public newMoveGUI()
        {
            InitializeComponent();
        }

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

        private void newMoveGUI_Load(object sender, EventArgs e)
        {
            Text = folderUrl != null ? "移动文件夹" : deleteFile != null ? "移动文件" : "复制文件";
            okBtn.Text = deleteFile == null && folderUrl == null ? "复制到此" : "移动到此";
            string home = account.HomeUrl.Substring(0, account.HomeUrl.IndexOf("/home.aspx"));
            run("list " + home + "/movecopyhome.aspx?ref=1");
        }

        /// <summary>
        /// Runs one worker command; the controls come back with ActionCompleted.
        /// </summary>
        private void run(string command)
        {
            comboBox1.Enabled = listView1.Enabled = okBtn.Enabled = false;
            label1.Text = "处理中...";
            worker = new SkyDriveMoveWorker(this, new addFolderItemDelegate(AddFolderItem), new addTopItemDelegate(AddTopItem),
                new addDirectoryListDelegate(AddDirectoryList), new actionCompletedDelegate(ActionCompleted), reportLogMessage,
                reportAccountSpace, returnCookieSession, account, command, exeLocalPath);
            worker.setConfig(_config);
            workerThread = new Thread(worker.exec);
            workerThread.IsBackground = true;
            workerThread.Name = command;
            workerThread.Start();
        }

        private void AddDirectoryList(List<string> directoryName, List<string> directoryLink)
        {
            comboBox1.Items.Clear();
            comboBox1.Items.AddRange(directoryName.ToArray());
            comboBox1.SelectedIndex = comboBox1.Items.Count - 1;
            directoryLinks = directoryLink;
        }

        private void AddTopItem(string _currentMoveUrl)
        {
            currentMoveUrl = _currentMoveUrl;
            listView1.Items.Clear();
            listView1.Items.Add(new ListViewItem("[" + comboBox1.Text + "]") { Tag = currentMoveUrl });
        }

        private void AddFolderItem(List<string> folderName, List<string> folderUrl)
        {
            for (int i = 0; i < folderName.Count; i++)
            {
                listView1.Items.Add(new ListViewItem(folderName[i]) { Tag = folderUrl[i] });
            }
        }

        private void ActionCompleted(bool success, bool userStop, bool moveSuccess)
        {
            if (moveSuccess)
            {
                DialogResult = DialogResult.OK;
                return;
            }
            comboBox1.Enabled = listView1.Enabled = okBtn.Enabled = true;
            label1.Text = success ? "" : userStop ? "已停止" : "失败, 详见管理记录";
        }

        private void comboBox1_SelectionChangeCommitted(object sender, EventArgs e)
        {
            run("list " + directoryLinks[comboBox1.SelectedIndex]);
        }

        private void listView1_DoubleClick(object sender, EventArgs e)
        {
            if (listView1.SelectedItems.Count > 0 && (string)listView1.SelectedItems[0].Tag != currentMoveUrl)
                run("list " + listView1.SelectedItems[0].Tag);
        }

        private void okBtn_Click(object sender, EventArgs e)
        {
            string target = listView1.SelectedItems.Count > 0 ? (string)listView1.SelectedItems[0].Tag : currentMoveUrl;
            string items = folderUrl != null ? folderUrl + "|" : string.Join("|", fileUrls.ToArray()) + "|";
            run((deleteFile == null && folderUrl == null ? "copy " : "move ") + target + " " + items);
        }

        /// <summary>
        /// Closing stops a running command and waits for it, so it posts nothing to a closed dialog.
        /// </summary>
        private void newMoveGUI_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (workerThread != null && workerThread.IsAlive)
            {
                worker.requestStop();
                workerThread.Join();
            }
        }
    }
}
