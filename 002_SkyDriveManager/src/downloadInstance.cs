/*
 * Holds the state of one download task and renders it as a list view row: source URL, target
 * folder, progress, speed and a per-task event log. It follows the upload task's layout but has no
 * account or link fields. Its size starts at zero, so the total stays blank until something sets
 * TotalSize. Workers and the UI write through the properties, and getInItemFormat reads them back
 * through the private formatters.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 下载实例
    /// </summary>
    public class downloadInstance
    {
        #region Variables

        /// <summary>
        /// Set to -1 when the task is built with the ID-less constructor.
        /// </summary>
        private int instanceID;
        private string url;
        private string fileName;
        private string label;
        
        /// <summary>
        /// Byte counts; the formatters show zero as an empty cell.
        /// </summary>
        private double totalSize;
        private double totalCompleted;
        /// <summary>
        /// The text speed goes into the row as is; _downloadSpeed is the numeric form.
        /// </summary>
        private string downloadSpeed;
        private double _downloadSpeed;
        private double timeEstimate;

        /// <summary>
        /// Local folder for the file, shown as its own column.
        /// </summary>
        private string saveDirectory;

        /// <summary>
        /// Set as the row's state image index, so the value picks an icon by position.
        /// </summary>
        private int status;
        private bool delete;
        private List<ListViewItem> eventLog = new List<ListViewItem>();

        string description;
        string startTime;
        string endTime;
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
        /// 下载网址
        /// </summary>
        public string Url
        {
            get { return url; }
            set { url = value; }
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
        /// 实例名称
        /// </summary>
        public string Label
        {
            get { return label; }
            set { label = value; }
        }

        /// <summary>
        /// 总文件大小
        /// </summary>
        public double TotalSize
        {
            get { return totalSize; }
            set { totalSize = value; }
        }

        /// <summary>
        /// 总共已完成
        /// </summary>
        public double TotalCompleted
        {
            get { return totalCompleted; }
            set { totalCompleted = value; }
        }
        
        /// <summary>
        /// 下载速度
        /// </summary>
        public string DownloadSpeed
        {
            get { return downloadSpeed; }
            set { downloadSpeed = value; }
        }

        /// <summary>
        /// 原始下载速度
        /// </summary>
        public double _DownloadSpeed
        {
            get { return _downloadSpeed; }
            set { _downloadSpeed = value; }
        }

        /// <summary>
        /// 剩余时间
        /// </summary>
        public double TimeEstimate
        {
            get { return timeEstimate; }
            set { timeEstimate = value; }
        }

        /// <summary>
        /// 本地保存地址
        /// </summary>
        public string SaveDirectory
        {
            get { return saveDirectory; }
            set { saveDirectory = value; }
        }

        /// <summary>
        /// 状态，0为暂停，1为等待，2为完成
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

        #region add 09-01-09
        
        /// <summary>
        /// 加入备注
        /// </summary>
        public string Description
        {
            get { return description; }
            set { description = value; }
        }
        
        /// <summary>
        /// 开始时间
        /// </summary>
        public string StartTime
        {
            get { return startTime; }
            set { startTime = value; }
        }

        /// <summary>
        /// 结束时间
        /// </summary>
        public string EndTime
        {
            get { return endTime; }
            set { endTime = value; }
        }
        #endregion
        #endregion

        #region Constructor
        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="_instanceID">实例ID</param>
        /// <param name="_url">下载地址</param>
        /// <param name="_fileName">文件名</param>
        /// <param name="_label">实例名称</param>
        /// <param name="_saveLocation">保存地址</param>
        /// <param name="_status">状态</param>
        public downloadInstance(int _instanceID, string _url, string _fileName, string _label, string _saveLocation, int _status)
        {
            // Unlike the upload task, no size is passed in: totalSize starts at zero and must be
            // set later for the size column to show.
            instanceID = _instanceID;
            url = _url;
            fileName = _fileName;
            label = _label;
            totalSize = 0;
            totalCompleted = 0;
            _downloadSpeed = 0;

            saveDirectory = _saveLocation;
            status = _status;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="_url">下载地址</param>
        /// <param name="_fileName">文件名</param>
        /// <param name="_label">实例名称</param>
        /// <param name="_saveLocation">保存地址</param>
        /// <param name="_status">状态</param>
        public downloadInstance(string _url, string _fileName, string _label, string _saveLocation, int _status)
        {
            // Marks the ID as unassigned with -1 and is otherwise the same as the other
            // constructor.
            instanceID = -1;
            url = _url;
            fileName = _fileName;
            label = _label;
            totalSize = 0;
            totalCompleted = 0;
            _downloadSpeed = 0;

            saveDirectory = _saveLocation;
            status = _status;
        }
        #endregion

        #region Public Method
        /// <summary>
        /// 获取列表视图格式化的实例
        /// </summary>
        /// <returns>列表视图项</returns>
        public ListViewItem getInItemFormat()
        {
            // The file name is URL-decoded for display only, so a stored name containing %20 shows
            // a space while FileName keeps the encoded text. Only StateImageIndex is set here, not
            // ImageIndex. Cells are positional, so their order must match the view's columns.
            return new ListViewItem(instanceID.ToString())
            {
                SubItems = { url, System.Web.HttpUtility.UrlDecode(fileName), label,
						   getTotalSize(), getTotalCompleted(), downloadSpeed, getTimeEstimate(),
						   saveDirectory,
						   startTime, endTime
						   },
                StateImageIndex = status
            };
        }

        /// <summary>
        /// 格式化文件大小
        /// </summary>
        /// <returns></returns>
        string getTotalSize()
        {
            // Example: 5242880 bytes prints 5.00 MB, and 2048 bytes prints 2.00 KB.
            if (totalSize == 0)
                return "";
            else if (totalSize > 1024 * 1024)
                return String.Format("{0:.00} MB", totalSize / 1024 / 1024);
            else
                return String.Format("{0:.00} KB", (double)(totalSize / 1024));
        }

        /// <summary>
        /// 格式化已下载大小
        /// </summary>
        /// <returns></returns>
        string getTotalCompleted()
        {
            // Same thresholds as getTotalSize, applied to the bytes received.
            if (totalCompleted == 0)
                return "";
            else if (totalCompleted > 1024 * 1024)
                return String.Format("{0:.00} MB", totalCompleted / 1024 / 1024);
            else
                return String.Format("{0:.00} KB", (double)(totalCompleted / 1024));
        }

        /// <summary>
        /// 格式化估算时间
        /// </summary>
        /// <returns></returns>
        string getTimeEstimate()
        {
            if (timeEstimate == 0)
                return "";
            else
            {
                int ss, mm, hh;
                // Example: 59.9 seconds gives ss 59, mm 0 and hh 0, printed as 00:00:59; fractions
                // of a second are dropped.
                ss = (int)(timeEstimate % 60);
                mm = (int)(timeEstimate / 60);
                hh = mm / 60;
                mm %= 60;
                return String.Format("{0:00}:{1:00}:{2:00}", hh, mm, ss);
            }
        }

        /// <summary>
        /// 添加事件
        /// </summary>
        /// <param name="messageType">事件类型（0：信息，1：错误信息）</param>
        /// <param name="message">事件内容</param>
        public void addEvent(int messageType, string message)
        {
            DateTime dt = DateTime.Now;
            string dtfmt = "yyyy-MM-dd HH:mm:ss";
            ListViewItem item = new ListViewItem(dt.ToString(dtfmt));
            item.SubItems.Add(message);
            // Types other than 0 and 1 are logged with the default background.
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
        /// Hands out the live list rather than a copy.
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
