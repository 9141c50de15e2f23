/*
 * A small dialog for entering a folder name, with a root-folder checkbox. Callers read the result
 * through getName and isRootDirectory after it closes with OK.
 */
using System;
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 添加目录显示的对话框
    /// </summary>
    public partial class newNameGUI : Form
    {
        /// <summary>
        /// 构造函数
        /// </summary>
        public newNameGUI()
        {
            InitializeComponent();
        }

        /// <summary>
        /// 设定为修改模式
        /// </summary>
        /// <param name="originalName">原始名称</param>
        public void setEditMode(string originalName)
        {
            // Edit mode retitles the dialog, fills in the current name and locks the root
            // checkbox, leaving only the name changeable.
            this.Text = "修改名称";
            textBox1.Text = originalName;
            checkBox1.Enabled = false;
        }

        /// <summary>
        /// 获取设置是根目录
        /// </summary>
        /// <returns>根目录选择</returns>
        public bool isRootDirectory()
        {
            return checkBox1.Checked;
        }

        /// <summary>
        /// 设置名称
        /// </summary>
        /// <param name="oldName">原始名称</param>
        public void setName(string oldName)
        {
            textBox1.Text = oldName;
        }

        /// <summary>
        /// 获取设置名称
        /// </summary>
        /// <returns>名称</returns>
        public string getName()
        {
            return textBox1.Text;
        }

        /// <summary>
        /// 按钮动作
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void okBtn_Click(object sender, EventArgs e)
        {
            // Empty text is rejected and the dialog stays open; text made only of spaces passes.
            if (String.IsNullOrEmpty(textBox1.Text))
            {
                MessageBox.Show("名称不能为空", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }

            // Setting DialogResult closes a dialog shown with ShowDialog and returns OK to the
            // caller.
            this.DialogResult = DialogResult.OK;
        }
    }
}
