/*
 * The program's settings, XML-serialised to config.xml in the program folder (mainGUI reads it at
 * start, settingGUI writes it). Times are in seconds, buffer sizes in KB and the auto-save interval
 * in minutes; baseHttpAbstract.setConfig converts them. The defaults are the ones a first start
 * writes, and none of the limits may be zero.
 */
using System.ComponentModel;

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

        [Description("重试次数")]
        public int MaxRetry { get; set; }
        [Description("重试等候秒数")]
        public int RetryDelay { get; set; }
        [Description("联机逾时秒数")]
        public int MaxTimeout { get; set; }
        [Description("下载缓冲 (KB)")]
        public int MaxDownloadBufferSize { get; set; }
        [Description("上传缓冲 (KB)")]
        public int MaxUploadBufferSize { get; set; }

        [Description("0 直接联机, 1 系统 Proxy, 2 ProxyAddress")]
        public int ProxyMode { get; set; }
        [Description("Proxy 网址, 如 http://127.0.0.1:8089")]
        public string ProxyAddress { get; set; }
        [Description("Proxy 验证 (选填)")]
        public string ProxyDomain { get; set; }
        [Description("Proxy 验证 (选填)")]
        public string ProxyUserName { get; set; }
        [Description("Proxy 验证 (选填)")]
        public string ProxyPassword { get; set; }

        [Description("启动时登入所有账号")]
        public bool AutoLogin { get; set; }
        [Description("定时储存账号与上传下载队列")]
        public bool AutoSave { get; set; }
        [Description("自动储存间隔 (分钟)")]
        public int AutoSaveInterval { get; set; }

        [Description("每个账号各自限制上传数")]
        public bool EachAccount { get; set; }
        [Description("每个账号各自限制时的总上传数")]
        public int TotalMaxUploadThread { get; set; }
        [Description("同时上传数 (每个账号各自限制时为每个账号的上传数)")]
        public int MaxUploadThread { get; set; }
        [Description("同时下载数")]
        public int MaxDownloadThread { get; set; }
        [Description("同时删除数")]
        public int MaxDeleteThread { get; set; }
        [Description("上传完成后移至已完成清单")]
        public bool AutoMoveCompleteUpload { get; set; }
    }
}
