/*
 * Dialog for new delete jobs: one "account|url|filename" line a file, the form that the upload
 * lists' "account|url|name" copy commands put on the clipboard (url = the file's self.aspx page).
 * Each line becomes a queued delete job.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 新增删除工作的对话框
    /// </summary>
    public partial class newDeleteGUI : Form
    {
        private List<deleteInstance> deleteList = new List<deleteInstance>();

        public newDeleteGUI()
        {
            InitializeComponent();
        }

        public List<deleteInstance> getDeleteInstanceList() { return deleteList; }

        private void okBtn_Click(object sender, EventArgs e)
        {
            List<deleteInstance> newList = new List<deleteInstance>();
            foreach (string line in listTextBox.Text.Split(new char[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries))
            {
                string[] parts = line.Split('|');
                if (parts.Length < 3)
                {
                    MessageBox.Show("格式: 账号|地址|文件名\r\n" + line, "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                // Queued (1): the timer starts it within MaxDeleteThread.
                newList.Add(new deleteInstance(parts[2].Trim(), parts[0].Trim(), 1, parts[1].Trim()));
            }
            deleteList = newList;
            this.DialogResult = DialogResult.OK;
        }
    }
}
