/*
 * Runs the cloud-file management tab of the main docked window. It builds the folder tree, the
 * file list and the event log list, and maps toolbar and menu clicks to create, rename, move, copy
 * and delete operations, link copying, uploads and downloads. Selecting a tree node shows the
 * folder's path and records its InstanceID in currentSelectedTreeNodeID. Double-clicking a node
 * also sends a "browse" command with the folder's URL to createManageThread. The file list and the
 * log list run in virtual mode, so their rows come from virtualFileInstanceItemList and eventLog,
 * and the file list's checkbox state is copied by hand into virtualFileInstanceItemList and
 * virtualFileInstanceList at the same index. initManagePanel must run before the tab is used,
 * because it attaches every handler and starts all folder and file commands disabled.
 */
using System;
using System.Text;
using System.Drawing;
using System.Drawing.Imaging;
using System.Threading;
using System.Net;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using System.Web;
using generalComponents;
using WeifenLuo.WinFormsUI;

namespace SkyDriveManager
{
    public partial class mainGUI : DockContent
    {
        private int treeNodeListCounter;
        private accountInstance currentAccountInstance;
        private SkyDriveManageWorker skyDriveManageWorker;
        private Thread skyDriveManageWorkerThread;
        /// <summary>
        /// Shared on/off state for the Space key in the file list. Each press flips it and applies
        /// the new value to every selected row, so it does not depend on any row's own current
        /// state.
        /// </summary>
        private bool list7KeyCheck;
        private returnFolderList _returnFolderList;
        private returnFileList _returnFileList;
        private processComplete _processComplete;
        private reportLogMessage _reportLogMessage;
        private renameFolder _renameFolder;
        private renameFile _renameFile;
        private deleteFolder _deleteFolder;
        private deleteFile _deleteFile;
        private receiveRealLink _receiveRealLink;

        private System.ComponentModel.IContainer components = null;

