/*
 * Holds the state of one upload task and turns it into rows for list views. Workers and the UI set
 * its fields through plain properties, and getInItemFormat reads them back. It runs sizes and time
 * left through the private formatters, so a row always reflects the values last assigned. addEvent
 * appends timestamped, colour-coded rows to a per-task log that callers read through EventLog. The
 * static Comparison delegates and CompareTo let a List of tasks be sorted by ID, file name,
 * account or either link.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 任务实例定义
    /// </summary>
    public class uploadInstance : IComparable<uploadInstance>
    {
        #region Variables

        /// <summary>
        /// Starts at -1 when the ID-less constructor is used; CompareTo and the ID comparisons sort
        /// on this value.
        /// </summary>
        private int instanceID;
        
        private string filePath;
        private string fileName;
        private string label;
        private string uploadAccount;
        /// <summary>
        /// Byte counts; the formatters divide by 1024 for KB and by 1024 twice for MB, and treat 0
        /// as unknown, showing an empty cell.
        /// </summary>
        private double totalSize;
        private double totalCompleted;
        /// <summary>
        /// _uploadSpeed keeps the numeric rate, while uploadSpeed holds text that goes into the row
        /// unchanged.
        /// </summary>
        private double _uploadSpeed;
        private string uploadSpeed;
        /// <summary>
        /// Seconds left; getTimeEstimate splits it into hours, minutes and seconds.
        /// </summary>
        private double timeEstimate;

        private string url;
        private string realUrl;
        private string uploadUrl;

        /// <summary>
        /// Used directly as the image index in list rows, so each value picks an icon by its
        /// position in the image list.
        /// </summary>
        private int status;
        private bool delete;
        /// <summary>
        /// Created with the task and only ever cleared, never replaced, so a reference taken
        /// through EventLog stays the task's log.
        /// </summary>
        private List<ListViewItem> eventLog = new List<ListViewItem>();
        #region add 09-01-09
        string description;
        /// <summary>
        /// Kept as preformatted text and shown as the last two columns of the row.
        /// </summary>
        string startTime;
        string endTime;
        #endregion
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
        /// 上传文件路径
        /// </summary>
        public string FilePath
        {
            get { return filePath; }
            set { filePath = value; }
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
        /// 上传账户
        /// </summary>
        public string UploadAccount
        {
            get { return uploadAccount; }
            set { uploadAccount = value; }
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
        /// 原始上传速度
        /// </summary>
        public double _UploadSpeed
        {
            get { return _uploadSpeed; }
            set { _uploadSpeed = value; }
        }

        /// <summary>
        /// 上传速度
        /// </summary>
        public string UploadSpeed
        {
            get { return uploadSpeed; }
            set { uploadSpeed = value; }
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
        /// 显性下载地址
        /// </summary>
        public string Url
        {
            get { return url; }
            set { url = value; }
        }

        /// <summary>
        ///  隐性下载地址
        /// </summary>
        public string RealUrl
        {
            get { return realUrl; }
            set { realUrl = value; }
        }

        /// <summary>
        /// 网络硬盘上传地址
        /// </summary>
        public string UploadUrl
        {
            get { return uploadUrl; }
            set { uploadUrl = value; }
        }

        /// <summary>
        /// 状态，0为暂停，1为等待，2为已上传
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
        /// <param name="_filePath">上传文件路径</param>
        /// <param name="_fileName">文件名</param>
        /// <param name="_label">实例名称</param>
        /// <param name="_uploadAccount">上传账户</param>
        /// <param name="_status">状态</param>
        /// <param name="_totalSize">总文件大小</param>
        public uploadInstance(int _instanceID, string _filePath, string _fileName, string _label, string _uploadAccount, int _status, double _totalSize)
        {
            // totalCompleted and the speed start at zero so a new task shows blank progress cells;
            // the three links and the time fields stay null until set.
            instanceID = _instanceID;
            filePath = _filePath;
            fileName = _fileName;
            label = _label;
            totalSize = _totalSize;
            totalCompleted = 0;
            _uploadSpeed = 0;

            uploadAccount = _uploadAccount;

            status = _status;
        }

        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="_filePath">上传文件路径</param>
        /// <param name="_fileName">文件名</param>
        /// <param name="_label">实例名称</param>
        /// <param name="_uploadAccount">上传账户</param>
        /// <param name="_status">状态</param>
        /// <param name="_totalSize">总文件大小</param>
        public uploadInstance(string _filePath, string _fileName, string _label, string _uploadAccount, int _status, double _totalSize)
        {
            // Same as the other constructor, but marks the ID as unassigned with -1.
            instanceID = -1;
            filePath = _filePath;
            fileName = _fileName;
            label = _label;
            totalSize = _totalSize;
            totalCompleted = 0;
            _uploadSpeed = 0;

            uploadAccount = _uploadAccount;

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
            // Subitems are positional: the ID, then path, name, label, account, sizes, speed, time
            // left, the three links and the two times. Inserting or reordering one shifts every
            // column after it. Both icon indexes come from status.
            return new ListViewItem(instanceID.ToString())
            {
                SubItems = { filePath, fileName, label,
						   uploadAccount, getTotalSize(), getTotalCompleted(), uploadSpeed, getTimeEstimate(),
						   url,realUrl, uploadUrl,
						   startTime, endTime
						   },
                StateImageIndex = status,
                ImageIndex = status
            };
        }

        /// <summary>
        /// 格式化文件大小
        /// </summary>
        /// <returns></returns>
        string getTotalSize()
        {
            // Example: 3145728 bytes is over 1048576, so it prints 3.00 MB. Exactly 1048576 is not
            // over it and prints 1024.00 KB. 512 bytes prints .50 KB, since the format has no
            // digit before the point.
            if (totalSize == 0)
                return "";
            else if (totalSize > 1024 * 1024)
                return String.Format("{0:.00} MB", totalSize / 1024 / 1024);
            else
                return String.Format("{0:.00} KB", (double)(totalSize / 1024));
        }

        /// <summary>
        /// 格式化已上传大小
        /// </summary>
        /// <returns></returns>
        string getTotalCompleted()
        {
            // Same rule as getTotalSize applied to the bytes done so far, so a task with nothing
            // sent yet shows an empty cell.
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
            // Zero means no estimate yet and yields an empty cell.
            if (timeEstimate == 0)
                return "";
            else
            {
                int ss, mm, hh;
                // Example: 3725.7 seconds gives ss 5 with the fraction dropped, mm 62 and hh 1,
                // then mm becomes 2, printed as 01:02:05. Hours are not capped at 24 and can run
                // past two digits.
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
            // Local time to the second becomes the row's first cell, and the message becomes its
            // second.
            DateTime dt = DateTime.Now;
            string dtfmt = "yyyy-MM-dd HH:mm:ss";
            ListViewItem item = new ListViewItem(dt.ToString(dtfmt));
            item.SubItems.Add(message);
            // Types 0 and 1 get distinct background colours; any other type keeps the default
            // colour but is still logged.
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
        /// Returns the live list, so rows added by a caller or removed by clearLogMessages are seen
        /// by every holder of the reference.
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

        #region IComparable<uploadInstance> 成员

        public int CompareTo(uploadInstance other)
        {
			// Orders by ID only, the same order as idComparisonAscending, so List.Sort() with no
			// argument gives that order.
			return this.instanceID.CompareTo(other.instanceID);
        }

        #endregion

        #region 排序函数定义
        /// <summary>
        /// Each pair sorts one key both ways; the descending version swaps the arguments instead of
        /// negating the result.
        /// </summary>
        public static Comparison<uploadInstance>
            idComparisonAscending = delegate(uploadInstance a1, uploadInstance a2)
            {
                return a1.InstanceID.CompareTo(a2.InstanceID);
            };
        public static Comparison<uploadInstance>
            idComparisonDescending = delegate(uploadInstance a1, uploadInstance a2)
            {
                return a2.InstanceID.CompareTo(a1.InstanceID);
            };

        public static Comparison<uploadInstance>
            filenameComparisonAscending = delegate(uploadInstance a1, uploadInstance a2)
           {
               // String.CompareTo compares using the current culture's rules.
               return a1.FileName.CompareTo(a2.FileName);
           };
        public static Comparison<uploadInstance>
            filenameComparisonDescending = delegate(uploadInstance a1, uploadInstance a2)
            {
                return a2.FileName.CompareTo(a1.FileName);
            };

        public static Comparison<uploadInstance>
            accountComparisonAscending = delegate(uploadInstance a1, uploadInstance a2)
           {
               return a1.UploadAccount.CompareTo(a2.UploadAccount);
           };
        public static Comparison<uploadInstance>
            accountComparisonDescending = delegate(uploadInstance a1, uploadInstance a2)
            {
                return a2.UploadAccount.CompareTo(a1.UploadAccount);
            };

        public static Comparison<uploadInstance>
            urlComparisonAscending = delegate(uploadInstance a1, uploadInstance a2)
            {
                // Reads the private fields directly, which the static delegates can do because
                // they are members of the same class.
                return String.Compare(a1.url, a2.url);
            };
        public static Comparison<uploadInstance>
            urlComparisonDescending = delegate(uploadInstance a1, uploadInstance a2)
            {
                return String.Compare(a2.url, a1.url);
            };

        public static Comparison<uploadInstance>
            realUrlComparisonAscending = delegate(uploadInstance a1, uploadInstance a2)
            {
                return String.Compare(a1.realUrl, a2.realUrl);
            };
        public static Comparison<uploadInstance>
            realUrlComparisonDescending = delegate(uploadInstance a1, uploadInstance a2)
            {
                return String.Compare(a2.realUrl, a1.realUrl);
            };
        #endregion
    }
}
