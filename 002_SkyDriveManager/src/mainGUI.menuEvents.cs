/*
 * Handles the main window's menu, context-menu, tray-icon and window events, and sends each
 * command to whichever list view has keyboard focus. Upload jobs (myListView3), download jobs
 * (myListView5) and accounts (myListView1) are backed by lists that the other parts of the partial
 * class share. Selection indices from these virtual list views map one to one onto positions in
 * those backing lists. The handlers read or change each item's Status. For a job in status 2, they
 * find the worker thread whose Name equals the job's key and call requestStop on the worker object
 * at the same index of a parallel list. The hide flag and prevState track the window's visibility
 * and its last non-minimized state.
 */
using System;
using System.Windows.Forms;
using WeifenLuo.WinFormsUI;


namespace SkyDriveManager {

    public partial class mainGUI : DockContent {

        /// <summary>
        /// Selects every row of the focused event-log view. Each of these views is sized from the
        /// selected job's or account's EventLog on the timer tick, and a worker may have written more
        /// since, so the rows the view holds bound the loop. A selection
        /// index of -1 means nothing is selected, so there is no log and the handler returns.
        /// </summary>
        private void selectallToolStripMenuItem_Click(object sender, EventArgs e) {
            if (myListView2.Focused) {
                if (list1Index == -1) return;
                for (int i = 0; i < myListView2.Items.Count; i++) {
                    myListView2.Items[i].Selected = true;
                }
            } else if (myListView4.Focused) {
                if (list3Index == -1) return;
                for (int i = 0; i < myListView4.Items.Count; i++) {
                    myListView4.Items[i].Selected = true;
                }
            } else if (myListView6.Focused) {
                if (list5Index == -1) return;
                for (int i = 0; i < myListView6.Items.Count; i++) {
                    myListView6.Items[i].Selected = true;
                }
            } else if (myListView8.Focused) {
                // The management log keeps its own select-all logic in selectAllManageLog.
                selectAllManageLog();
            } else if (myListView12.Focused) {
                if (list11Index == -1) return;
                for (int i = 0; i < myListView12.Items.Count; i++) {
                    myListView12.Items[i].Selected = true;
                }
            }
        }

        private void startToolStripMenuItem_Click(object sender, EventArgs e) {
            startJob();
        }

        private void restartToolStripMenuItem_Click(object sender, EventArgs e) {
            reStartJob();
        }

        private void stopToolStripMenuItem_Click(object sender, EventArgs e) {
            stopJob();
        }

        private void removeToolStripMenuItem_Click(object sender, EventArgs e) {
            removeJob();
        }

        /// <summary>
        /// New only applies to the two job queues; with focus anywhere else the command does
        /// nothing.
        /// </summary>
        private void newToolStripMenuItem_Click(object sender, EventArgs e) {
            if (myListView3.Focused) {
                showUploadForm();
            } else if (myListView5.Focused) {
                showDownloadForm();
            }
        }

        private void moveupToolStripMenuItem_Click(object sender, EventArgs e) {
            moveUpItems();
        }

        private void movedownToolStripMenuItem_Click(object sender, EventArgs e) {
            moveDownItems();
        }

        /// <summary>
        /// Selects every job in the focused queue; rows match backing-list positions one to one, so
        /// the list's Count is the loop bound.
        /// </summary>
        private void selectallToolStripMenuItem1_Click(object sender, EventArgs e) {
            if (myListView3.Focused) {
                for (int i = 0; i < virtualUploadItemList.Count; i++) {
                    myListView3.Items[i].Selected = true;
                }
            } else if (myListView5.Focused) {
                for (int i = 0; i < virtualDownloadItemList.Count; i++) {
                    myListView5.Items[i].Selected = true;
                }
            }
        }

        private void propertiesToolStripMenuItem_Click(object sender, EventArgs e) {
            showProperties();
        }

        private void toolStripMenuItem4_Click(object sender, EventArgs e) {
            removeCompletedJob();
        }