        private System.Windows.Forms.StatusStrip statusStrip1;
        private ToolStripContainer toolStripContainer1;
        private TabControl tabControl1;
        private TabPage tabPage1;
        private TabPage tabPage2;
        private TabPage tabPage3;
        private ToolStrip toolStrip1;
        private ToolStripButton toolStripButton1;
        private ToolStripButton toolStripButton2;
        private SplitContainer splitContainer1;
        private TextBox passwordTextBox;
        private Label label2;
        private TextBox accountTextBox;
        private Label label1;
        private SplitContainer splitContainer2;
        private myListView myListView1;
        private System.Windows.Forms.ColumnHeader columnHeader1;
        private System.Windows.Forms.ColumnHeader columnHeader2;
        private System.Windows.Forms.ColumnHeader columnHeader3;
        private System.Windows.Forms.ColumnHeader columnHeader4;
        private myListView myListView2;
        private System.Windows.Forms.ColumnHeader columnHeader5;
        private System.Windows.Forms.ColumnHeader columnHeader6;
        private System.Windows.Forms.ColumnHeader columnHeader7;
        private TabPage tabPage4;
        private SplitContainer splitContainer3;
        private ListBox listBox1;
        private SplitContainer splitContainer5;
        private SplitContainer splitContainer6;
        private myListView myListView5;
        private System.Windows.Forms.ColumnHeader columnHeader18;
        private System.Windows.Forms.ColumnHeader columnHeader19;
        private System.Windows.Forms.ColumnHeader columnHeader20;
        private ListBox listBox2;
        private System.Windows.Forms.ColumnHeader columnHeader21;
        private System.Windows.Forms.ColumnHeader columnHeader22;
        private System.Windows.Forms.ColumnHeader columnHeader25;
        private System.Windows.Forms.ColumnHeader columnHeader23;
        private System.Windows.Forms.ColumnHeader columnHeader24;
        private System.Windows.Forms.ColumnHeader columnHeader26;
        private myListView myListView6;
        private System.Windows.Forms.ColumnHeader columnHeader27;
        private System.Windows.Forms.ColumnHeader columnHeader28;
        private System.Windows.Forms.Timer updateUITimer;
        private TextBox descriptionTextBox;
        private Label label3;
        private System.Windows.Forms.ColumnHeader columnHeader29;
        private ToolStripSeparator toolStripSeparator1;
        private ToolStripButton toolStripButton5;
        private ToolStripSeparator toolStripSeparator2;
        private ToolStripSeparator toolStripSeparator3;
        private ToolStripButton toolStripButton8;
        private ToolStripButton toolStripButton9;
        private ImageList imageList1;
        private ToolStripStatusLabel statusLabel;
        private ToolStripStatusLabel manageLabel;
        private ToolStripStatusLabel totalUploadLabel;
        private ToolStripStatusLabel totalDownloadLabel;
        private System.Windows.Forms.ColumnHeader columnHeader32;
        private ContextMenuStrip contextMenuStrip1;
        private ToolStripMenuItem copyToolStripMenuItem;
        private ToolStripMenuItem deleteToolStripMenuItem;
        private ToolStripMenuItem selectallToolStripMenuItem;
        private ContextMenuStrip contextMenuStrip2;
        private ToolStripMenuItem startToolStripMenuItem;
        private ToolStripMenuItem restartToolStripMenuItem;
        private ToolStripMenuItem stopToolStripMenuItem;
        private ToolStripMenuItem removeToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem1;
        private ToolStripMenuItem newToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem2;
        private ToolStripMenuItem moveupToolStripMenuItem;
        private ToolStripMenuItem movedownToolStripMenuItem;
        private ToolStripSeparator toolStripMenuItem3;
        private ToolStripMenuItem selectallToolStripMenuItem1;
        private ToolStripMenuItem propertiesToolStripMenuItem;
        private ToolStripMenuItem toolStripMenuItem4;
        private ToolStripMenuItem copyToolStripMenuItem1;
        private ToolStripMenuItem addressToolStripMenuItem;
        private ToolStripMenuItem addressPlusNameToolStripMenuItem;
        private ContextMenuStrip contextMenuStrip3;
        private ToolStripMenuItem hideToolStripMenuItem;
        private ToolStripMenuItem exitToolStripMenuItem;
        private ToolStripMenuItem startallToolStripMenuItem;
        private ToolStripMenuItem stopallToolStripMenuItem;
        private ToolStripSplitButton toolStripSplitButton1;
        private ToolStripMenuItem toolStripMenuItem5;
        private ToolStripSplitButton toolStripSplitButton2;
        private ToolStripMenuItem toolStripMenuItem6;
        private ToolStripMenuItem toolStripMenuItem7;
        private ToolStripMenuItem toolStripMenuItem8;
        private ToolStrip toolStrip2;
        private ToolStripButton addAccountToolStripButton;
        private ToolStripButton modifyAccountToolStripButton;
        private ToolStripButton delAccountToolStripButton;
        private ToolStripSeparator toolStripSeparator4;
        private ToolStripButton loginToolStripButton;
        private ToolStripButton useSessionToolStripButton;
        private ToolStripSeparator toolStripSeparator5;
        private SplitContainer splitContainer7;
        private ToolStrip toolStrip3;
        private ToolStripLabel toolStripLabel1;
        private ToolStripButton toolStripButton3;
        private ToolStripButton toolStripButton4;
        private ToolStripButton toolStripButton10;
        private ToolStrip toolStrip4;
        private ToolStripButton toolStripButton11;
        private ToolStripButton toolStripButton12;
        private ToolStripButton toolStripButton13;
        private ToolStripButton toolStripButton16;
        private ToolStripSeparator toolStripSeparator8;
        private PictureBox pictureBox1;
        private ToolStripButton toolStripButton18;
        private ToolStripButton toolStripButton19;
        private ToolStripButton toolStripButton20;
        private ToolStripButton toolStripButton21;
        private Label label4;
        private PictureBox pictureBox2;
        private SplitContainer splitContainer8;
        private ImageList imageList2;
        private Label label5;
        private myTreeView myTreeView1;
        private Panel panel1;
        private TextBox urlTextBox;		private Label label6;
        private myListView myListView7;
        private myListView myListView8;
        private Button browseBtn;
        private TextBox textBox2;
        private PictureBox pictureBox3;
        private ToolStripButton toolStripButton17;
        private ToolStripButton toolStripButton22;
        private ToolStripSplitButton toolStripSplitButton3;
        private ToolStripMenuItem toolStripMenuItem9;
        private ToolStripMenuItem toolStripMenuItem10;
        private ToolStripMenuItem toolStripMenuItem11;
        private ToolStripMenuItem toolStripMenuItem12;
        private ToolStripMenuItem toolStripMenuItem13;
        private SaveFileDialog saveFileDialog1;
        private OpenFileDialog openFileDialog1;
        private ComboBox comboBox1;
        private Label label7;
        private System.Windows.Forms.ColumnHeader columnHeader34;
        private System.Windows.Forms.ColumnHeader columnHeader35;
        private TabControl tabControl2;
        private TabPage tabPage5;
        private SplitContainer splitContainer4;
        private myListView myListView3;
        private System.Windows.Forms.ColumnHeader columnHeader8;
        private System.Windows.Forms.ColumnHeader columnHeader9;
        private System.Windows.Forms.ColumnHeader columnHeader31;
        private System.Windows.Forms.ColumnHeader columnHeader10;
        private System.Windows.Forms.ColumnHeader columnHeader11;
        private System.Windows.Forms.ColumnHeader columnHeader12;
        private System.Windows.Forms.ColumnHeader columnHeader13;
        private System.Windows.Forms.ColumnHeader columnHeader30;
        private System.Windows.Forms.ColumnHeader columnHeader14;
        private System.Windows.Forms.ColumnHeader columnHeader15;
        private System.Windows.Forms.ColumnHeader columnHeader33;
        private myListView myListView4;
        private System.Windows.Forms.ColumnHeader columnHeader16;
        private System.Windows.Forms.ColumnHeader columnHeader17;
        private TabPage tabPage6;
        private System.Windows.Forms.ColumnHeader columnHeader36;
        private SplitContainer splitContainer9;
        private myListView myListView9;
        private myListView myListView10;
        private ContextMenuStrip contextMenuStrip4;
        private ToolStripMenuItem toolStripMenuItem14;
        private ToolStripMenuItem toolStripMenuItem15;
        private ToolStripSeparator toolStripSeparator6;
        private ToolStripMenuItem toolStripMenuItem16;
        private ToolStripSeparator toolStripSeparator7;
        private ToolStripMenuItem toolStripMenuItem17;
        private ToolStripMenuItem toolStripMenuItem18;
        private ToolStripMenuItem toolStripMenuItem19;
        private ToolStripMenuItem toolStripMenuItem20;
        private ToolStripMenuItem toolStripMenuItem21;
        private ToolStripMenuItem toolStripMenuItem22;
        private ContextMenuStrip contextMenuStrip5;
        private ToolStripMenuItem toolStripMenuItem23;
        private ToolStripMenuItem toolStripMenuItem24;
        private ToolStripMenuItem toolStripMenuItem25;
        private ToolStripMenuItem toolStripMenuItem26;
        private ToolStripMenuItem toolStripMenuItem27;
        private ToolStripMenuItem toolStripMenuItem28;
        private ContextMenuStrip contextMenuStrip6;
        private ToolStripMenuItem toolStripMenuItem29;
        private System.Windows.Forms.ColumnHeader columnHeader37;
        private System.Windows.Forms.ColumnHeader columnHeader38;
        private System.Windows.Forms.ColumnHeader columnHeader39;
        private System.Windows.Forms.ColumnHeader columnHeader40;
        private ToolStripMenuItem toolStripMenuItem30;
        private ToolStripMenuItem toolStripMenuItem31;
        private ContextMenuStrip contextMenuStrip7;
        private ToolStripMenuItem toolStripMenuItem32;
        private ToolStripMenuItem toolStripMenuItem33;
        private ToolStripMenuItem toolStripMenuItem34;
        private TabPage tabPage7;
        private SplitContainer splitContainer10;
        private myListView myListView11;
        private myListView myListView12;
        private ContextMenuStrip contextMenuStrip8;
        private ToolStripMenuItem toolStripMenuItem35;
        private ToolStripSeparator toolStripSeparator10;
        private ToolStripMenuItem toolStripMenuItem36;
        private ToolStripMenuItem toolStripMenuItem37;
        private ToolStripMenuItem toolStripMenuItem38;
        private ToolStripSeparator toolStripSeparator9;
        private ToolStripMenuItem toolStripMenuItem39;
        private ToolStripMenuItem toolStripMenuItem40;
        private ToolStripSeparator toolStripSeparator11;
        private ToolStripMenuItem toolStripMenuItem41;
        private ToolStripMenuItem toolStripMenuItem42;
        private ToolStripSplitButton toolStripSplitButton4;
        private ToolStripMenuItem toolStripMenuItem43;
        private ToolStripSplitButton toolStripSplitButton5;
        private ToolStripMenuItem toolStripMenuItem44;
        private ToolStripMenuItem toolStripMenuItem45;
        private ToolStripMenuItem toolStripMenuItem46;
        private LinkLabel linkLabel2;
        private LinkLabel linkLabel1;
        private ToolStripSeparator toolStripSeparator12;
        private ToolStripMenuItem folderToolStripMenuItem;
        private ToolStripMenuItem uploadToolStripMenuItem;
        private ToolStripMenuItem downloadToolStripMenuItem;
        private ToolStripSeparator toolStripSeparator13;

