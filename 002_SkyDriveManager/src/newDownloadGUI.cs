/*
 * Dialog for new download jobs (setMode(true); addToList fills it with "url|filename" lines) and for
 * editing queued ones (setMode(false) + setDownloadInstance). Each line, "url" or "url|filename",
 * is one job; an empty file name is taken from the server's reply. The label, save folder and
 * description go to every new job; when editing, line i edits job i, and each other field the user
 * changes is given to every job. mainGUI keeps one instance; the save folder stays as last chosen.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 新增 / 修改下载工作的对话框
    /// </summary>
    public partial class newDownloadGUI : Form
    {
        private config _config;
        private bool isNew;
        private List<downloadInstance> downloadList = new List<downloadInstance>();
        /// <summary>
        /// The values shown when editing; a field left as shown keeps each job's own value.
        /// </summary>
        private string shownLabel, shownDirectory, shownDescription;

        public newDownloadGUI()
        {
            InitializeComponent();
            directoryTextBox.Text = "C:\\skydrive downloads\\";
        }

        public void setConfig(config c) { _config = c; }

        /// <summary>
        /// true 新增, false 修改; 每次开启前重设
        /// </summary>
        public void setMode(bool _isNew)
        {
            isNew = _isNew;
            this.Text = isNew ? "新增下载" : "修改下载";
            urlTextBox.Text = labelTextBox.Text = descriptionTextBox.Text = "";
            downloadList = new List<downloadInstance>();
        }

        /// <summary>
        /// 加入 "url|filename\n" 格式的地址
        /// </summary>
        public void addToList(string urlAndNameLines)
        {
            urlTextBox.AppendText(urlAndNameLines.Replace("\r\n", "\n").Replace("\n", "\r\n"));
        }

        /// <summary>
        /// 修改模式: 每个工作一行, 其余栏位显示第一个工作的内容
        /// </summary>
        public void setDownloadInstance(List<downloadInstance> _downloadList)
        {
            downloadList = _downloadList;
            StringBuilder sb = new StringBuilder();
            foreach (downloadInstance di in downloadList)
            {
                sb.Append(di.Url).Append("|").Append(di.FileName).Append("\r\n");
            }
            urlTextBox.Text = sb.ToString();
            if (downloadList.Count > 0)
            {
                labelTextBox.Text = downloadList[0].Label;
                directoryTextBox.Text = downloadList[0].SaveDirectory;
                descriptionTextBox.Text = downloadList[0].Description;
            }
            shownLabel = labelTextBox.Text;
            shownDirectory = directoryTextBox.Text;
            shownDescription = descriptionTextBox.Text;
        }

        public List<downloadInstance> getDownloadList() { return downloadList; }

        public List<downloadInstance> getUpdateDownloadList() { return downloadList; }

        private void browseBtn_Click(object sender, EventArgs e)
        {
            folderBrowserDialog1.SelectedPath = directoryTextBox.Text;
            if (folderBrowserDialog1.ShowDialog() == DialogResult.OK)
            {
                directoryTextBox.Text = folderBrowserDialog1.SelectedPath;
            }
        }

        private void okBtn_Click(object sender, EventArgs e)
        {
            string[] lines = urlTextBox.Text.Split(new char[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
            string directory = directoryTextBox.Text.Trim();
            if (directory.Length == 0)
            {
                MessageBox.Show("请选择保存目录", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // The worker joins the folder and the file name as they are.
            if (!directory.EndsWith("\\") && !directory.EndsWith("/"))
                directory += Path.DirectorySeparatorChar;
            if (lines.Length == 0 || (!isNew && lines.Length != downloadList.Count))
            {
                MessageBox.Show(isNew ? "请输入下载地址" : "每个工作一行", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            List<downloadInstance> newList = new List<downloadInstance>();
            for (int i = 0; i < lines.Length; i++)
            {
                int bar = lines[i].IndexOf('|');
                string url = (bar == -1 ? lines[i] : lines[i].Substring(0, bar)).Trim();
                string fileName = bar == -1 ? "" : lines[i].Substring(bar + 1).Trim();
                if (isNew)
                {
                    // Queued (1): the timer starts it within MaxDownloadThread.
                    downloadInstance di = new downloadInstance(url, fileName, labelTextBox.Text, directory, 1);
                    di.Description = descriptionTextBox.Text;
                    newList.Add(di);
                }
                else
                {
                    downloadInstance di = downloadList[i];
                    di.Url = url;
                    di.FileName = fileName;
                    if (labelTextBox.Text != shownLabel) di.Label = labelTextBox.Text;
                    if (directoryTextBox.Text != shownDirectory) di.SaveDirectory = directory;
                    if (descriptionTextBox.Text != shownDescription) di.Description = descriptionTextBox.Text;
                }
            }
            if (isNew)
                downloadList = newList;
            this.DialogResult = DialogResult.OK;
        }
    }
}