        /// <summary>
        /// These two items and the next two share two copy helpers; the bool argument decides
        /// whether "|FileName" is appended to each line.
        /// </summary>
        private void addressToolStripMenuItem_Click(object sender, EventArgs e) {
            copyAddressAndFileName(false);
        }

        private void addressPlusNameToolStripMenuItem_Click(object sender, EventArgs e) {
            copyAddressAndFileName(true);
        }

        private void toolStripMenuItem8_Click(object sender, EventArgs e) {
            copyRealAddress(false);
        }

        private void toolStripMenuItem13_Click(object sender, EventArgs e) {
            copyRealAddress(true);
        }

		/// <summary>
		/// Writes one line per selected job in selection order: the Url, then "|" and the FileName
		/// if requested, then CRLF. For example, two jobs with names a.zip and b.zip give
		/// "url1|a.zip\r\nurl2|b.zip\r\n". Passing false to SetDataObject means the text does not
		/// stay on the clipboard after the application exits. If the focused view is neither queue,
		/// nothing is copied.
		/// </summary>
		private void copyAddressAndFileName(bool copyFileName) {
            if (myListView3.Focused) {
                System.Windows.Forms.ListView.SelectedIndexCollection selectedIndex = myListView3.SelectedIndices;
                System.Text.StringBuilder myUri = new System.Text.StringBuilder();

                for (int i = 0; i < selectedIndex.Count; i++) {
                    int _Index = selectedIndex[i];
                    myUri.Append(virtualUploadItemList[_Index].Url);
                    if (copyFileName) {
                        myUri.Append("|" + virtualUploadItemList[_Index].FileName);
                    }
                    myUri.Append("\r\n");
                }
                Clipboard.SetDataObject(myUri.ToString(), false);
            } else if (myListView5.Focused) {
                System.Windows.Forms.ListView.SelectedIndexCollection selectedIndex = myListView5.SelectedIndices;
                System.Text.StringBuilder myUri = new System.Text.StringBuilder();

                for (int i = 0; i < selectedIndex.Count; i++) {
                    int _Index = selectedIndex[i];
                    myUri.Append(virtualDownloadItemList[_Index].Url);
                    if (copyFileName) {
                        myUri.Append("|" + virtualDownloadItemList[_Index].FileName);
                    }
                    myUri.Append("\r\n");
                }
                Clipboard.SetDataObject(myUri.ToString(), false);
            }
        }

        /// <summary>
        /// Same line format as copyAddressAndFileName, but uses RealUrl. Only the upload queue is
        /// handled; with the download queue focused, nothing is copied.
        /// </summary>
        private void copyRealAddress(bool copyFileName) {
            if (myListView3.Focused) {
                System.Windows.Forms.ListView.SelectedIndexCollection selectedIndex = myListView3.SelectedIndices;
                System.Text.StringBuilder myUri = new System.Text.StringBuilder();

                for (int i = 0; i < selectedIndex.Count; i++) {
                    int _Index = selectedIndex[i];
                    myUri.Append(virtualUploadItemList[_Index].RealUrl);
                    if (copyFileName) {
                        myUri.Append("|" + virtualUploadItemList[_Index].FileName);
                    }
                    myUri.Append("\r\n");
                }
                Clipboard.SetDataObject(myUri.ToString(), false);
            }
        }
//------------------------------------------------------------------------------------  