        private bool savingAccountData = false;


        //============================================================================================================
        //
        // 初始化账号管理分页
        //
        //============================================================================================================

        private int accountInstanceListCounter = 0;
        private bool sortNumAscending = true;
        private bool sortNameAscending = true;
        private bool sortSizeAscending = true;

        /// <summary>
        /// Callback signature that reports an account's used and total space as two doubles, the
        /// same two values setSpaceInfo takes.
        /// </summary>
        private reportAccountSpace _reportAccountSpace;

        /// <summary>
        /// Callback signature for a login outcome: the account, an id, a success flag, an error
        /// type and a message text.
        /// </summary>
        private reportLoginMessage _reportLoginMessage;

        private returnCookieSession _returnCookieSession;

        private returnHomeUrl _returnHomeUrl;

        private completedLogin _completedLogin;

        
        //==============================================================================================================================================================================
        //
        // 初始化账号管理分页
        //
        //
        //==============================================================================================================================================================================





        private bool list1KeyCheck = false;
        private bool removingAccount = false;

        private DateTime endTime = DateTime.UtcNow;

        private FormWindowState prevState = FormWindowState.Normal;
        private bool hide = false;

        private int uploadObjectCounter = 0;
        private bool savingUploadQueue = false;

        private bool sortUploadNumAscending     = true;
        private bool sortUploadNameAscending    = true;
        private bool sortUploadAccountAscending = true;
        private bool sortUploadUrlAscending     = true;
        private bool sortUploadRealUrlAscending = true;

