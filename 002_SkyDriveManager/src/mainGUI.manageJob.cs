/*
 * Runs remote folder and file management for the main window by turning each user action into a
 * text command, such as "mkdir name url", and handing it to a new background worker. The worker
 * reports back through delegates that use Invoke to run on the UI thread. The folder tree is
 * mirrored in treeNodeList, where each node's folderInstance InstanceID equals its list index. The
 * file pane and the activity log are virtual list views backed by lists kept in step. Every
 * command disables the editing controls and shows a busy picture until ProcessComplete turns them
 * back on. Move, copy, upload and download go through separate dialogs, and the last two add
 * entries to saved queues.
 */
namespace SkyDriveManager
{
    using System;
    using System.Collections.Generic;
    using System.Windows.Forms;
    using System.Drawing;
    using System.Threading;
    using System.Text;
    using WeifenLuo.WinFormsUI;
    using generalComponents;

    public partial class mainGUI : DockContent
    {
        /// <summary>
        /// Adds one folder node to the tree, skipping any name and URL pair already in
        /// treeNodeList, and gives it the next treeNodeListCounter value as its InstanceID. A
        /// parentNodeID of -1 makes a top-level node whose icon follows nodeType. Any other value
        /// makes a child of the node with that InstanceID, and if no node has that ID nothing is
        /// added.
        /// </summary>
        private void addTreeNode(int parentNodeID, int nodeType, string nodeName, string nodeUrl)
        {
            if (parentNodeID == -1)
            {
                if (!nodeExist(nodeName, nodeUrl))
                {
                    folderInstance _folderInfo = new folderInstance(nodeName, nodeUrl);
                    _folderInfo.InstanceID = treeNodeListCounter;

                    TreeNode node1 = new TreeNode(nodeName);
                    node1.Tag = _folderInfo;
                    // Icon choice for top-level nodes: type 0 uses image 0, type 1 uses 1, type 2
                    // uses 2, and any other type uses 3, the same icon every child folder gets.
                    if (nodeType == 0) //isRoot
                    {
                        node1.ImageIndex = 0;
                        node1.SelectedImageIndex = 0;
                    }
                    else if (nodeType == 1) //haveFile
                    {
                        node1.ImageIndex = 1;
                        node1.SelectedImageIndex = 1;
                    }
                    else if (nodeType == 2) //haveFolder
                    {
                        node1.ImageIndex = 2;
                        node1.SelectedImageIndex = 2;
                    }
                    else
                    {
                        node1.ImageIndex = 3;
                        node1.SelectedImageIndex = 3;
                    }
                    // The node goes into the visible tree and into treeNodeList, and the counter
                    // rises afterwards, so the new node's list index equals its InstanceID.
                    // renameTreeNode and removeTreeNode rely on that equality.
                    myTreeView1.Nodes.Add(node1);
                    treeNodeList.Add(node1);
                    treeNodeListCounter++;
                }
            }
            else
            {
                if (!nodeExist(nodeName, nodeUrl))
                {
                    // The loop re-reads Count on each pass, so it also visits the child added
                    // during the loop. That child's InstanceID is the new counter value, not
                    // parentNodeID, so it is never matched again.
                    for (int i = 0; i < treeNodeList.Count; i++)
                    {
                        folderInstance _folderInstance = (folderInstance)treeNodeList[i].Tag;
                        if (_folderInstance.InstanceID == parentNodeID)
                        {
                            TreeNode node1 = new TreeNode(nodeName);
                            folderInstance _folderInfo = new folderInstance(nodeName, nodeUrl);
                            _folderInfo.InstanceID = treeNodeListCounter;
                            node1.Tag = _folderInfo;

                            // Child folders always get icon 3, whatever nodeType was passed.
                            // moveOldFolder treats icon 3 as a folder that can be moved.
                            node1.ImageIndex = 3;
                            node1.SelectedImageIndex = 3;

                            // Expanding the parent shows each new child as soon as it arrives from
                            // the worker.
                            treeNodeList[i].Nodes.Add(node1);
                            treeNodeList[i].Expand();
                            treeNodeList.Add(node1);
                            treeNodeListCounter++;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Linear scan over every tracked node. A folder counts as a duplicate only when both its
        /// URL and its name match; the same name under a different URL is allowed.
        /// </summary>
        private bool nodeExist(string nodeName, string nodeUrl)
        {
            for (int i = 0; i < treeNodeList.Count; i++)
            {
                folderInstance _folderInstance = (folderInstance)treeNodeList[i].Tag;
                if (_folderInstance.Url == nodeUrl && _folderInstance.Name == nodeName)
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Builds a log row with a 24-hour timestamp in the first column and the message in the
        /// second, and adds it to eventLog only. ReportLogMessage then updates the virtual list's
        /// size so the row becomes visible.
        /// </summary>
        private void addEvent(int messageType, string message)
        {
            DateTime _DateTime = DateTime.Now;
            string format = "yyyy-MM-dd HH:mm:ss";
            ListViewItem node1 = new ListViewItem(_DateTime.ToString(format));
            node1.SubItems.Add(message);
            // Type 0 rows get an AliceBlue background and type 1 rows LavenderBlush; any other
            // type keeps the default colour.
            if (messageType == 0)
            {
                node1.BackColor = Color.AliceBlue;
            }
            else if (messageType == 1)
            {
                node1.BackColor = Color.LavenderBlush;
            }
            eventLog.Add(node1);
        }

        private void clearLogMessages()
        {
            // The virtual size drops to zero before the backing list is emptied, so the list view
            // has no rows that point into the cleared list.
            myListView8.VirtualListSize = 0;
            eventLog.Clear();
        }

        /// <summary>
        /// Copies the selected log rows as text, one per line, in the form "timestamp message". It
        /// reads from eventLog because the virtual list view keeps no item data of its own.
        /// </summary>
        private void copyManageLog()
        {
            ListView.SelectedIndexCollection selectedIndexCollection = myListView8.SelectedIndices;
            StringBuilder stringBuilder = new StringBuilder();
            for (int i = 0; i < selectedIndexCollection.Count; i++)
            {
                int _index = selectedIndexCollection[i];
                stringBuilder.Append(eventLog[_index].Text).Append(" ").Append(eventLog[_index].SubItems[1].Text).Append("\r\n");
            }
            // Passing true asks the clipboard to keep the text after the application exits.
            Clipboard.SetDataObject(stringBuilder.ToString(), true);
        }

        /// <summary>
        /// Selects every log row by index. This relies on myListView8's virtual size matching
        /// eventLog.Count, which ReportLogMessage and clearLogMessages maintain.
        /// </summary>
        private void selectAllManageLog()
        {
            for (int i = 0; i < eventLog.Count; i++)
            {
                myListView8.Items[i].Selected = true;
            }
        }


        //call back methods
        private void ReturnFolderList(int parentNodeListID, List<folderInstance> _folderInstanceList)
        {
            // Callbacks below share one pattern. When called from the worker thread, the method
            // stores itself in its delegate field and re-enters through Invoke, which blocks the
            // worker until the UI thread has applied the change. On the UI thread it updates the
            // controls directly.
            if (this.InvokeRequired)
            {
                _returnFolderList = ReturnFolderList;
                this.Invoke(_returnFolderList, new object[] { parentNodeListID, _folderInstanceList });
            }
            else
            {
                // Each folder goes through addTreeNode, so duplicates are dropped, and FolderState
                // picks the icon for top-level entries.
                foreach (folderInstance _folderIntance in _folderInstanceList)
                {
                    addTreeNode(parentNodeListID, _folderIntance.FolderState, _folderIntance.Name, _folderIntance.Url);
                }
            }
        }

        /// <summary>
        /// Replaces the whole file pane with the worker's list and rebuilds the rows to match.
        /// </summary>
        private void ReturnFileList(List<fileInstance> _fileInstanceList)
        {
            if (this.InvokeRequired)
            {
                _returnFileList = ReturnFileList;
                this.Invoke(_returnFileList, new object[] { _fileInstanceList });
            }
            else
            {
                // virtualFileInstanceList holds the data and virtualFileInstanceItemList holds the
                // display rows at the same indices. Every later edit, delete or checked-state scan
                // assumes the two lists line up one to one.
                virtualFileInstanceList = _fileInstanceList;
                virtualFileInstanceItemList = new List<ListViewItem>();
                foreach (fileInstance _fileInstance in virtualFileInstanceList)
                {
                    virtualFileInstanceItemList.Add(_fileInstance.GetFileItem());
                }

                // Setting the virtual size tells the list view how many rows to ask for; the
                // refresh redraws them from the new lists.
                myListView7.VirtualListSize = virtualFileInstanceList.Count;
                myListView7.Refresh();
            }
        }

        /// <summary>
        /// Runs when the worker finishes. It hides the busy picture and re-enables the controls
        /// that createManageThread turned off.
        /// </summary>
        private void ProcessComplete(bool success, bool userStop)
        {
            if (InvokeRequired)
            {
                _processComplete = ProcessComplete;
                this.Invoke(_processComplete, new object[] { success, userStop });
            }
            else
            {
                pictureBox3.Visible = false;
                // Folder and file editing buttons come back only when the browsed account's cid
                // equals the signed-in account's cid. While browsing someone else's address, only
                // the tree, file list and browse button return.
                if (browseCidValue.Equals(currentAccountCidValue))
                {
                    setControl("folderadd", true);
                    setControl("folderedit", true);
                    setControl("folderremove", true);
                    setControl("foldermove", true);
                    setControl("fileadd", true);
                    setControl("fileremove", true);
                    setControl("fileedit", true);
                    setControl("filemove", true);
                    setControl("filecopy", true);
                }
                setControl("treeview", true);
                setControl("listview", true);
                setControl("browse", true);
            }
        }

        /// <summary>
        /// Logs a message from either thread and grows the virtual log list to the new count so the
        /// added row appears.
        /// </summary>
        private void ReportLogMessage(int messageType, string message)
        {
            if (this.InvokeRequired)
            {
                _reportLogMessage = ReportLogMessage;
                this.Invoke(_reportLogMessage, new object[] { messageType, message });
            }
            else
            {
                addEvent(messageType, message);
                myListView8.VirtualListSize = eventLog.Count;
                myListView8.Refresh();
            }
        }

        /// <summary>
        /// Worker callback for a finished folder rename. nodeID is used as an index into
        /// treeNodeList, which matches InstanceID.
        /// </summary>
        private void RenameFolder(int nodeID, string nodeNewNama, string nodeNewUrl)
        {
            if (this.InvokeRequired)
            {
                _renameFolder = RenameFolder;
                this.Invoke(_renameFolder, new object[] { nodeID, nodeNewNama, nodeNewUrl });
            }
            else
            {
                renameTreeNode(nodeID, nodeNewNama, nodeNewUrl);
            }
        }

        /// <summary>
        /// Finds the first file whose URL equals the old URL and updates its name and URL.
        /// </summary>
        private void RenameFile(string oldFileUrl, string newFileName, string newFileUrl)
        {
            if (this.InvokeRequired)
            {
                _renameFile = RenameFile;
                this.Invoke(_renameFile, new object[] { oldFileUrl, newFileName, newFileUrl });
            }
            else
            {
                for (int i = 0; i < virtualFileInstanceList.Count; i++)
                {
                    if (virtualFileInstanceList[i].Url == oldFileUrl)
                    {
                        virtualFileInstanceList[i].FileName = newFileName;
                        virtualFileInstanceList[i].Url = newFileUrl;
                        // The display row is rebuilt from the updated instance because the old
                        // ListViewItem still shows the previous values.
                        virtualFileInstanceList[i].Check = virtualFileInstanceItemList[i].Checked;
                        virtualFileInstanceItemList[i] = virtualFileInstanceList[i].GetFileItem();
                        myListView7.Refresh();
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Worker callback after a folder is deleted remotely; it removes the matching tree node on
        /// the UI thread.
        /// </summary>
        private void DeleteFolder(int treeNodeID)
        {
            if (this.InvokeRequired)
            {
                _deleteFolder = DeleteFolder;
                this.Invoke(_deleteFolder, new object[] { treeNodeID });
            }
            else
            {
                removeTreeNode(treeNodeID);
            }
        }

        /// <summary>
        /// Removes the first file with the given URL from the file pane.
        /// </summary>
        private void DeleteFile(string _url)
        {
            if (this.InvokeRequired)
            {
                _deleteFile = DeleteFile;
                this.Invoke(_deleteFile, new object[] { _url });
            }
            else
            {
                for (int i = 0; i < virtualFileInstanceList.Count; i++)
                {
                    if (virtualFileInstanceList[i].Url == _url)
                    {
                        // Both lists lose the same index to keep data and rows aligned, and the
                        // virtual size drops by one to match.
                        virtualFileInstanceList.RemoveAt(i);
                        virtualFileInstanceItemList.RemoveAt(i);
                        myListView7.VirtualListSize--;
                        myListView7.Refresh();
                        break;
                    }
                }
            }
        }


        /// <summary>
        /// Stores the direct link the worker resolved for a file URL. copyLink reads it back when
        /// asked for real links, and the row is rebuilt so the new link shows.
        /// </summary>
        private void ReceiveRealLink(string url, string realUrl)
        {
            if (this.InvokeRequired)
            {
                _receiveRealLink = ReceiveRealLink;
                this.Invoke(_receiveRealLink, new object[] { url, realUrl });
            }
            else
            {
                for (int i = 0; i < virtualFileInstanceList.Count; i++)
                {
                    if (virtualFileInstanceList[i].Url == url)
                    {
                        virtualFileInstanceList[i].RealUrl = realUrl;
                        virtualFileInstanceList[i].Check = virtualFileInstanceItemList[i].Checked;
                        virtualFileInstanceItemList[i] = virtualFileInstanceList[i].GetFileItem();
                        myListView7.Refresh();
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Reloads the signed-in account's home folder from scratch: it stops any running worker,
        /// empties the tree and its index, then starts a browse of HomeUrl.
        /// </summary>
        private void refreshMainPage()
        {
            stopManageThread();
            myTreeView1.Nodes.Clear();
            // Clearing treeNodeList and resetting the counter together keeps each new node's
            // InstanceID equal to its list index.
            treeNodeList.Clear();
            treeNodeListCounter = 0;
            currentSelectedTreeNodeID = -1;
            if (currentAccountInstance != null)
            {
                currentAccountCidValue = currentAccountInstance.HomeUrl.Substring(currentAccountInstance.HomeUrl.IndexOf("cid-") + 4);
                currentAccountCidValue = currentAccountCidValue.Substring(0, currentAccountCidValue.IndexOf("."));
                // Browsing one's own home makes both cids equal, so ProcessComplete re-enables the
                // editing buttons.
                browseCidValue = currentAccountCidValue;
                string _command = "browse " + currentAccountInstance.HomeUrl;
                createManageThread(_command);
            }
        }

        /// <summary>
        /// Browses any address typed in urlTextBox. The address must contain "cid-", otherwise an
        /// error box appears and nothing changes.
        /// </summary>
        private void browseFolder()
        {
            string _url = urlTextBox.Text;
            if (_url.IndexOf("cid-") == -1)
            {
                MessageBox.Show("网址有误!", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            if (currentAccountInstance != null)
            {
                currentAccountCidValue = currentAccountInstance.HomeUrl.Substring(currentAccountInstance.HomeUrl.IndexOf("cid-") + 4);
                currentAccountCidValue = currentAccountCidValue.Substring(0, currentAccountCidValue.IndexOf("."));
            }
            // The browsed cid is taken from the typed URL the same way as the account's, so
            // ProcessComplete can tell whether the address belongs to the signed-in account.
            browseCidValue = _url.Substring(_url.IndexOf("cid-") + 4);
            browseCidValue = browseCidValue.Substring(0, browseCidValue.IndexOf("."));

            myTreeView1.Nodes.Clear();
            treeNodeList.Clear();
            treeNodeListCounter = 0;
            currentSelectedTreeNodeID = -1;
            string _command = "browse " + _url;
            createManageThread(_command);
        }

        /// <summary>
        /// Asks for a name, then sends a mkdir command for either the account root or the selected
        /// folder. If the subfolder case has no selection, an error box appears and no command is
        /// sent.
        /// </summary>
        private void createNewFolder()
        {
            newNameGUI _frmNewName = new newNameGUI();
            if (_frmNewName.ShowDialog() == DialogResult.OK)
            {
                string nodeName = _frmNewName.getName();
                ReportLogMessage(0, "============================================");
                ReportLogMessage(0, "新增文件夹 : " + nodeName);
                if (_frmNewName.isRootDirectory())
                {
                    // -1 is the parent ID that addTreeNode treats as top level. It is set before
                    // createManageThread because the worker receives currentSelectedTreeNodeID
                    // when it is constructed.
                    currentSelectedTreeNodeID = -1;
                    string _command = "mkdir " + nodeName + " " + currentAccountInstance.HomeUrl;
                    createManageThread(_command);
                }
                else
                {
                    if (myTreeView1.SelectedNode != null)
                    {
                        folderInstance _folderInstance = (folderInstance)myTreeView1.SelectedNode.Tag;
                        // The selected folder's InstanceID becomes the parent ID handed to the
                        // worker for this command.
                        currentSelectedTreeNodeID = _folderInstance.InstanceID;
                        string _command = "mkdir " + nodeName + " " + _folderInstance.Url;
                        createManageThread(_command);
                    }
                    else
                    {
                        MessageBox.Show("请先选择要增加子文件夹的文件夹", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }
            }
        }

        /// <summary>
        /// Renames the selected folder. Its InstanceID is recorded first so the worker is created
        /// with the right node ID for RenameFolder to update.
        /// </summary>
        private void renameOldFolder()
        {
            if (myTreeView1.SelectedNode != null)
            {
                folderInstance _folderInstance = (folderInstance)myTreeView1.SelectedNode.Tag;
                currentSelectedTreeNodeID = _folderInstance.InstanceID;
                newNameGUI _frmNewName = new newNameGUI();
                // The dialog opens in edit mode with the current name filled in.
                _frmNewName.setEditMode(_folderInstance.Name);
                if (_frmNewName.ShowDialog() == DialogResult.OK)
                {
                    string newNodeName = _frmNewName.getName();
                    ReportLogMessage(0, "============================================");
                    ReportLogMessage(0, "重新命名文件夹 : " + _folderInstance.Name + " ---> " + newNodeName);
                    string _command = "renamefolder " + newNodeName + " " + _folderInstance.Url;
                    createManageThread(_command);
                }
            }
            else
            {
                MessageBox.Show("请先选择要重新命名的文件夹", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Updates a tree node in place. The ID is used directly as a treeNodeList index, which
        /// holds because InstanceID always equals the list position.
        /// </summary>
        private void renameTreeNode(int parentNodeID, string nodeName, string nodeUrl)
        {
            folderInstance _folderInstance = (folderInstance)treeNodeList[parentNodeID].Tag;
            _folderInstance.Name = nodeName;
            _folderInstance.Url = nodeUrl;
            treeNodeList[parentNodeID].Tag = _folderInstance;
            treeNodeList[parentNodeID].Text = nodeName;
        }

        /// <summary>
        /// Asks for confirmation and then sends deletefolder for the selected folder. Its
        /// InstanceID is recorded so the worker gets the node to remove through DeleteFolder.
        /// </summary>
        private void deleteOldFolder()
        {
            if (myTreeView1.SelectedNode != null)
            {
                folderInstance _folderInstance = (folderInstance)myTreeView1.SelectedNode.Tag;
                currentSelectedTreeNodeID = _folderInstance.InstanceID;
                DialogResult dr = MessageBox.Show("要删除文件夹\"" + _folderInstance.Name + "\"?", "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Warning);
                if (dr == DialogResult.Yes)
                {
                    ReportLogMessage(0, "============================================");
                    ReportLogMessage(0, "删除文件夹 : " + _folderInstance.Name);
                    string _command = "deletefolder " + _folderInstance.Url;
                    createManageThread(_command);
                }
            }
            else
            {
                MessageBox.Show("请先选择要删除的文件夹", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Detaches the node from the visible tree but leaves it in treeNodeList, so every later
        /// node's index still equals its InstanceID. The current selection ID is reset to -1.
        /// </summary>
        private void removeTreeNode(int treeNodeID)
        {
            treeNodeList[treeNodeID].Remove();
            currentSelectedTreeNodeID = -1;
        }

        /// <summary>
        /// Opens the move dialog for a folder with icon 3; the other icons are shown the "root
        /// cannot move" error. After a confirmed move the whole page is reloaded rather than
        /// patched.
        /// </summary>
        private void moveOldFolder()
        {
            if (myTreeView1.SelectedNode == null || myTreeView1.SelectedNode.ImageIndex == 3)
            {
                if (myTreeView1.SelectedNode != null)
                {
                    folderInstance _folderInstance = (folderInstance)myTreeView1.SelectedNode.Tag;
                    currentSelectedTreeNodeID = _folderInstance.InstanceID;
                    _reportLogMessage = ReportLogMessage;
                    _reportAccountSpace = ReportAccountSpace;
                    newMoveGUI _newMoveGUI = new newMoveGUI();
                    // The dialog receives the account, config, local path and this form, plus the
                    // log, space and cookie callbacks, so it can do its own remote work and report
                    // into this window's log.
                    _newMoveGUI.setData(currentAccountInstance, _config, exeLocalPath, _folderInstance.Url, this, _reportLogMessage, _reportAccountSpace, _returnCookieSession);
                    if (_newMoveGUI.ShowDialog() == DialogResult.OK)
                    {
                        refreshMainPage();
                    }
                }
                else
                {
                    MessageBox.Show("请先选择要移动的文件夹", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            else
            {
                MessageBox.Show("根目录无法移动", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Deletes every checked file in one worker command after a confirmation. The log header is
        /// written before the checked rows are collected.
        /// </summary>
        private void deleteOldFile()
        {
            DialogResult dr = MessageBox.Show("要删除文件?", "确认", MessageBoxButtons.YesNo, MessageBoxIcon.Warning);
            if (dr == DialogResult.Yes)
            {
                ReportLogMessage(0, "============================================");
                ReportLogMessage(0, "删除文件...");
                // Command format is "deletefile " followed by each URL and a trailing "|". For two
                // checked files this gives "deletefile u1|u2|".
                StringBuilder sb = new StringBuilder();
                sb.Append("deletefile ");
                bool existCheckedFile = false;
                for (int i = 0; i < virtualFileInstanceList.Count; i++)
                {
                    if (virtualFileInstanceItemList[i].Checked)
                    {
                        sb.Append(virtualFileInstanceList[i].Url).Append("|");
                        existCheckedFile = true;
                    }
                }
                // With nothing checked, no worker is started, so the controls stay enabled.
                if (!existCheckedFile)
                {
                    return;
                }
                createManageThread(sb.ToString());
            }
        }

        /// <summary>
        /// Renames the first selected file, not the checked ones. Nothing happens when no row is
        /// selected.
        /// </summary>
        private void renameOldFile()
        {
            if (myListView7.SelectedIndices.Count > 0)
            {
                int _index = myListView7.SelectedIndices[0];
                fileInstance _fileInstance = virtualFileInstanceList[_index];
                newNameGUI _frmNewName = new newNameGUI();
                string fileName = _fileInstance.FileName;
                // Only the last extension is stripped for editing: "report.pdf" becomes "report"
                // and "a.b.c" becomes "a.b". A name without a dot is shown unchanged.
                if (fileName.LastIndexOf(".") != -1)
                {
                    fileName = fileName.Substring(0, fileName.LastIndexOf("."));
                }
                _frmNewName.setEditMode(fileName);
                if (_frmNewName.ShowDialog() == DialogResult.OK)
                {
                    string newFileName = _frmNewName.getName();
                    ReportLogMessage(0, "============================================");
                    ReportLogMessage(0, "重新命名文件 : " + _fileInstance.FileName + " ---> " + newFileName);
                    string _command = "renamefile " + newFileName + " " + _fileInstance.Url;
                    createManageThread(_command);
                }
            }
        }

        /// <summary>
        /// Moves the checked files through the move dialog. It records their indices and URLs
        /// first, and returns when none are checked.
        /// </summary>
        private void moveOldFile()
        {
            _reportLogMessage = ReportLogMessage;
            _reportAccountSpace = ReportAccountSpace;
            _deleteFile = DeleteFile;
            List<int> fileIndexList = new List<int>();
            List<string> fileUrlList = new List<string>();
            int checkedItemsCounter = 0;
            for (int i = 0; i < virtualFileInstanceList.Count; i++)
            {
                if (virtualFileInstanceItemList[i].Checked)
                {
                    fileIndexList.Add(i);
                    fileUrlList.Add(virtualFileInstanceList[i].Url);
                    checkedItemsCounter++;
                }
            }
            if (checkedItemsCounter == 0)
            {
                return;
            }
            newMoveGUI _newMove = new newMoveGUI();
            // Unlike copyOldFile, this passes the DeleteFile callback to the dialog.
            _newMove.setData(currentAccountInstance, _config, exeLocalPath, fileUrlList, this, _reportLogMessage, _deleteFile, _reportAccountSpace, _returnCookieSession);
            if (_newMove.ShowDialog() == DialogResult.OK)
            {
                // After a confirmed move, the recorded indices are removed from the file data and
                // the virtual size shrinks by the number of checked files.
                // Last index first, so the ones before it stay where they were; the rows go too.
                for (int i = fileIndexList.Count - 1; i >= 0; i--)
                {
                    virtualFileInstanceList.RemoveAt(fileIndexList[i]);
                    virtualFileInstanceItemList.RemoveAt(fileIndexList[i]);
                }
                myListView7.VirtualListSize = myListView7.VirtualListSize - checkedItemsCounter;
                myListView7.Refresh();
            }
        }

        /// <summary>
        /// Copies the checked files through the same dialog as moving. Passing null instead of a
        /// delete callback, and ignoring the dialog result, leaves the file pane unchanged.
        /// </summary>
        private void copyOldFile()
        {
            _reportLogMessage = ReportLogMessage;
            _reportAccountSpace = ReportAccountSpace;
            List<int> fileIndexList = new List<int>();
            List<string> fileUrlList = new List<string>();
            int checkedItemsCounter = 0;
            for (int i = 0; i < virtualFileInstanceList.Count; i++)
            {
                if (virtualFileInstanceItemList[i].Checked)
                {
                    fileIndexList.Add(i);
                    fileUrlList.Add(virtualFileInstanceList[i].Url);
                    checkedItemsCounter++;
                }
            }
            if (checkedItemsCounter == 0)
            {
                return;
            }
            newMoveGUI _newMove = new newMoveGUI();
            _newMove.setData(currentAccountInstance, _config, exeLocalPath, fileUrlList, this, _reportLogMessage, null, _reportAccountSpace, _returnCookieSession);
            _newMove.ShowDialog();
        }

        /// <summary>
        /// Queues the checked files for download. Each one becomes a "url|filename" line followed
        /// by a newline and is handed to the download dialog, which is switched into its mode with
        /// setMode(true).
        /// </summary>
        private void addDownload()
        {
            StringBuilder sb = new StringBuilder();
            int checkedItemsCounter = 0;
            for (int i = 0; i < virtualFileInstanceList.Count; i++)
            {
                if (virtualFileInstanceItemList[i].Checked)
                {
                    sb.Append(virtualFileInstanceList[i].Url).Append("|").Append(virtualFileInstanceList[i].FileName).Append("\n");
                    checkedItemsCounter++;
                }
            }
            if (checkedItemsCounter == 0)
            {
                // A message box explains that files must be checked first; no dialog opens.
                MessageBox.Show("请先勾选要下载的文件，下面的标签可以切换查看！");
                return;
            }
            _newDownloadGUI.setMode(true);
            _newDownloadGUI.addToList(sb.ToString());
            if (_newDownloadGUI.ShowDialog() == DialogResult.OK)
            {
                List<downloadInstance> downloadInstanceList = _newDownloadGUI.getDownloadList();
                foreach (downloadInstance _downloadInstance in downloadInstanceList)
                {
                    // Each accepted download gets the next downloadObjectCounter value as its ID
                    // before joining the virtual download list.
                    _downloadInstance.InstanceID = downloadObjectCounter;
                    virtualDownloadItemList.Add(_downloadInstance);
                    downloadObjectCounter++;
                }
                // The virtual size grows by the number added so the new rows show. The queue is
                // then saved and the download tab brought to the front.
                myListView5.VirtualListSize = myListView5.VirtualListSize + downloadInstanceList.Count;
                myListView5.Refresh();
                saveDownloadQueue();
                tabControl1.SelectTab(tabPage3);
            }
        }

        /// <summary>
        /// Sends one getreallink command for all checked files, in the same URL-and-"|" format as
        /// deletefile. The results come back one by one through ReceiveRealLink.
        /// </summary>
        private void getRealFileLink()
        {
            StringBuilder sb = new StringBuilder();
            sb.Append("getreallink ");
            int checkedItemsCounter = 0;
            for (int i = 0; i < virtualFileInstanceList.Count; i++)
            {
                if (virtualFileInstanceItemList[i].Checked)
                {
                    sb.Append(virtualFileInstanceList[i].Url).Append("|");
                    checkedItemsCounter++;
                }
            }
            if (checkedItemsCounter == 0)
            {
                return;
            }
            createManageThread(sb.ToString());
        }

        /// <summary>
        /// Only signals the running worker to stop and returns without waiting for it to end. It
        /// does nothing when there is no worker or it has already finished.
        /// </summary>
        private void stopManageThread()
        {
            if (skyDriveManageWorkerThread != null)
            {
                if (skyDriveManageWorkerThread.IsAlive)
                {
                    skyDriveManageWorker.requestStop();
                }
            }
        }

        /// <summary>
        /// Builds clipboard text with one line per checked file: the stored URL or the resolved
        /// real URL, plus "|name" when includeFileName is true. Example:
        /// "u1|a.txt\r\nu2|b.txt\r\n".
        /// </summary>
        private void copyLink(bool copyRealLink, bool includeFileName)
        {
            StringBuilder sb = new StringBuilder();
            for (int i = 0; i < virtualFileInstanceList.Count; i++)
            {
                if (virtualFileInstanceItemList[i].Checked)
                {
                    if (copyRealLink)
                    {
                        // RealUrl holds whatever ReceiveRealLink stored, so files not yet resolved
                        // add no link text.
                        sb.Append(virtualFileInstanceList[i].RealUrl);
                    }
                    else
                    {
                        sb.Append(virtualFileInstanceList[i].Url);
                    }
                    if (includeFileName)
                    {
                        sb.Append("|").Append(virtualFileInstanceList[i].FileName);
                    }
                    sb.Append("\r\n");
                }
            }
            Clipboard.SetDataObject(sb.ToString(), true);
        }

        /// <summary>
        /// Queues uploads into the folder selected in the tree. The upload dialog is limited to the
        /// signed-in account by passing a one-item account list.
        /// </summary>
        private void addUpload()
        {
            _newUploadGUI.setMode(true);
            var _acctlist = new List<accountInstance>();
            _acctlist.Add(currentAccountInstance);
            _newUploadGUI.setAccountInstance(_acctlist);
            if (myTreeView1.SelectedNode != null)
            {
                // The selected node's folderInstance URL is the upload destination. Accepted
                // entries get IDs from uploadObjectCounter, the upload list grows, the queue is
                // saved and the upload tab is shown.
                _newUploadGUI.setUploadUrl(((folderInstance)myTreeView1.SelectedNode.Tag).Url);
                if (_newUploadGUI.ShowDialog() == DialogResult.OK)
                {
                    List<uploadInstance> uploadInstanceList = _newUploadGUI.getUploadList();
                    foreach (uploadInstance _uploadInstance in uploadInstanceList)
                    {
                        _uploadInstance.InstanceID = uploadObjectCounter;
                        virtualUploadItemList.Add(_uploadInstance);
                        uploadObjectCounter++;
                    }
                    myListView3.VirtualListSize = myListView3.VirtualListSize + uploadInstanceList.Count;
                    myListView3.Refresh();
                    saveUploadQueue();
                    tabControl1.SelectTab(tabPage2);
                }
            }
            else
            {
                MessageBox.Show("请先选择要上传到的网络文件夹！");
            }
        }

        /// <summary>
        /// Turns a control on or off by a short name. The name is lower-cased first, so matching
        /// ignores case, and unknown names are ignored.
        /// </summary>
        private void setControl(string controlName, bool enable)
        {
            switch (controlName.ToLower())
            {
                case "folderadd":
                    toolStripButton18.Enabled = enable;
                    break;
                case "folderedit":
                    toolStripButton3.Enabled = enable;
                    break;
                case "folderremove":
                    toolStripButton4.Enabled = enable;
                    break;
                case "foldermove":
                    toolStripButton10.Enabled = enable;
                    break;
                case "fileadd":
                    toolStripButton11.Enabled = enable;
                    break;
                case "fileremove":
                    toolStripButton12.Enabled = enable;
                    break;
                case "fileedit":
                    toolStripButton19.Enabled = enable;
                    break;
                case "filemove":
                    toolStripButton13.Enabled = enable;
                    break;
                case "filecopy":
                    toolStripButton16.Enabled = enable;
                    break;
                case "treeview":
                    myTreeView1.Enabled = enable;
                    break;
                case "listview":
                    myListView7.Enabled = enable;
                    break;
                case "browse":
                    browseBtn.Enabled = enable;
                    break;
            }
        }

        /// <summary>
        /// Starts one remote command. It shows the busy picture and disables every editing control,
        /// the tree, the file list and browse, which ProcessComplete later turns back on.
        /// </summary>
        private void createManageThread(string command)
        {
            pictureBox3.Visible = true;
            setControl("folderadd", false);
            setControl("folderedit", false);
            setControl("folderremove", false);
            setControl("foldermove", false);
            setControl("fileadd", false);
            setControl("fileremove", false);
            setControl("fileedit", false);
            setControl("filemove", false);
            setControl("filecopy", false);
            setControl("treeview", false);
            setControl("listview", false);
            setControl("browse", false);
            //CrossThreadDelegate delegates:

            _returnFolderList = ReturnFolderList;
            _returnFileList = ReturnFileList;
            _processComplete = ProcessComplete;
            _reportLogMessage = ReportLogMessage;
            _renameFolder = RenameFolder;
            _deleteFolder = DeleteFolder;
            _deleteFile = DeleteFile;
            _renameFile = RenameFile;
            _receiveRealLink = ReceiveRealLink;
            _reportAccountSpace = ReportAccountSpace;
            _returnCookieSession = ReturnCookieSession;
            // A new worker is built for each command, taking the command text, the current
            // account, the local path, the current selected node ID and every callback. Any field
            // a command depends on, such as currentSelectedTreeNodeID, must be set before this
            // call.
            skyDriveManageWorker = new SkyDriveManageWorker(this, _returnFolderList, _processComplete, _reportLogMessage,
                currentAccountInstance, command, exeLocalPath, currentSelectedTreeNodeID, _returnFileList,
                _renameFolder, _deleteFolder, _deleteFile, _renameFile, _receiveRealLink, _reportAccountSpace, _returnCookieSession);
            skyDriveManageWorker.setConfig(_config);
            skyDriveManageWorkerThread = new Thread(skyDriveManageWorker.exec);
            // As a background thread, the worker does not keep the process running once the main
            // window closes. Naming it after the command labels it in debugging tools.
            skyDriveManageWorkerThread.IsBackground = true;
            skyDriveManageWorkerThread.Name = command;
            skyDriveManageWorkerThread.Start();
        }

        /// <summary> 
        /// 清理所有正在使用的资源。
        /// </summary>
        /// <param name="disposing">如果应释放托管资源，为 true；否则为 false。</param>
        protected override void Dispose(bool disposing)
        {
            // Components are disposed only when disposing is true, meaning a call from Dispose
            // rather than from the finalizer. The base class is always called so the docking
            // content can release its own resources.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
