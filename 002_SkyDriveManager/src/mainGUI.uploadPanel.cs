/*
 * Implements the queue side of the main window: the upload queue, the saved list of finished
 * uploads and the delete queue. Each is a list of instances shown by a virtual-mode ListView.
 * Because the ListViews hold no items of their own, every add or remove must also change that
 * view's VirtualListSize by the same amount. checkUploadPanel runs as a periodic pass: it totals
 * speed, refreshes views and starts queued uploads within the configured limits. startUpload pairs
 * each worker thread, named by file path, with a worker object in two parallel lists, so stop and
 * remove can find the worker.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using System.Xml;
using System.Threading;
using System.Text;
using System.Web;

using WeifenLuo.WinFormsUI;
using System.Drawing;
using System.IO.Compression;

namespace SkyDriveManager
{
    public partial class mainGUI : DockContent
    {
        /// <summary>
        /// Starts the queued item at index on its account, or begins that account's login and
        /// returns with the item still queued. An account is usable only at status 2; only then is
        /// its UploadCount raised and a worker started. Statuses 1 and 4 return silently. Any other
        /// status triggers a login by setting status 4 and rebuilding the account's row. The loop
        /// stops at the first account whose name matches.
        /// </summary>
        private void startUpload(int index){
            string targetAccount = virtualUploadItemList[index].UploadAccount;
            accountInstance workerAccount = null;
            for(int i = 0; i < accountInstanceList.Count; i++){
                if(accountInstanceList[i].UserAccount == targetAccount){
                    if(accountInstanceList[i].Status == 2){
                        accountInstanceList[i].UploadCount++;
                        workerAccount = accountInstanceList[i];
                        break;
                    }else if(accountInstanceList[i].Status != 1
                        && accountInstanceList[i].Status != 4){
                        virtualUploadItemList[index].addEvent(0, "登入账号中...");
                        accountInstanceList[i].Status = 4;
                        accountInstanceItem[i] = accountInstanceList[i].getInItemFormat();
                    }
                    // Both branches return here, so an item whose account is not yet at status 2
                    // stays at status 1 and is retried on a later pass of checkUploadPanel.
                    return;
                }
            }
            // Reached only when no account name matched. The item is marked status 4 with an error
            // event, so no later pass will pick it up again.
            if (workerAccount == null)
            {
                // No account
                virtualUploadItemList[index].Status = 4;
                virtualUploadItemList[index].addEvent(1, "账号不存在, 请检查账号列表");
                return;
            }
            // The callback fields are rebuilt before every start, and each worker receives its own
            // references to them. The worker reports progress, messages, data, completion, account
            // space and cookie session back to this form through them.
            uploadProgress = new uploadProgressDelegate(UploadProgress);
            uploadMessage = new uploadMessageDelegate(UploadMessage);
            uploadDataUpdate = new uploadDataUpdateDelegate(UploadDataUpdate);
            uploadCompleted = new uploadCompletedDelegate(UploadCompleted);
            _reportAccountSpace = new reportAccountSpace(ReportAccountSpace);
            _returnCookieSession = new returnCookieSession(ReturnCookieSession);
            // The item is marked 2 before the thread starts, so the next checkUploadPanel pass
            // neither restarts it nor counts it as queued.
            virtualUploadItemList[index].Status = 2;
            virtualUploadItemList[index].StartTime = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
            SkyDriveUploadWorker worker = new SkyDriveUploadWorker(this,
                                                                  uploadProgress,
                                                                  uploadMessage,
                                                                  uploadDataUpdate,
                                                                  uploadCompleted,
                                                                  _reportAccountSpace,
                                                                  virtualUploadItemList[index],
                                                                  workerAccount,
                                                                  exeLocalPath,
                                                                  _returnCookieSession);
            worker.setConfig(_config);

            Thread thread = new Thread(new ThreadStart(worker.upload));
            thread.IsBackground = true;
            // The thread name is the item's file path. stopUp and removeUp find the worker by
            // comparing thread names with FilePath, so two running items with the same path are
            // always stopped together.
            thread.Name = virtualUploadItemList[index].FilePath;
            thread.Start();
            // The thread and the worker are appended in the same order, so index j in
            // uploadWorkerThreadList always matches index j in _uploadWorkerList. Any code that
            // removes from one list must remove the same index from the other.
            uploadWorkerThreadList.Add(thread);
            _uploadWorkerList.Add(worker);
        }

        /// <summary>
        /// Periodic pass over the upload queue. It sums the speed of running items, shows that
        /// total with the number of live worker threads, and refreshes the list and log. It then
        /// starts queued (status 1) items in list order until a limit is reached.
        /// </summary>
        private void checkUploadPanel(){
            // UploadSpeed Label
            double speed = 0;
            foreach (uploadInstance ui in virtualUploadItemList)
            {
                if (ui.Status == 2)
                {
                    speed += ui._UploadSpeed;
                }
            }
            totalUploadLabel.Text = "总上传: " + getSpeedInStdFormat(speed) + "(" + uploadWorkerThreadList.Count + ")";
            // processing is set by removeUp while it changes the list, which stops this pass from
            // repainting rows that are being removed.
            if (!processing)
            {
                myListView3.Refresh();
            }
            updateUploadLog();

            // In per-account mode, two caps apply. TotalMaxUploadThread limits all threads, and
            // MaxUploadThread limits each account's UploadCount. Otherwise MaxUploadThread alone
            // limits the total thread count.
            if (_config.EachAccount)
            {
                for (int i = 0; i < virtualUploadItemList.Count; i++)
                {
                    if (uploadWorkerThreadList.Count >= _config.TotalMaxUploadThread)
                    {
                        return;
                    }
                    if (virtualUploadItemList[i].Status == 1)
                    {
                        string targetAccount = virtualUploadItemList[i].UploadAccount;
                        int targetAccountIndex = -1;
                        // There is no break, so if several accounts share a name, the last match
                        // is checked here, while startUpload uses the first.
                        for (int j = 0; j < accountInstanceList.Count; j++)
                        {
                            if (accountInstanceList[j].UserAccount == targetAccount)
                            {
                                targetAccountIndex = j;
                            }
                        }
                        // In this mode an item whose account does not exist is skipped and stays
                        // at status 1. In the other mode, startUpload is called and marks it
                        // status 4.
                        if (targetAccountIndex != -1)
                        {
                            // When an account is full, the whole pass returns instead of moving on
                            // to other accounts. Example: with MaxUploadThread 2 and account A
                            // running 2, a queued A item at index 3 stops the pass, so a queued B
                            // item at index 5 waits for a later pass.
                            if (accountInstanceList[targetAccountIndex].UploadCount >= _config.MaxUploadThread)
                            {
                                return;
                            }
                            else if (virtualUploadItemList[i].Status == 1)
                            {
                                startUpload(i);
                            }
                        }
                    }
                } 
            }
            else
            {
                for (int i = 0; i < virtualUploadItemList.Count; i++)
                {
                    // Compares the live thread count with MaxUploadThread. With a limit of 3 and 3
                    // threads in the list, no queued item starts on this pass.
                    if (uploadWorkerThreadList.Count >= _config.MaxUploadThread)
                    {
                        return;
                    }
                    if (virtualUploadItemList[i].Status == 1)
                    {
                        startUpload(i);
                    }
                }
            }
        }

        /// <summary>
        /// Opens the new-upload dialog with a copy of the account list, and refuses with a warning
        /// when there are no accounts. Each accepted item gets the next uploadObjectCounter value
        /// as its InstanceID, so IDs keep rising across calls. The view size grows by the number
        /// added, and the queue is saved.
        /// </summary>
        public void showUploadForm(){
            _newUploadGUI.setMode(true);

            List<accountInstance> accounts = new List<accountInstance>();
            for(int i = 0; i < accountInstanceList.Count; i++){
                accounts.Add(accountInstanceList[i]);
            }
            if(accounts.Count == 0){
                MessageBox.Show("没有可用的账号, 请先加入账号", "错误", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            _newUploadGUI.setAccountInstance(accounts);
            if(_newUploadGUI.ShowDialog() == DialogResult.OK){
                List<uploadInstance> uploadList = _newUploadGUI.getUploadList();
                foreach(uploadInstance ui in uploadList){
                    ui.InstanceID = uploadObjectCounter;
                    virtualUploadItemList.Add(ui);
                    uploadObjectCounter++;
                }
                // MyListView syncronize list item
                myListView3.VirtualListSize = myListView3.VirtualListSize + uploadList.Count;
                myListView3.Refresh();
                saveUploadQueue();
            }
        }

        /// <summary>
        /// Requeues the selected items by setting them to status 1, leaving items already at 1, 2
        /// or 3 unchanged. The actual start happens on the next checkUploadPanel pass.
        /// </summary>
        private void startUp(){
            for(int i = 0; i < myListView3.SelectedIndices.Count; i++){
                if(virtualUploadItemList[myListView3.SelectedIndices[i]].Status != 1
                    && virtualUploadItemList[myListView3.SelectedIndices[i]].Status != 2
                    && virtualUploadItemList[myListView3.SelectedIndices[i]].Status != 3){
                    virtualUploadItemList[myListView3.SelectedIndices[i]].Status = 1;
                }
            }
        }

        /// <summary>
        /// Same as startUp, except items at status 3 are also requeued, so only queued (1) and
        /// running (2) items are left alone.
        /// </summary>
        private void reStartUp(){
            for(int i = 0; i < myListView3.SelectedIndices.Count; i++){
                if(virtualUploadItemList[myListView3.SelectedIndices[i]].Status != 1
                    && virtualUploadItemList[myListView3.SelectedIndices[i]].Status != 2){
                    virtualUploadItemList[myListView3.SelectedIndices[i]].Status = 1;
                }
            }
        }

        /// <summary>
        /// For running items, asks every worker whose thread name equals the item's file path to
        /// stop. The item's own status is left to the worker. Queued items go to status 0, which
        /// checkUploadPanel never starts.
        /// </summary>
        private void stopUp(){
            ListView.SelectedIndexCollection index = myListView3.SelectedIndices;
            for(int i = 0; i < index.Count; i++){
                int targetIndex = index[i];
                if(virtualUploadItemList[targetIndex].Status == 2){
                    for(int j = 0; j < uploadWorkerThreadList.Count; j++){
                        if(uploadWorkerThreadList[j].Name == virtualUploadItemList[targetIndex].FilePath){
                            _uploadWorkerList[j].requestStop();
                        }
                    }
                }else if(virtualUploadItemList[targetIndex].Status == 1){
                    virtualUploadItemList[targetIndex].Status = 0;
                }
            }
        }

        /// <summary>
        /// Removes the selected upload items. processing blocks repaints from checkUploadPanel, and
        /// the log view is emptied with list3Index reset to -1 because the selected row may
        /// disappear. Running items are not removed here: they get Delete set and their worker is
        /// asked to stop.
        /// </summary>
        private void removeUp(){
            processing = true;
            list3Index = -1;
            myListView4.VirtualListSize = 0;
            uploadLogItem = new List<ListViewItem>();
            ListView.SelectedIndexCollection index = myListView3.SelectedIndices;
            // The selected indices are copied first because lowering VirtualListSize changes the
            // live selection collection.
            List<int> selectedIndex = new List<int>();
            foreach (int i in index)
            {
                selectedIndex.Add(i);
            }
            // Walks backwards so that removing an index does not shift the earlier indices still
            // to be visited, provided the copied indices ascend.
            for (int i = selectedIndex.Count - 1; i >= 0; i--)
            {
                int targetIndex = selectedIndex[i];
                if (virtualUploadItemList[targetIndex].Status == 2)
                {
                    for (int j = 0; j < uploadWorkerThreadList.Count; j++)
                    {
                        if (uploadWorkerThreadList[j].Name == virtualUploadItemList[targetIndex].FilePath)
                        {
                            virtualUploadItemList[targetIndex].Delete = true;
                            _uploadWorkerList[j].requestStop();
                        }
                    }
                }
                else
                {
                    // Each removal is matched by a decrement of VirtualListSize, so the view's row
                    // count stays equal to virtualUploadItemList.Count.
                    virtualUploadItemList.RemoveAt(targetIndex);
                    myListView3.VirtualListSize--;
                }
            }
            myListView3.Refresh();
            saveUploadQueue();
            processing = false;
        }

        /// <summary>
        /// Completed Upload Related Functions and Methods
        /// </summary>
        private void initCompletedUploadPanel()
        {
            // The column order here fixes the indices used by myListView9_ColumnClick: 0 number, 2
            // file name, 4 account, 9 URL, 10 real URL. Reordering columns means changing those
            // checks too.
            ColumnHeader[] columnHeader = new ColumnHeader[14];
            columnHeader[0] = new ColumnHeader();
            columnHeader[0].Text = "编号";
            columnHeader[0].Width = 60;
            columnHeader[1] = new ColumnHeader();
            columnHeader[1].Text = "文件位置";
            columnHeader[1].Width = 350;
            columnHeader[2] = new ColumnHeader();
            columnHeader[2].Text = "文件名";
            columnHeader[2].Width = 150;
            columnHeader[3] = new ColumnHeader();
            columnHeader[3].Text = "标签";
            columnHeader[3].Width = 150;
            columnHeader[4] = new ColumnHeader();
            columnHeader[4].Text = "上传账号";
            columnHeader[4].Width = 150;
            columnHeader[5] = new ColumnHeader();
            columnHeader[5].Text = "大小";
            columnHeader[5].Width = 100;
            columnHeader[5].TextAlign = HorizontalAlignment.Right;
            columnHeader[6] = new ColumnHeader();
            columnHeader[6].Text = "已上传";
            columnHeader[6].Width = 100;
            columnHeader[6].TextAlign = HorizontalAlignment.Right;
            columnHeader[7] = new ColumnHeader();
            columnHeader[7].Text = "速度";
            columnHeader[7].Width = 100;
            columnHeader[7].TextAlign = HorizontalAlignment.Right;
            columnHeader[8] = new ColumnHeader();
            columnHeader[8].Text = "剩时";
            columnHeader[8].Width = 100;
            columnHeader[8].TextAlign = HorizontalAlignment.Right;
            columnHeader[9] = new ColumnHeader();
            columnHeader[9].Text = "网址";
            columnHeader[9].Width = 400;
            columnHeader[10] = new ColumnHeader();
            columnHeader[10].Text = "真实载点";
            columnHeader[10].Width = 400;
            columnHeader[11] = new ColumnHeader();
            columnHeader[11].Text = "上传网址";
            columnHeader[11].Width = 300;
            columnHeader[12] = new ColumnHeader();
            columnHeader[12].Text = "开始时间";
            columnHeader[12].Width = 150;
            columnHeader[12].TextAlign = HorizontalAlignment.Center;
            columnHeader[13] = new ColumnHeader();
            columnHeader[13].Text = "完成时间";
            columnHeader[13].Width = 150;
            columnHeader[13].TextAlign = HorizontalAlignment.Center;
            myListView9.Columns.AddRange(columnHeader);
            // In virtual mode the view asks for each row through RetrieveVirtualItem. The rows
            // come from completedUploadedList, and the log rows in myListView10 come from
            // completedUploadLogItem.
            myListView9.VirtualMode = true;
            myListView9.SelectedIndexChanged += new EventHandler(myListView9_SelectedIndexChanged);
            myListView9.SmallImageList = imageList1;
            myListView9.ContextMenuStrip = contextMenuStrip4;
            myListView9.ColumnClick += new ColumnClickEventHandler(myListView9_ColumnClick);
            myListView9.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(myListView9_RetrieveVirtualItem);

            ColumnHeader[] columnHeader2 = new ColumnHeader[2];
            columnHeader2[0] = new ColumnHeader();
            columnHeader2[0].Text = "时间";
            columnHeader2[0].Width = 150;
            columnHeader2[1] = new ColumnHeader();
            columnHeader2[1].Text = "讯息";
            columnHeader2[1].Width = 350;
            myListView10.Columns.AddRange(columnHeader2);
            myListView10.VirtualMode = true;
            myListView10.ContextMenuStrip = contextMenuStrip5;
            myListView10.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(myListView10_RetrieveVirtualItem);

            toolStripMenuItem14.Click += new EventHandler(toolStripMenuItem14_Click);
            toolStripMenuItem15.Click += new EventHandler(toolStripMenuItem15_Click);
            toolStripMenuItem16.Click += new EventHandler(toolStripMenuItem16_Click);
            toolStripMenuItem18.Click += new EventHandler(toolStripMenuItem18_Click);
            toolStripMenuItem19.Click += new EventHandler(toolStripMenuItem19_Click);
            toolStripMenuItem20.Click += new EventHandler(toolStripMenuItem20_Click);
            toolStripMenuItem21.Click += new EventHandler(toolStripMenuItem21_Click);
            toolStripMenuItem22.Click += new EventHandler(toolStripMenuItem22_Click);
            toolStripMenuItem28.Click += new EventHandler(toolStripMenuItem28_Click);
            toolStripMenuItem30.Click += new EventHandler(toolStripMenuItem30_Click);

            toolStripMenuItem23.Click += new EventHandler(toolStripMenuItem23_Click);
            toolStripMenuItem24.Click += new EventHandler(toolStripMenuItem24_Click);
            toolStripMenuItem25.Click += new EventHandler(toolStripMenuItem25_Click);
        }

        /// <summary>
        /// Copies the file names of the selected finished uploads, one per line ending in CRLF.
        /// Passing true to SetDataObject keeps the text on the clipboard after the program exits.
        /// </summary>
        private void toolStripMenuItem30_Click(object sender, EventArgs e)
        {
            // Copy filename
            StringBuilder filename = new StringBuilder();
            ListView.SelectedIndexCollection index = myListView9.SelectedIndices;
            for (int i = 0; i < index.Count; i++)
            {
                int targetIndex = index[i];
                filename.Append(completedUploadedList[targetIndex].FileName).Append("\r\n");
            }
            Clipboard.SetDataObject(filename.ToString(), true);
        }

        /// <summary>
        /// Copies each selected item's UploadUrl, one per line with CRLF endings. This is a
        /// different field from the Url copied by copyCompletedUpload.
        /// </summary>
        private void toolStripMenuItem28_Click(object sender, EventArgs e)
        {
            // Copy upload url
            StringBuilder downloadLink = new StringBuilder();
            ListView.SelectedIndexCollection index = myListView9.SelectedIndices;
            for (int i = 0; i < index.Count; i++)
            {
                int targetIndex = index[i];
                downloadLink.Append(completedUploadedList[targetIndex].UploadUrl).Append("\r\n");
            }
            Clipboard.SetDataObject(downloadLink.ToString(), true);
        }

        /// <summary>
        /// Sets no item while the log source is empty. That case occurs only when VirtualListSize
        /// is already 0, which updateCompletedUploadLog and the clear paths keep in step.
        /// </summary>
        private void myListView10_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            if (completedUploadLogItem.Count > 0)
            {
                e.Item = completedUploadLogItem[e.ItemIndex];
            }
        }

        private void toolStripMenuItem25_Click(object sender, EventArgs e)
        {
            //Clear
            clearCompletedUploadLog();
        }

        private void toolStripMenuItem24_Click(object sender, EventArgs e)
        {
            //Select all
            selectAllCompletedUploadLog();
        }

        private void toolStripMenuItem23_Click(object sender, EventArgs e)
        {
            //Copy
            copyCompletedUploadLog();
        }

        private void toolStripMenuItem22_Click(object sender, EventArgs e)
        {
            //Copy description
            copyCompletedUpload(false, false, true);
        }

        private void toolStripMenuItem21_Click(object sender, EventArgs e)
        {
            //Copy realUrl Filename
            copyCompletedUpload(true, true, false);
        }

        private void toolStripMenuItem20_Click(object sender, EventArgs e)
        {
            //Copy real url
            copyCompletedUpload(true, false, false);
        }

        private void toolStripMenuItem19_Click(object sender, EventArgs e)
        {
            //Copy url Filename
            copyCompletedUpload(false, true, false);
        }

        private void toolStripMenuItem18_Click(object sender, EventArgs e)
        {
            //Copy url
            copyCompletedUpload(false, false, false);
        }

        private void toolStripMenuItem16_Click(object sender, EventArgs e)
        {
            //Select all
            selectAllCompletedUpload();
        }

        /// <summary>
        /// Asks for confirmation, and deletion runs only on Yes.
        /// </summary>
        private void toolStripMenuItem15_Click(object sender, EventArgs e)
        {
            //Delete
            if (MessageBox.Show("要删除任务吗?", "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }
            deleteCompletedUpload();
        }

        private void toolStripMenuItem14_Click(object sender, EventArgs e)
        {
            //ReUp
            restartCompletedUpload();
        }

        /// <summary>
        /// Builds each row on demand from the completed list, so a sort followed by Refresh shows
        /// the new order. Odd rows get a WhiteSmoke background: index 1 and 3 are shaded, 0 and 2
        /// are not.
        /// </summary>
        private void myListView9_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            ListViewItem item = completedUploadedList[e.ItemIndex].getInItemFormat();
            if (e.ItemIndex % 2 != 0)
            {
                item.BackColor = Color.WhiteSmoke;
            }
            e.Item = item;
        }

        /// <summary>
        /// Each sortable column has its own flag, which is true when that column was last sorted
        /// ascending. A click sorts the opposite way, then flips the flag. Example: flag false, so
        /// the list sorts ascending and the flag becomes true; the next click sorts descending.
        /// Clicks on other columns do nothing.
        /// </summary>
        private void myListView9_ColumnClick(object sender, ColumnClickEventArgs e)
        {
            if (e.Column == 0)
            {
                if (sortCompletedUploadNumAscending)
                {
                    completedUploadedList.Sort(uploadInstance.idComparisonDescending);
                }
                else
                {
                    completedUploadedList.Sort(uploadInstance.idComparisonAscending);
                }
                sortCompletedUploadNumAscending = !sortCompletedUploadNumAscending;
                myListView9.Refresh();
            }
            else if (e.Column == 2)
            {
                if (sortCompletedUploadNameAscending)
                {
                    completedUploadedList.Sort(uploadInstance.filenameComparisonDescending);
                }
                else
                {
                    completedUploadedList.Sort(uploadInstance.filenameComparisonAscending);
                }
                sortCompletedUploadNameAscending = !sortCompletedUploadNameAscending;
                myListView9.Refresh();
            }
            else if (e.Column == 4)
            {
                if (sortCompletedUploadAccountAscending)
                {
                    completedUploadedList.Sort(uploadInstance.accountComparisonDescending);
                }
                else
                {
                    completedUploadedList.Sort(uploadInstance.accountComparisonAscending);
                }
                sortCompletedUploadAccountAscending = !sortCompletedUploadAccountAscending;
                myListView9.Refresh();
            }
            else if (e.Column == 9)
            {
                if (sortCompletedUploadUrlAscending)
                {
                    completedUploadedList.Sort(uploadInstance.urlComparisonDescending);
                }
                else
                {
                    completedUploadedList.Sort(uploadInstance.urlComparisonAscending);
                }
                sortCompletedUploadUrlAscending = !sortCompletedUploadUrlAscending;
                myListView9.Refresh();
            }
            else if (e.Column == 10)
            {
                if (sortCompletedUploadRealUrlAscending)
                {
                    completedUploadedList.Sort(uploadInstance.realUrlComparisonDescending);
                }
                else
                {
                    completedUploadedList.Sort(uploadInstance.realUrlComparisonAscending);
                }
                sortCompletedUploadRealUrlAscending = !sortCompletedUploadRealUrlAscending;
                myListView9.Refresh();
            }
        }

        /// <summary>
        /// Tracks only the first selected index as list9Index, with -1 meaning no selection. The
        /// log pane then shows that item's events.
        /// </summary>
        private void myListView9_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (myListView9.SelectedIndices.Count > 0)
            {
                list9Index = myListView9.SelectedIndices[0];
            }
            else
            {
                list9Index = -1;
            }
            updateCompletedUploadLog();
        }

        private void updateCompletedUploadLog()
        {
            if (list9Index != -1)
            {
                // The log view reads straight from the selected item's EventLog. VirtualListSize
                // is written only when the count has changed.
                completedUploadLogItem = completedUploadedList[list9Index].EventLog;
                if (myListView10.VirtualListSize != completedUploadLogItem.Count)
                {
                    myListView10.VirtualListSize = completedUploadLogItem.Count;
                }
            }
            else
            {
                myListView10.VirtualListSize = 0;
                completedUploadLogItem = new List<ListViewItem>();
            }
            myListView10.Refresh();
        }
        
        /// <summary>
        /// Writes the whole completed list to completedUploadQueuePath. savingCompletedUploadQueue
        /// stays true while saving, and the status label shows a saving message. FileMode.Create
        /// replaces the file each time, so the file always matches the list in memory.
        /// </summary>
        private void saveCompletedUploadQueue()
        {
            savingCompletedUploadQueue = true;
            statusLabel.Text = "储存上传清单中....";
            XmlDocument queueXml = new XmlDocument();
            StringBuilder xmlString = new StringBuilder();
            xmlString.Append("<?xml version=\"1.0\" encoding=\"UTF-8\"?>");
            xmlString.Append("<UploadQueue>");
            xmlString.Append("</UploadQueue>");
            // Starts from an empty UploadQueue root. Each item becomes one Job element, and its
            // values are set through InnerText, so the XML writer escapes them.
            queueXml.LoadXml(xmlString.ToString());
            foreach (uploadInstance ui in completedUploadedList)
            {
                XmlElement jobNode = queueXml.CreateElement("Job");
                XmlElement jobLocation = queueXml.CreateElement("JobLocation");
                XmlElement jobFileName = queueXml.CreateElement("FileName");
                XmlElement jobLabel = queueXml.CreateElement("JobLabel");
                XmlElement jobFileSize = queueXml.CreateElement("FileSize");
                XmlElement jobAccount = queueXml.CreateElement("JobAccount");
                XmlElement jobLink = queueXml.CreateElement("JobLink");
                XmlElement jobState = queueXml.CreateElement("JobState");
                XmlElement jobUploadLink = queueXml.CreateElement("UploadLink");
                XmlElement jobRealLink = queueXml.CreateElement("RealLink");
                XmlElement jobDescription = queueXml.CreateElement("Description");
                XmlElement jobStartTime = queueXml.CreateElement("StartTime");
                XmlElement jobEndTime = queueXml.CreateElement("EndTime");

                jobLocation.InnerText = ui.FilePath;
                jobFileName.InnerText = ui.FileName;
                jobLabel.InnerText = ui.Label;
                jobFileSize.InnerText = ui.TotalSize.ToString();
                jobAccount.InnerText = ui.UploadAccount;
                jobLink.InnerText = ui.Url;
                jobUploadLink.InnerText = ui.UploadUrl;
                jobRealLink.InnerText = ui.RealUrl;
                jobDescription.InnerText = ui.Description;
                jobStartTime.InnerText = ui.StartTime;
                jobEndTime.InnerText = ui.EndTime;
                int targetStatus = ui.Status;
                // Status is stored as its integer text, for example 3 becomes "3".
                // loadCompletedUploadQueue reads it back with Convert.ToInt32.
                jobState.InnerText = targetStatus.ToString();

                jobNode.AppendChild(jobLocation);
                jobNode.AppendChild(jobFileName);
                jobNode.AppendChild(jobLabel);
                jobNode.AppendChild(jobFileSize);
                jobNode.AppendChild(jobAccount);
                jobNode.AppendChild(jobLink);
                jobNode.AppendChild(jobState);
                jobNode.AppendChild(jobUploadLink);
                jobNode.AppendChild(jobRealLink);
                jobNode.AppendChild(jobDescription);
                jobNode.AppendChild(jobStartTime);
                jobNode.AppendChild(jobEndTime);

                queueXml.DocumentElement.AppendChild(jobNode);
            }
            FileStream file = null;
            try
            {
                file = new FileStream(completedUploadQueuePath, FileMode.Create);
                queueXml.Save(file);
            }
            finally
            {
                if (file != null)
                {
                    file.Close();
                }

                statusLabel.Text = "";
                savingCompletedUploadQueue = false;
            }
        }

        /// <summary>
        /// Reads the saved completed list and appends it to completedUploadedList, giving each job
        /// the next completedUploadObjectCounter value as its ID. JobLocation, FileName, JobLabel,
        /// FileSize, JobAccount, JobLink, UploadLink and JobState must all be present. If one is
        /// missing, SelectSingleNode gives null and reading InnerText throws.
        /// </summary>
        private void loadCompletedUploadQueue()
        {
            int i = 0;
            XmlDocument queueXml = new XmlDocument();
            queueXml.Load(completedUploadQueuePath);
            XmlNodeList nodeList = queueXml.SelectNodes("UploadQueue/Job");
            foreach(XmlNode item in nodeList){
                string location = item.SelectSingleNode("JobLocation").InnerText;
                string fileName = item.SelectSingleNode("FileName").InnerText;
                string label = item.SelectSingleNode("JobLabel").InnerText;
                // FileSize and JobState are parsed with the current culture. The file was written
                // with ToString under the culture in use at that time, for example "1048576" read
                // back as 1048576.0.
                double tsize = Convert.ToDouble(item.SelectSingleNode("FileSize").InnerText);
                string jobAccount = item.SelectSingleNode("JobAccount").InnerText;
                string link = item.SelectSingleNode("JobLink").InnerText;
                string uploadLink = item.SelectSingleNode("UploadLink").InnerText;
                int jobState = Convert.ToInt32(item.SelectSingleNode("JobState").InnerText);

                uploadInstance newitem = new uploadInstance(completedUploadObjectCounter, location, fileName, label, jobAccount, jobState, tsize);
                newitem.Url = link;
                newitem.UploadUrl = uploadLink;
                // Extra features
                Type type = typeof(XmlNode);
                XmlNode realURL = item.SelectSingleNode("RealLink");
                // IsInstanceOfType returns false for null, so jobs saved without RealLink,
                // Description, StartTime or EndTime load with those fields left at the
                // constructor's values.
                if (type.IsInstanceOfType(realURL))
                {
                    newitem.RealUrl = realURL.InnerText;
                }
                XmlNode discription = item.SelectSingleNode("Description");
                if (type.IsInstanceOfType(discription))
                {
                    newitem.Description = discription.InnerText;
                }
                XmlNode startTime = item.SelectSingleNode("StartTime");
                if (type.IsInstanceOfType(startTime))
                {
                    newitem.StartTime = startTime.InnerText;
                }
                XmlNode endTime = item.SelectSingleNode("EndTime");
                if (type.IsInstanceOfType(endTime))
                {
                    newitem.EndTime = endTime.InnerText;
                }
                completedUploadedList.Add(newitem);
                completedUploadObjectCounter++;
                i++;
            }
            // i counts the jobs added by this call, so the view grows by exactly that many rows on
            // top of any already shown.
            myListView9.VirtualListSize = myListView9.VirtualListSize + i;
        }

        /// <summary>
        /// Acts only while the completed list has focus. Each selected item is copied as
        /// account|Url|file name followed by CRLF.
        /// </summary>
        private void toolStripMenuItem46_Click(object sender, EventArgs e)
        {
            //Copy File/Account
            if (myListView9.Focused)
            {
                StringBuilder uploadAccountInfoString = new StringBuilder();
                ListView.SelectedIndexCollection index = myListView9.SelectedIndices;
                for (int i = 0; i < index.Count; i++)
                {
                    int targetIndex = index[i];
                    uploadAccountInfoString.Append(completedUploadedList[targetIndex].UploadAccount)
                        .Append("|").Append(completedUploadedList[targetIndex].Url).Append("|").Append(completedUploadedList[targetIndex].FileName).Append("\r\n");
                }
                Clipboard.SetDataObject(uploadAccountInfoString.ToString(), true);
            }
        }

        /// <summary>
        /// Moves the selected finished uploads back into the upload queue at status 1, each with a
        /// fresh InstanceID from uploadObjectCounter, for checkUploadPanel to start. The log pane
        /// is cleared first because its source item is leaving the list. Only the completed list is
        /// saved afterwards.
        /// </summary>
        private void restartCompletedUpload()
        {
            myListView10.VirtualListSize = 0;
            completedUploadLogItem = new List<ListViewItem>();
            myListView10.Refresh();
            ListView.SelectedIndexCollection index = myListView9.SelectedIndices;
            // Walks the live selection from its end, so each RemoveAt takes a later index before
            // an earlier one.
            for (int i = index.Count - 1; i >= 0; i--)
            {
                int targetIndex = index[i];
                uploadInstance item = completedUploadedList[targetIndex];
                item.InstanceID = uploadObjectCounter;
                item.Status = 1;
                uploadObjectCounter++;
                virtualUploadItemList.Add(item);
                myListView3.VirtualListSize++;
                myListView3.Refresh();
                myListView9.VirtualListSize--;
                completedUploadedList.RemoveAt(targetIndex);
                myListView9.Refresh();
            }
            saveCompletedUploadQueue();
        }

        /// <summary>
        /// Removes the selected finished uploads after confirmation by the menu handler, clears the
        /// log pane whose source may be removed, and saves the completed list.
        /// </summary>
        private void deleteCompletedUpload()
        {
            myListView10.VirtualListSize = 0;
            completedUploadLogItem = new List<ListViewItem>();
            myListView10.Refresh();
            ListView.SelectedIndexCollection index = myListView9.SelectedIndices;
            List<int> selectedIndex = new List<int>();
            foreach (int i in index){
                selectedIndex.Add(i);
            }
            // Runs backwards over a copy of the selection so each RemoveAt leaves the earlier
            // indices valid. Each removal is matched by a decrement of VirtualListSize.
            for (int i = selectedIndex.Count - 1; i >= 0; i--)
            {
                int targetIndex = selectedIndex[i];
                completedUploadedList.RemoveAt(targetIndex);
                myListView9.VirtualListSize--;
            }
            myListView9.Refresh();
            saveCompletedUploadQueue();
        }

        /// <summary>
        /// Reading Items[i] on a virtual list makes the view request row i, so every row is built
        /// once and marked selected.
        /// </summary>
        private void selectAllCompletedUpload()
        {
            for (int i = 0; i < completedUploadedList.Count; i++)
            {
                myListView9.Items[i].Selected = true;
            }
        }

        /// <summary>
        /// Copies text for the selected finished uploads, one line per item. copyDescription takes
        /// precedence and ignores the other flags. Otherwise each line holds RealUrl or Url,
        /// followed by |FileName when copyFileName is set. Example: (false, true, false) gives
        /// "Url|FileName" per line.
        /// </summary>
        private void copyCompletedUpload(bool copyRealUrl, bool copyFileName, bool copyDescription)
        {
            StringBuilder selectedItem = new StringBuilder();
            ListView.SelectedIndexCollection index = myListView9.SelectedIndices;
            if (copyDescription)
            {
                for (int i = 0; i < index.Count; i++)
                {
                    int targetIndex = index[i];
                    selectedItem.Append(completedUploadedList[targetIndex].Description).Append("\r\n");
                }
            }
            else
            {
                for (int i = 0; i < index.Count; i++)
                {
                    int targetIndex = index[i];
                    if (copyRealUrl)
                    {
                        selectedItem.Append(completedUploadedList[targetIndex].RealUrl);
                    }
                    else
                    {
                        selectedItem.Append(completedUploadedList[targetIndex].Url);
                    }
                    if (copyFileName)
                    {
                        selectedItem.Append("|" + completedUploadedList[targetIndex].FileName);
                    }
                    selectedItem.Append("\r\n");
                }
            }
            Clipboard.SetDataObject(selectedItem.ToString(), true);
        }

        /// <summary>
        /// Copies the selected log rows of the item at list9Index, each as "time message" with a
        /// CRLF ending. It returns when nothing is selected in the completed list. Passing false to
        /// SetDataObject means the text is not kept on the clipboard after the program exits.
        /// </summary>
        private void copyCompletedUploadLog()
        {
            ListView.SelectedIndexCollection index = myListView10.SelectedIndices;
            if (myListView9.SelectedIndices.Count == 0)
            {
                return;
            }
            string item = "";
            for (int i = 0; i < index.Count; i++)
            {
                int targetIndex = index[i];
                item += completedUploadedList[list9Index].EventLog[targetIndex].Text +
                    " " + completedUploadedList[list9Index].EventLog[targetIndex].SubItems[1].Text + "\r\n";
            }
            Clipboard.SetDataObject(item, false);
        }

        /// <summary>
        /// Selects each log row of the current item by index. It does nothing when no finished
        /// upload is selected.
        /// </summary>
        private void selectAllCompletedUploadLog()
        {
            if (list9Index == -1)
            {
                return;
            }
            for (int i = 0; i < completedUploadedList[list9Index].EventLog.Count; i++)
            {
                myListView10.Items[i].Selected = true;
            }
        }

        /// <summary>
        /// Clears the stored log messages of the selected finished upload and empties the log pane,
        /// setting its size to 0 first so no row is requested from a list that no longer exists.
        /// </summary>
        private void clearCompletedUploadLog()
        {
            if (list9Index == -1)
            {
                return;
            }
            myListView10.VirtualListSize = 0;
            completedUploadedList[list9Index].clearLogMessages();
            completedUploadLogItem = new List<ListViewItem>();
        }

        /// <summary>
        /// Sets up the delete queue's list and log views, then hooks the delete menu items: new,
        /// move up, move down, select all, remove finished, start, stop and remove.
        /// </summary>
        private void initDeletePanel()
        {
            InitDeleteListView();
            InitDeleteLogListView();
            toolStripMenuItem35.Click += new EventHandler(toolStripMenuItem35_Click);
            toolStripMenuItem39.Click += new EventHandler(toolStripMenuItem39_Click);
            toolStripMenuItem40.Click += new EventHandler(toolStripMenuItem40_Click);
            toolStripMenuItem41.Click += new EventHandler(toolStripMenuItem41_Click);
            toolStripMenuItem42.Click += new EventHandler(toolStripMenuItem42_Click);

            toolStripMenuItem36.Click += new EventHandler(toolStripMenuItem36_Click);
            toolStripMenuItem37.Click += new EventHandler(toolStripMenuItem37_Click);
            toolStripMenuItem38.Click += new EventHandler(toolStripMenuItem38_Click);
        }

        private void toolStripMenuItem38_Click(object sender, EventArgs e)
        {
            //Remove
            removeDelete();
        }

        private void toolStripMenuItem37_Click(object sender, EventArgs e)
        {
            //Stop
            stopDelete();
        }

        private void toolStripMenuItem36_Click(object sender, EventArgs e)
        {
            //Start
            startDelete();
        }

        private void toolStripMenuItem42_Click(object sender, EventArgs e)
        {
            removeCompletedDelete();
        }

        /// <summary>
        /// After confirmation, removes every delete task at status 3, going backwards so indices
        /// stay valid. The view then shrinks by the number removed, for example 5 rows with 2
        /// finished leaves 3, and the delete queue is saved.
        /// </summary>
        private void removeCompletedDelete()
        {
            if (MessageBox.Show("要刪除已完成的任務嗎?", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.No)
            {
                return;
            }
            int removed = 0;
            for (int i = virtualDeleteItemList.Count - 1; i >= 0; i--)
            {
                if (virtualDeleteItemList[i].Status == 3)
                {
                    virtualDeleteItemList.RemoveAt(i);
                    removed++;
                }
            }
            myListView11.VirtualListSize = myListView11.VirtualListSize - removed;
            saveDeleteQueue();
        }

        private void toolStripMenuItem41_Click(object sender, EventArgs e)
        {
            selectAllDelete();
        }

        /// <summary>
        /// Reading Items[i] on the virtual list builds each row so it can be marked selected.
        /// </summary>
        private void selectAllDelete()
        {
            for (int i = 0; i < virtualDeleteItemList.Count; i++)
            {
                myListView11.Items[i].Selected = true;
            }
        }

        private void toolStripMenuItem40_Click(object sender, EventArgs e)
        {
            moveDownDelete();
        }

        private void toolStripMenuItem39_Click(object sender, EventArgs e)
        {
            moveUpDelete();
        }

        /// <summary>
        /// Opens a new delete dialog each time. Each accepted task gets the next
        /// deleteObjectCounter value as its ID, is appended to the delete queue, and the view grows
        /// by the same count so its rows match the list.
        /// </summary>
        private void toolStripMenuItem35_Click(object sender, EventArgs e)
        {
            //New delete
            newDeleteGUI newDeleteGUI = new newDeleteGUI();
            if (newDeleteGUI.ShowDialog() == DialogResult.OK)
            {
                List<deleteInstance> deleteList = newDeleteGUI.getDeleteInstanceList();
                foreach (deleteInstance di in deleteList)
                {
                    di.InstanceID = deleteObjectCounter;
                    deleteObjectCounter++;
                }
                virtualDeleteItemList.AddRange(deleteList.ToArray());
                myListView11.VirtualListSize = myListView11.VirtualListSize + deleteList.Count;
                myListView11.Refresh();
            }
            newDeleteGUI.Dispose();
        }
    }
}
