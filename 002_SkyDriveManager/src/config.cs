/*
 * The program's settings, XML-serialised to config.xml in the program folder (mainGUI reads it at
 * start, settingGUI writes it). Times are in seconds, buffer sizes in KB and the auto-save interval
 * in minutes; baseHttpAbstract.setConfig converts them. The defaults are the ones a first start
 * writes, and none of the limits may be zero.
 */
namespace SkyDriveManager
{
    /// <summary>
    /// 设定档
    /// </summary>
    public class config
    {
        public config()
        {
            MaxRetry = 3;
            RetryDelay = 5;
            MaxTimeout = 60;
            MaxDownloadBufferSize = 512;
            MaxUploadBufferSize = 256;
            ProxyMode = 0;
            AutoSave = true;
            AutoSaveInterval = 5;
            TotalMaxUploadThread = 4;
            MaxUploadThread = 2;
            MaxDownloadThread = 2;
            MaxDeleteThread = 2;
        }

        /// <summary>重试次数</summary>
        public int MaxRetry { get; set; }
        /// <summary>重试等候秒数</summary>
        public int RetryDelay { get; set; }
        /// <summary>联机逾时秒数</summary>
        public int MaxTimeout { get; set; }
        /// <summary>下载缓冲 (KB)</summary>
        public int MaxDownloadBufferSize { get; set; }
        /// <summary>上传缓冲 (KB)</summary>
        public int MaxUploadBufferSize { get; set; }

        /// <summary>0 直接联机, 1 系统 Proxy, 2 ProxyAddress</summary>
        public int ProxyMode { get; set; }
        public string ProxyAddress { get; set; }
        public string ProxyDomain { get; set; }
        public string ProxyUserName { get; set; }
        public string ProxyPassword { get; set; }

        /// <summary>启动时登入所有账号</summary>
        public bool AutoLogin { get; set; }
        public bool AutoSave { get; set; }
        /// <summary>自动储存间隔 (分钟)</summary>
        public int AutoSaveInterval { get; set; }

        /// <summary>每个账号各自限制上传数</summary>
        public bool EachAccount { get; set; }
        public int TotalMaxUploadThread { get; set; }
        public int MaxUploadThread { get; set; }
        public int MaxDownloadThread { get; set; }
        public int MaxDeleteThread { get; set; }
        /// <summary>上传完成后移至已完成清单</summary>
        public bool AutoMoveCompleteUpload { get; set; }
    }
}