        public newUploadGUI _newUploadGUI = null;

        private bool processing = false;

        private uploadProgressDelegate uploadProgress;

        private uploadMessageDelegate uploadMessage;

        private uploadDataUpdateDelegate uploadDataUpdate;

        private uploadCompletedDelegate uploadCompleted;

        private bool savingCompletedUploadQueue = false;
        private int completedUploadObjectCounter = 0;

        private bool sortCompletedUploadNumAscending = true;
        private bool sortCompletedUploadNameAscending = true;
        private bool sortCompletedUploadAccountAscending = true;
        private bool sortCompletedUploadUrlAscending = true;
        private bool sortCompletedUploadRealUrlAscending = true;

        private int deleteObjectCounter = 0;
        private bool savingDeleteQueue = false;

        private deleteMessageDelegate deleteMessage;

        private deleteCompletedDelegate deleteCompleted;





        //============================================================================================================
        //
        // 初始化下载分页
        //
        //============================================================================================================

        private newDownloadGUI _newDownloadGUI = null;

        private int downloadObjectCounter = 0;
        private bool savingDownloadQueue = false;

        private downloadProgressDelegate downloadProgress;

        private downloadMessageDelegate downloadMessage;

        private downloadDataUpdateDelegate downloadDataUpdate;

        private downloadCompletedDelegate downloadCompleted;

        //==============================================================================================================================================================================
        //
        // 初始化下载分页
        //
        //
        //==============================================================================================================================================================================


