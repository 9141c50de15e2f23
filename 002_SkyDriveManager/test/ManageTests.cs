/*
 * Tests of 002's manage tab: each command through SkyDriveManageWorker, and moves and copies
 * through the newMoveGUI dialog, against the stand-in SkyDriveServer on loopback, checking the
 * drive's folder on disk and what the callbacks reported. The account signs in first through
 * SkyDriveLoginWorker, as the accounts tab does; the callbacks go to a hidden form under Xvfb.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using SkyDriveServer;
using Xunit;

namespace SkyDriveManager.Tests
{
    public class ManageTests : IDisposable
    {
        const string Account = "user@example.com";
        /// <summary>a.txt: with the other files the drive holds 2.00 KB, which the client reports as 0.002 MB.</summary>
        static readonly string A = new string('a', 1997);
        /// <summary>
        /// Each test gets its own server root, and Dispose deletes it.
        /// </summary>
        readonly string root = Path.Combine(Path.GetTempPath(), "skydrive-manage-" + Guid.NewGuid().ToString("N"));
        /// <summary>
        /// This is the account's folder on the server's disk. The asserts read it to see what a
        /// command did.
        /// </summary>
        readonly string drive;
        readonly DriveServer server;
        readonly config cfg;
        /// <summary>
        /// host is never shown. The workers send their callbacks to it, and Pump lets it run them
        /// on the test thread.
        /// </summary>
        readonly Form host = new Form();
        readonly accountInstance account = new accountInstance(0, Account, "secret1", "");
        /// <summary>
        /// calls records each data callback as one line of text, in arrival order, so a whole
        /// command's output can be compared with one array.
        /// </summary>
        readonly List<string> calls = new List<string>();
        readonly List<string> log = new List<string>();
        /// <summary>
        /// done stays null until the finish callback sets it to the ok flag (and stopped to the
        /// stop flag). Assert.True(done) therefore also fails if that callback never came.
        /// </summary>
        bool? done;
        bool stopped;

        public ManageTests()
        {
            server = new DriveServer(root, new Dictionary<string, string> { { Account, "secret1" } });
            // Start(0) returns the port, which goes straight into the proxy address the workers
            // use.
            cfg = new config { ProxyMode = 2, ProxyAddress = "http://127.0.0.1:" + server.Start(0), MaxRetry = 0, RetryDelay = 0 };
            drive = Path.Combine(root, Account);
            // Every test starts from this tree: docs holds sub (with c.txt) and the empty folder
            // empty; other sits beside docs.
            Directory.CreateDirectory(Path.Combine(drive, "docs", "sub"));
            Directory.CreateDirectory(Path.Combine(drive, "docs", "empty"));
            Directory.CreateDirectory(Path.Combine(drive, "other"));
            // The three files hold 1997 + 2 + 1 = 2000 bytes, the amount behind the 0.002 in the
            // space lines.
            File.WriteAllText(Path.Combine(drive, "docs", "a.txt"), A);
            File.WriteAllText(Path.Combine(drive, "docs", "b b.txt"), "bb");
            File.WriteAllText(Path.Combine(drive, "docs", "sub", "c.txt"), "c");
            // Reading Handle creates the form's window handle. Control.Invoke and BeginInvoke
            // throw on a control that has none, and host is never shown to get one.
            IntPtr handle = host.Handle;
            // Only the session and home URL callbacks do anything: they store what the sign-in got
            // in account, which every manage worker then uses.
            SkyDriveLoginWorker login = new SkyDriveLoginWorker(host, new Action<int, double, double>((id, used, total) => { }),
                new Action<int, int, string>((id, type, message) => { }), new Action<int, List<myCookie>>((id, session) => account.MySession = session),
                new Action<int, bool, bool>((id, ok, stop) => { }), new Action<int, string>((id, url) => account.HomeUrl = url), account, "");
            login.setConfig(cfg);
            // login runs on the test thread. Pump afterwards handles callbacks it posted to host,
            // so MySession and HomeUrl are set before the test body runs.
            login.login();
            Pump();
        }

        public void Dispose()
        {
            host.Dispose();
            server.Stop();
            Directory.Delete(root, true);
        }

        string Url(string page, string path)
        {
            return "http://cid-" + DriveServer.Cid(Account) + ".skydrive.live.com/" + page + "/" + path;
        }

        static void Pump()
        {
            for (int i = 0; i < 5; i++)
            {
                Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        SkyDriveManageWorker Worker(string command, int treeNodeID)
        {
            // The command string carries the verb and its arguments. treeNodeID is the tree node
            // the result belongs to, and it comes back as the id in the folder, renamefolder and
            // deletefolder lines.
            SkyDriveManageWorker worker = new SkyDriveManageWorker(host,
                new Action<int, List<folderInstance>>((id, list) => list.ForEach(f => calls.Add("folder " + id + " " + f.Name + " " + f.FolderState + " " + f.Url))),
                new Action<bool, bool>((ok, stop) => { done = ok; stopped = stop; }),
                new Action<int, string>((type, message) => log.Add(message)),
                account, command, "", treeNodeID,
                new Action<List<fileInstance>>(list => list.ForEach(f => calls.Add("file " + f.FileName + " " + f.Url))),
                new Action<int, string, string>((id, name, url) => calls.Add("renamefolder " + id + " " + name + " " + url)),
                new Action<int>(id => calls.Add("deletefolder " + id)),
                new Action<string>(url => calls.Add("deletefile " + url)),
                new Action<string, string, string>((old, name, url) => calls.Add("renamefile " + old + " " + name + " " + url)),
                new Action<string, string>((url, real) => calls.Add("reallink " + url + " " + real)),
                new Action<int, double, double>((id, used, total) => calls.Add("space " + used + " " + total)),
                new Action<int, List<myCookie>>((id, session) => account.MySession = session));
            // setConfig gets this test's cfg object, so a change made to cfg before Worker is
            // called, as in the stopped test, reaches the new worker.
            worker.setConfig(cfg);
            return worker;
        }

        /// <summary>Runs a command to its end; its callbacks are then in calls and log.</summary>
        void Run(string command, int treeNodeID)
        {
            // exec runs the whole command on the test thread and returns when it ends. Pump then
            // delivers what it posted.
            Worker(command, treeNodeID).exec();
            Pump();
        }

        [Fact]
        public void BrowseListsTheSubfoldersWithWhatTheyHoldAndTheFilesAndTheUsedSpace()
        {
            // The lines come folders first, then files, then one space line. b b.txt keeps its
            // space in the name but not in the URL.
            Run("browse " + Url("browse.aspx", "docs"), 4);

            Assert.Equal(new[] {
                "folder 4 empty 0 " + Url("browse.aspx", "docs/empty"),
                "folder 4 sub 1 " + Url("browse.aspx", "docs/sub"),
                "file a.txt " + Url("self.aspx", "docs/a.txt"),
                "file b b.txt " + Url("self.aspx", "docs/b%20b.txt"),
                "space 0.002 25000" }, calls);
            Assert.True(done);
        }

        [Fact]
        public void MkdirAtTheTopMakesATopLevelFolderAndReturnsItsNode()
        {
            // The name holds a space, and all of "New Folder" is made. The -1 passed for the top
            // comes back as the node id.
            Run("mkdir New Folder " + account.HomeUrl, -1);

            Assert.True(Directory.Exists(Path.Combine(drive, "New Folder")));
            Assert.Equal(new[] { "folder -1 New Folder 0 " + Url("browse.aspx", "New%20Folder") }, calls);
            Assert.True(done);
        }

        [Fact]
        public void MkdirInsideAFolderMakesItThereAndReturnsItUnderTheFoldersNode()
        {
            // 7 is only a node id here, handed back with the new folder.
            Run("mkdir inner " + Url("browse.aspx", "docs/sub"), 7);

            Assert.True(Directory.Exists(Path.Combine(drive, "docs", "sub", "inner")));
            Assert.Equal(new[] { "folder 7 inner 0 " + Url("browse.aspx", "docs/sub/inner") }, calls);
        }

        [Fact]
        public void RenameFolderRenamesItAndReturnsTheNewNameAndAddress()
        {
            // The folder keeps its contents under the new name, and the returned URL escapes the
            // space.
            Run("renamefolder my docs " + Url("browse.aspx", "docs"), 2);

            Assert.True(Directory.Exists(Path.Combine(drive, "my docs", "sub")));
            Assert.False(Directory.Exists(Path.Combine(drive, "docs")));
            Assert.Equal(new[] { "renamefolder 2 my docs " + Url("browse.aspx", "my%20docs") }, calls);
        }

        [Fact]
        public void DeleteFolderDeletesItWithWhatItHolds()
        {
            Run("deletefolder " + Url("browse.aspx", "docs/sub"), 3);

            Assert.False(Directory.Exists(Path.Combine(drive, "docs", "sub")));
            Assert.Equal(new[] { "deletefolder 3" }, calls);
            Assert.True(done);
        }

        [Fact]
        public void DeleteFileDeletesEachFileOfTheList()
        {
            // Files are separated by "|", with one more after the last. Each deleted file gets its
            // own callback, in list order.
            Run("deletefile " + Url("self.aspx", "docs/a.txt") + "|" + Url("self.aspx", "docs/b%20b.txt") + "|", -1);

            Assert.Empty(Directory.GetFiles(Path.Combine(drive, "docs")));
            Assert.Equal(new[] { "deletefile " + Url("self.aspx", "docs/a.txt"), "deletefile " + Url("self.aspx", "docs/b%20b.txt") }, calls);
            Assert.True(done);
        }

        [Fact]
        public void RenameFileKeepsTheExtensionAndReturnsTheNewNameAndAddress()
        {
            // Only the base name is given. The asserts expect .txt to be kept, the contents
            // unchanged and the escaped new URL returned.
            Run("renamefile new name " + Url("self.aspx", "docs/a.txt"), -1);

            Assert.Equal(A, File.ReadAllText(Path.Combine(drive, "docs", "new name.txt")));
            Assert.Equal(new[] { "renamefile " + Url("self.aspx", "docs/a.txt") + " new name.txt " + Url("self.aspx", "docs/new%20name.txt") }, calls);
        }

        [Fact]
        public void ANameTheDriveRefusesFailsInTheLogAndMakesNothing()
        {
            // The finish callback reports failure, no data callback comes, and the log gets the
            // error line for a:b.
            Run("mkdir a:b " + Url("browse.aspx", "docs"), 4);

            Assert.False(done);
            Assert.Empty(calls);
            Assert.Contains("错误: 无法新增文件夹 a:b", log);
            Assert.False(Directory.Exists(Path.Combine(drive, "docs", "a:b")));
        }

        [Fact]
        public void AFileThatIsGoneFailsTheCommandButTheOthersAreStillDeleted()
        {
            // gone.txt fails, but the worker goes on to a.txt. So the one callback is for a.txt
            // while done is still false.
            Run("deletefile " + Url("self.aspx", "docs/gone.txt") + "|" + Url("self.aspx", "docs/a.txt") + "|", -1);

            Assert.False(done);
            Assert.False(File.Exists(Path.Combine(drive, "docs", "a.txt")));
            Assert.Equal(new[] { "deletefile " + Url("self.aspx", "docs/a.txt") }, calls);
        }

        [Fact]
        public void AnExpiredSessionSignsInAgainAndTheCommandGoesOn()
        {
            List<myCookie> expired = account.MySession;
            // MySession is the list the worker will send, so changing its SDAuth cookie in place
            // leaves the stored session out of date.
            expired.Find(c => c.Name == "SDAuth").Value = "expired";
            Run("browse " + account.HomeUrl, -1);

            Assert.True(done);
            // A new sign-in delivers a new list through the session callback, so MySession no
            // longer refers to the altered one.
            Assert.NotSame(expired, account.MySession);
            Assert.Contains("folder -1 docs 2 " + Url("browse.aspx", "docs"), calls);
        }

        [Fact]
        public void AStoppedCommandEndsAsStoppedAndSaysSo()
        {
            // The listener takes connections into its backlog but never reads or answers. A
            // request sent through it as the proxy gets no reply.
            TcpListener silent = new TcpListener(IPAddress.Loopback, 0);
            silent.Start();
            // cfg belongs to this test instance only, so the change reaches the worker made next
            // and no other test.
            cfg.ProxyAddress = "http://127.0.0.1:" + ((IPEndPoint)silent.LocalEndpoint).Port;
            SkyDriveManageWorker worker = Worker("browse " + account.HomeUrl, -1);
            // exec would block on the silent proxy, so it runs on its own thread while this thread
            // asks it to stop after 500 ms.
            Thread thread = new Thread(worker.exec);
            thread.Start();
            Thread.Sleep(500);
            worker.requestStop();
            // Join has no timeout: the test waits for exec to return after requestStop.
            thread.Join();
            Pump();
            silent.Stop();

            Assert.False(done);
            Assert.True(stopped);
            Assert.Contains("使用者停止", log);
        }

        /// <summary>Opens the move dialog for the given items and waits for its first listing (the drive's top).</summary>
        newMoveGUI Dialog(string folderUrl, List<string> fileUrls, bool move)
        {
            // folderUrl picks the overload. A folder URL moves that folder. Otherwise the file
            // list goes with a move callback: a no-op for a move, null for a copy, which is how
            // the copy test asks for a copy.
            newMoveGUI dialog = new newMoveGUI();
            Delegate logMessage = new Action<int, string>((type, message) => log.Add(message));
            Delegate space = new Action<int, double, double>((id, used, total) => calls.Add("space " + used + " " + total));
            Delegate session = new Action<int, List<myCookie>>((id, s) => account.MySession = s);
            if (folderUrl != null)
                dialog.setData(account, cfg, "", folderUrl, host, logMessage, space, session);
            else
                dialog.setData(account, cfg, "", fileUrls, host, logMessage, move ? new Action<string>(url => { }) : null, space, session);
            // Show rather than ShowDialog keeps control with the test, which drives the dialog
            // through Wait, Select, Open and Ok.
            dialog.Show();
            Wait(dialog);
            return dialog;
        }

        static T Get<T>(object o, string field)
        {
            return (T)o.GetType().GetField(field, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(o);
        }

        /// <summary>Waits until the dialog's command has ended: its list is usable again, or it has its result.</summary>
        static void Wait(newMoveGUI dialog)
        {
            DateTime end = DateTime.Now.AddSeconds(30);
            do
            {
                Pump();
            } while (!Get<ListView>(dialog, "listView1").Enabled && dialog.DialogResult == DialogResult.None && DateTime.Now < end);
        }

        static void Select(newMoveGUI dialog, string name)
        {
            // Every item's selection is set, so only an item with that text stays selected, and
            // none if nothing matches.
            foreach (ListViewItem item in Get<ListView>(dialog, "listView1").Items)
                item.Selected = item.Text == name;
        }

        static void Open(newMoveGUI dialog, string name)
        {
            Select(dialog, name);
            // The private double-click handler is called directly with a null sender. Wait then
            // lets the dialog list the opened folder.
            typeof(newMoveGUI).GetMethod("listView1_DoubleClick", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(dialog, new object[] { null, EventArgs.Empty });
            Wait(dialog);
        }

        static void Ok(newMoveGUI dialog)
        {
            // Wait returns once DialogResult is set or, after a failure, once the list is enabled
            // again.
            Get<Button>(dialog, "okBtn").PerformClick();
            Wait(dialog);
        }

        [Fact]
        public void MovingAFolderIntoAnotherOpenedInTheDialogMovesItAndClosesWithOk()
        {
            newMoveGUI dialog = Dialog(Url("browse.aspx", "docs/sub"), null, true);
            Open(dialog, "other");
            // After other is opened, the path combo holds two entries: the fixed first one and
            // other.
            Assert.Equal(new[] { "根目录", "other" }, new[] { Get<ComboBox>(dialog, "comboBox1").Items[0], Get<ComboBox>(dialog, "comboBox1").Items[1] });
            Ok(dialog);

            Assert.Equal(DialogResult.OK, dialog.DialogResult);
            Assert.True(File.Exists(Path.Combine(drive, "other", "sub", "c.txt")));
            Assert.False(Directory.Exists(Path.Combine(drive, "docs", "sub")));
        }

        [Fact]
        public void MovingFilesToASelectedFolderMovesEachOne()
        {
            // The dialog starts at the top, so selecting other there is enough.
            newMoveGUI dialog = Dialog(null, new List<string> { Url("self.aspx", "docs/a.txt"), Url("self.aspx", "docs/b%20b.txt") }, true);
            Select(dialog, "other");
            Ok(dialog);

            Assert.Equal(DialogResult.OK, dialog.DialogResult);
            Assert.Equal(A, File.ReadAllText(Path.Combine(drive, "other", "a.txt")));
            Assert.True(File.Exists(Path.Combine(drive, "other", "b b.txt")));
            Assert.False(File.Exists(Path.Combine(drive, "docs", "a.txt")));
            // The drive still holds 2000 bytes after the move, so the space line reports the same
            // 0.002.
            Assert.Contains("space 0.002 25000", calls);
        }

        [Fact]
        public void CopyingFilesLeavesTheOriginals()
        {
            newMoveGUI dialog = Dialog(null, new List<string> { Url("self.aspx", "docs/a.txt") }, false);
            // For a copy the destination is docs/sub, reached by opening docs and then selecting
            // sub.
            Open(dialog, "docs");
            Select(dialog, "sub");
            Ok(dialog);

            Assert.Equal(DialogResult.OK, dialog.DialogResult);
            Assert.Equal(A, File.ReadAllText(Path.Combine(drive, "docs", "sub", "a.txt")));
            Assert.True(File.Exists(Path.Combine(drive, "docs", "a.txt")));
        }

        [Fact]
        public void AMoveTheDriveRefusesKeepsTheDialogOpenAndSaysItFailed()
        {
            newMoveGUI dialog = Dialog(null, new List<string> { Url("self.aspx", "docs/a.txt") }, true);
            // OK is clicked at the top with nothing selected, and the asserts expect the move to
            // be refused.
            Ok(dialog);

            // After the failure the dialog stays open with okBtn enabled again, so the test closes
            // it itself.
            Assert.True(dialog.Visible);
            Assert.Equal("失败, 详见管理记录", Get<Label>(dialog, "label1").Text);
            Assert.True(Get<Button>(dialog, "okBtn").Enabled);
            Assert.Contains("错误: 无法移动 " + Url("self.aspx", "docs/a.txt"), log);
            Assert.True(File.Exists(Path.Combine(drive, "docs", "a.txt")));
            dialog.Close();
        }
    }
}
