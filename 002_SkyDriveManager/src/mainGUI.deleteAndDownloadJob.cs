/*
 * Manages the main window's delete and download job queues. Each queue is a list of job objects
 * shown in a virtual-mode ListView, and a second virtual ListView shows the selected job's event
 * log. User actions only move a job's Status between 0 (idle), 1 (queued), 2 (running), 3 (done)
 * and 4 (failed). The periodic check methods then start queued jobs on background threads until
 * the configured thread limit is reached. Each started worker sits at the same index in a thread
 * list and a worker list, and its thread is named after the job's Url so the stop, remove and
 * completion handlers can find it. Workers report back through delegates that re-invoke themselves
 * on the UI thread and look jobs up by InstanceID; every completion and removal rewrites the
 * queue's XML file.
 */
using System;
using System.IO;
using System.Text;
using System.Drawing;
using System.Xml;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Threading;
using WeifenLuo.WinFormsUI;

using generalComponents;

namespace SkyDriveManager
{
    //***************************************************
    //
    //Main GUI
    //
    //***************************************************
    public partial class mainGUI : DockContent
    {
        //------------------------------
        //
        //----------- new --------------
        //
        //------------------------------
        private void InitDeleteListView()
        {
            // Builds the four columns of the delete job list. Rows come from each job's
            // getInItemFormat, and their subitems fill these columns in order.
            ColumnHeader[] c1 = new ColumnHeader[4];
            c1[0] = new ColumnHeader();
            c1[0].Text = "#";
            c1[0].Width= 50;
            c1[1] = new ColumnHeader();
            c1[1].Text = "檔案名稱";
            c1[1].Width= 120;
            c1[2] = new ColumnHeader();
            c1[2].Text = "帳號";
            c1[2].Width= 200;
            c1[3] = new ColumnHeader();
            c1[3].Text = "網址";
            c1[3].Width= 450;
            myListView11.Columns.AddRange(c1);

            //virutal mode
            myListView11.VirtualMode = true;
            // In virtual mode the list stores no items of its own: every row is requested from
            // virtualDeleteItemList by index. Every add to or remove from that list must therefore
            // change VirtualListSize by the same amount.
            myListView11.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(myListView11_RetrieveVirtualItem);
            myListView11.SelectedIndexChanged +=new EventHandler(myListView11_SelectedIndexChanged);
            myListView11.DoubleClick += new EventHandler(myListView11_DoubleClick);

            //image list
            myListView11.SmallImageList = imageList1;

            //context menu strip

            myListView11.ContextMenuStrip = contextMenuStrip8;

        }
        /// <summary>
        /// A double click toggles a job between idle and queued, or stops it if it is running.
        /// Completed jobs (status 3) are not changed.
        /// </summary>
        private void myListView11_DoubleClick(object sender, EventArgs e)
        {
            int sIndex = myListView11.SelectedIndices[0];
            //修改狀態
            if (virtualDeleteItemList[sIndex].Status == 0 ||
                virtualDeleteItemList[sIndex].Status == 4 )
            {
                // Idle or failed jobs are queued again; checkDeletePanel starts them when a thread
                // slot is free.
                virtualDeleteItemList[sIndex].Status = 1;
                return;
            }

            if (virtualDeleteItemList[sIndex].Status == 1 )
            {
                // A queued job that has not started yet is simply taken off the queue.
                virtualDeleteItemList[sIndex].Status = 0;
                return;
            }

            if (virtualDeleteItemList[sIndex].Status == 2)
            {
                // A running job is not changed here. The worker whose thread carries this job's
                // Url is asked to stop, and DeleteCompleted sets the status to 0 if the worker
                // reports a user stop.
                int workingIndex;
                //find correct running instance
                for (workingIndex = 0;
                     workingIndex < deleteWorkerThreadList.Count;
                     workingIndex++)
                {
                    if (deleteWorkerThreadList[workingIndex].Name ==
                        virtualDeleteItemList[sIndex].Url)
                    {
                        _deleteWorkerList[workingIndex].requestStop();
                    }
                }
                return;
            }

        }
        private void myListView11_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (myListView11.SelectedIndices.Count > 0)
            {
                // Only the first selected job drives the log view. list11Index is shared with
                // updateDeleteLog and clearDeleteLog, and -1 means no job is selected.
                list11Index = myListView11.SelectedIndices[0];
                updateDeleteLog();
            }
            else
            {
                list11Index = -1;
                myListView12.VirtualListSize = 0;
                deleteLogItem = new List<ListViewItem>();
            }
        }
        private void updateDeleteLog()
        {
            //get current delete instance log
            if (list11Index != -1)
            {
                // deleteLogItem is the list the log view reads its rows from. Because
                // checkDeletePanel calls this method on every check, events added since the last
                // check appear once the size below is updated.
                deleteLogItem = virtualDeleteItemList[list11Index].EventLog;

                //check size
                if (myListView12.VirtualListSize != deleteLogItem.Count)
                {
                    myListView12.VirtualListSize = deleteLogItem.Count;
                }
            }
            //no select
            else
            {
                myListView12.VirtualListSize = 0;
                deleteLogItem = new List<ListViewItem>();
            }
        }
        //----------- virtual mode retrieve item ---------------
        private void myListView11_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            // A new ListViewItem is built from the job for each row request, so status and
            // progress changes show up after a Refresh without keeping stored items in sync.
            ListViewItem q = virtualDeleteItemList[e.ItemIndex].getInItemFormat();

            //speed up
            if (e.ItemIndex % 2 != 0)
            {
                // Odd rows (1, 3, 5 and so on) get a light grey background, striping the list.
                q.BackColor = Color.WhiteSmoke;
            }