        private void initManagePanel()
        {
            // The two list views and the tree get their columns, image list and events before the
            // toolbars are shown and the buttons are wired.
            initListView7();
            initListView8();
            initTreeView();

            toolStrip3.Visible = true;
            toolStrip4.Visible = true;

            // The used-space bar starts with zero width, and setSpaceInfo later sizes it in
            // proportion to the space in use.
            pictureBox1.Width = 0;

            // Call this method only once: each += adds one more handler, so a second call would
            // make every click run its action twice.
            browseBtn.Click += new EventHandler(browseBtn_Click);
            splitContainer7.SplitterMoved += new SplitterEventHandler(splitContainer7_SplitterMoved);

            // Hidden at start; the splitter handler keeps it centred over the tree whenever the
            // split moves.
            pictureBox3.Visible = false;

            toolStripButton18.Click += new EventHandler(toolStripButton18_Click);
            toolStripButton17.Click += new EventHandler(toolStripButton17_Click);
            toolStripButton3.Click  += new EventHandler(toolStripButton3_Click);
            toolStripButton4.Click  += new EventHandler(toolStripButton4_Click);
            toolStripButton10.Click += new EventHandler(toolStripButton10_Click);
            toolStripButton12.Click += new EventHandler(toolStripButton12_Click);
            toolStripButton19.Click += new EventHandler(toolStripButton19_Click);
            toolStripButton13.Click += new EventHandler(toolStripButton13_Click);
            toolStripButton16.Click += new EventHandler(toolStripButton16_Click);
            toolStripButton20.Click += new EventHandler(toolStripButton20_Click);
            toolStripButton21.Click += new EventHandler(toolStripButton21_Click);
            toolStripButton22.Click += new EventHandler(toolStripButton22_Click);
            toolStripMenuItem9.Click += new EventHandler(toolStripMenuItem9_Click);
            toolStripMenuItem10.Click += new EventHandler(toolStripMenuItem10_Click);
            toolStripMenuItem11.Click += new EventHandler(toolStripMenuItem11_Click);
            toolStripMenuItem12.Click += new EventHandler(toolStripMenuItem12_Click);
            toolStripButton11.Click += new EventHandler(toolStripButton11_Click);
            toolStripMenuItem32.Click += new EventHandler(toolStripMenuItem32_Click);
            toolStripMenuItem34.Click += new EventHandler(toolStripMenuItem34_Click);

            // Every folder and file command starts disabled. The keys passed to setControl name a
            // target (folder or file) and an action (add, edit, remove, move, copy).
            setControl("folderadd", false);
            setControl("folderedit", false);
            setControl("folderremove", false);
            setControl("foldermove", false);
            setControl("fileadd", false);
            setControl("fileremove", false);
            setControl("fileedit", false);
            setControl("filemove", false);
            setControl("filecopy", false);
        }



        /// <summary>
        /// Copies the names of the checked files, each followed by CRLF. For example, checked files
        /// a.txt and b.txt give "a.txt\r\na.txt" style output, namely "a.txt\r\nb.txt\r\n".
        /// </summary>
        private void toolStripMenuItem34_Click(object sender, EventArgs e)
        {
            StringBuilder m = new StringBuilder();

            // Loops over the count of virtualFileInstanceList but reads the checked state from
            // virtualFileInstanceItemList, so both lists must hold the same entries at the same
            // index.
            for (int i = 0; i < virtualFileInstanceList.Count; i++)
            {
                if (virtualFileInstanceItemList[i].Checked)
                {
                    m.Append(virtualFileInstanceList[i].FileName)
                        .Append("\r\n");
                }
            }

            // Passing true asks Windows Forms to keep the text on the clipboard after the
            // application exits.
            Clipboard.SetDataObject(m.ToString(), true);
        }

