/*
 * One drive account: the sign-in name, password and description the user enters, and what a
 * sign-in brings back (home page URL, session cookies, used and total space). Status is 0 idle,
 * 1 signing in, 2 signed in, 3 sign-in failed and 4 waiting to sign in (the timer then starts the
 * sign-in). UploadCount counts the upload and delete workers running on the account. Like the job
 * instances, it keeps a timestamped event log and renders itself as an account-list row.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 账号实例
    /// </summary>
    public class accountInstance
    {
        private int instanceID;
        private string userAccount;
        private string userPassword;
        private string description;
        private string homeUrl;
        private string saValue;
        private List<myCookie> mySession = new List<myCookie>();
        private int status;
        private int uploadCount;
        private double usedSize;
        private double totalSize;
        private List<ListViewItem> eventLog = new List<ListViewItem>();

        public accountInstance(int _instanceID, string _userAccount, string _userPassword, string _description)
        {
            instanceID = _instanceID;
            userAccount = _userAccount;
            userPassword = _userPassword;
            description = _description;
        }

        public int InstanceID
        {
            get { return instanceID; }
        }

        public string UserAccount
        {
            get { return userAccount; }
            set { userAccount = value; }
        }

        public string UserPassword
        {
            get { return userPassword; }
            set { userPassword = value; }
        }

        public string Description
        {
            get { return description; }
            set { description = value; }
        }

        /// <summary>
        /// 首页网址 (…cid-…/home.aspx?…)
        /// </summary>
        public string HomeUrl
        {
            get { return homeUrl; }
            set { homeUrl = value; }
        }

        public string SaValue
        {
            get { return saValue; }
            set { saValue = value; }
        }

        public List<myCookie> MySession
        {
            get { return mySession; }
            set { mySession = value; }
        }

        public int Status
        {
            get { return status; }
            set { status = value; }
        }

        public int UploadCount
        {
            get { return uploadCount; }
            set { uploadCount = value; }
        }

        /// <summary>
        /// 已使用空间 (MB)
        /// </summary>
        public double UsedSize
        {
            get { return usedSize; }
            set { usedSize = value; }
        }

        /// <summary>
        /// 总空间 (MB)
        /// </summary>
        public double TotalSize
        {
            get { return totalSize; }
            set { totalSize = value; }
        }

        public List<ListViewItem> EventLog
        {
            get { return eventLog; }
        }

        string getStatus()
        {
            switch (status)
            {
                case 1: return "登入中";
                case 2: return "已登入";
                case 3: return "登入失败";
                case 4: return "等候登入";
                default: return "未登入";
            }
        }

        /// <summary>
        /// 获取列表视图格式化的实例
        /// </summary>
        public ListViewItem getInItemFormat()
        {
            return new ListViewItem(instanceID.ToString())
            {
                SubItems = { userAccount, getStatus(),
                           totalSize == 0 ? "" : usedSize + "MB", totalSize == 0 ? "" : totalSize + "MB",
                           description, homeUrl }
            };
        }

        /// <summary>
        /// 添加事件
        /// </summary>
        /// <param name="messageType">事件类型（0：信息，1：错误信息）</param>
        /// <param name="message">事件内容</param>
        public void addEvent(int messageType, string message)
        {
            ListViewItem item = new ListViewItem(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"));
            item.SubItems.Add(message);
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

        public void clearLogMessages()
        {
            eventLog.Clear();
        }
    }
}