            e.Item = q;
        }
        private void InitDeleteLogListView()
        {
            ColumnHeader[] c1 = new ColumnHeader[2];
            c1[0] = new ColumnHeader();
            c1[0].Text = "時間";
            c1[0].Width = 200;
            c1[1] = new ColumnHeader();
            c1[1].Text = "訊息";
            c1[1].Width = 450;
            myListView12.Columns.AddRange(c1);

            //virutal mode
            myListView12.VirtualMode = true;
            myListView12.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(myListView12_RetrieveVirtualItem);

            //Context Menu
            myListView12.ContextMenuStrip = contextMenuStrip1;
        }
        //----------- virtual mode retrieve ---------------
        private void myListView12_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            // With an empty log no item is supplied; updateDeleteLog keeps the view size equal to
            // the log count, which is 0 in that case.
            if (deleteLogItem.Count > 0)
            {
                e.Item = deleteLogItem[e.ItemIndex];
            }
        }
        //----------- find delete instace ---------------
        private int findIndexInDeleteList(int objectID)
        {
            // Linear search by InstanceID, which stays fixed while row positions shift as jobs are
            // removed. A result of -1 means the job is gone, for example removed while its worker
            // was still reporting, and callers then drop the report.
            int index; for (index = 0; index < virtualDeleteItemList.Count; index++)
            {
                if (virtualDeleteItemList[index].InstanceID == objectID)
                {
                    return index;
                }
            }
            return -1;
        }
        //----------- delete message & update ---------------
        private delegate void deleteMessageDelegate(int _deleteObjectID,
                                                    int messageType, string message);
        private void DeleteMessage(int _deleteObjectID,
                                   int messageType, string message)
        {
            //thread handler
            if (this.InvokeRequired)
            {
                // When called from a worker thread, Invoke runs this same method on the UI thread
                // and blocks the worker until it returns. The job list is therefore changed here
                // on the UI thread.
                deleteMessage = new deleteMessageDelegate(DeleteMessage);
                this.Invoke(deleteMessage, new object[] { _deleteObjectID,
                                                       messageType, message});
                return;
            }

            //find instance index
            int index = findIndexInDeleteList(_deleteObjectID);
            if (index != -1)
            {
                // The message is appended to the job's log; the log view shows it on the next
                // updateDeleteLog.
                virtualDeleteItemList[index].addEvent(messageType, message);
                return;
            }
        }
        private delegate void deleteCompletedDelegate(int _deleteObjectID, bool success, bool userStop);
        private void DeleteCompleted(int _deleteObjectID, bool success, bool userStop)
        {
            //thread handler
            if (this.InvokeRequired)
            {
                // Marshalled to the UI thread the same way as DeleteMessage.
                deleteCompleted = new deleteCompletedDelegate(DeleteCompleted);
                this.Invoke(deleteCompleted, new object[] { _deleteObjectID, success, userStop });
                return;
            }

            //find instance index
            int index = findIndexInDeleteList(_deleteObjectID);
            if (index != -1)
            {
                //check user stop
                if (userStop == true)
                {
                    // A user stop returns the job to idle with no log line, so it can be queued
                    // again. Otherwise status 3 or 4 records the result, together with a log line.
                    virtualDeleteItemList[index].Status = 0;
                }
                else
                {
                    virtualDeleteItemList[index].Status = success ? 3 : 4;
                    virtualDeleteItemList[index].addEvent(success ? 0 : 1,
                                                          success ? "刪除完成" : "刪除失敗");
                }

                //remove thread
                int workerIndex;
                // The thread list and the worker list are kept in step by index, so both entries
                // are removed together. They are matched by the thread Name, which startDelete set
                // to the job's Url.
                for (workerIndex = 0;
                     workerIndex < deleteWorkerThreadList.Count;
                     workerIndex++)
                {
                    if (deleteWorkerThreadList[workerIndex].Name ==
                        virtualDeleteItemList[index].Url)
                    {
                        deleteWorkerThreadList.RemoveAt(workerIndex);
                        _deleteWorkerList.RemoveAt(workerIndex);
                    }
                }

                //check for deleting
                if (virtualDeleteItemList[index].Delete == true)
                {
                    // Jobs that removeDelete flagged while running are removed only now, after
                    // their worker has reported completion, and the view shrinks by one row.
                    virtualDeleteItemList.RemoveAt(index);
                    myListView11.VirtualListSize -= 1;
                    if (list11Index > index)
                    {
                        list11Index--;
                    }
                    else if (list11Index == index)
                    {
                        list11Index = -1;
                    }
                }

                //save queue
                saveDeleteQueue();
            }
        }
        //----------- save deleteqputu ---------------
        private void saveDeleteQueue()
        {
            // The flag stays true for the whole rewrite of the file and is cleared at the end.
            savingDeleteQueue = true;

            statusLabel.Text = "儲存刪除清單中....";

            //start save queue
            XmlDocument _xmlDoc = new XmlDocument();
            // Starts from an empty DeleteQueue root and appends one Job element per job in list
            // order, so the file holds the whole current list.
            StringBuilder sb = new StringBuilder();
            sb.Append("<?xml version=\"1.0\" encoding=\"UTF-8\"?>");
            sb.Append("<DeleteQueue>");
            sb.Append("</DeleteQueue>");
            _xmlDoc.LoadXml(sb.ToString());

            foreach (deleteInstance q in virtualDeleteItemList)
            {
                //Create new Job
                XmlElement Job = _xmlDoc.CreateElement("Job");

                //Create FileName XMl Element
                XmlElement FileName = _xmlDoc.CreateElement("FileName");

                //Create JobWebsite XMl Element
                XmlElement JobAccount = _xmlDoc.CreateElement("JobAccount");

                //Create JobLink XMl Element
                XmlElement JobLink = _xmlDoc.CreateElement("JobLink");

                //Create JobState XMl Element
                XmlElement JobState = _xmlDoc.CreateElement("JobState");

                FileName.InnerText = q.FileName;

                JobAccount.InnerText = q.UploadAccount;


                JobLink.InnerText = q.Url;

                int temp = q.Status;
                // Queued (1) and running (2) jobs are saved as idle (0). No worker exists for them
                // after loading, so a loaded job must not look running or be started by
                // checkDeletePanel on its own. Done (3) and failed (4) keep their values.
                if (temp == 1 || temp == 2)
                {
                    temp = 0;
                }
                JobState.InnerText = temp.ToString();


                // loadDeleteQueue looks these elements up by name, so their order within the Job
                // is not relied on; the names must match there exactly.
                Job.AppendChild(FileName);
                Job.AppendChild(JobAccount);
                Job.AppendChild(JobLink);
                Job.AppendChild(JobState);

                _xmlDoc.DocumentElement.AppendChild(Job);

            }
            // FileMode.Create replaces any existing file. The stream is closed right after saving
            // so the next save can open the file again.
            FileStream fs = null;
            try
            {
                fs = new FileStream(deleteQueuePath, FileMode.Create);
                _xmlDoc.Save(fs);
            }
            finally
            {
                if (fs != null)
                {
                    fs.Close();
                }

                statusLabel.Text = "";
                savingDeleteQueue = false;
            }
        }
        private void loadDeleteQueue()
        {
            int counter = 0;
            XmlDocument _xmlDoc = new XmlDocument();
            // With XmlResolver set to null, external resources such as DTDs and entities
            // referenced by the file are not fetched while loading.
            _xmlDoc.XmlResolver = null;
            _xmlDoc.Load(deleteQueuePath);
            XmlNodeList nodeList = _xmlDoc.SelectNodes("DeleteQueue/Job");
            foreach (XmlNode node in nodeList)
            {
                string _fileName, _uploadAccount, _url;
                int status;
                // All four elements are required. A missing one makes SelectSingleNode return null
                // and the InnerText read throw, and a non-numeric JobState makes Convert.ToInt32
                // throw.
                _fileName = node.SelectSingleNode("FileName").InnerText;
                _uploadAccount = node.SelectSingleNode("JobAccount").InnerText;
                _url = node.SelectSingleNode("JobLink").InnerText;
                status = Convert.ToInt32(node.SelectSingleNode("JobState").InnerText);

                // Each loaded job gets the next deleteObjectCounter value as its InstanceID. For
                // example, with the counter at 10, three jobs get IDs 10, 11 and 12, and the
                // counter ends at 13.
                deleteInstance di = new deleteInstance(deleteObjectCounter, _fileName, _uploadAccount,
                    status, _url);

                virtualDeleteItemList.Add(di);
                deleteObjectCounter++;
                counter++;
            }

            // The view grows once by the number of loaded jobs, added to whatever size it already
            // had.
            myListView11.VirtualListSize += counter;
        }


        /// <summary>
        /// Starts one queued delete job, but only once its account is signed in; otherwise it
        /// requests a login and leaves the job queued.
        /// </summary>
        private void startDelete(int index)
        {
            //ckeck if account online
            string account = virtualDeleteItemList[index].UploadAccount;
            accountInstance selectedAccount = null;
            int accountIndex;
            // Only the first account whose UserAccount equals the job's account is considered,
            // since every branch inside the match leaves the loop or the method.
            for (accountIndex = 0; accountIndex < accountInstanceList.Count; accountIndex++)
            {
                if (accountInstanceList[accountIndex].UserAccount == account)
                {
                    // Account status 2 is treated as ready: UploadCount is raised for that account
                    // and it is handed to the worker.
                    if (accountInstanceList[accountIndex].Status == 2)
                    {
                        //account ready
                        accountInstanceList[accountIndex].UploadCount++;
                        selectedAccount = accountInstanceList[accountIndex];
                        break;
                    }
                    else
                    {
                        // Any other account status requests a login by setting it to 4 and
                        // rebuilding its row in accountInstanceItem. Statuses 1 and 4 are left
                        // alone, so the request is made once and not repeated on every check. The
                        // job keeps status 1 and is tried again on a later checkDeletePanel call.
                        if (accountInstanceList[accountIndex].Status != 1 &&
                            accountInstanceList[accountIndex].Status != 4)
                        {
                            virtualDeleteItemList[index].addEvent(0, "登入帳號中...");
                            accountInstanceList[accountIndex].Status = 4;
                            accountInstanceItem[accountIndex] = accountInstanceList[accountIndex].getInItemFormat();
                        }
                        return;
                    }
                }

            }

            //check if account exist
            if (selectedAccount == null)
            {
                // This is reached only when no account matches, because a matching account that
                // isn't ready returns above. The job is marked failed with a log message.
                virtualDeleteItemList[index].Status = 4;
                virtualDeleteItemList[index].addEvent(1, "帳號不存在, 請檢查帳號列表");
            }
            else
            {
                //load method
                deleteMessage = new deleteMessageDelegate(DeleteMessage);
                deleteCompleted = new deleteCompletedDelegate(DeleteCompleted);

                //needed in SkyDrive
                _reportAccountSpace = new reportAccountSpace(ReportAccountSpace);
                _returnCookieSession = new returnCookieSession(ReturnCookieSession);


                //change file status
                virtualDeleteItemList[index].Status = 2;


                //delete object 
                SkyDriveDeleteWorker _sda = new SkyDriveDeleteWorker(this,
                                                                     deleteMessage,
                                                                     deleteCompleted,
                                                                     _reportAccountSpace,
                                                                     _returnCookieSession,
                                                                     virtualDeleteItemList[index],
                                                                     selectedAccount);
                // The worker gets the form, the four callbacks, the job, the ready account and the
                // shared configuration, and runs its delete method on a background thread.
                _sda.setConfig(_config);
                Thread _deleteThread = new Thread(new ThreadStart(_sda.delete));
                _deleteThread.IsBackground = true;
                // The thread is named after the job's Url; the stop, remove and completion
                // handlers match workers by this name.
                _deleteThread.Name = virtualDeleteItemList[index].Url;
                _deleteThread.Start();

                // The thread and its worker are appended together so they share the same index in
                // both lists.
                deleteWorkerThreadList.Add(_deleteThread);
                _deleteWorkerList.Add(_sda);
            }

        }

        /// <summary>
        /// Refreshes the job list and log view, then fills free thread slots with queued jobs.
        /// </summary>
        private void checkDeletePanel()
        {
            //refresh all
            myListView11.Refresh();

            //refresh log
            updateDeleteLog();

            //check current thread
            int index;
            for (index = 0; index < virtualDeleteItemList.Count; index++)
            {
                // Queued jobs start in list order until the running threads reach MaxDeleteThread.
                // For example, with a limit of 2, one running job and queued jobs at rows 0 and 3,
                // row 0 starts and the loop returns before row 3. A job whose account is still
                // signing in starts no thread, so the loop moves on to later queued jobs.
                if (deleteWorkerThreadList.Count >= _config.MaxDeleteThread)
                {
                    return;
                }

                if (virtualDeleteItemList[index].Status == 1)
                {
                    startDelete(index);
                }
            }

        }

        private void startDelete()
        {
            //start all selected item
            foreach (int sIndex in myListView11.SelectedIndices)
            {
                // Queues only idle (0) and failed (4) jobs among the selection; queued, running
                // and completed jobs are left as they are.
                if (virtualDeleteItemList[sIndex].Status != 1 &&
                    virtualDeleteItemList[sIndex].Status != 2 &&
                    virtualDeleteItemList[sIndex].Status != 3 )
                {
                    virtualDeleteItemList[sIndex].Status = 1;
                }
            }
        }
        private void stopDelete()
        {
            //stop all selected item
            ListView.SelectedIndexCollection sIndexC = myListView11.SelectedIndices;
            for (int counter = 0; counter < sIndexC.Count; counter++)
            {
                int q = sIndexC[counter];
                // Running jobs are asked to stop through their worker and change status only when
                // DeleteCompleted runs. Queued jobs are taken off the queue at once.
                if (virtualDeleteItemList[q].Status == 2)
                {
                    int workingIndex;
                    //find correct running instance
                    for (workingIndex = 0;
                         workingIndex < deleteWorkerThreadList.Count;
                         workingIndex++)
                    {
                        if (deleteWorkerThreadList[workingIndex].Name ==
                            virtualDeleteItemList[q].Url)
                        {
                            _deleteWorkerList[workingIndex].requestStop();
                        }
                    }
                }
                else if (virtualDeleteItemList[q].Status == 1)
                {
                    virtualDeleteItemList[q].Status = 0;
                }
            }
        }
        private void removeDelete()
        {
            //stop updating instance log
            list11Index = -1;
            myListView12.VirtualListSize = 0;
            deleteLogItem = new List<ListViewItem>();

            //get all index
            ListView.SelectedIndexCollection sIndexC = myListView11.SelectedIndices;

            //change to list
            List<int> sIndexList = new List<int>();
            // The selected indices are copied before any removal changes the list and its size.
            foreach (int sIndex in sIndexC)
            {
                sIndexList.Add(sIndex);
            }

            //remove fom object list
            for (int counter = sIndexList.Count - 1; counter >= 0; counter--)
            {
                // Walks the selection backwards, so removing a higher row doesn't shift lower rows
                // that are still to be removed. With rows 2 and 5 selected, 5 goes first and row 2
                // stays in place; this relies on the selection listing rows in ascending order.
                int i = sIndexList[counter];
                //use abort
                if (virtualDeleteItemList[i].Status == 2)
                {
                    //stop all working thread
                    int workingIndex;
                    //find correct running instance
                    for (workingIndex = 0;
                         workingIndex < deleteWorkerThreadList.Count;
                         workingIndex++)
                    {
                        if (deleteWorkerThreadList[workingIndex].Name ==
                            virtualDeleteItemList[i].Url)
                        {
                            // A running job is only flagged and asked to stop; DeleteCompleted
                            // removes it once the worker reports back.
                            virtualDeleteItemList[i].Delete = true;
                            _deleteWorkerList[workingIndex].requestStop();
                        }
                    }
                }
                else
                {
                    // Jobs that are not running are removed at once, and the view shrinks by one
                    // row for each.
                    virtualDeleteItemList.RemoveAt(i);
                    myListView11.VirtualListSize -= 1;
                }
            }
            myListView11.Refresh();
            // The file is rewritten now. Flagged running jobs are still in the list, so they are
            // saved too until their completion removes them.
            saveDeleteQueue();
        }
        private void copyDeleteLog()
        {
            ListView.SelectedIndexCollection sIndexC = myListView12.SelectedIndices;
            if (myListView11.SelectedIndices.Count == 0)
            {
                return;
            }

            // The job comes from the first selected row of the job list and the lines from the
            // rows selected in the log view. Each line is the time column, a space and the message
            // column, ending in CRLF.
            int sIndex = myListView11.SelectedIndices[0];

            string copyString = "";
            //copy all log
            for (int counter = 0; counter < sIndexC.Count; counter++)
            {
                int sIndex2 = sIndexC[counter];

                copyString += virtualDeleteItemList[sIndex].EventLog[sIndex2].Text + " " +
                          virtualDeleteItemList[sIndex].EventLog[sIndex2].SubItems[1].Text + "\r\n";
            }
            // Passing false means the text is not kept on the clipboard after the program exits.
            Clipboard.SetDataObject(copyString, false);
        }
        private void clearDeleteLog()
        {
            // Zeroes the view first so it stops asking for rows, then clears the log of the job at
            // list11Index.
            myListView12.VirtualListSize = 0;
            if (list11Index != -1)
            {
                virtualDeleteItemList[list11Index].clearLogMessages();
            }
            deleteLogItem = new List<ListViewItem>();
        }
        //------------------------------
        //
        //----------- new --------------
        //
        //------------------------------
        private void initDownloadPanel()
        {
            //***** download *****

            //virutal mode
            myListView5.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(myListView5_RetrieveVirtualItem);
            // Wires the download list and its log view to the handlers below, which mirror the
            // delete panel but read from virtualDownloadItemList.
            myListView5.SelectedIndexChanged += new EventHandler(myListView5_SelectedIndexChanged);
            myListView5.DoubleClick += new EventHandler(myListView5_DoubleClick);

            //***** download log *****

            //virtual mode
            myListView6.RetrieveVirtualItem +=new RetrieveVirtualItemEventHandler(myListView6_RetrieveVirtualItem);
        }
        private void myListView5_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            // Rows are rebuilt from the job on each request and odd rows are shaded, as in the
            // delete list.
            ListViewItem q = virtualDownloadItemList[e.ItemIndex].getInItemFormat();

            //speed up
            if (e.ItemIndex % 2 != 0)
            {
                q.BackColor = Color.WhiteSmoke;
            }

            e.Item = q;
        }
        private void myListView5_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (myListView5.SelectedIndices.Count > 0)
            {
                // list5Index plays the same role for downloads that list11Index plays for deletes.
                list5Index = myListView5.SelectedIndices[0];
                updateDownloadLog();
            }
            else
            {
                list5Index = -1;
                myListView6.VirtualListSize = 0;
                downloadLogItem = new List<ListViewItem>();
            }
        }
        //----------- virtual mode retrieve item ---------------
        private void myListView6_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            if (downloadLogItem.Count > 0)
            {
                // Rows are supplied only while the log has entries; updateDownloadLog keeps the
                // view size equal to the log count.
                e.Item = downloadLogItem[e.ItemIndex];
            }
        }
        private void updateDownloadLog()
        {
            //get current download instance log
            if (list5Index != -1)
            {
                // Points the log view at the selected download's EventLog and resizes the view
                // only when the count has changed.
                downloadLogItem = virtualDownloadItemList[list5Index].EventLog;

                //check size
                if (myListView6.VirtualListSize != downloadLogItem.Count)
                {
                    myListView6.VirtualListSize = downloadLogItem.Count;
                }
            }
            //no select
            else
            {
                myListView6.VirtualListSize = 0;
                downloadLogItem = new List<ListViewItem>();
            }
        }
        //----------- find download instace ---------------
        private int findIndexInDownloadList(int objectID)
        {
            // Looks a download up by its fixed InstanceID and returns -1 when the job has been
            // removed.
            int index; for (index = 0; index < virtualDownloadItemList.Count; index++)
            {
                if (virtualDownloadItemList[index].InstanceID == objectID)
                {
                    return index;
                }
            }
            return -1;
        }

        private delegate void downloadProgressDelegate(int _downloadObjectID, double fileSize, string downloadSpeed, double totalDownload, double remainTime, double _downloadSpeed);
        private void DownloadProgress(int _downloadObjectID, double fileSize, string downloadSpeed, double totalDownload, double remainTime, double _downloadSpeed)
        {
            //thread handler
            if (this.InvokeRequired)
            {
                // Marshalled to the UI thread like the delete handlers; the worker waits until
                // each update has been applied.
                downloadProgress = new downloadProgressDelegate(DownloadProgress);
                this.Invoke(downloadProgress, new object[] { _downloadObjectID, fileSize, downloadSpeed, totalDownload, remainTime, _downloadSpeed });
                return;
            }

            //find instance index
            int index = findIndexInDownloadList(_downloadObjectID);
            if (index != -1)
            {
                // Progress values are only stored on the job and appear when checkDownloadPanel
                // refreshes the list. _DownloadSpeed, the number unlike the DownloadSpeed text, is
                // what checkDownloadPanel adds up for the total.
                virtualDownloadItemList[index].TotalSize = fileSize;
                virtualDownloadItemList[index].DownloadSpeed = downloadSpeed;
                virtualDownloadItemList[index].TotalCompleted = totalDownload;
                virtualDownloadItemList[index].TimeEstimate = remainTime;
                virtualDownloadItemList[index]._DownloadSpeed = _downloadSpeed;
            }
        }
        private delegate void downloadMessageDelegate(int _downloadObjectID, int messageType,
                                                      string message);
        private void DownloadMessage(int _downloadObjectID, int messageType, string message)
        {
            //thread handler
            if (this.InvokeRequired)
            {
                downloadMessage = new downloadMessageDelegate(DownloadMessage);
                this.Invoke(downloadMessage, new object[] { _downloadObjectID, 
                                                            messageType, message});
                return;
            }

            //find instance index
            int index = findIndexInDownloadList(_downloadObjectID);
            if (index != -1)
            {
                // Reports for a download that is no longer in the list are dropped.
                virtualDownloadItemList[index].addEvent(messageType, message);
            }
        }
        private delegate void downloadDataUpdateDelegate(int _downloadObjectID, 
                                                         int updateType, string updateString);
        private void DownloadDataUpdate(int _downloadObjectID, 
                                        int updateType, string updateString)
        {
            //thread handler
            if (this.InvokeRequired)
            {
                downloadDataUpdate = new downloadDataUpdateDelegate(DownloadDataUpdate);
                this.Invoke(downloadDataUpdate, new object[] { _downloadObjectID, 
                                                               updateType, updateString});
                return;
            }

            //find instance index
            int index = findIndexInDownloadList(_downloadObjectID);
            if (index != -1)
            {
                //filename
                if (updateType == 0)
                {
                    // updateType 0 sets the file name and 1 sets the total size; other types are
                    // ignored.
                    virtualDownloadItemList[index].FileName = updateString;
                }
                //file size
                else if (updateType == 1)
                {
                    // The size text is parsed as Int64, so text that isn't a whole number makes
                    // Convert.ToInt64 throw on the UI thread.
                    virtualDownloadItemList[index].TotalSize =  Convert.ToInt64(updateString);
                }
            }
        }

        private delegate void downloadCompletedDelegate(int _downloadObjectID, bool success, bool userStop);
        private void DownloadCompleted(int _downloadObjectID, bool success, bool userStop)
        {
            //thread handler
            if (this.InvokeRequired)
            {
                downloadCompleted = new downloadCompletedDelegate(DownloadCompleted);
                this.Invoke(downloadCompleted, new object[] { _downloadObjectID, success, userStop });
                return;
            }

            //find instance index
            int index = findIndexInDownloadList(_downloadObjectID);
            if (index != -1)
            {
                //check user stop
                if (userStop == true)
                {
                    // As with deletes, a user stop returns the job to idle without a log line.
                    virtualDownloadItemList[index].Status = 0;
                }
                else
                {
                    virtualDownloadItemList[index].Status = success ? 3 : 4;
                    virtualDownloadItemList[index].addEvent(success ? 0 : 1,
                                                            success ? "下载完成" : "下载失败");
                }
                //clear speed to 0
                virtualDownloadItemList[index].DownloadSpeed = "";
                // Both speed forms are reset so a finished job shows no leftover speed.
                // checkDownloadPanel adds up running jobs only.
                virtualDownloadItemList[index]._DownloadSpeed = 0;

                //save end time
                if (success == true)
                {
                    // EndTime is set only on success, as local time text in year-month-day
                    // hour:minute:second form. A failed or stopped job keeps its earlier EndTime.
                    DateTime now = DateTime.Now; string format = "yyyy-MM-dd HH:mm:ss";
                    virtualDownloadItemList[index].EndTime = now.ToString(format);
                }

                //remove thread
                int workerIndex;
                // Thread and worker entries are removed together, matched by the thread name that
                // startDownload set to the job's Url.
                for (workerIndex = 0;
                     workerIndex < downloadWorkerThreadList.Count;
                     workerIndex++)
                {
                    if (downloadWorkerThreadList[workerIndex].Name ==
                        virtualDownloadItemList[index].Url)
                    {
                        downloadWorkerThreadList.RemoveAt(workerIndex);
                        _downloadWorkerList.RemoveAt(workerIndex);
                    }
                }

                //check for deleting
                if (virtualDownloadItemList[index].Delete == true)
                {
                    // Jobs that removeDown flagged while running are removed here, after their
                    // worker has reported completion.
                    virtualDownloadItemList.RemoveAt(index);
                    myListView5.VirtualListSize -= 1;
                    if (list5Index > index)
                    {
                        list5Index--;
                    }
                    else if (list5Index == index)
                    {
                        list5Index = -1;
                    }
                }

                //save queue
                saveDownloadQueue();
            }
        }
        //----------- save downqputu ---------------
        private void saveDownloadQueue()
        {
            savingDownloadQueue = true;

            //message
            statusLabel.Text = "储存下载清单中....";

            //start save queue
            XmlDocument _xmlDoc = new XmlDocument();
            // Same scheme as the delete queue, with eight child elements per Job.
            // loadDownloadQueue finds them by name, so the spelling SaveDirectrory must stay
            // identical in both methods.
            StringBuilder sb = new StringBuilder();
            sb.Append("<?xml version=\"1.0\" encoding=\"UTF-8\"?>");
            sb.Append("<DownloadQueue>");
            sb.Append("</DownloadQueue>");
            _xmlDoc.LoadXml(sb.ToString());

            foreach (downloadInstance q in virtualDownloadItemList)
            {
                //Create new Job
                XmlElement Job = _xmlDoc.CreateElement("Job");

                //Create JobLink XMl Element
                XmlElement JobLink = _xmlDoc.CreateElement("JobLink");

                //Create FileName XMl Element
                XmlElement FileName = _xmlDoc.CreateElement("FileName");

                //Create JobLabel XMl Element
                XmlElement JobLabel = _xmlDoc.CreateElement("JobLabel");

                //Create SaveDirectrory XMl Element
                XmlElement SaveDirectrory = _xmlDoc.CreateElement("SaveDirectrory");

                //Create JobState XMl Element
                XmlElement JobState = _xmlDoc.CreateElement("JobState");

                //Create description XMl Element
                XmlElement Description = _xmlDoc.CreateElement("Description");

                //Create starttime XMl Element
                XmlElement StartTime = _xmlDoc.CreateElement("StartTime");

                //Create endtime XMl Element
                XmlElement EndTime = _xmlDoc.CreateElement("EndTime");

                JobLink.InnerText = q.Url;

                FileName.InnerText = q.FileName;

                JobLabel.InnerText = q.Label;

                SaveDirectrory.InnerText = q.SaveDirectory;

                StartTime.InnerText = q.StartTime;
                EndTime.InnerText = q.EndTime;

                int temp = q.Status;
                if (temp == 1 || temp == 2)
                {
                    // Queued and running jobs are saved as idle, for the same reason as in
                    // saveDeleteQueue.
                    temp = 0;
                }
                JobState.InnerText = temp.ToString();

                Description.InnerText = q.Description;

                Job.AppendChild(JobLink);
                Job.AppendChild(FileName);
                Job.AppendChild(JobLabel);
                Job.AppendChild(SaveDirectrory);
                Job.AppendChild(JobState);
                Job.AppendChild(Description);
                Job.AppendChild(StartTime);
                Job.AppendChild(EndTime);

                _xmlDoc.DocumentElement.AppendChild(Job);

            }
            // Replaces the existing file and closes the stream once the document is written.
            FileStream fs = null;
            try
            {
                fs = new FileStream(downloadQueuePath, FileMode.Create);
                _xmlDoc.Save(fs);
            }
            finally
            {
                if (fs != null)
                {
                    fs.Close();
                }

                statusLabel.Text = "";
                savingDownloadQueue = false;
            }
        }
        private void loadDownloadQueue()
        {
            int counter = 0;
            XmlDocument _xmlDoc = new XmlDocument();
            _xmlDoc.XmlResolver = null;
            // External resources referenced by the file are not fetched, as in loadDeleteQueue.
            _xmlDoc.Load(downloadQueuePath);
            XmlNodeList nodeList = _xmlDoc.SelectNodes("DownloadQueue/Job");
            foreach (XmlNode node in nodeList)
            {
                string url, filename, label, directory;
                int status;
                // JobLink, FileName, JobLabel, SaveDirectrory and JobState are required; a missing
                // one throws when its InnerText is read.
                url = node.SelectSingleNode("JobLink").InnerText;
                filename = node.SelectSingleNode("FileName").InnerText;
                label = node.SelectSingleNode("JobLabel").InnerText;
                directory = node.SelectSingleNode("SaveDirectrory").InnerText;
                status = Convert.ToInt32(node.SelectSingleNode("JobState").InnerText);

                // InstanceIDs come from downloadObjectCounter, which is advanced per job as in
                // loadDeleteQueue.
                downloadInstance di = new downloadInstance(downloadObjectCounter, url, filename,
                                                           label, directory, status);

                Type type = typeof(XmlNode);
                XmlNode nodeTemp;
                nodeTemp = node.SelectSingleNode("Description");
                // Description, StartTime and EndTime are optional. IsInstanceOfType is false for a
                // null node, so a missing element leaves the job's value unset and files without
                // these elements still load.
                if (type.IsInstanceOfType(nodeTemp))
                    di.Description = nodeTemp.InnerText;

                //add start time , end time
                nodeTemp = node.SelectSingleNode("StartTime");
                if (type.IsInstanceOfType(nodeTemp))
                    di.StartTime = nodeTemp.InnerText;
                nodeTemp = node.SelectSingleNode("EndTime");
                if (type.IsInstanceOfType(nodeTemp))
                    di.EndTime = nodeTemp.InnerText;

                virtualDownloadItemList.Add(di);
                downloadObjectCounter++;
                counter++;
            }

            // The view grows by the number of loaded jobs.
            myListView5.VirtualListSize += counter;
        }

        //------------------------------------
        //
        //      start download instance
        //
        //------------------------------------
        private void startDownload(int index)
        {
            //load method
            downloadProgress = new downloadProgressDelegate(DownloadProgress);
            // Downloads need no account, so every call starts a thread and raises
            // downloadWorkerThreadList.Count by one.
            downloadMessage = new downloadMessageDelegate(DownloadMessage);
            downloadDataUpdate = new downloadDataUpdateDelegate(DownloadDataUpdate);
            downloadCompleted = new downloadCompletedDelegate(DownloadCompleted);

            //change file status
            virtualDownloadItemList[index].Status = 2;

            //save start time
            DateTime now = DateTime.Now; string format = "yyyy-MM-dd HH:mm:ss";
            // StartTime is overwritten on every start, including restarts of completed jobs.
            virtualDownloadItemList[index].StartTime = now.ToString(format);

            SkyDriveDownloadWorker _sda = new SkyDriveDownloadWorker(this,
                                                  downloadProgress, downloadMessage, 
                                                  downloadDataUpdate, downloadCompleted,
                                                  virtualDownloadItemList[index], exeLocalPath);
            _sda.setConfig(_config);
            Thread downloadThread = new Thread(new ThreadStart(_sda.downloadFile));
            downloadThread.IsBackground = true;
            // Named after the job's Url so the stop, remove and completion handlers can match the
            // thread to its worker.
            downloadThread.Name = virtualDownloadItemList[index].Url;
            downloadThread.Start();

            downloadWorkerThreadList.Add(downloadThread);
            _downloadWorkerList.Add(_sda);
        }
        //------------------------------------
        //
        //      check download instance
        //
        //------------------------------------
        private void checkDownloadPanel()
        {
            double totalSpeed = 0.00;
            // Only running jobs count toward the total. For example, two running jobs at 100 and
            // 250 give 350, shown through getSpeedInStdFormat followed by the number of download
            // threads in parentheses.
            foreach (downloadInstance q in virtualDownloadItemList)
            {
                if (q.Status == 2)
                {
                    totalSpeed += q._DownloadSpeed;
                }
            }
            totalDownloadLabel.Text = "总下载: " + getSpeedInStdFormat(totalSpeed) + "(" + downloadWorkerThreadList.Count + ")";

            //refresh all
            myListView5.Refresh();

            //refresh log
            updateDownloadLog();

            //check current thread
            int index;
            for (index = 0; index < virtualDownloadItemList.Count; index++)
            {
                // Same limit rule as checkDeletePanel, using MaxDownloadThread. Since each start
                // adds a thread, a limit of 3 with 1 running starts the first two queued jobs and
                // then returns.
                if (downloadWorkerThreadList.Count >= _config.MaxDownloadThread)    //not allowed to download
                {
                    return;
                }

                if (virtualDownloadItemList[index].Status == 1)
                {
                    startDownload(index);
                }
            }
        }
        //****************************************
        //
        //  file control
        //
        //****************************************
        private void showDownloadForm()
        {
            // setMode(true) prepares the dialog before it is shown; only an OK result adds jobs.
            _newDownloadGUI.setMode(true);
            if (_newDownloadGUI.ShowDialog() == DialogResult.OK)
            {
                List<downloadInstance> returnList = _newDownloadGUI.getDownloadList();
                foreach (downloadInstance q in returnList)
                {
                    // Any InstanceID on the returned jobs is replaced with the next counter
                    // values, keeping IDs unique across loaded and added jobs.
                    q.InstanceID = downloadObjectCounter;
                    virtualDownloadItemList.Add(q);
                    downloadObjectCounter++;
                }
                // The view grows by the number of added jobs, and the queue file is rewritten with
                // them.
                myListView5.VirtualListSize += returnList.Count;
                myListView5.Refresh();
                saveDownloadQueue();
            }
        }

        private void startDown()
        {
            //start all selected item
            foreach (int sIndex in myListView5.SelectedIndices)
            {
                // Queues only idle and failed jobs; completed downloads stay done here, unlike in
                // reStartDown.
                if (virtualDownloadItemList[sIndex].Status != 1 &&
                    virtualDownloadItemList[sIndex].Status != 2 &&
                    virtualDownloadItemList[sIndex].Status != 3 )
                {
                    virtualDownloadItemList[sIndex].Status = 1;
                }
            }
        }
        private void reStartDown()
        {
            //start all selected item
            foreach (int sIndex in myListView5.SelectedIndices)
            {
                // Also re-queues completed jobs (status 3), so a finished download can run again;
                // only queued and running jobs are skipped.
                if (virtualDownloadItemList[sIndex].Status != 1 &&
                    virtualDownloadItemList[sIndex].Status != 2)
                {
                    virtualDownloadItemList[sIndex].Status = 1;
                }
            }
        }
        private void stopDown()
        {
            //stop all selected item
            ListView.SelectedIndexCollection sIndexC = myListView5.SelectedIndices;
            for (int counter = 0; counter < sIndexC.Count; counter++)
            {
                int q = sIndexC[counter];
                // Running downloads are asked to stop through their worker, while queued ones are
                // taken off the queue at once, as in stopDelete.
                if (virtualDownloadItemList[q].Status == 2)
                {
                    int workingIndex;
                    //find correct running instance
                    for (workingIndex = 0;
                         workingIndex < downloadWorkerThreadList.Count;
                         workingIndex++)
                    {
                        if (downloadWorkerThreadList[workingIndex].Name ==
                            virtualDownloadItemList[q].Url)
                        {
                            _downloadWorkerList[workingIndex].requestStop();
                        }
                    }
                }
                else if (virtualDownloadItemList[q].Status == 1)
                {
                    virtualDownloadItemList[q].Status = 0;
                }
            }
        }
        private void removeDown()
        {
            //stop updating instance log
            list5Index = -1;
            myListView6.VirtualListSize = 0;
            downloadLogItem = new List<ListViewItem>();

            //get all index
            ListView.SelectedIndexCollection sIndexC = myListView5.SelectedIndices;

            //change to list
            List<int> sIndexList = new List<int>();
            foreach (int sIndex in sIndexC)
            {
                sIndexList.Add(sIndex);
            }

            //remove fom object list
            for (int counter = sIndexList.Count - 1; counter >= 0; counter--)
            {
                // The selection is walked backwards so that removals don't shift rows still to be
                // removed, as in removeDelete.
                int i = sIndexList[counter];
                //use abort
                if (virtualDownloadItemList[i].Status == 2)
                {
                    //stop all working thread
                    int workingIndex;
                    //find correct running instance
                    for (workingIndex = 0;
                         workingIndex < downloadWorkerThreadList.Count;
                         workingIndex++)
                    {
                        if (downloadWorkerThreadList[workingIndex].Name ==
                            virtualDownloadItemList[i].Url)
                        {
                            // A running download is flagged and stopped; DownloadCompleted removes
                            // it when the worker reports back.
                            virtualDownloadItemList[i].Delete = true;
                            _downloadWorkerList[workingIndex].requestStop();
                        }
                    }
                }
                else
                {
                    virtualDownloadItemList.RemoveAt(i);
                    myListView5.VirtualListSize -= 1;
                }
            }
            myListView5.Refresh();
            // Rewrites the queue file, including flagged downloads that are still running.
            saveDownloadQueue();
        }

        /// <summary>
        /// Callback signatures for handlers that the form passes to worker objects.
        /// reportAccountSpace and returnCookieSession are built in startDelete and given to the
        /// delete worker.
        /// </summary>
        private delegate void completedLogin(int instanceID, bool success, bool userStop);
        private delegate void deleteFile(string _url);
        private delegate void deleteFolder(int treeNodeID);
        private delegate void processComplete(bool success, bool userStop);
        private delegate void receiveRealLink(string url, string realUrl);
        private delegate void renameFile(string oldFileUrl, string newFileName, string newFileUrl);
        private delegate void renameFolder(int nodeID, string nodeNewNama, string nodeNewUrl);
        private delegate void reportAccountSpace(int instanceID, double usedSize, double totalSize);
        private delegate void reportLogMessage(int messageType, string message);
        private delegate void reportLoginMessage(int instanceID, int messageType, string message);
        private delegate void returnCookieSession(int instanceID, List<myCookie> session);
        private delegate void returnFileList(List<fileInstance> _fileInstanceList);
        private delegate void returnFolderList(int parentNodeListID, List<folderInstance> _folderInstanceList);
        private delegate void returnHomeUrl(int instanceID, string homeUrl);
        private delegate void uploadCompletedDelegate(int _uploadObjectID, int _accountID, bool success, bool userStop);
        private delegate void uploadDataUpdateDelegate(int _uploadObjectID, int updateType, string updateString);
        private delegate void uploadMessageDelegate(int _uploadObjectID, int messageType, string message);
        private delegate void uploadProgressDelegate(int _uploadObjectID, double totalUpload, double remainTime, double _uploadSpeed, string uploadSpeed);
    }
}