        /// <summary>
        /// Checks every selected row, then runs the toolStripButton12 action (deleteOldFile)
        /// through PerformClick. Rows that were already checked stay checked along with the newly
        /// selected ones.
        /// </summary>
        private void toolStripMenuItem32_Click(object sender, EventArgs e)
        {
            ListView.SelectedIndexCollection indices =
                myListView7.SelectedIndices;

            for (int i = 0; i < indices.Count; i++)
            {
                // SelectedIndices are positions in the virtual list, which are the same positions
                // used in virtualFileInstanceItemList.
                int id = indices[i];
                virtualFileInstanceItemList[id].Checked = true;
            }

            // Refresh redraws the virtual list so the new checkmarks show before the delete action
            // is triggered on the next line.
            myListView7.Refresh();

            toolStripButton12.PerformClick();
        }

        private void toolStripButton11_Click(object sender, EventArgs e)
        {
            addUpload();
        }

        /// <summary>
        /// The four copy-link menu items cover the four combinations of copyLink's two flags: item
        /// 12 passes (true, true), 11 passes (true, false), 10 passes (false, true) and 9 passes
        /// (false, false).
        /// </summary>
        private void toolStripMenuItem12_Click(object sender, EventArgs e)
        {
            copyLink(true, true);
        }

        private void toolStripMenuItem11_Click(object sender, EventArgs e)
        {
            copyLink(true, false);
        }

        private void toolStripMenuItem10_Click(object sender, EventArgs e)
        {
            copyLink(false, true);
        }

        private void toolStripMenuItem9_Click(object sender, EventArgs e)
        {
            copyLink(false, false);
        }

        private void toolStripButton22_Click(object sender, EventArgs e)
        {
            stopManageThread();
        }

        private void toolStripButton21_Click(object sender, EventArgs e)
        {
            getRealFileLink();
        }

        private void toolStripButton20_Click(object sender, EventArgs e)
        {
            addDownload();
        }

        private void toolStripButton16_Click(object sender, EventArgs e)
        {
            copyOldFile();
        }

        private void toolStripButton13_Click(object sender, EventArgs e)
        {
            moveOldFile();
        }

        private void toolStripButton19_Click(object sender, EventArgs e)
        {
            renameOldFile();
        }

        private void toolStripButton12_Click(object sender, EventArgs e)
        {
            deleteOldFile();
        }

        private void toolStripButton10_Click(object sender, EventArgs e)
        {
            moveOldFolder();                          
        }

        private void toolStripButton4_Click(object sender, EventArgs e)
        {
            deleteOldFolder();
        }

        private void toolStripButton3_Click(object sender, EventArgs e)
        {
            renameOldFolder();
        }

        private void toolStripButton17_Click(object sender, EventArgs e)
        {
            refreshMainPage();
        }

        private void toolStripButton18_Click(object sender, EventArgs e)
        {
            createNewFolder();
        }

        /// <summary>
        /// Shows used and total space in MB and sizes the usage bar against a full width of 200
        /// pixels. For example, 300 MB used of 1000 MB gives 0.3 × 200 = 60 pixels. The doubles are
        /// joined with default formatting, so 12.5 shows as "12.5" and 10.0 shows as "10".
        /// </summary>
        private void setSpaceInfo(double usedSize, double totalSize)
        {
            label4.Text = "已使用 " + usedSize + "MB / 共 " + totalSize + "MB";

            // The int cast truncates, so 333 MB used of 1000 MB gives 66.6 and a 66-pixel bar.
            pictureBox1.Width = (int)(usedSize / totalSize * 200);
        }

        /// <summary>
        /// Recentres pictureBox3 horizontally over the tree whenever the splitter moves. For
        /// example, a tree at Left 0 with Width 300 and a 32-pixel-wide picture put the picture at
        /// 0 + 150 − 16 = 134.
        /// </summary>
        private void splitContainer7_SplitterMoved(object sender, SplitterEventArgs e)
        {
            pictureBox3.Left = myTreeView1.Left + 
                               myTreeView1.Width / 2 - 
                               pictureBox3.Width / 2;
        }

        private void browseBtn_Click(object sender, EventArgs e)
        {
            browseFolder();
        }



        /// <summary>
        /// Gives the tree its icons from imageList2 and hooks selection and double-click. Selection
        /// only records the folder, while double-click also starts browsing it.
        /// </summary>
        private void initTreeView()
        {
            myTreeView1.ImageList = imageList2;

            myTreeView1.DoubleClick +=
                new EventHandler(myTreeView1_DoubleClick);
            myTreeView1.AfterSelect +=
                new TreeViewEventHandler(myTreeView1_AfterSelect);
        }


