/*
 * Dialog for new download jobs (setMode(true), optionally filled by addToList with "url|name"
 * lines) and for editing queued ones (setMode(false)). Only what mainGUI calls is here so far; the
 * dialog itself comes with the queues (issue 8). Until then it returns no jobs.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace SkyDriveManager
{
    public partial class newDownloadGUI : Form
    {
        private config _config;
        private bool isNew;
        private string listText = "";
        private List<downloadInstance> downloadList = new List<downloadInstance>();

        public void setConfig(config c) { _config = c; }

        public void setMode(bool _isNew)
        {
            isNew = _isNew;
            listText = "";
            downloadList = new List<downloadInstance>();
        }

        public void addToList(string urlAndNameLines) { listText += urlAndNameLines; }

        public void setDownloadInstance(List<downloadInstance> _downloadList) { downloadList = _downloadList; }

        public List<downloadInstance> getDownloadList() { return new List<downloadInstance>(); }

        public List<downloadInstance> getUpdateDownloadList() { return new List<downloadInstance>(); }
    }
}
