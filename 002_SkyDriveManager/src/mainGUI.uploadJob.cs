/*
 * Runs the upload queue side of the main window. The virtual list view myListView3 builds its rows
 * on demand from virtualUploadItemList, and myListView4 shows the event log of the job selected
 * there. Worker threads report back through UploadProgress, UploadMessage, UploadDataUpdate and
 * UploadCompleted. Each one re-invokes itself on the UI thread and then looks the job up by
 * InstanceID, because list positions shift when jobs are sorted, removed or moved. UploadCompleted
 * sets the job's final status, detaches its worker, may move the job to the completed list, saves
 * the queue and decrements the account's UploadCount. saveUploadQueue and loadUploadQueue write
 * the queue to the XML file at uploadQueuePath and read it back.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Drawing;
using System.Xml;
using System.Text;
using System.IO;

namespace SkyDriveManager {
    public partial class mainGUI {

//-------------------------------------------------------------------------------
        private void initUploadPanel() {
            // A virtual ListView gets every row through RetrieveVirtualItem, so these
            // subscriptions are what let the queue and its log appear at all. Each call adds the
            // handlers again, so calling this twice would run every handler twice per event.
            this.myListView3.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(myListView3_RetrieveVirtualItem);
            this.myListView3.SelectedIndexChanged += new EventHandler(myListView3_SelectedIndexChanged);
            this.myListView3.DoubleClick += new EventHandler(myListView3_DoubleClick);
            this.myListView3.ColumnClick += new System.Windows.Forms.ColumnClickEventHandler(myListView3_ColumnClick);
            this.myListView4.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(myListView4_RetrieveVirtualItem);

            initCompletedUploadPanel();

            this.toolStripMenuItem26.Click += new System.EventHandler(this.toolStripMenuItem26_Click);
            this.toolStripMenuItem27.Click += new System.EventHandler(this.toolStripMenuItem27_Click);
            this.toolStripMenuItem31.Click += new System.EventHandler(this.toolStripMenuItem31_Click);

            this.toolStripMenuItem45.Click += new System.EventHandler(this.toolStripMenuItem45_Click);
            this.toolStripMenuItem46.Click += new System.EventHandler(this.toolStripMenuItem46_Click);
            
        }

        /// <summary>
        /// Copies one "UploadAccount|Url|FileName" line per selected job, for example
        /// "acc|url1|a.zip\r\n". Passing true keeps the text on the clipboard after the application
        /// exits.
        /// </summary>
        private void toolStripMenuItem45_Click(object sender, EventArgs e) {
            if (myListView3.Focused) {
                StringBuilder sb = new StringBuilder();
                System.Windows.Forms.ListView.SelectedIndexCollection selectedIndex = myListView3.SelectedIndices;
                for (int i = 0; i < selectedIndex.Count; i++) {
                    int _Index = selectedIndex[i];
                    sb.Append(virtualUploadItemList[_Index].UploadAccount).Append("|").Append(virtualUploadItemList[_Index].Url).Append("|").Append(virtualUploadItemList[_Index].FileName).Append("\r\n");
                }
                Clipboard.SetDataObject(sb.ToString(), true);
            }
        }
        
        /// <summary>
        /// Copies only the FileName of each selected job, one per line, and keeps it on the
        /// clipboard after exit.
        /// </summary>
        private void toolStripMenuItem31_Click(object sender, EventArgs e) {
            if (myListView3.Focused) {
                StringBuilder sb = new StringBuilder();
                System.Windows.Forms.ListView.SelectedIndexCollection selectedIndex = myListView3.SelectedIndices;
                for (int i = 0; i < selectedIndex.Count; i++) {
                    int _Index = selectedIndex[i];
                    sb.Append(virtualUploadItemList[_Index].FileName).Append("\r\n");
                }
                Clipboard.SetDataObject(sb.ToString(), true);
            }
        }

        /// <summary>
        /// Copies each selected job's UploadUrl, one per line.
        /// </summary>
        private void toolStripMenuItem27_Click(object sender, EventArgs e) {
            if (myListView3.Focused) {
                StringBuilder sb = new StringBuilder();
                System.Windows.Forms.ListView.SelectedIndexCollection selectedIndex = myListView3.SelectedIndices;
                for (int i = 0; i < selectedIndex.Count; i++) {
                    int _Index = selectedIndex[i];
                    sb.Append(virtualUploadItemList[_Index].UploadUrl).Append("\r\n");
                }
                Clipboard.SetDataObject(sb.ToString(), true);
            }
        }

        /// <summary>
        /// Copies each selected job's Description, one per line.
        /// </summary>
        private void toolStripMenuItem26_Click(object sender, EventArgs e) {
            if (myListView3.Focused) {
                StringBuilder sb = new StringBuilder();
                System.Windows.Forms.ListView.SelectedIndexCollection selectedIndex = myListView3.SelectedIndices;
                for (int i = 0; i < selectedIndex.Count; i++) {
                    int _Index = selectedIndex[i];
                    sb.Append(virtualUploadItemList[_Index].Description).Append("\r\n");
                }
                Clipboard.SetDataObject(sb.ToString(), true);
            }
        }

        /// <summary>
        /// Columns 0, 2, 4, 9 and 10 sort the queue in place by ID, file name, account, Url and
        /// RealUrl; clicks on other columns do nothing. Each column has its own flag holding the
        /// direction of its last sort, so repeated clicks on one column alternate. For example, if
        /// the flag is true the list is sorted descending and the flag becomes false.
        /// </summary>
        private void myListView3_ColumnClick(object sender, System.Windows.Forms.ColumnClickEventArgs e) {
            //若為編號的欄位
            if (e.Column == 0) {
                if (sortUploadNumAscending) {
                    virtualUploadItemList.Sort(uploadInstance.idComparisonDescending);
                } else {
                    virtualUploadItemList.Sort(uploadInstance.idComparisonAscending);
                }
                sortUploadNumAscending = !sortUploadNumAscending;
                reformUploadList();
            } else if (e.Column == 2) {
                if (sortUploadNameAscending) {
                    virtualUploadItemList.Sort(uploadInstance.filenameComparisonDescending);
                } else {
                    virtualUploadItemList.Sort(uploadInstance.filenameComparisonAscending);
                }
                sortUploadNameAscending = !sortUploadNameAscending;
                reformUploadList();
            } else if (e.Column == 4) {
                if (sortUploadAccountAscending) {
                    virtualUploadItemList.Sort(uploadInstance.accountComparisonDescending);
                } else {
                    virtualUploadItemList.Sort(uploadInstance.accountComparisonAscending);
                }
                sortUploadAccountAscending = !sortUploadAccountAscending;
                reformUploadList();

            } else if (e.Column == 9) {
                if (sortUploadUrlAscending) {
                    virtualUploadItemList.Sort(uploadInstance.urlComparisonDescending);
                } else {
                    virtualUploadItemList.Sort(uploadInstance.urlComparisonAscending);
                }
                sortUploadUrlAscending = !sortUploadUrlAscending;
                reformUploadList();
            } else if (e.Column == 10) {
                if (sortUploadRealUrlAscending) {
                    virtualUploadItemList.Sort(uploadInstance.realUrlComparisonDescending);
                } else {
                    virtualUploadItemList.Sort(uploadInstance.realUrlComparisonAscending);
                }
                sortUploadRealUrlAscending = !sortUploadRealUrlAscending;
                reformUploadList();
            }
        }

        /// <summary>
        /// Rows are built on demand from the list, and sorting keeps the item count the same, so a
        /// repaint alone shows the new order.
        /// </summary>
        private void reformUploadList() {
                myListView3.Refresh();

        }

//-----------------------------------------------------------------------------

        private void myListView3_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e) {
            // Builds a fresh row from the job on every request, so progress and status changes
            // show on the next repaint. Odd indices get WhiteSmoke for banding: row 3 is shaded,
            // row 4 keeps the default color.
            e.Item = virtualUploadItemList[e.ItemIndex].getInItemFormat();
            //this statement is true if Index Position = Odd Number 
            if (e.ItemIndex % 2 != 0) {//I want to alternate the color in the listview
                e.Item.BackColor = Color.WhiteSmoke;           
            }
        }

        private void myListView3_SelectedIndexChanged(object sender, EventArgs e) {
            // Only the first selected job drives the log pane. With nothing selected, the index
            // becomes -1 and the log view is emptied.
            if (myListView3.SelectedIndices.Count > 0) {
                list3Index = myListView3.SelectedIndices[0];
                updateUploadLog();
            } else {
                list3Index = -1;
                myListView4.VirtualListSize = 0;
                uploadLogItem = new List<ListViewItem>();
            }
        }

//-------------------------------------------------------------------------------------------


        private void myListView4_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e) {
            // With an empty log, e.Item is left unset.
            if (uploadLogItem.Count > 0) {
                e.Item = uploadLogItem[e.ItemIndex];
            }
        }
//-------------------------------------------------------------------------------  

        private void updateUploadLog() {
            //獲得清單Index大於0
            if (list3Index != -1) {
                // The log view's size changes only when the count differs, so repeated calls with
                // an unchanged log leave the view alone.
                uploadLogItem = virtualUploadItemList[list3Index].EventLog;
                if (myListView4.VirtualListSize != uploadLogItem.Count) {
                    myListView4.VirtualListSize = uploadLogItem.Count;
                }

            } else {
                myListView4.VirtualListSize = 0;
                uploadLogItem = new List<ListViewItem>();
            }
        }
//-------------------------------------------------------------------------------------------
        private int findIndexInUploadList(int objectID) {
            // Linear search by InstanceID. It returns -1 when the job is gone, for example after
            // it was deleted or moved to the completed list while its worker was still reporting.
            for (int i = 0; i < virtualUploadItemList.Count; i++) {
                if(virtualUploadItemList[i].InstanceID==objectID){
                    return i;
                }
            }
            return -1;
        }

//-------------------------------------------------------------------------------------------
        private void UploadProgress(int _uploadObjectID, double totalUpload, double remainTime, double _uploadSpeed, string uploadSpeed) {
            // Workers call this from their own threads. Invoke runs it again synchronously on the
            // UI thread, so the worker waits until the values are stored. The values land on the
            // job and appear when the row is next drawn. Reports for jobs no longer in the queue
            // are dropped.
            if (this.InvokeRequired) {
                uploadProgress = new uploadProgressDelegate(UploadProgress);
                this.Invoke(uploadProgress, new object[] { _uploadObjectID, totalUpload, remainTime, _uploadSpeed, uploadSpeed });
            } else {
                int _Index = findIndexInUploadList(_uploadObjectID);
                if (_Index != -1) {
                    virtualUploadItemList[_Index].TotalCompleted = totalUpload;
                    virtualUploadItemList[_Index].UploadSpeed = uploadSpeed;
                    virtualUploadItemList[_Index]._UploadSpeed =_uploadSpeed;
                    virtualUploadItemList[_Index].TimeEstimate = remainTime;
                }
            }
        }

//-------------------------------------------------------------------------------------------
        private void UploadMessage(int _uploadObjectID, int messageType, string message) {
            // Appends the worker's message to the job's event log on the UI thread; messages for
            // jobs no longer in the queue are dropped.
            if (this.InvokeRequired) {
                uploadMessage = new uploadMessageDelegate(UploadMessage);
                this.Invoke(uploadMessage, new object[] { _uploadObjectID, messageType, message });
            } else {
                int _Index = findIndexInUploadList(_uploadObjectID);
                if (_Index != -1) {
                    //加入事件紀錄
                    virtualUploadItemList[_Index].addEvent(messageType, message);
                }
            }
        }

//-------------------------------------------------------------------------------------------
        private void UploadDataUpdate(int _uploadObjectID, int updateType, string updateString) {
            // updateType selects the field to update: 0 sets Url, 1 sets RealUrl and 5 sets
            // UploadUrl. Any other value changes nothing.
            if (this.InvokeRequired) {
                uploadDataUpdate = new uploadDataUpdateDelegate(UploadDataUpdate);
                this.Invoke(uploadDataUpdate, new object[] { _uploadObjectID, updateType, updateString });
            } else {
                int _Index = findIndexInUploadList(_uploadObjectID);
                if (_Index != -1) {
                    //檔名成功更動
                    if (updateType == 0) {
                        //設定檔名
                        virtualUploadItemList[_Index].Url = updateString;
                    //網站位置成功更動後
                    } else if (updateType == 1) {
                        virtualUploadItemList[_Index].RealUrl = updateString;
                    //更新上傳網址
                    } else if (updateType == 5) {
                        virtualUploadItemList[_Index].UploadUrl = updateString;
                    }
                }
            }
        }
//-------------------------------------------------------------------------------------------
        private void UploadCompleted(int _uploadObjectID, int _accountID, bool success, bool userStop) {
            // If the user stopped the job, its status goes back to 0 and no event is logged.
            // Otherwise it becomes 3 with event type 0 on success, or 4 with event type 1 on
            // failure. Either way, both speed fields are cleared.
            if (this.InvokeRequired) {
                uploadCompleted = new uploadCompletedDelegate(UploadCompleted);
                this.Invoke(uploadCompleted, new object[] { _uploadObjectID, _accountID, success, userStop });
            } else {
                int _Index = findIndexInUploadList(_uploadObjectID);
                if (_Index != -1) {
                    if (userStop) {
                        virtualUploadItemList[_Index].Status = 0;
                    } else {
                        virtualUploadItemList[_Index].Status = success ? 3 : 4;
                        //加入事件紀錄
                        virtualUploadItemList[_Index].addEvent(success ? 0 : 1, success ? "上传完成" : "上传失败");
                    }
                    //無論任何情況都將空白填上
                    virtualUploadItemList[_Index].UploadSpeed = "";
                    virtualUploadItemList[_Index]._UploadSpeed = 0;
                    // EndTime is stamped only on success, as year-month-day with a 24-hour time.
                    if (success) {
                        DateTime myDate = System.DateTime.Now;
                        string _DateString = "yyyy-MM-dd HH:mm:ss";
                        virtualUploadItemList[_Index].EndTime = myDate.ToString(_DateString);
                    }
                    // processing stays true while the list is restructured and saved below, and is
                    // cleared afterwards.
                    processing = true;

                    //移除辨識工作中的Thread
                    for (int i = 0; i < uploadWorkerThreadList.Count; i++) {
                        // The thread and its worker object sit at the same index, so both are
                        // removed together to keep the two lists aligned. Threads are matched by
                        // the job's FilePath.
                        if (uploadWorkerThreadList[i].Name == virtualUploadItemList[_Index].FilePath) {
                            uploadWorkerThreadList.RemoveAt(i);
                            _uploadWorkerList.RemoveAt(i);
                        }
                    }
                    
                    // A job flagged Delete is removed outright, whatever its outcome, and the
                    // virtual size shrinks by one to match.
                    if (virtualUploadItemList[_Index].Delete) {
                        virtualUploadItemList.RemoveAt(_Index);
                        myListView3.VirtualListSize -= 1;
                        if (list3Index > _Index) {
                            list3Index--;
                        } else if (list3Index == _Index) {
                            list3Index = -1;
                        }
                    } else if (success && _config.AutoMoveCompleteUpload) {
                        // With auto-move on, a successful job gets a new InstanceID from
                        // completedUploadObjectCounter, so completed jobs are numbered in their
                        // own sequence. It is then moved to completedUploadedList.
                        uploadInstance _Upload = virtualUploadItemList[_Index];
                        _Upload.InstanceID = completedUploadObjectCounter;
                        completedUploadObjectCounter++;
                        completedUploadedList.Add(_Upload);
                        virtualUploadItemList.RemoveAt(_Index);

                        // If the log pane was showing this job's position, the pane is cleared so
                        // it does not show whichever job moves into that slot.
                        if (list3Index == _Index) {
                            list3Index = -1;
                            myListView4.VirtualListSize=0;
                            uploadLogItem = new List<ListViewItem>();
                        } else if (list3Index > _Index) {
                            list3Index--;
                        }

                        // Each list loses or gains exactly one row, so both virtual sizes change
                        // by one rather than being recomputed.
                        myListView3.VirtualListSize -= 1;
                        myListView9.VirtualListSize += 1;

                        myListView9.Refresh();

                    }

                    // The queue is saved after every completion, so the file always reflects the
                    // new status or removal.
                    saveUploadQueue();
                    processing = false;
                }
                // This is outside the job lookup, so the account's UploadCount is decremented even
                // when the job is no longer in the queue.
                int _AccInsIndex = getAccountInstanceIDInList(_accountID);
                if (_AccInsIndex != -1) {
                    accountInstanceList[_AccInsIndex].UploadCount -= 1;
                }
            }
        }

//-------------------------------------------------------------------------------------------
        private void saveUploadQueue() {
            // Rebuilds the whole document on each save, with one Job element per queued job in the
            // current list order. savingUploadQueue and the status label are set for the length of
            // the save.
            savingUploadQueue = true;
            statusLabel.Text = "储存上传清单中....";

            XmlDocument myQueueXml = new XmlDocument();
            StringBuilder sb = new StringBuilder();
            // The root element is parsed from a string so that DocumentElement exists before any
            // Job is appended.
            sb.Append(@"<?xml version=""1.0"" encoding=""UTF-8""?>");
            sb.Append(@"<UploadQueue>");
            sb.Append(@"</UploadQueue>");
            myQueueXml.LoadXml(sb.ToString());
            foreach (uploadInstance _Upload in virtualUploadItemList) {
                XmlElement _Job = myQueueXml.CreateElement("Job");
                XmlElement _location = myQueueXml.CreateElement("JobLocation");
                XmlElement _filename = myQueueXml.CreateElement("FileName");
                XmlElement _label = myQueueXml.CreateElement("JobLabel");
                XmlElement _fileSize = myQueueXml.CreateElement("FileSize");
                XmlElement _jobAcc = myQueueXml.CreateElement("JobAccount");
                XmlElement _jobLink = myQueueXml.CreateElement("JobLink");
                XmlElement _jobState = myQueueXml.CreateElement("JobState");
                XmlElement _uploadLink = myQueueXml.CreateElement("UploadLink");
                XmlElement _realLink = myQueueXml.CreateElement("RealLink");
                XmlElement _description = myQueueXml.CreateElement("Description");
                XmlElement _startTime = myQueueXml.CreateElement("StartTime");
                XmlElement _endTime = myQueueXml.CreateElement("EndTime");

                _location.InnerText = _Upload.FilePath;
                _filename.InnerText = _Upload.FileName;
                _label.InnerText = _Upload.Label;
                _fileSize.InnerText = _Upload.TotalSize.ToString();
                _jobAcc.InnerText = _Upload.UploadAccount;
                _jobLink.InnerText = _Upload.Url;
                _uploadLink.InnerText = _Upload.UploadUrl;
                _realLink.InnerText = _Upload.RealUrl;
                _description.InnerText = _Upload.Description;
                _startTime.InnerText = _Upload.StartTime;
                _endTime.InnerText = _Upload.EndTime;

                // Status 1 or 2 is stored as 0, so reloaded jobs never look queued or running
                // without a worker. A running job (2) reloads as 0, while a failed one (4) stays
                // 4.
                int _state = _Upload.Status;
                if ((_state == 1) ||
                    (_state == 2)) {
                    _state = 0;
                }
                _jobState.InnerText = _state.ToString();

                _Job.AppendChild(_location);
                _Job.AppendChild(_filename);
                _Job.AppendChild(_label);
                _Job.AppendChild(_fileSize);
                _Job.AppendChild(_jobAcc);
                _Job.AppendChild(_jobLink);
                _Job.AppendChild(_jobState);
                _Job.AppendChild(_uploadLink);
                _Job.AppendChild(_realLink);
                _Job.AppendChild(_description);
                _Job.AppendChild(_startTime);
                _Job.AppendChild(_endTime);
                myQueueXml.DocumentElement.AppendChild(_Job);
            }
            // FileMode.Create truncates an existing file, so the file holds only the current
            // queue.
            FileStream fs = null;
            try {
                fs = new FileStream(uploadQueuePath, FileMode.Create);
                myQueueXml.Save(fs);
            } finally {
                if (fs != null) {
                    fs.Close();
                }

                statusLabel.Text = "";
                savingUploadQueue = false;
            }
        }

        private void loadUploadQueue() {
            // Appends jobs from the saved file to the queue. The saved file has no InstanceID
            // field, so each job gets the next value of uploadObjectCounter. A null XmlResolver
            // stops the parser from fetching external resources referenced by the file.
            int _LoadItemCount = 0;

            XmlDocument myQueueXml = new XmlDocument();
            myQueueXml.XmlResolver = null;
            myQueueXml.Load(uploadQueuePath);
            XmlNodeList NodeList = myQueueXml.SelectNodes("UploadQueue/Job");
            foreach (XmlNode _xmlNode in NodeList) {
                // These eight elements are read without a null check, so a Job missing any of them
                // makes SelectSingleNode return null and the read throws.
                string _location = _xmlNode.SelectSingleNode("JobLocation").InnerText;
                string _filename = _xmlNode.SelectSingleNode("FileName").InnerText;
                string _label = _xmlNode.SelectSingleNode("JobLabel").InnerText;
                double _fileSize = Convert.ToDouble(_xmlNode.SelectSingleNode("FileSize").InnerText);
                string _jobAcc = _xmlNode.SelectSingleNode("JobAccount").InnerText;
                string _jobLink = _xmlNode.SelectSingleNode("JobLink").InnerText;
                string _uploadLink = _xmlNode.SelectSingleNode("UploadLink").InnerText;
                int _jobState = Convert.ToInt32(_xmlNode.SelectSingleNode("JobState").InnerText);

                uploadInstance _Upload = new uploadInstance(uploadObjectCounter, _location, _filename, _label, _jobAcc, _jobState, _fileSize);
                _Upload.Url = _jobLink;
                _Upload.UploadUrl = _uploadLink;

                // IsInstanceOfType is false for null, so this works as a presence test. A missing
                // optional element leaves the property as the constructor set it.
                Type myXmlNode = typeof(System.Xml.XmlNode);
                XmlNode _xmlNode_realLink = _xmlNode.SelectSingleNode("RealLink");
                if (myXmlNode.IsInstanceOfType(_xmlNode_realLink)) {
                    _Upload.RealUrl = _xmlNode_realLink.InnerText;
                }

                XmlNode _xmlNode_description = _xmlNode.SelectSingleNode("Description");
                if (myXmlNode.IsInstanceOfType(_xmlNode_description)) {
                    _Upload.Description = _xmlNode_description.InnerText;
                }

                XmlNode _xmlNode_startTime = _xmlNode.SelectSingleNode("StartTime");
                if (myXmlNode.IsInstanceOfType(_xmlNode_startTime)) {
                    _Upload.StartTime = _xmlNode_startTime.InnerText;
                }

                XmlNode _xmlNode_endTime = _xmlNode.SelectSingleNode("EndTime");
                if (myXmlNode.IsInstanceOfType(_xmlNode_endTime)) {
                    _Upload.EndTime = _xmlNode_endTime.InnerText;
                }

                virtualUploadItemList.Add(_Upload);
                uploadObjectCounter++;
                _LoadItemCount++;
            }
            // The size grows by the number of loaded jobs rather than being reset, so rows already
            // in the queue stay counted.
            myListView3.VirtualListSize = myListView3.VirtualListSize + _LoadItemCount;
        }
    }
}