        /// <summary>
        /// Runs after every selection change, whether from the mouse or the keyboard. Every node's
        /// Tag must hold a folderInstance, because the cast throws for any other type and a null
        /// Tag fails on reading InstanceID.
        /// </summary>
        private void myTreeView1_AfterSelect(object sender, TreeViewEventArgs e)
        {
            

            if (((TreeView)sender).SelectedNode != null)
            {
                // FullPath joins the node texts from the root down with the tree's PathSeparator,
                // showing where the selected folder sits in the hierarchy.
                textBox2.Text = ((TreeView)sender).SelectedNode.FullPath;

                folderInstance folder = 
                    (folderInstance)((TreeView)sender).SelectedNode.Tag;

                // The double-click handler sets currentSelectedTreeNodeID the same way, so both
                // selecting and browsing leave it pointing at the same folder.
                currentSelectedTreeNodeID = folder.InstanceID;


            }
        }

        private void myTreeView1_DoubleClick(object sender, EventArgs e)
        {
            // A double-click with no node selected does nothing, not even logging.
            if (((TreeView)sender).SelectedNode == null) return;

            ReportLogMessage(0, "============================================");
            ReportLogMessage(0, "浏览文件夹 : " + ((TreeView)sender).SelectedNode.Text);


            folderInstance folder =
                (folderInstance)((TreeView)sender).SelectedNode.Tag;

            currentSelectedTreeNodeID = folder.InstanceID;

            // The command is the verb "browse", a space, then the folder URL. For example, a
            // folder whose Url is X gives "browse X", which is handed to createManageThread.
            string param = "browse " + folder.Url;

            createManageThread(param);


            ((TreeView)sender).SelectedNode.ExpandAll();

            // Logs the node's ImageIndex, which is its icon's position in imageList2.
            ReportLogMessage(0, ((TreeView)sender).SelectedNode.ImageIndex.ToString());


        }



        /// <summary>
        /// Sets up the file list's columns: row number, file name, file link, and a real-link
        /// column of width 0 so that column does not show.
        /// </summary>
        private void initListView7()
        {
            this.myListView7.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            new ColumnHeader{Text = "#", Width = 50},
            new ColumnHeader{Text = "文件名", Width = 120},
            new ColumnHeader{Text = "文件连结", Width = 580},            
            new ColumnHeader{Text = "真实连结", Width = 0}           
            });

