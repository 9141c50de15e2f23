/*
 * Holds one file entry with its page link, direct link and a status code, and renders it as a list
 * row. While the entry is not finished, the row's first cell shows the ID together with a status
 * note.
 */
using System.Windows.Forms;

namespace SkyDriveManager
{
    /// <summary>
    /// 文件实例
    /// </summary>
    class fileInstance
    {
        /// <summary>
        /// 文件实例ID
        /// </summary>
        int instanceID;

        /// <summary>
        /// 文件名
        /// </summary>
        string fileName;

        /// <summary>
        /// 地址
        /// </summary>
        string url;

        /// <summary>
        /// 真实地址
        /// </summary>
        string realUrl;

        /// <summary>
        /// 状态，0为完成，1为获取地址中，2为等候中，3为失败
        /// </summary>
        int status;

        /// <summary>
        /// Backs the Check property; nothing in this class reads it.
        /// </summary>
        bool check;

        /// <summary>
        /// 获取文件实例ID
        /// </summary>
        public int InstanceID
        {
            get { return instanceID; }
            set { instanceID = value; }
        }

        /// <summary>
        /// 获取或设置文件名
        /// </summary>
        public string FileName
        {
            get { return fileName; }
            set { fileName = value; }
        }

        /// <summary>
        /// 获取或设置地址
        /// </summary>
        public string Url
        {
            get { return url; }
            set { url = value; }
        }

        /// <summary>
        /// 获取或设置真实地址
        /// </summary>
        public string RealUrl
        {
            get { return realUrl; }
            set { realUrl = value; }
        }

        /// <summary>
        /// 获取或设置状态
        /// </summary>
        public int Status
        {
            get { return status; }
            set { status = value; }
        }

        /// <summary>
        /// 获取状态
        /// </summary>
        /// <returns>格式化的状态字符串</returns>
        public string getStatus()
        {
            // Status 0, and any value outside 1 to 3, gives an empty string.
            string statusStr = "";
            if (status == 1)
                statusStr = "獲取載點中";
            else if (status == 2)
                statusStr = "等候中";
            else if (status == 3)
                statusStr = "失敗";

            return statusStr;
        }

        public bool Check
        {
            get { return check; }
            set { check = value; }
        }


        /// <summary>
        /// 构造函数
        /// </summary>
        /// <param name="_instanceID">ID</param>
        /// <param name="_fileName">文件名</param>
        /// <param name="_url">地址</param>
        public fileInstance(int _instanceID, string _fileName, string _url)
        {
            // status starts at 0, which GetFileItem treats as finished, and RealUrl stays null
            // until set.
            instanceID = _instanceID;
            fileName = _fileName;
            url = _url;
        }

        /// <summary>
        /// 获取列表视图格式化的文件实例
        /// </summary>
        /// <returns>列表视图项</returns>
        public ListViewItem GetFileItem()
        {
            // Example: ID 7 with status 2 shows 7 followed by the waiting text in brackets; status
            // 0 shows just 7, and status 4 shows 7().
            string lvStr = instanceID.ToString();
            if (status != 0)
                lvStr += "(" + getStatus() + ")";

            // Cells are positional: name, page link, direct link.
            // The row keeps the file's check, so a rebuilt row (a new name or direct link) stays checked.
            return new ListViewItem(lvStr)
            {
                SubItems = { FileName, Url, RealUrl},
                Checked = check
            };
        }
    }
}
