/*
 * Dialog for new upload jobs (setMode(true)): the files, one path a line ("添加文件..." adds chosen
 * ones), the account, a label, the drive folder (a browse.aspx address; empty means the public
 * folder) and a description; each file becomes a queued job. In edit mode (setMode(false) +
 * setUploadInstance) the files are fixed, and each field the user changes is given to every job.
 * mainGUI keeps one instance and calls setMode before every use.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 新增 / 修改上传工作的对话框
    /// </summary>
    public partial class newUploadGUI : Form
    {
        private config _config;
        private bool isNew;
        private List<accountInstance> accounts = new List<accountInstance>();
        private List<uploadInstance> uploadList = new List<uploadInstance>();
        /// <summary>
        /// The values shown when editing; a field left as shown keeps each job's own value.
        /// </summary>
        private string shownAccount, shownLabel, shownUploadUrl, shownDescription;

        public newUploadGUI()
        {
            InitializeComponent();
        }

        public void setConfig(config c) { _config = c; }

        /// <summary>
        /// true 新增, false 修改; 每次开启前重设
        /// </summary>
        public void setMode(bool _isNew)
        {
            isNew = _isNew;
            this.Text = isNew ? "新增上传" : "修改上传";
            filesTextBox.ReadOnly = !isNew;
            addFileBtn.Enabled = isNew;
            filesTextBox.Text = labelTextBox.Text = uploadUrlTextBox.Text = descriptionTextBox.Text = "";
            uploadList = new List<uploadInstance>();
        }

        public void setAccountInstance(List<accountInstance> _accounts)
        {
            accounts = _accounts;
            accountComboBox.Items.Clear();
            foreach (accountInstance account in accounts)
            {
                accountComboBox.Items.Add(account.UserAccount);
            }
            if (accountComboBox.Items.Count > 0)
                accountComboBox.SelectedIndex = 0;
        }

        /// <summary>
        /// 设定上传目录 (browse.aspx 网址)
        /// </summary>
        public void setUploadUrl(string browseFolderUrl)
        {
            uploadUrlTextBox.Text = browseFolderUrl;
        }

        /// <summary>
        /// 修改模式: 要修改的工作, 显示第一个工作的内容
        /// </summary>
        public void setUploadInstance(List<uploadInstance> _uploadList)
        {
            uploadList = _uploadList;
            foreach (uploadInstance ui in uploadList)
            {
                filesTextBox.AppendText(ui.FilePath + "\r\n");
            }
            if (uploadList.Count > 0)
            {
                accountComboBox.SelectedIndex = accountComboBox.Items.IndexOf(uploadList[0].UploadAccount);
                labelTextBox.Text = uploadList[0].Label;
                uploadUrlTextBox.Text = uploadList[0].UploadUrl;
                descriptionTextBox.Text = uploadList[0].Description;
            }
            shownAccount = accountComboBox.Text;
            shownLabel = labelTextBox.Text;
            shownUploadUrl = uploadUrlTextBox.Text;
            shownDescription = descriptionTextBox.Text;
        }

        public List<uploadInstance> getUploadList() { return uploadList; }

        public List<uploadInstance> getUpdateUploadList() { return uploadList; }

        private void addFileBtn_Click(object sender, EventArgs e)
        {
            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                foreach (string file in openFileDialog1.FileNames)
                {
                    filesTextBox.AppendText(file + "\r\n");
                }
            }
        }

        private void okBtn_Click(object sender, EventArgs e)
        {
            if (isNew)
            {
                if (accountComboBox.SelectedIndex == -1)
                {
                    MessageBox.Show("请选择账号", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                List<uploadInstance> newList = new List<uploadInstance>();
                foreach (string line in filesTextBox.Text.Split(new char[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries))
                {
                    string path = line.Trim();
                    if (!File.Exists(path))
                    {
                        MessageBox.Show("文件不存在: " + path, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return;
                    }
                    // Queued (1): the timer starts it within the upload limits.
                    uploadInstance ui = new uploadInstance(path, Path.GetFileName(path), labelTextBox.Text, accountComboBox.Text, 1, new FileInfo(path).Length);
                    ui.UploadUrl = uploadUrlTextBox.Text.Trim();
                    ui.Description = descriptionTextBox.Text;
                    newList.Add(ui);
                }
                if (newList.Count == 0)
                {
                    MessageBox.Show("请先添加文件", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                uploadList = newList;
            }
            else
            {
                foreach (uploadInstance ui in uploadList)
                {
                    if (accountComboBox.Text != shownAccount) ui.UploadAccount = accountComboBox.Text;
                    if (labelTextBox.Text != shownLabel) ui.Label = labelTextBox.Text;
                    if (uploadUrlTextBox.Text != shownUploadUrl) ui.UploadUrl = uploadUrlTextBox.Text.Trim();
                    if (descriptionTextBox.Text != shownDescription) ui.Description = descriptionTextBox.Text;
                }
            }
            this.DialogResult = DialogResult.OK;
        }
    }
}