            // In virtual mode the list holds no items of its own. Each row is fetched from
            // virtualFileInstanceItemList by the RetrieveVirtualItem handler, so the list's
            // VirtualListSize must match that list's length.
            myListView7.VirtualMode = true;
            myListView7.CheckBoxes  = true;
            myListView7.MultiSelect = true;
            myListView7.RetrieveVirtualItem +=
                new RetrieveVirtualItemEventHandler(myListView7_RetrieveVirtualItem);
            // OwnerDraw is on, but both draw handlers set DrawDefault, so the system still paints
            // the rows and headers; the item handler only adds the checkbox toggle.
            myListView7.OwnerDraw = true;
            myListView7.DrawItem += new DrawListViewItemEventHandler(myListView7_DrawItem);
            // Checkbox clicks are handled in MouseClick, which writes the new state into the
            // backing lists by hand.
            myListView7.MouseClick += new MouseEventHandler(myListView7_MouseClick);
            myListView7.DrawColumnHeader += 
                new DrawListViewColumnHeaderEventHandler(myListView7_DrawColumnHeader);
            myListView7.KeyDown += new KeyEventHandler(myListView7_KeyDown);
            myListView7.ContextMenuStrip = contextMenuStrip7;
        }

        /// <summary>
        /// Lets the system paint each row. For an unchecked row, Checked is set to true and then
        /// back to false, so its final state is still unchecked.
        /// </summary>
        private void myListView7_DrawItem(object sender, DrawListViewItemEventArgs e)
        {
            e.DrawDefault = true;

            // Under Mono each change of Checked repaints the row, which draws it again without end
            if (!e.Item.Checked && Type.GetType("Mono.Runtime") == null)
            {
                //--because of a bug in .net
                e.Item.Checked = true;
                e.Item.Checked = false;
            }
         }





        /// <summary>
        /// Toggles a row's checkbox when the click lands within 16 pixels of the row's left edge.
        /// For example, with the row at Left 0, a click at X 10 toggles it and a click at X 20 does
        /// not.
        /// </summary>
        private void myListView7_MouseClick(object sender, MouseEventArgs e)
        {
            generalComponents.myListView myLV = (generalComponents.myListView)(sender);
            ListViewItem item = myLV.GetItemAt(e.X, e.Y);
                   
            if (item != null)
            {
                if (e.X < item.Bounds.Left + 16) // mouse on checkbox
                {
                    item.Checked = !item.Checked;
                    // The new state goes into both the cached ListViewItem and the file entry's
                    // Check so the two lists agree at this index, and Invalidate repaints only
                    // that row's bounds.
                    virtualFileInstanceItemList[item.Index].Checked = item.Checked;
                    virtualFileInstanceList[item.Index].Check = item.Checked;
                    myLV.Invalidate(item.Bounds);
                }
            }           

        }



        private void myListView7_DrawColumnHeader(object sender, DrawListViewColumnHeaderEventArgs e)
        {
            
            e.DrawDefault = true;
        }


        /// <summary>
        /// Hands back the cached item at the requested index. When virtualFileInstanceItemList is
        /// empty, no item is set.
        /// </summary>
        private void myListView7_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            if (virtualFileInstanceItemList.Count > 0)
            {


                // Indexing past the end of the list throws, so VirtualListSize has to shrink
                // whenever entries are removed from this list.
                ListViewItem lvi = virtualFileInstanceItemList[e.ItemIndex];

                // The colour is written onto the cached item on every fetch: odd rows are
                // WhiteSmoke and even rows are Transparent, so rows 1 and 3 are shaded and rows 0
                // and 2 are not.
                // Mono repaints the list each time a listed item's colour is set, even to the same
                // colour, and painting fetches the item again: the colour is set only when it changes.
                Color back = e.ItemIndex % 2 != 0 ? Color.WhiteSmoke : Color.Transparent;
                if (lvi.BackColor != back) lvi.BackColor = back;

                e.Item = lvi;
            }
        }


        /// <summary>
        /// Space applies the shared list7KeyCheck toggle to all selected rows. Starting from false,
        /// the first press checks them all and the next press unchecks them, whatever each row held
        /// before; other keys are ignored here.
        /// </summary>
        private void myListView7_KeyDown(object sender, KeyEventArgs e)
        {
            if ((e.KeyCode == Keys.Space))
            {
                list7KeyCheck = !list7KeyCheck;

                for (int i = 0; i < myListView7.SelectedIndices.Count; i++)
                {
                    int id = myListView7.SelectedIndices[i];

                    virtualFileInstanceItemList[id].Checked = list7KeyCheck;
                    virtualFileInstanceList[id].Check       = list7KeyCheck;
                }
                
               // Refresh repaints the whole list, because many rows may have changed at once.
               myListView7.Refresh();
            }
        }


        /// <summary>
        /// Sets up the event log list with time and message columns. It is virtual too, so every
        /// row comes from eventLog.
        /// </summary>
        private void initListView8()
        {


            this.myListView8.Columns.AddRange(new System.Windows.Forms.ColumnHeader[] {
            new ColumnHeader{Text = "时间", Width = 120},            
            new ColumnHeader{Text = "讯息", Width = 450}
            });

            myListView8.VirtualMode = true;
            myListView8.MultiSelect = true;
            myListView8.RetrieveVirtualItem +=
                new RetrieveVirtualItemEventHandler(myListView8_RetrieveVirtualItem);
            myListView8.ContextMenuStrip = contextMenuStrip1;
        }

        /// <summary>
        /// Returns the eventLog entry at the requested index, which means eventLog holds ready-made
        /// ListViewItems. Nothing is set when eventLog is empty.
        /// </summary>
        void myListView8_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            if (eventLog.Count > 0)
            {
                e.Item = eventLog[e.ItemIndex];
            }
        }


    }
}
