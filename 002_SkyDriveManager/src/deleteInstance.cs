/*
 * Holds one queued deletion: the file, its account, its link and a status, plus a timestamped
 * event log. It carries no progress data, so its list row has just four cells. Callers set state
 * through the properties and read the log through EventLog.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 删除实例
    /// </summary>
    public class deleteInstance
    {
        #region Variables

        /// <summary>
        /// Set to -1 when the ID-less constructor is used.
        /// </summary>
        private int instanceID;
        private string fileName;
        private string uploadAccount;
        private string url;
        /// <summary>
        /// Also used for both icon indexes in the row, so each value selects an image by position.
        /// </summary>
        private int status;
        private bool delete;
        /// <summary>
        /// Created with the task and emptied by clearLogMessages, never swapped for a new list.
        /// </summary>
        private List<ListViewItem> eventLog = new List<ListViewItem>();
        #endregion

        #region Public Properties
        /// <summary>
        /// 实例ID
        /// </summary>
        public int InstanceID
        {
            get { return instanceID; }
            set { instanceID = value; }
        }

        /// <summary>
        /// 文件名
        /// </summary>
        public string FileName
        {
            get { return fileName; }
            set { fileName = value; }
        }

        /// <summary>
        /// 上传账户
        /// </summary>
        public string UploadAccount
        {
            get { return uploadAccount; }
            set { uploadAccount = value; }
        }

        /// <summary>
        ///  地址
        /// </summary>
        public string Url
        {
            get { return url; }
            set { url = value; }
        }

        /// <summary>
        /// 状态，0为暂停，1为等待，2为已删除
        /// </summary>
        public int Status
        {
            get { return status; }
            set { status = value; }
        }

        /// <summary>
        /// 是否删除
        /// </summary>
        public bool Delete
        {
            get { return delete; }
            set { delete = value; }
        }

        #endregion

        #region Constructor
        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="_instanceID">实例ID</param>
        /// <param name="_fileName">文件名</param>
        /// <param name="_uploadAccount">上传账户</param>
        /// <param name="_status">状态</param>
        /// <param name="_url">地址</param>
        public deleteInstance(int _instanceID, string _fileName, string _uploadAccount, int _status, string _url)
        {
            // The URL comes last in this parameter list, unlike the order in the upload task's
            // constructor.
            instanceID = _instanceID;
            fileName = _fileName;
            uploadAccount = _uploadAccount;
            status = _status;
            url = _url;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="_fileName">文件名</param>
        /// <param name="_uploadAccount">上传账户</param>
        /// <param name="_status">状态</param>
        /// <param name="_url">地址</param>
        public deleteInstance(string _fileName, string _uploadAccount, int _status, string _url)
        {
            // Same as the other constructor, except that the ID is set to -1.
            instanceID = -1;
            fileName = _fileName;
            uploadAccount = _uploadAccount;
            status = _status;
            url = _url;
        }
        #endregion

        #region Public Method
        /// <summary>
        /// 获取列表视图格式化的实例
        /// </summary>
        /// <returns>列表视图项</returns>
        public ListViewItem getInItemFormat()
        {
            // Positional cells: ID, file name, account, link; a view with more columns leaves the
            // remaining cells empty.
            return new ListViewItem(instanceID.ToString())
            {
                SubItems = { fileName, uploadAccount, url },
                StateImageIndex = status,
                ImageIndex = status
            };
        }

        /// <summary>
        /// 添加事件
        /// </summary>
        /// <param name="messageType">事件类型（0：信息，1：错误信息）</param>
        /// <param name="message">事件内容</param>
        public void addEvent(int messageType, string message)
        {
            // Stamps the entry with local time to the second; the message goes in the second cell.
            DateTime dt = DateTime.Now;
            string dtfmt = "yyyy-MM-dd HH:mm:ss";
            ListViewItem item = new ListViewItem(dt.ToString(dtfmt));
            item.SubItems.Add(message);
            // Types 0 and 1 get their own background colours; other values keep the default but
            // are still logged.
            if (messageType == 0)
            {
                item.BackColor = System.Drawing.Color.AliceBlue;
            }
            else if (messageType == 1)
            {
                item.BackColor = System.Drawing.Color.LavenderBlush;
            }

            eventLog.Add(item);
        }

        /// <summary>
        /// Returns the same list each time, so changes made through it affect the task's log.
        /// </summary>
        public List<ListViewItem> EventLog
        {
            get { return eventLog; }
        }

        /// <summary>
        /// 清除事件
        /// </summary>
        public void clearLogMessages()
        {
            eventLog.Clear();
        }
        #endregion

    }
}
