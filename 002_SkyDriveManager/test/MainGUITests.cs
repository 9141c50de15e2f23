/*
 * Tests of 002's accounts, sign-in, settings and manage tab, driven through the real mainGUI under Xvfb with
 * the stand-in SkyDriveServer on loopback. Each test gives the window its own folder for the files
 * it keeps beside the program (config.xml, accountData.xml, the queues).
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using SkyDriveServer;
using Xunit;

// Mono's Windows Forms and its drawing library are not safe on two UI threads at once: the window tests run one after another
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace SkyDriveManager.Tests
{
    public partial class MainGUITests : IDisposable
    {
        const string Account = "user@example.com";
        const string Password = "secret1";
        /// <summary>
        /// xUnit builds a new instance of the class for each test, so every test gets its own
        /// folder. "N" formats the Guid as 32 hex digits with no hyphens. Dispose deletes the
        /// folder with all it holds.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "skydrive-test-" + Guid.NewGuid().ToString("N"));
        readonly DriveServer server;

        public MainGUITests()
        {
            Directory.CreateDirectory(dir);
            server = new DriveServer(Path.Combine(dir, "drive"), new Dictionary<string, string> { { Account, Password } });
            // Start must come before SetConfig, which reads server.Port into the proxy address.
            server.Start(0);
            // The empty settings give every test the base file. Tests that need more call
            // SetConfig again before Open, which overwrites the file.
            SetConfig("");
        }

        /// <summary>Writes config.xml: the stand-in as proxy, no retries, plus the given settings.</summary>
        void SetConfig(string settings)
        {
            // settings is pasted in unescaped just before </config>.
            // SetConfig("<MaxDownloadThread>1</MaxDownloadThread>") ends the file with
            // <RetryDelay>0</RetryDelay><MaxDownloadThread>1</MaxDownloadThread></config>.
            File.WriteAllText(Path.Combine(dir, "config.xml"),
                "<config><ProxyMode>2</ProxyMode><ProxyAddress>http://127.0.0.1:" + server.Port + "</ProxyAddress>" +
                "<MaxRetry>0</MaxRetry><RetryDelay>0</RetryDelay>" + settings + "</config>");
        }

        /// <summary>Lets the window run (its timer, the workers' reports) until done or 30 s.</summary>
        static void WaitFor(Func<bool> done)
        {
            // The deadline only ends the wait: WaitFor returns quietly after 30 s, and the asserts
            // that follow report what did not happen.
            DateTime end = DateTime.Now.AddSeconds(30);
            while (!done() && DateTime.Now < end)
            {
                // DoEvents handles the window's messages on this thread, so Forms timers tick and
                // calls marshalled to the window run. Without it they would wait until the loop
                // ends.
                Application.DoEvents();
                Thread.Sleep(20);
            }
            // One last pass handles messages posted while the final check ran.
            Application.DoEvents();
        }

        public void Dispose()
        {
            server.Stop();
            Directory.Delete(dir, true);
        }

        /// <summary>
        /// Reads a private instance field by name through reflection. GetField returns null for an
        /// unknown name, so a misspelt field ends in a NullReferenceException. Private fields of
        /// base classes are not found.
        /// </summary>
        static T Get<T>(object o, string field)
        {
            return (T)o.GetType().GetField(field, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(o);
        }

        /// <summary>Creates the window with its files in the test folder and shows it (Form1_Load runs).</summary>
        mainGUI Open()
        {
            mainGUI gui = new mainGUI();
            // Every private string field that starts with Application.StartupPath is moved under
            // dir, keeping the rest of the path. With StartupPath /opt/app, the value
            // /opt/app/config.xml becomes dir + "/config.xml".
            foreach (FieldInfo f in typeof(mainGUI).GetFields(BindingFlags.Instance | BindingFlags.NonPublic))
            {
                // For a field that is not a string the as cast gives null, so only string fields
                // pass the check below.
                string value = f.GetValue(gui) as string;
                if (f.FieldType == typeof(string) && value != null && value.StartsWith(Application.StartupPath))
                {
                    f.SetValue(gui, dir + value.Substring(Application.StartupPath.Length));
                }
            }
            // Show must follow the rewrite: it raises Load, and Form1_Load reads the files from
            // the paths then in the fields.
            gui.Show();
            return gui;
        }

        static void AddAccount(mainGUI gui, string account, string password, string description)
        {
            // The boxes are filled as a user would type them, then the add button's own click
            // handler takes them. Nothing here waits for or checks the result.
            Get<TextBox>(gui, "accountTextBox").Text = account;
            Get<TextBox>(gui, "passwordTextBox").Text = password;
            Get<TextBox>(gui, "descriptionTextBox").Text = description;
            Get<ToolStripButton>(gui, "addAccountToolStripButton").PerformClick();
        }

        /// <summary>Adds the account, clicks Login and lets the timer run until the sign-in ends.</summary>
        static accountInstance SignIn(mainGUI gui, string password)
        {
            AddAccount(gui, Account, password, "");
            Get<ToolStripButton>(gui, "loginToolStripButton").PerformClick();
            // Index 0 is the account just added only while the window started with no saved
            // accounts, as it does in a fresh test folder.
            accountInstance account = Get<List<accountInstance>>(gui, "accountInstanceList")[0];
            // Waits until Status has left both 4 and 1, then hands the account back with whatever
            // status it ended in.
            WaitFor(() => account.Status != 4 && account.Status != 1);
            return account;
        }

        [Fact]
        public void SignInWithTheRightPasswordReachesTheDriveAndMakesItsPublicFolder()
        {
            mainGUI gui = Open();
            accountInstance account = SignIn(gui, Password);
            gui.Close();

            Assert.Equal(2, account.Status);
            // The home URL carries the account's cid from DriveServer.Cid, so the check ties it to
            // this account.
            Assert.Contains("cid-" + DriveServer.Cid(Account) + ".skydrive.live.com/home.aspx?", account.HomeUrl);
            Assert.Contains(account.MySession, c => c.Name == "SDAuth");
            Assert.Equal(25000, account.TotalSize);
            // The public folder appears on the server's disk after this sign-in. The
            // wrong-password test checks that it is absent after a refused one.
            Assert.True(Directory.Exists(Path.Combine(dir, "drive", Account, "public")));
        }

        [Fact]
        public void SignInWithAWrongPasswordFailsAndSaysSoInTheAccountsLog()
        {
            mainGUI gui = Open();
            accountInstance account = SignIn(gui, "wrong");
            gui.Close();

            Assert.Equal(3, account.Status);
            Assert.Null(account.HomeUrl);
            // Column 1 of the last row in the account's event log holds the message text.
            Assert.Equal("登入失败", account.EventLog[account.EventLog.Count - 1].SubItems[1].Text);
            Assert.False(Directory.Exists(Path.Combine(dir, "drive", Account, "public")));
        }

        [Fact]
        public void ASignInThatThrowsEndsAsFailedInsteadOfStayingSigningIn()
        {
            mainGUI gui = Open();
            // The password pad is 41 characters long, so a longer password throws inside login.
            accountInstance account = SignIn(gui, new string('x', 45));
            gui.Close();

            Assert.Equal(3, account.Status);
            // The thread that ran the failed sign-in must also have been taken out of
            // loginThreadList.
            Assert.Empty(Get<List<Thread>>(gui, "loginThreadList"));
        }

        [Fact]
        public void SelectAllOnTheAccountsLogWhileItsSignInWritesLeavesTheProgramRunning()
        {
            mainGUI gui = Open();
            AddAccount(gui, Account, Password, "");
            Get<ListView>(gui, "myListView1").Items[0].Selected = true;
            // myListView2 is a virtual list: VirtualListSize, not EventLog.Count, is the number of
            // rows it shows.
            ListView log = Get<ListView>(gui, "myListView2");
            log.Focus();
            Get<ToolStripButton>(gui, "loginToolStripButton").PerformClick();
            accountInstance account = Get<List<accountInstance>>(gui, "accountInstanceList")[0];
            // Waiting only for Status to leave 4 stops once the sign-in has begun, so the timer is
            // turned off while the sign-in is still writing to the log.
            WaitFor(() => account.Status != 4);
            // Without the next tick the view stays behind the log that the sign-in goes on writing.
            Get<System.Windows.Forms.Timer>(gui, "updateUITimer").Enabled = false;
            WaitFor(() => account.Status != 1);
            // This pins the case under test: the log has more entries than the view has rows when
            // select-all runs.
            Assert.True(account.EventLog.Count > log.VirtualListSize);
            Get<ToolStripMenuItem>(gui, "selectallToolStripMenuItem").PerformClick();
            int selected = log.SelectedIndices.Count, shown = log.VirtualListSize;
            gui.Close();

            // Select-all must select exactly the rows the view has, not the entries the log has
            // gained since.
            Assert.Equal(shown, selected);
            Assert.Equal(2, account.Status);
        }

        [Fact]
        public void AccountsAreSavedOnCloseAndShownAgainAfterARestart()
        {
            mainGUI gui = Open();
            AddAccount(gui, Account, Password, "main");
            AddAccount(gui, "other@example.com", "pw2", "second");
            // Closing saves both accounts into dir. The second Open reads them back from the same
            // folder.
            gui.Close();

            gui = Open();
            List<accountInstance> accounts = Get<List<accountInstance>>(gui, "accountInstanceList");
            int rows = Get<ListView>(gui, "myListView1").VirtualListSize;
            gui.Close();

            Assert.Equal(2, rows);
            // Each account comes back at the index it was added at, with its password and
            // description.
            Assert.Equal(new[] { Account, Password, "main" }, new[] { accounts[0].UserAccount, accounts[0].UserPassword, accounts[0].Description });
            Assert.Equal(new[] { "other@example.com", "pw2", "second" }, new[] { accounts[1].UserAccount, accounts[1].UserPassword, accounts[1].Description });
        }

        [Fact]
        public void SettingsConfirmedWithOkAreWrittenToConfigXmlAndReadAtTheNextStart()
        {
            string configPath = Path.Combine(dir, "config.xml");
            settingGUI settings = new settingGUI();
            // The dialog gets a fresh config and the path of the test's config.xml, which the
            // constructor had filled with MaxRetry 0.
            settings.setCurrentConfig(new config(), configPath);
            settings.Show();
            // The values are set on the object getUpdateConfig returns rather than typed into the
            // controls. The asserts after the restart show that the OK click wrote them.
            config edited = settings.getUpdateConfig();
            edited.ProxyMode = 2;
            edited.ProxyAddress = "http://127.0.0.1:3128";
            edited.AutoSave = false;
            edited.MaxUploadThread = 7;
            Get<Button>(settings, "okBtn").PerformClick();
            settings.Close();

            mainGUI gui = Open();
            config loaded = Get<config>(gui, "_config");
            gui.Close();

            Assert.Equal(DialogResult.OK, settings.DialogResult);
            Assert.Equal(2, loaded.ProxyMode);
            Assert.Equal("http://127.0.0.1:3128", loaded.ProxyAddress);
            Assert.False(loaded.AutoSave);
            Assert.Equal(7, loaded.MaxUploadThread);
            // MaxRetry was never edited. Reading 3 instead of the 0 in the constructor's file
            // shows that the OK click rewrote the whole file from the dialog's config.
            Assert.Equal(3, loaded.MaxRetry);
        }

        /// <summary>Waits for the manage tab's command to end and its callbacks to arrive.</summary>
        static void WaitManage(mainGUI gui)
        {
            // Uses the same 30 s cap as WaitFor. The do-while pumps at least once.
            // skyDriveManageWorkerThread must already hold a thread, or IsAlive is called on null.
            DateTime end = DateTime.Now.AddSeconds(30);
            do
            {
                Application.DoEvents();
                Thread.Sleep(20);
            } while (Get<Thread>(gui, "skyDriveManageWorkerThread").IsAlive && DateTime.Now < end);
            // Callbacks posted just before the thread ended may still be queued, so five more
            // passes (about 50 ms) let them fill the tree and the file list.
            for (int i = 0; i < 5; i++)
            {
                Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        /// <summary>
        /// Signs in, uses the session on the manage tab (its tree then shows the drive's top) and
        /// double-clicks the folder docs, which holds a.txt and b.txt.
        /// </summary>
        mainGUI OpenDocs()
        {
            // These are made on the server's disk before sign-in. Together with the public folder
            // that sign-in makes, the top holds docs, other and public, as the tree test expects.
            Directory.CreateDirectory(Path.Combine(dir, "drive", Account, "docs", "inner"));
            Directory.CreateDirectory(Path.Combine(dir, "drive", Account, "other"));
            File.WriteAllText(Path.Combine(dir, "drive", Account, "docs", "a.txt"), "a");
            File.WriteAllText(Path.Combine(dir, "drive", Account, "docs", "b.txt"), "b");
            mainGUI gui = Open();
            SignIn(gui, Password);
            Get<ListView>(gui, "myListView1").Items[0].Selected = true;
            Get<ToolStripButton>(gui, "useSessionToolStripButton").PerformClick();
            WaitManage(gui);
            TreeView tree = Get<TreeView>(gui, "myTreeView1");
            foreach (TreeNode node in tree.Nodes)
                if (node.Text == "docs") tree.SelectedNode = node;
            // The private double-click handler is called directly, with the tree as sender, once
            // docs has been selected.
            typeof(mainGUI).GetMethod("myTreeView1_DoubleClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(gui, new object[] { tree, EventArgs.Empty });
            WaitManage(gui);
            return gui;
        }

        static List<ListViewItem> Rows(mainGUI gui)
        {
            // This is the list behind the manage tab's file view. Each row has the file name in
            // SubItems[1] and, once resolved, the direct link in SubItems[3].
            return Get<List<ListViewItem>>(gui, "virtualFileInstanceItemList");
        }

        [Fact]
        public void UsingTheSessionShowsTheDrivesFoldersAndAFolderDoubleClickedShowsItsFiles()
        {
            mainGUI gui = OpenDocs();
            TreeView tree = Get<TreeView>(gui, "myTreeView1");
            string[] top = new string[tree.Nodes.Count];
            for (int i = 0; i < top.Length; i++) top[i] = tree.Nodes[i].Text;
            // After the double-click, the first child of docs is its folder inner.
            string inner = tree.SelectedNode.Nodes[0].Text;
            List<ListViewItem> rows = Rows(gui);
            // Both controls must be enabled once the listing has ended.
            bool editable = Get<ToolStripButton>(gui, "toolStripButton18").Enabled && Get<Button>(gui, "browseBtn").Enabled;
            gui.Close();

            Assert.Equal(new[] { "docs", "other", "public" }, top);
            Assert.Equal("inner", inner);
            Assert.Equal(new[] { "a.txt", "b.txt" }, new[] { rows[0].SubItems[1].Text, rows[1].SubItems[1].Text });
            Assert.True(editable);
        }

        [Fact]
        public void DirectLinksOfCheckedFilesAreResolvedAndTheFilesStayCheckedForCopying()
        {
            mainGUI gui = OpenDocs();
            // Rows are checked through the list's items, and toolStripButton21 then resolves the
            // links of the checked files.
            Rows(gui)[0].Checked = Rows(gui)[1].Checked = true;
            Get<ToolStripButton>(gui, "toolStripButton21").PerformClick();
            WaitManage(gui);
            bool[] stillChecked = { Rows(gui)[0].Checked, Rows(gui)[1].Checked };
            string realLink = Rows(gui)[0].SubItems[3].Text;
            gui.Close();

            // Resolving the links must leave both files checked.
            Assert.Equal(new[] { true, true }, stillChecked);
            Assert.Equal("http://storage.livefilestore.com/" + DriveServer.Cid(Account) + "/docs/a.txt", realLink);
        }

        [Fact]
        public void CheckedFilesMovedThroughTheDialogLeaveTheFileList()
        {
            mainGUI gui = OpenDocs();
            Rows(gui)[0].Checked = true;
            // The dialog is modal: a timer picks the folder "other" in it once it has listed the top.
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 100 };
            // Each tick looks for a newMoveGUI whose list is enabled and filled, meaning the top
            // has been listed. Until then the tick does nothing and fires again 100 ms later.
            timer.Tick += delegate
            {
                foreach (Form form in Application.OpenForms)
                {
                    newMoveGUI dialog = form as newMoveGUI;
                    ListView list = dialog == null ? null : Get<ListView>(dialog, "listView1");
                    if (list != null && list.Enabled && list.Items.Count > 0)
                    {
                        // Disposing stops the timer, so the dialog is answered only once.
                        timer.Dispose();
                        foreach (ListViewItem item in list.Items) item.Selected = item.Text == "other";
                        Get<Button>(dialog, "okBtn").PerformClick();
                        return;
                    }
                }
            };
            timer.Start();
            // PerformClick returns only when the modal dialog has closed, which is why the timer
            // was started before it. By then the move has run.
            Get<ToolStripButton>(gui, "toolStripButton13").PerformClick();
            // Only b.txt may be left in the list, and the view's size must follow it.
            string[] left = Rows(gui).ConvertAll(r => r.SubItems[1].Text).ToArray();
            int shown = Get<ListView>(gui, "myListView7").VirtualListSize;
            gui.Close();

            Assert.True(File.Exists(Path.Combine(dir, "drive", Account, "other", "a.txt")));
            Assert.Equal(new[] { "b.txt" }, left);
            Assert.Equal(1, shown);
        }
    }
}