        private void showProperties() {
            // Editing is refused as a whole if any selected job has status 1 or 2: the warning is
            // shown and the method returns before the dialog opens, so the dialog only ever
            // receives jobs in other states. Selected jobs are gathered in selection order.
            if (myListView3.Focused) {
                System.Collections.Generic.List<uploadInstance> _updateUploadList = new System.Collections.Generic.List<uploadInstance>();
                System.Windows.Forms.ListView.SelectedIndexCollection selectedIndex = myListView3.SelectedIndices;
                for (int i = 0; i < selectedIndex.Count; i++) {
                    int _Index = selectedIndex[i];
                    if (virtualUploadItemList[_Index].Status == 1 || virtualUploadItemList[_Index].Status == 2) {
                        MessageBox.Show("請先停止工作再編輯內容", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        return;
                    }
                    _updateUploadList.Add(virtualUploadItemList[_Index]);
                }

                //準備帳號清單
                System.Collections.Generic.List<accountInstance> _accInsList = new System.Collections.Generic.List<accountInstance>();
                // Casts each account to accountInstance so the edit dialog gets a typed list.
                for (int i = 0; i < accountInstanceList.Count; i++) {
                    _accInsList.Add((accountInstance)accountInstanceList[i]);
                }

                // _newUploadGUI is a field reused across calls, so its accounts, edit mode (false)
                // and job list are set again before each ShowDialog.
                _newUploadGUI.setAccountInstance(_accInsList);
                _newUploadGUI.setMode(false);
                _newUploadGUI.setUploadInstance(_updateUploadList);

                // On OK, each returned job replaces the entry with the same InstanceID. Matching
                // by ID puts each job back at its current position, whatever its earlier selection
                // index was.
                if (_newUploadGUI.ShowDialog() == DialogResult.OK) {
                    System.Collections.Generic.List<uploadInstance> _updatedUploadList = _newUploadGUI.getUpdateUploadList();
                    foreach (uploadInstance _Upload in _updatedUploadList) {
                        int _ind = findIndexInUploadList(_Upload.InstanceID);
                        virtualUploadItemList[_ind] = _Upload;
                    }
                }
            } else if (myListView5.Focused) {
                // The download branch applies the same status-1-or-2 refusal but passes no account
                // list to its dialog.
                System.Collections.Generic.List<downloadInstance> _updateDownloadList = new System.Collections.Generic.List<downloadInstance>();
                System.Windows.Forms.ListView.SelectedIndexCollection selectedIndex = myListView5.SelectedIndices;
                for (int i = 0; i < selectedIndex.Count; i++) {
                    int _Index = selectedIndex[i];
                    if (virtualDownloadItemList[_Index].Status == 1 || virtualDownloadItemList[_Index].Status == 2) {
                        MessageBox.Show("請先停止工作再編輯內容", "注意", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                        return;
                    }
                    _updateDownloadList.Add(virtualDownloadItemList[_Index]);
                }

                _newDownloadGUI.setMode(false);
                _newDownloadGUI.setDownloadInstance(_updateDownloadList);

                if (_newDownloadGUI.ShowDialog() == DialogResult.OK) {
                    System.Collections.Generic.List<downloadInstance> _updatedDownloadList = _newDownloadGUI.getUpdateDownloadList();
                    foreach (downloadInstance _Download in _updatedDownloadList) {
                        int _ind = findIndexInDownloadList(_Download.InstanceID);
                        virtualDownloadItemList[_ind] = _Download;
                    }
                }
            }
        }

//------------------------------------------------------------------------------------  

        private void myListView5_DoubleClick(object sender, EventArgs e) {
            // A double-click toggles the first selected download. Status 0 or 4 becomes 1, and 1
            // goes back to 0. For status 2, a stop request goes to the matching worker and this
            // handler leaves the status unchanged. Status 3 and other values are ignored.
            int selectedIndex = myListView5.SelectedIndices[0];
            if (virtualDownloadItemList[selectedIndex].Status == 0 || virtualDownloadItemList[selectedIndex].Status == 4) {
                virtualDownloadItemList[selectedIndex].Status = 1;
            } else if (virtualDownloadItemList[selectedIndex].Status == 1) {
                virtualDownloadItemList[selectedIndex].Status = 0;
            } else if (virtualDownloadItemList[selectedIndex].Status == 2) {
                for (int i = 0; i < downloadWorkerThreadList.Count; i++) {
                    // Download worker threads are named by the job's Url. downloadWorkerThreadList
                    // and _downloadWorkerList are parallel, so index i addresses the worker owned
                    // by thread i.
                    if (downloadWorkerThreadList[i].Name == virtualDownloadItemList[selectedIndex].Url) {
                        _downloadWorkerList[i].requestStop();
                    }
                }
            }
        }

        /// <summary>
        /// Same toggle for uploads. Running uploads are matched by FilePath, the same key
        /// UploadCompleted uses when it detaches the thread.
        /// </summary>
        private void myListView3_DoubleClick(object sender, EventArgs e) {
            int selectedIndex = myListView3.SelectedIndices[0];
            if (virtualUploadItemList[selectedIndex].Status == 0 || virtualUploadItemList[selectedIndex].Status == 4) {
                virtualUploadItemList[selectedIndex].Status = 1;
            } else if (virtualUploadItemList[selectedIndex].Status == 1) {
                virtualUploadItemList[selectedIndex].Status = 0;
            } else if (virtualUploadItemList[selectedIndex].Status == 2) {
                for (int i = 0; i < uploadWorkerThreadList.Count; i++) {
                    if (uploadWorkerThreadList[i].Name == virtualUploadItemList[selectedIndex].FilePath) {
                        _uploadWorkerList[i].requestStop();
                    }
                }
            }
        }

//------------------------------------------------------------------------------------

        private void hideToolStripMenuItem_Click(object sender, EventArgs e) {
            hideOrShow();
        }

        private void notifyIcon1_MouseClick(object sender, MouseEventArgs e) {
            if (e.Button == MouseButtons.Left) {
                hideOrShow();
            }
        }

        /// <summary>
        /// The hide flag tracks visibility separately from WindowState. When a hidden, minimized
        /// window is shown again, prevState restores the last normal or maximized state that
        /// mainGUI_Resize recorded.
        /// </summary>
        private void hideOrShow() {
            if (!hide) {
                this.Hide();
                hide = true;
            } else {
                this.Show();
                hide = false;
                if (this.WindowState == FormWindowState.Minimized) {
                    this.WindowState = prevState;
                }
            }
        }

        /// <summary>
        /// Minimizing hides the window, so the tray icon is the way back. Any other state is saved
        /// as prevState for hideOrShow to restore.
        /// </summary>
        private void mainGUI_Resize(object sender, EventArgs e) {
            if (this.WindowState == FormWindowState.Minimized) {
                this.Hide();
                hide = true;
            } else {
                prevState = this.WindowState;
            }
        }

//--------------------------------------------------------------------------------------

        private void exitToolStripMenuItem_Click(object sender, EventArgs e) {
            this.Close();
        }

//--------------------------------------------------------------------------------------

        private void startallToolStripMenuItem_Click(object sender, EventArgs e) {
            startAllJob();
        }

        /// <summary>
        /// A second menu entry for the same start-all action; toolStripMenuItem6 does the same for
        /// stop-all.
        /// </summary>
        private void toolStripMenuItem5_Click(object sender, EventArgs e) {
            startAllJob();
        }

        private void stopallToolStripMenuItem_Click(object sender, EventArgs e) {
            stopAllJob();
        }

        private void toolStripMenuItem6_Click(object sender, EventArgs e) {
            stopAllJob();
        }

        /// <summary>
        /// Gives status 1 to every job in the focused queue unless it is already 1, 2 or 3. For
        /// example, statuses [0, 2, 4, 3] become [1, 2, 1, 3].
        /// </summary>
        private void startAllJob() {
            if (myListView5.Focused) {
                for (int i = 0; i < virtualDownloadItemList.Count; i++) {
                    if (virtualDownloadItemList[i].Status != 1 &&
                        virtualDownloadItemList[i].Status != 2 &&
                        virtualDownloadItemList[i].Status != 3) {
                        virtualDownloadItemList[i].Status = 1;
                    }
                }
            } else if (myListView3.Focused) {
                for (int i = 0; i < virtualUploadItemList.Count; i++) {
                    if (virtualUploadItemList[i].Status != 1 &&
                        virtualUploadItemList[i].Status != 2 &&
                        virtualUploadItemList[i].Status != 3) {
                        virtualUploadItemList[i].Status = 1;
                    }
                }
            }
        }

        /// <summary>
        /// Stop-all sends a stop request to every status-2 job and resets status-1 jobs to 0; jobs
        /// in other states are untouched.
        /// </summary>
        private void stopAllJob() {
            if (myListView5.Focused) {
                for (int i = 0; i < virtualDownloadItemList.Count; i++) {
                    //正在工作的，取消背景Thread 工作
                    if (virtualDownloadItemList[i].Status == 2) {
                        //先在工作視窗中找到該工作的ThreadID
                        for (int j = 0; j < downloadWorkerThreadList.Count; j++) {
                            // Index j is valid in both the thread list and _downloadWorkerList
                            // because the two lists are kept parallel.
                            if (downloadWorkerThreadList[j].Name == virtualDownloadItemList[i].Url) {
                                //送出結束要求
                                _downloadWorkerList[j].requestStop();
                            }
                        }
                    } else if (virtualDownloadItemList[i].Status == 1) {
                        virtualDownloadItemList[i].Status = 0;
                    }
                }
            } else if (myListView3.Focused) {
                for (int i = 0; i < virtualUploadItemList.Count; i++) {
                    if (virtualUploadItemList[i].Status == 2) {
                        for (int j = 0; j < uploadWorkerThreadList.Count; j++) {
                            if (uploadWorkerThreadList[j].Name == virtualUploadItemList[i].FilePath) {
                                _uploadWorkerList[j].requestStop();
                            }
                        }
                    } else if (virtualUploadItemList[i].Status == 1) {
                        virtualUploadItemList[i].Status = 0;
                    }
                }
            } else if (myListView1.Focused) {
                // For accounts, status 1 is the one with a login thread, named by the account's
                // InstanceID as a string, and it gets a stop request. Status 4 is reset to 0
                // directly.
                for (int i = 0; i < accountInstanceList.Count; i++) {
                    if (accountInstanceList[i].Status == 1) {
                        for (int j = 0; j < loginThreadList.Count; j++) {
                            if (loginThreadList[j].Name == accountInstanceList[i].InstanceID.ToString()) {
                                loginList[j].requestStop();
                            }
                        }
                    } else if (accountInstanceList[i].Status == 4) {
                        accountInstanceList[i].Status = 0;
                        // accountInstanceItem is indexed like accountInstanceList and holds its
                        // display rows, so the row is rebuilt from getInItemFormat after the
                        // Status change.
                        accountInstanceItem[i] = accountInstanceList[i].getInItemFormat();
                    }
                }
            }
        }

//--------------------------------------------------------------------------------------

        private void loginToolStripButton_Click_1(object sender, EventArgs e) {

        }

        private void toolStrip2_ItemClicked(object sender, ToolStripItemClickedEventArgs e) {

        }

        /// <summary>
        /// Opens a fixed sign-in page in the browser named in the call. Any exception from
        /// launching is swallowed, so a failed launch just does nothing.
        /// </summary>
        private void linkLabel1_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            try {
                System.Diagnostics.Process.Start("IExplore.exe", "http://login.live.com/login.srf?wa=wsignin1.0&rpsnv=11&ct=1250005825&rver=5.5.4177.0&wp=MBI&wlcxt=title&wreply=http:%2F%2Ffavorites.live.com%2Fwelcome.aspx%3Fmkt%3Dzh-cn&lc=2052&id=250206");
            } catch (Exception) {
            }
        }

        private void folderToolStripMenuItem_Click(object sender, EventArgs e) {
            try {
                // Opens Explorer on a fixed downloads folder; launch errors are ignored.
                System.Diagnostics.Process.Start("explorer.exe", "C:\\skydrive downloads");
            } catch (Exception) {
            }
        }

        /// <summary>
        /// The menu items reuse the toolbar button handlers and pass null for both sender and event
        /// arguments.
        /// </summary>
        private void uploadToolStripMenuItem_Click(object sender, EventArgs e) {
            toolStripButton11_Click(null,null);
        }

        private void downloadToolStripMenuItem_Click(object sender, EventArgs e) {
            toolStripButton20_Click(null, null);
        }

        /// <summary>
        /// Opens a fixed page the same way as linkLabel1, ignoring launch failures.
        /// </summary>
        private void linkLabel2_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e) {
            try {
                System.Diagnostics.Process.Start("IExplore.exe", "http://blog.example/reader/item/page.html");
            } catch (Exception) {
            }
        }
    }
}
