/*
 * Dialog for new upload jobs (setMode(true)) and for editing queued ones (setMode(false)). Only
 * what mainGUI calls is here so far; the dialog itself comes with the queues (issue 8). Until then
 * it returns no jobs.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace SkyDriveManager
{
    public partial class newUploadGUI : Form
    {
        private config _config;
        private bool isNew;
        private List<accountInstance> accounts = new List<accountInstance>();
        private string uploadUrl = "";
        private List<uploadInstance> uploadList = new List<uploadInstance>();

        public void setConfig(config c) { _config = c; }

        /// <summary>
        /// true 新增, false 修改; 每次开启前重设
        /// </summary>
        public void setMode(bool _isNew)
        {
            isNew = _isNew;
            uploadUrl = "";
            uploadList = new List<uploadInstance>();
        }

        public void setAccountInstance(List<accountInstance> _accounts) { accounts = _accounts; }

        public void setUploadUrl(string browseFolderUrl) { uploadUrl = browseFolderUrl; }

        public void setUploadInstance(List<uploadInstance> _uploadList) { uploadList = _uploadList; }

        public List<uploadInstance> getUploadList() { return new List<uploadInstance>(); }

        public List<uploadInstance> getUpdateUploadList() { return new List<uploadInstance>(); }
    }
}
