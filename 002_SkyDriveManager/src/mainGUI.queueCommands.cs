/*
 * Main docked window that routes toolbar and menu commands to the download, upload,
 * completed-upload, delete and account lists, depending on which list view has keyboard focus.
 * Each list view shows rows from a parallel List field. Reordering rearranges that list and then
 * refreshes the view, and removing completed jobs also shrinks VirtualListSize to match. On load
 * it builds the panels, reads any saved XML queues and account data from the application folder,
 * and reads or creates config.xml. It then starts a timer whose ticks poll each panel and run
 * interval auto-saves. On close it stops the workers and writes every queue back to disk.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Web;
using System.Xml.Serialization;
using System.Threading;
using System.IO;
using WeifenLuo.WinFormsUI;

namespace SkyDriveManager
{
    public partial class mainGUI : DockContent
    {
        private List<TreeNode> treeNodeList = new List<TreeNode>();
        private int currentSelectedTreeNodeID = -1;
        private List<ListViewItem> eventLog = new List<ListViewItem>();
        private List<fileInstance> virtualFileInstanceList = new List<fileInstance>();
        private List<ListViewItem> virtualFileInstanceItemList = new List<ListViewItem>();

        private string browseCidValue = "";
        private string currentAccountCidValue = "";

        public mainGUI()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Order matters here: panels are initialised before any saved data is loaded, config is
        /// read before the dialogs and the AutoLogin check use _config, and the UI timer starts
        /// only after all of that.
        /// </summary>
        private void Form1_Load(object sender, EventArgs e)
        {
            // tabPage7 is taken out of the tab strip at startup, so it never appears to the user.
            tabControl1.TabPages.Remove(tabPage7);

            initLoginPanel();
            initDownloadPanel();
            initUploadPanel();
            initManagePanel();
            initDeletePanel();
            // Each saved file is loaded only when it exists, so a first run starts with empty
            // queues instead of failing on a missing file.
            if (File.Exists(accountDataPath))
            {
                loadAccountData();
            }

            if (File.Exists(downloadQueuePath))
            {
                loadDownloadQueue();
            }

            if (File.Exists(uploadQueuePath))
            {
                loadUploadQueue();
            }

            if (File.Exists(completedUploadQueuePath))
            {
                loadCompletedUploadQueue();
            }

            if (File.Exists(deleteQueuePath))
            {
                loadDeleteQueue();
            }



            // Reads config.xml, or writes the default _config there when no file exists yet; the
            // lines below depend on _config being settled.
            loadConfigSettings();

            // Both job dialogs are created once and reused; they are handed the config object as
            // it stands after loading.
            _newDownloadGUI = new newDownloadGUI();
            _newDownloadGUI.setConfig(_config);

            _newUploadGUI = new newUploadGUI();
            _newUploadGUI.setConfig(_config);

            this.Resize += new EventHandler(mainGUI_Resize);
            this.FormClosing += new FormClosingEventHandler(mainGUI_FormClosing);
            
            // PerformClick runs the login button's Click handler just as a user click would, so
            // auto-login takes the same path as a manual login.
            if(_config.AutoLogin)
            {
                loginToolStripButton.PerformClick();
            }

            // Enabling the timer last means the first tick already sees the loaded queues and
            // config.
            updateUITimer.Enabled = true;

            // These two menu items get their handlers here in code, for move-to-top and
            // move-to-bottom.
            this.toolStripMenuItem43.Click += new EventHandler(toolStripMenuItem43_Click);
            this.toolStripMenuItem44.Click += new EventHandler(toolStripMenuItem44_Click);
        }

        private List<Thread> loginThreadList = new List<Thread>();
        private List<SkyDriveLoginWorker> loginList = new List<SkyDriveLoginWorker>();
        /// <summary>
        /// accountInstanceList and accountInstanceItem are kept index-aligned; every login move
        /// method inserts into and removes from both at the same positions.
        /// </summary>
        private List<accountInstance> accountInstanceList = new List<accountInstance>();
        private List<ListViewItem> accountInstanceItem = new List<ListViewItem>();
        private List<ListViewItem> accountLoginLogItem = new List<ListViewItem>();


        /// <summary>
        /// Index of the selected account row; deleteToolStripMenuItem_Click uses it to find whose
        /// login log to clear.
        /// </summary>
        private int list1Index = -1;

        /// <summary>
        /// Saved account data lives beside the executable; Form1_Load reads it only if the file
        /// already exists.
        /// </summary>
        private string accountDataPath = System.Windows.Forms.Application.StartupPath + Path.DirectorySeparatorChar + "accountData.xml";
        private string exeLocalPath = System.Windows.Forms.Application.StartupPath;

        
        private void toolStripButton2_Click(object sender, EventArgs e)
        {
            showDownloadForm();
        }

        private void toolStripSplitButton1_ButtonClick(object sender, EventArgs e)
        {
            startJob();
        }

        private void toolStripMenuItem7_Click(object sender, EventArgs e)
        {
            reStartJob();
        }

        /// <summary>
        /// The target list is chosen by keyboard focus: download, upload or delete list. When none
        /// of them is focused, nothing starts.
        /// </summary>
        private void startJob()
        {
            if (myListView5.Focused)
            {
                startDown();
            }
            else if (myListView3.Focused)
            {
                startUp();
            }
            else if (myListView11.Focused)
            {
                startDelete();
            }            
        }

        /// <summary>
        /// Restart is offered only for the download and upload lists; any other focus does nothing.
        /// </summary>
        private void reStartJob()
        {
            if (myListView5.Focused)
            {
                reStartDown();
            }
            else if (myListView3.Focused)
            {
                reStartUp();
            }
        }
        
        private void toolStripButton9_Click(object sender, EventArgs e)
        {

        }

        private void toolStripButton1_Click(object sender, EventArgs e)
        {
            showUploadForm();
        }

        private void toolStripSplitButton2_ButtonClick(object sender, EventArgs e)
        {
            stopJob();
        }

        /// <summary>
        /// Unlike start, stop also covers the account list, where it calls stopLogin.
        /// </summary>
        private void stopJob()
        {            
            if (myListView5.Focused)
            {
                stopDown();
            }
            else if (myListView3.Focused)
            {
                stopUp();
            }
            else if (myListView1.Focused)
            {
                stopLogin();
            }
            else if (myListView11.Focused)
            {
                stopDelete();
            }           
        }

        private void toolStripButton5_Click(object sender, EventArgs e)
        {
            removeJob();
        }

        /// <summary>
        /// Asks for Yes/No confirmation first, then removes from whichever list has focus; for the
        /// completed-upload list this is deleteCompletedUpload.
        /// </summary>
        private void removeJob()
        {
            DialogResult result = MessageBox.Show("要刪除任務/帳號項目嗎?", "確認",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Question);

            if (result == DialogResult.No)
            {
                return;
            }

            if (myListView5.Focused)
            {
                removeDown();
            }else if (myListView3.Focused)
            {
                removeUp();
            }
            else if (myListView1.Focused)
            {
                removeLogin();
            }
            else if (myListView9.Focused)
            {
                deleteCompletedUpload();
            }
            else if (myListView11.Focused)
            {
                removeDelete();
            }
        }

        /// <summary>
        /// Removes every item whose Status is 3 from the focused download or upload list, after
        /// confirmation, then saves that queue.
        /// </summary>
        private void removeCompletedJob()
        {
            DialogResult result = MessageBox.Show("要刪除已完成的任務嗎?", "確認",
            MessageBoxButtons.YesNo,
            MessageBoxIcon.Question);

            if (result == DialogResult.No)
            {
                return;
            }

            if (myListView5.Focused)
            {
                int count = 0;

                // Walking from the end keeps RemoveAt from shifting indices that have not been
                // checked yet. Example: with Status 3 at indexes 1 and 2, removing 2 first leaves
                // index 1 still pointing at its item.
                for (int i = (virtualDownloadItemList.Count - 1); i >= 0; i--)
                {
                    if (virtualDownloadItemList[i].Status == 3)
                    {
                        virtualDownloadItemList.RemoveAt(i);
                        count++;
                    }
                }

                // The view's row count is reduced by exactly the number removed, so it matches the
                // backing list again.
                myListView5.VirtualListSize = myListView5.VirtualListSize - count;

                saveDownloadQueue();
            }
            else if (myListView3.Focused)
            {
                int count = 0;

                for (int i = (virtualUploadItemList.Count - 1); i >= 0; i--)
                {
                    if (virtualUploadItemList[i].Status == 3)
                    {
                        virtualUploadItemList.RemoveAt(i);
                        count++;
                    }
                }

                myListView3.VirtualListSize = myListView3.VirtualListSize - count;

                saveUploadQueue();
            }
        }

        private void toolStripSplitButton4_ButtonClick(object sender, EventArgs e)
        {
            moveUpItems();
        }

        private void toolStripMenuItem43_Click(object sender, EventArgs e) //最上層
        {
            moveTopItems();
        }

        private void toolStripSplitButton5_ButtonClick(object sender, EventArgs e)
        {
            moveDownItems();
        }

        private void toolStripMenuItem44_Click(object sender, EventArgs e) //最下層
        {
            moveButtomItems();
        }

        /// <summary>
        /// Swaps each selected row with the row just above it, so a selected block moves up by one.
        /// Example: [A,B,C] with B selected becomes [B,A,C], and the selection moves to row 0.
        /// </summary>
        private void moveUpDownload()
        {
            ListView.SelectedIndexCollection c = myListView5.SelectedIndices;
            // c[0] is read only when at least one row is selected. If the first selected
            // row is already at the top, nothing moves, and the block's spacing is kept.
            if (c.Count > 0 && c[0] > (0))
            {
                for (int i = 0; i < c.Count; i++)
                {
                    int moveIndex = c[i] - 1;
                    downloadInstance tempTask = virtualDownloadItemList[moveIndex];
                    // Inserting a copy of the row above two places later, after the selected row,
                    // and then removing the original, swaps the two. Trace: [A,B,C] → insert A at
                    // 2 → [A,B,A,C] → remove 0 → [B,A,C].
                    virtualDownloadItemList.Insert(moveIndex + 2, tempTask);
                    virtualDownloadItemList.RemoveAt(moveIndex);

                    // Selection follows the moved item up one row. Indices are processed in
                    // ascending order, so each swap finishes before the next selected index is
                    // reached.
                    myListView5.Items[moveIndex].Selected = true;
                    myListView5.Items[moveIndex + 1].Selected = false;
                }

                // The view redraws its rows from the reordered list; the list holds the order, the
                // view only displays it.
                myListView5.Refresh();
            }
        }

        /// <summary>
        /// Same one-step swap as moveUpDownload, applied to the upload queue and myListView3.
        /// </summary>
        private void moveUpUpload()
        {
            ListView.SelectedIndexCollection c = myListView3.SelectedIndices;
            if (c.Count > 0 && c[0] > (0))
            {
                for (int i = 0; i < c.Count; i++)
                {
                    int moveIndex = c[i] - 1;
                    uploadInstance tempTask = virtualUploadItemList[moveIndex];
                    virtualUploadItemList.Insert(moveIndex + 2, tempTask);
                    virtualUploadItemList.RemoveAt(moveIndex);

                    myListView3.Items[moveIndex].Selected = true;
                    myListView3.Items[moveIndex + 1].Selected = false;
                }

                myListView3.Refresh();
            }
        }

        /// <summary>
        /// Same one-step swap as moveUpDownload, applied to completedUploadedList and myListView9.
        /// </summary>
        private void moveUpCompletedUpload()
        {
            ListView.SelectedIndexCollection c = myListView9.SelectedIndices;
            if (c.Count > 0 && c[0] > (0))
            {
                for (int i = 0; i < c.Count; i++)
                {
                    int moveIndex = c[i] - 1;
                    uploadInstance tempTask = completedUploadedList[moveIndex];
                    completedUploadedList.Insert(moveIndex + 2, tempTask);
                    completedUploadedList.RemoveAt(moveIndex);

                    myListView9.Items[moveIndex].Selected = true;
                    myListView9.Items[moveIndex + 1].Selected = false;
                }

                myListView9.Refresh();
            }
        }

        /// <summary>
        /// Same one-step swap as moveUpDownload, but both parallel account lists are moved together
        /// so they stay index-aligned.
        /// </summary>
        private void moveUpLogin()
        {
            ListView.SelectedIndexCollection c = myListView1.SelectedIndices;
            if (c.Count > 0 && c[0] > (0))
            {
                for (int i = 0; i < c.Count; i++)
                {
                    int moveIndex = c[i] - 1;
                    accountInstance tempTask = accountInstanceList[moveIndex];
                    ListViewItem tempItem = accountInstanceItem[moveIndex];
                    accountInstanceList.Insert(moveIndex + 2, tempTask);
                    accountInstanceItem.Insert(moveIndex + 2, tempItem);
                    accountInstanceList.RemoveAt(moveIndex);
                    accountInstanceItem.RemoveAt(moveIndex);

                    myListView1.Items[moveIndex].Selected = true;
                    myListView1.Items[moveIndex + 1].Selected = false;
                }

                myListView1.Refresh();
            }
        }

        /// <summary>
        /// Same one-step swap as moveUpDownload, applied to the delete queue and myListView11.
        /// </summary>
        private void moveUpDelete()
        {
            ListView.SelectedIndexCollection c = myListView11.SelectedIndices;
            if (c.Count > 0 && c[0] > (0))
            {
                for (int i = 0; i < c.Count; i++)
                {
                    int moveIndex = c[i] - 1;
                    deleteInstance tempTask = virtualDeleteItemList[moveIndex];
                    virtualDeleteItemList.Insert(moveIndex + 2, tempTask);
                    virtualDeleteItemList.RemoveAt(moveIndex);

                    myListView11.Items[moveIndex].Selected = true;
                    myListView11.Items[moveIndex + 1].Selected = false;
                }

                myListView11.Refresh();
            }
        }

        /// <summary>
        /// Dispatches move-up to whichever of the five lists has focus.
        /// </summary>
        private void moveUpItems()
        {
            if (myListView5.Focused)
            {
                moveUpDownload();
            }
            else if (myListView3.Focused)
            {
                moveUpUpload();
            }
            else if (myListView9.Focused)
            {
                moveUpCompletedUpload();
            }
            else if (myListView1.Focused)
            {
                moveUpLogin();
            }
            else if (myListView11.Focused)
            {
                moveUpDelete();
            }
        }

        /// <summary>
        /// Moves every selected row to the top, keeping the rows' relative order. Example:
        /// [A,B,C,D] with C and D selected becomes [C,D,A,B].
        /// </summary>
        private void moveTopDownload()
        {
            ListView.SelectedIndexCollection c = myListView5.SelectedIndices;
            // The count is stored before the loop, so the loop runs once for each originally
            // selected row even as the selection is changed inside it.
            int selectedCount = c.Count;
            // If the first selected row is already at row 0, the whole operation is skipped, even
            // when other selected rows sit lower.
            if (selectedCount > 0 && c[0] > (0))
            {
                int index = 0;
                for (int i = 0; i < selectedCount; i++)
                {
                    int moveIndex = c[i];
                    downloadInstance tempTask = virtualDownloadItemList[moveIndex];
                    // Inserting at index shifts everything at or after index down by one, so the
                    // original item is now at moveIndex + 1 and is removed from there. Trace:
                    // [A,B,C,D], C at 2 → insert at 0 → [C,A,B,C,D] → remove 3 → [C,A,B,D].
                    virtualDownloadItemList.Insert(index, tempTask);
                    virtualDownloadItemList.RemoveAt(moveIndex + 1);

                    // The item is selected at its new top position and the row it came from is
                    // deselected. index grows by one each time, so later items stack below earlier
                    // ones.
                    myListView5.Items[index].Selected = true;
                    myListView5.Items[moveIndex].Selected = false;
                    index++;
                }

                myListView5.Refresh();
            }
        }

        /// <summary>
        /// Same move-to-top as moveTopDownload, for the upload queue.
        /// </summary>
        private void moveTopUpload()
        {
            ListView.SelectedIndexCollection c = myListView3.SelectedIndices;
            int selectedCount = c.Count;
            if (selectedCount > 0 && c[0] > (0))
            {
                int index = 0;
                for (int i = 0; i < selectedCount; i++)
                {
                    int moveIndex = c[i];
                    uploadInstance tempTask = virtualUploadItemList[moveIndex];
                    virtualUploadItemList.Insert(index, tempTask);
                    virtualUploadItemList.RemoveAt(moveIndex + 1);

                    myListView3.Items[index].Selected = true;
                    myListView3.Items[moveIndex].Selected = false;
                    index++;
                }

                myListView3.Refresh();
            }
        }

        /// <summary>
        /// Same move-to-top as moveTopDownload, for completedUploadedList.
        /// </summary>
        private void moveTopCompletedUpload()
        {
            ListView.SelectedIndexCollection c = myListView9.SelectedIndices;
            int selectedCount = c.Count;
            if (selectedCount > 0 && c[0] > (0))
            {
                int index = 0;
                for (int i = 0; i < selectedCount; i++)
                {
                    int moveIndex = c[i];
                    uploadInstance tempTask = completedUploadedList[moveIndex];
                    completedUploadedList.Insert(index, tempTask);
                    completedUploadedList.RemoveAt(moveIndex + 1);

                    myListView9.Items[index].Selected = true;
                    myListView9.Items[moveIndex].Selected = false;
                    index++;
                }

                myListView9.Refresh();
            }
        }

        /// <summary>
        /// Same move-to-top as moveTopDownload, applied to both parallel account lists at the same
        /// positions.
        /// </summary>
        private void moveTopLogin()
        {
            ListView.SelectedIndexCollection c = myListView1.SelectedIndices;
            int selectedCount = c.Count;
            if (selectedCount > 0 && c[0] > (0))
            {
                int index = 0;
                for (int i = 0; i < selectedCount; i++)
                {
                    int moveIndex = c[i];
                    accountInstance tempTask = accountInstanceList[moveIndex];
                    ListViewItem tempItem = accountInstanceItem[moveIndex];
                    accountInstanceList.Insert(index, tempTask);
                    accountInstanceItem.Insert(index, tempItem);
                    accountInstanceList.RemoveAt(moveIndex + 1);
                    accountInstanceItem.RemoveAt(moveIndex + 1);

                    myListView1.Items[index].Selected = true;
                    myListView1.Items[moveIndex].Selected = false;
                    index++;
                }

                myListView1.Refresh();
            }
        }

        /// <summary>
        /// Same move-to-top as moveTopDownload, for the delete queue.
        /// </summary>
        private void moveTopDelete()
        {
            ListView.SelectedIndexCollection c = myListView11.SelectedIndices;
            int selectedCount = c.Count;
            if (selectedCount > 0 && c[0] > (0))
            {
                int index = 0;
                for (int i = 0; i < selectedCount; i++)
                {
                    int moveIndex = c[i];
                    deleteInstance tempTask = virtualDeleteItemList[moveIndex];
                    virtualDeleteItemList.Insert(index, tempTask);
                    virtualDeleteItemList.RemoveAt(moveIndex + 1);

                    myListView11.Items[index].Selected = true;
                    myListView11.Items[moveIndex].Selected = false;
                    index++;
                }

                myListView11.Refresh();
            }
        }

        private void moveTopItems()
        {
            if (myListView5.Focused)
            {
                moveTopDownload();
            }
            else if (myListView3.Focused)
            {
                moveTopUpload();
            }
            else if (myListView9.Focused)
            {
                moveTopCompletedUpload();
            }
            else if (myListView1.Focused)
            {
                moveTopLogin();
            }
            else if (myListView11.Focused)
            {
                moveTopDelete();
            }
        }

        /// <summary>
        /// Swaps each selected row with the row just below it. Example: [A,B,C] with B selected
        /// becomes [A,C,B], and the selection moves to row 2.
        /// </summary>
        private void moveDownDownload()
        {
            ListView.SelectedIndexCollection c = myListView5.SelectedIndices;
            // If the last selected row is already the final row, nothing moves.
            if (c.Count > 0 && c[c.Count - 1] < virtualDownloadItemList.Count - 1)
            {
                // Going from the bottom selected row upward keeps adjacent selections together.
                // With {1,2} selected, row 2 moves to 3 first, then row 1 moves to 2; going upward
                // from row 1 would first swap it with row 2, another selected row.
                for (int i = c.Count - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    downloadInstance tempTask = virtualDownloadItemList[moveIndex];
                    // Inserting a copy two places later and then removing the original at
                    // moveIndex swaps it with the next row. Trace: [A,B,C], B at 1 → insert at 3 →
                    // [A,B,C,B] → remove 1 → [A,C,B].
                    virtualDownloadItemList.Insert(moveIndex + 2, tempTask);
                    virtualDownloadItemList.RemoveAt(moveIndex);

                    // Selection moves down one row along with the item.
                    myListView5.Items[moveIndex].Selected = false;
                    myListView5.Items[moveIndex + 1].Selected = true;
                }

                myListView5.Refresh();
            }
        }

        /// <summary>
        /// Same one-step move down as moveDownDownload, for the upload queue.
        /// </summary>
        private void moveDownUpload()
        {
            ListView.SelectedIndexCollection c = myListView3.SelectedIndices;
            if (c.Count > 0 && c[c.Count - 1] < virtualUploadItemList.Count - 1)
            {
                for (int i = c.Count - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    uploadInstance tempTask = virtualUploadItemList[moveIndex];
                    virtualUploadItemList.Insert(moveIndex + 2, tempTask);
                    virtualUploadItemList.RemoveAt(moveIndex);

                    myListView3.Items[moveIndex].Selected = false;
                    myListView3.Items[moveIndex + 1].Selected = true;
                }

                myListView3.Refresh();
            }
        }

        /// <summary>
        /// Same one-step move down as moveDownDownload, for completedUploadedList.
        /// </summary>
        private void moveDownCompletedUpload()
        {
            ListView.SelectedIndexCollection c = myListView9.SelectedIndices;
            if (c.Count > 0 && c[c.Count - 1] < completedUploadedList.Count - 1)
            {
                for (int i = c.Count - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    uploadInstance tempTask = completedUploadedList[moveIndex];
                    completedUploadedList.Insert(moveIndex + 2, tempTask);
                    completedUploadedList.RemoveAt(moveIndex);

                    myListView9.Items[moveIndex].Selected = false;
                    myListView9.Items[moveIndex + 1].Selected = true;
                }

                myListView9.Refresh();
            }
        }

        /// <summary>
        /// Same one-step move down as moveDownDownload, moving both parallel account lists in step.
        /// </summary>
        private void moveDownLogin()
        {
            ListView.SelectedIndexCollection c = myListView1.SelectedIndices;
            if (c.Count > 0 && c[c.Count - 1] < accountInstanceList.Count - 1)
            {
                for (int i = c.Count - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    accountInstance tempTask = accountInstanceList[moveIndex];
                    ListViewItem tempItem = accountInstanceItem[moveIndex];
                    accountInstanceList.Insert(moveIndex + 2, tempTask);
                    accountInstanceItem.Insert(moveIndex + 2, tempItem);
                    accountInstanceList.RemoveAt(moveIndex);
                    accountInstanceItem.RemoveAt(moveIndex);

                    myListView1.Items[moveIndex].Selected = false;
                    myListView1.Items[moveIndex + 1].Selected = true;
                }

                myListView1.Refresh();
            }
        }

        /// <summary>
        /// Same one-step move down as moveDownDownload, for the delete queue.
        /// </summary>
        private void moveDownDelete()
        {
            ListView.SelectedIndexCollection c = myListView11.SelectedIndices;
            if (c.Count > 0 && c[c.Count - 1] < virtualDeleteItemList.Count - 1)
            {
                for (int i = c.Count - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    deleteInstance tempTask = virtualDeleteItemList[moveIndex];
                    virtualDeleteItemList.Insert(moveIndex + 2, tempTask);
                    virtualDeleteItemList.RemoveAt(moveIndex);

                    myListView11.Items[moveIndex].Selected = false;
                    myListView11.Items[moveIndex + 1].Selected = true;
                }

                myListView11.Refresh();
            }
        }

        /// <summary>
        /// Dispatches move-down to whichever of the five lists has focus.
        /// </summary>
        private void moveDownItems()
        {
            if (myListView5.Focused)
            {
                moveDownDownload();
            }
            else if (myListView3.Focused)
            {
                moveDownUpload();
            }else if (myListView9.Focused)
            {
                moveDownCompletedUpload();
            }
            else if (myListView1.Focused)
            {
                moveDownLogin();
            }
            else if (myListView11.Focused)
            {
                moveDownDelete();
            }
        }

        /// <summary>
        /// Moves every selected row to the bottom, keeping relative order. Example: [A,B,C,D] with
        /// B and C selected becomes [A,D,B,C].
        /// </summary>
        private void moveBottomDownload()
        {
            ListView.SelectedIndexCollection c = myListView5.SelectedIndices;
            int selectedCount = c.Count;
            if (selectedCount > 0 && c[c.Count - 1] < virtualDownloadItemList.Count - 1)
            {
                int index = 0;
                // Rows are taken from the lowest selected one upward. Each is inserted just above
                // the items already moved, so the original order is kept at the bottom.
                for (int i = selectedCount - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    downloadInstance tempTask = virtualDownloadItemList[moveIndex];
                    // Count is read before the insert, so Count - index is the slot just above the
                    // items already moved to the end. Trace: [A,B,C,D], C at 2, index 0 → insert
                    // at 4 → [A,B,C,D,C] → remove 2 → [A,B,D,C]; next B at 1, index 1 → insert at
                    // 3 → remove 1 → [A,D,B,C].
                    virtualDownloadItemList.Insert(virtualDownloadItemList.Count - index, tempTask);
                    virtualDownloadItemList.RemoveAt(moveIndex);

                    myListView5.Items[moveIndex].Selected = false;
                    // After the remove, Count is back to the original length, so Count - 1 - index
                    // is the item's new row, which gets selected.
                    myListView5.Items[virtualDownloadItemList.Count - 1 - index].Selected = true;
                    index++;
                }

                myListView5.Refresh();
            }
        }

        /// <summary>
        /// Same move-to-bottom as moveBottomDownload, for the upload queue.
        /// </summary>
        private void moveBottomUpload()
        {
            ListView.SelectedIndexCollection c = myListView3.SelectedIndices;
            int selectedCount = c.Count;
            if (selectedCount > 0 && c[c.Count - 1] < virtualUploadItemList.Count - 1)
            {
                int index = 0;
                for (int i = selectedCount - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    uploadInstance tempTask = virtualUploadItemList[moveIndex];
                    virtualUploadItemList.Insert(virtualUploadItemList.Count - index, tempTask);
                    virtualUploadItemList.RemoveAt(moveIndex);

                    myListView3.Items[moveIndex].Selected = false;
                    myListView3.Items[virtualUploadItemList.Count - 1 - index].Selected = true;
                    index++;
                }

                myListView3.Refresh();
            }
        }

        /// <summary>
        /// Same move-to-bottom as moveBottomDownload, for completedUploadedList.
        /// </summary>
        private void moveBottomCompletedUpload()
        {
            ListView.SelectedIndexCollection c = myListView9.SelectedIndices;
            int selectedCount = c.Count;
            if (selectedCount > 0 && c[c.Count - 1] < completedUploadedList.Count - 1)
            {
                int index = 0;
                for (int i = selectedCount - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    uploadInstance tempTask = completedUploadedList[moveIndex];
                    completedUploadedList.Insert(completedUploadedList.Count - index, tempTask);
                    completedUploadedList.RemoveAt(moveIndex);

                    myListView9.Items[moveIndex].Selected = false;
                    myListView9.Items[completedUploadedList.Count - 1 - index].Selected = true;
                    index++;
                }

                myListView9.Refresh();
            }
        }

        /// <summary>
        /// Same move-to-bottom as moveBottomDownload, inserting into and removing from both account
        /// lists together so they stay aligned.
        /// </summary>
        private void moveBottomLogin()
        {
            ListView.SelectedIndexCollection c = myListView1.SelectedIndices;
            int selectedCount = c.Count;
            if (selectedCount > 0 && c[c.Count - 1] < accountInstanceList.Count - 1)
            {
                int index = 0;
                for (int i = selectedCount - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    accountInstance tempTask = accountInstanceList[moveIndex];
                    ListViewItem tempItem = accountInstanceItem[moveIndex];
                    accountInstanceList.Insert(accountInstanceList.Count - index, tempTask);
                    accountInstanceItem.Insert(accountInstanceItem.Count - index, tempItem);
                    accountInstanceList.RemoveAt(moveIndex);
                    accountInstanceItem.RemoveAt(moveIndex);

                    myListView1.Items[moveIndex].Selected = false;
                    myListView1.Items[accountInstanceList.Count - 1 - index].Selected = true;
                    index++;
                }

                myListView1.Refresh();
            }
        }

        /// <summary>
        /// Same move-to-bottom as moveBottomDownload, for the delete queue.
        /// </summary>
        private void moveBottomDelete()
        {
            ListView.SelectedIndexCollection c = myListView11.SelectedIndices;
            int selectedCount = c.Count;
            if (selectedCount > 0 && c[c.Count - 1] < virtualDeleteItemList.Count - 1)
            {
                int index = 0;
                for (int i = selectedCount - 1; i >= 0; i--)
                {
                    int moveIndex = c[i];
                    deleteInstance tempTask = virtualDeleteItemList[moveIndex];
                    virtualDeleteItemList.Insert(virtualDeleteItemList.Count - index, tempTask);
                    virtualDeleteItemList.RemoveAt(moveIndex);

                    myListView11.Items[moveIndex].Selected = false;
                    myListView11.Items[virtualDeleteItemList.Count - 1 - index].Selected = true;
                    index++;
                }

                myListView11.Refresh();
            }
        }

        /// <summary>
        /// Dispatches move-to-bottom to whichever of the five lists has focus.
        /// </summary>
        private void moveButtomItems()
        {
            if (myListView5.Focused)
            {
                moveBottomDownload();
            }
            else if (myListView3.Focused)
            {
                moveBottomUpload();
            }
            else if (myListView9.Focused)
            {
                moveBottomCompletedUpload();
            }
            else if (myListView1.Focused)
            {
                moveBottomLogin();
            }
            else if (myListView11.Focused)
            {
                moveBottomDelete();
            }
        }

        /// <summary>
        /// Opens the settings dialog with the current config and its path; _config is replaced only
        /// when the dialog returns OK, so Cancel keeps the old settings.
        /// </summary>
        private void toolStripButton8_Click(object sender, EventArgs e)
        {
            settingGUI _settingGUI = new settingGUI();
            _settingGUI.setCurrentConfig(_config, configPath);
            if (_settingGUI.ShowDialog() == DialogResult.OK)
            {
                _config = _settingGUI.getUpdateConfig();
            }
        }        

        /// <summary>
        /// Copies the selected log rows of the focused log view, one "Text SubItems[1]" line per
        /// row. Rows are read from the log of the first job selected in the matching parent list.
        /// </summary>
        private void copyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //copy file item info here
            if (myListView2.Focused)
            {
                ListView.SelectedIndexCollection s = myListView2.SelectedIndices;
                // This return leaves the whole method, not just this branch, when no account is
                // selected.
                if (myListView1.SelectedIndices.Count == 0)
                {
                    return;
                }
                int idxx = myListView1.SelectedIndices[0];
                string tt = "";
                for (int o = 0; o < s.Count; o++)
                {
                    int si = s[o];

                    // Each log row's first column and second subitem are joined with a space and
                    // ended with CRLF, so the clipboard text has one line per selected log entry.
                    tt += accountInstanceList[idxx].EventLog[si].Text + " " + accountInstanceList[idxx].EventLog[si].SubItems[1].Text + "\r\n";
                }
                // Passing false to SetDataObject means the copied text is not kept on the
                // clipboard after the application exits.
                Clipboard.SetDataObject(tt, false);
            }
            if (myListView4.Focused)
            {
                ListView.SelectedIndexCollection s = myListView4.SelectedIndices;

                if (myListView3.SelectedIndices.Count == 0)
                {
                    return;
                }

                int idxx = myListView3.SelectedIndices[0];
                string tt = "";
                for (int o = 0; o < s.Count; o++)
                {
                    int si = s[o];

                    tt += virtualUploadItemList[idxx].EventLog[si].Text + " " + virtualUploadItemList[idxx].EventLog[si].SubItems[1].Text + "\r\n";
                }
                Clipboard.SetDataObject(tt, false);
            }

            if (myListView6.Focused)
            {
                ListView.SelectedIndexCollection s = myListView6.SelectedIndices;

                if (myListView5.SelectedIndices.Count == 0)
                {
                    return;
                }

                int idxx = myListView5.SelectedIndices[0];
                string tt = "";

                for (int o = 0; o < s.Count; o++)
                {
                    int si = s[o];

                    tt += virtualDownloadItemList[idxx].EventLog[si].Text + " " + virtualDownloadItemList[idxx].EventLog[si].SubItems[1].Text + "\r\n";
                }
                Clipboard.SetDataObject(tt, false);
            }

            if (myListView8.Focused)
            {
                copyManageLog();
            }

            if (myListView12.Focused)
            {
                copyDeleteLog();
            }

        }

        /// <summary>
        /// Clears the log of the job whose row index is tracked in list1Index, list3Index or
        /// list5Index, or calls the manage/delete log clearers, depending on which log view has
        /// focus.
        /// </summary>
        private void deleteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            //delete file item info here
            if (myListView2.Focused)
            {
                // The view's row count is set to zero before the job's log is emptied and the
                // cached row list is replaced, so the view and its data end up empty together.
                myListView2.VirtualListSize = 0;
                if (list1Index != -1)
                {
                    accountInstanceList[list1Index].clearLogMessages();
                }
                accountLoginLogItem = new List<ListViewItem>();
            }
            else if (myListView4.Focused)
            {
                myListView4.VirtualListSize = 0;
                if (list3Index != -1)
                {
                    virtualUploadItemList[list3Index].clearLogMessages();
                }
                uploadLogItem = new List<ListViewItem>();
            }
            else if (myListView6.Focused)
            {
                myListView6.VirtualListSize = 0;
                if (list5Index != -1)
                {
                    virtualDownloadItemList[list5Index].clearLogMessages();
                }
                downloadLogItem = new List<ListViewItem>();
            }
            else if (myListView8.Focused)
            {
                clearLogMessages();
            }
            else if (myListView12.Focused)
            {
                clearDeleteLog();
            }
        }


        /// <summary>
        /// Each tick polls the login, download and upload panels, checks auto-save, then polls the
        /// delete panel.
        /// </summary>
        private void updateUITimer_Tick(object sender, EventArgs e)
        {
            checkLoginPanel();
            checkDownloadPanel();
            checkUploadPanel();

            checkAutoSave();

            checkDeletePanel();
        }

        /// <summary>
        /// Saves account data and the download and upload queues once AutoSaveInterval minutes have
        /// passed since startTime. Completed-upload and delete queues are saved only on close.
        /// </summary>
        private void checkAutoSave()
        {
            if (_config.AutoSave)
            {
                endTime = DateTime.Now;
                // Example: with AutoSaveInterval 5, a tick 5.2 minutes after startTime saves; one
                // at 4.9 minutes does not.
                if ((endTime - startTime).TotalMinutes >= _config.AutoSaveInterval)
                {
                    // Each save is skipped while its saving flag is set, so a save already in
                    // progress is not started again.
                    if (!savingAccountData)
                    {
                        saveAccountData();
                    }

                    if (!savingDownloadQueue)
                    {
                        saveDownloadQueue();
                    }

                    if (!savingUploadQueue)
                    {
                        saveUploadQueue();
                    }

                    // startTime is reset even when some saves were skipped, so the next attempt
                    // waits a full interval.
                    startTime = endTime;
                }
            }
        }

        /// <summary>
        /// Formats a rate as MB/s above 1024*1024 and as KB/s otherwise, rounded to two decimals.
        /// </summary>
        private string getSpeedInStdFormat(double speed)
        {
            string downSpeedStr;
            // The test is strictly greater than 1048576. Example: 1572864 gives "1.5MB/s", exactly
            // 1048576 gives "1024KB/s", and 2048 gives "2KB/s".
            if (speed > 1024 * 1024)
            {
                speed = Math.Round(speed / 1024 / 1024, 2);
                downSpeedStr =speed.ToString() + "MB/s";
            }
            else
            {
                speed = Math.Round(speed / 1024, 2);
                downSpeedStr = speed.ToString() + "KB/s";
            }

            return downSpeedStr;
        }

        private void mainGUI_FormClosing(object sender, FormClosingEventArgs e)
        {
            // The timer stops first, so no pass starts or repaints anything while the form closes.
            updateUITimer.Enabled = false;
            // Workers are asked to stop before anything is written, so the saved queues are
            // written after the stop requests.
            stopLogin();
            stopUp();
            stopDown();
            stopManageThread();
            //stop something here

            //then save something
            saveAccountData();
            // Every queue file is written here, including the completed-upload and delete queues
            // that auto-save does not cover.
            saveDownloadQueue();
            saveUploadQueue();
            saveCompletedUploadQueue();
            saveDeleteQueue();
        }

        /// <summary>
        /// If config.xml exists it replaces the default _config; otherwise the default _config is
        /// serialised so the file exists on the next run.
        /// </summary>
        private void loadConfigSettings()
        {
            XmlSerializer xmlSerializer = new XmlSerializer(typeof(config));
            if (File.Exists(configPath))
            {
                // The stream is opened for reading only, and the file is closed right after
                // deserialising.
                FileStream fs = new FileStream(configPath, FileMode.Open);
                try
                {
                    _config = (config)xmlSerializer.Deserialize(fs);
                }
                finally
                {
                    fs.Close();
                }
            }else
            {
                // CreateNew would throw on an existing file; it runs only on the branch where
                // File.Exists was false.
                FileStream fs_config = new FileStream(configPath, FileMode.CreateNew);
                TextWriter textWriterConfig = new StreamWriter(fs_config);
                xmlSerializer.Serialize(textWriterConfig, _config);
                textWriterConfig.Close();
                fs_config.Close();
            }
        }

        /// <summary>
        /// Config and proxy list files sit in the application's startup folder, like the queue
        /// files.
        /// </summary>
        private string configPath = System.Windows.Forms.Application.StartupPath + Path.DirectorySeparatorChar + "config.xml";
        /// <summary>
        /// Holds defaults until loadConfigSettings replaces them from disk; the settings dialog can
        /// replace it again.
        /// </summary>
        private config _config = new config();
        private string proxyListPath = System.Windows.Forms.Application.StartupPath + Path.DirectorySeparatorChar + "proxyList.xml";
        /// <summary>
        /// Set when the form object is built; checkAutoSave measures its interval from here and
        /// moves it forward after each save.
        /// </summary>
        DateTime startTime = DateTime.Now;

        #region Upload Panel
        private List<Thread> uploadWorkerThreadList = new List<Thread>();
        private List<SkyDriveUploadWorker> _uploadWorkerList = new List<SkyDriveUploadWorker>();
        /// <summary>
        /// Backing list for myListView3: row i of the view is item i here, which is why the move
        /// methods reorder this list and then refresh the view.
        /// </summary>
        private List<uploadInstance> virtualUploadItemList = new List<uploadInstance>();
        private List<ListViewItem> uploadLogItem = new List<ListViewItem>();

        private string uploadQueuePath = System.Windows.Forms.Application.StartupPath + Path.DirectorySeparatorChar + "uploadQueue.xml";
        #endregion

        #region smUpload
        /// <summary>
        /// Index of the selected upload row; clearing the upload log uses it to pick the job.
        /// </summary>
        private int list3Index = -1;

        private string completedUploadQueuePath = System.Windows.Forms.Application.StartupPath + Path.DirectorySeparatorChar + "completedUploadQueue.xml";
        /// <summary>
        /// Backing list for myListView9, reordered by the completed-upload move methods and saved
        /// to completedUploadQueuePath on close.
        /// </summary>
        private List<uploadInstance> completedUploadedList = new List<uploadInstance>();
        private List<ListViewItem> completedUploadLogItem = new List<ListViewItem>();
        #endregion

        private int list9Index = -1;

        #region Delete
        private List<Thread> deleteWorkerThreadList = new List<Thread>();
        private List<SkyDriveDeleteWorker> _deleteWorkerList = new List<SkyDriveDeleteWorker>();
        /// <summary>
        /// Backing list for myListView11, reordered by the delete move methods and saved to
        /// deleteQueuePath on close.
        /// </summary>
        private List<deleteInstance> virtualDeleteItemList = new List<deleteInstance>();
        private List<ListViewItem> deleteLogItem = new List<ListViewItem>();

        private string deleteQueuePath = System.Windows.Forms.Application.StartupPath + Path.DirectorySeparatorChar + "deleteQueue.xml";
        #endregion

        private int list11Index = -1;

        #region Download Panel
        private List<Thread> downloadWorkerThreadList = new List<Thread>();
        private List<SkyDriveDownloadWorker> _downloadWorkerList = new List<SkyDriveDownloadWorker>();
        /// <summary>
        /// Backing list for myListView5. removeCompletedJob filters it by Status, the move methods
        /// reorder it, and auto-save and close write it out.
        /// </summary>
        private List<downloadInstance> virtualDownloadItemList = new List<downloadInstance>();
        private List<ListViewItem> downloadLogItem = new List<ListViewItem>();

        private string downloadQueuePath = System.Windows.Forms.Application.StartupPath + Path.DirectorySeparatorChar + "downloadQueue.xml";
        #endregion

        #region smDown
        /// <summary>
        /// Index of the selected download row; clearing the download log uses it to pick the job.
        /// </summary>
        private int list5Index = -1;
        #endregion
    }
}
