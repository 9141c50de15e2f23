/*
 * Tests of 002's upload, download and delete queues, through the real mainGUI and its dialogs
 * (filled in and confirmed as a user would) with the workers talking to the stand-in SkyDriveServer.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using SkyDriveServer;
using Xunit;

namespace SkyDriveManager.Tests
{
    public partial class MainGUITests
    {
        /// <summary>
        /// The path on the server's disk of a file in the account's public folder.
        /// </summary>
        string DriveFile(string name)
        {
            return Path.Combine(dir, "drive", Account, "public", name);
        }

        string FilePage(string name)
        {
            // The page URL of a public file. EscapeDataString turns "photo 1.bin" into
            // photo%201.bin.
            return "http://cid-" + DriveServer.Cid(Account) + ".skydrive.live.com/self.aspx/public/" + Uri.EscapeDataString(name);
        }

        static byte[] SomeBytes(int length)
        {
            byte[] bytes = new byte[length];
            // Seeding with the length makes the bytes the same in every run. Two lengths, such as
            // 100000 and 100001, give two different files.
            new Random(length).NextBytes(bytes);
            return bytes;
        }

        /// <summary>When the dialog T opens, fills it in and clicks its OK button.</summary>
        static void Answer<T>(Action<T> fill) where T : Form
        {
            // Timer here is System.Windows.Forms.Timer: this file, unlike MainGUITests.cs, does
            // not import System.Threading. Its ticks run on the UI thread, including inside a
            // dialog's modal loop, so Answer must be called before the click that opens the
            // dialog.
            Timer timer = new Timer { Interval = 50 };
            timer.Tick += delegate
            {
                // Only a visible T counts. Dispose stops the timer before the dialog is filled, so
                // each Answer fills one dialog, once.
                T dialog = Application.OpenForms.OfType<T>().FirstOrDefault(f => f.Visible);
                if (dialog == null) return;
                timer.Dispose();
                fill(dialog);
                Get<Button>(dialog, "okBtn").PerformClick();
            };
            timer.Start();
        }

        static void Click(mainGUI gui, string item)
        {
            // ToolStripItem fits both the toolbar buttons and the menu items the tests click.
            Get<ToolStripItem>(gui, item).PerformClick();
        }

        [Fact]
        public void AnUploadSignsInItsAccountStoresTheFileAndIsKeptInTheCompletedListAcrossARestart()
        {
            SetConfig("<AutoMoveCompleteUpload>true</AutoMoveCompleteUpload>");
            string file = Path.Combine(dir, "photo 1.bin");
            byte[] bytes = SomeBytes(300000);
            File.WriteAllBytes(file, bytes);
            mainGUI gui = Open();
            // The account is added but not signed in; the upload job signs it in.
            AddAccount(gui, Account, Password, "");
            Answer<newUploadGUI>(d => Get<TextBox>(d, "filesTextBox").Text = file);
            Click(gui, "toolStripButton1");
            List<uploadInstance> queue = Get<List<uploadInstance>>(gui, "virtualUploadItemList");
            // The wait stops when the queue has emptied or its first job has Status 4, so a failed
            // job does not hold the test for 30 s.
            WaitFor(() => queue.Count == 0 || queue[0].Status == 4);
            // With AutoMoveCompleteUpload set, the finished job is expected in
            // completedUploadedList. Single throws unless exactly one is there.
            uploadInstance done = Get<List<uploadInstance>>(gui, "completedUploadedList").Single();
            gui.Close();

            Assert.Equal(bytes, File.ReadAllBytes(DriveFile("photo 1.bin")));
            Assert.Equal(3, done.Status);
            Assert.Equal(FilePage("photo 1.bin"), done.Url);
            // The direct link escapes the space the same way as the page URL.
            Assert.Equal("http://storage.livefilestore.com/" + DriveServer.Cid(Account) + "/public/photo%201.bin", done.RealUrl);

            // A second window on the same folder reloads the completed list that the first window
            // saved on close.
            gui = Open();
            uploadInstance reloaded = Get<List<uploadInstance>>(gui, "completedUploadedList").Single();
            gui.Close();
            Assert.Equal(new[] { file, done.Url, done.RealUrl }, new[] { reloaded.FilePath, reloaded.Url, reloaded.RealUrl });
        }

        [Fact]
        public void AnUploadIntoAFolderTheDriveDoesNotHaveEndsFailedWithItsLog()
        {
            string file = Path.Combine(dir, "a.txt");
            File.WriteAllText(file, "text");
            mainGUI gui = Open();
            SignIn(gui, Password);
            Answer<newUploadGUI>(d =>
            {
                Get<TextBox>(d, "filesTextBox").Text = file;
                // The folder gone does not exist on the drive.
                Get<TextBox>(d, "uploadUrlTextBox").Text = "http://cid-" + DriveServer.Cid(Account) + ".skydrive.live.com/browse.aspx/gone";
            });
            Click(gui, "toolStripButton1");
            uploadInstance job = Get<List<uploadInstance>>(gui, "virtualUploadItemList").Single();
            // Status above 2 means the job has ended either way; this test expects 4.
            WaitFor(() => job.Status > 2);
            gui.Close();

            Assert.Equal(4, job.Status);
            Assert.Equal("上传失败", job.EventLog.Last().SubItems[1].Text);
            Assert.False(File.Exists(Path.Combine(dir, "drive", Account, "gone", "a.txt")));
        }

        [Fact]
        public void ADownloadFromAFilePageWritesTheWholeFileUnderTheNameTheServerGives()
        {
            byte[] bytes = SomeBytes(200000);
            // DriveFile("x") only supplies the public folder's path, which no sign-in has made in
            // this test.
            Directory.CreateDirectory(Path.GetDirectoryName(DriveFile("x")));
            File.WriteAllBytes(DriveFile("report 1.bin"), bytes);
            // The test does not create downloads; the job writes the file there under the name the
            // server gives.
            string saveDirectory = Path.Combine(dir, "downloads");
            mainGUI gui = Open();
            Answer<newDownloadGUI>(d =>
            {
                Get<TextBox>(d, "urlTextBox").Text = FilePage("report 1.bin");
                Get<TextBox>(d, "directoryTextBox").Text = saveDirectory;
            });
            Click(gui, "toolStripButton2");
            downloadInstance job = Get<List<downloadInstance>>(gui, "virtualDownloadItemList").Single();
            WaitFor(() => job.Status > 2);
            gui.Close();

            Assert.Equal(3, job.Status);
            Assert.Equal(bytes, File.ReadAllBytes(Path.Combine(saveDirectory, "report 1.bin")));
        }

        [Fact]
        public void ADownloadOfAMissingFileEndsFailedWithTheServersAnswerInItsLog()
        {
            string saveDirectory = Path.Combine(dir, "downloads");
            mainGUI gui = Open();
            Answer<newDownloadGUI>(d =>
            {
                Get<TextBox>(d, "urlTextBox").Text = "http://storage.livefilestore.com/" + DriveServer.Cid(Account) + "/public/gone.bin";
                Get<TextBox>(d, "directoryTextBox").Text = saveDirectory;
            });
            Click(gui, "toolStripButton2");
            downloadInstance job = Get<List<downloadInstance>>(gui, "virtualDownloadItemList").Single();
            WaitFor(() => job.Status > 2);
            gui.Close();

            Assert.Equal(4, job.Status);
            // The server's 404 for the missing file must reach some row of the job's log before
            // the final message.
            Assert.Contains(job.EventLog, row => row.SubItems[1].Text.Contains("404"));
            Assert.Equal("下载失败", job.EventLog.Last().SubItems[1].Text);
            // GetFiles throws if the folder is missing, so this assert also needs the save folder
            // to exist.
            Assert.Empty(Directory.GetFiles(saveDirectory));
        }

        [Fact]
        public void NoMoreDownloadsRunAtOnceThanMaxDownloadThread()
        {
            SetConfig("<MaxDownloadThread>1</MaxDownloadThread>");
            Directory.CreateDirectory(Path.GetDirectoryName(DriveFile("x")));
            File.WriteAllBytes(DriveFile("a.bin"), SomeBytes(100000));
            File.WriteAllBytes(DriveFile("b.bin"), SomeBytes(100001));
            mainGUI gui = Open();
            Answer<newDownloadGUI>(d =>
            {
                // Two URLs on two lines, each becoming its own job.
                Get<TextBox>(d, "urlTextBox").Text = FilePage("a.bin") + "\r\n" + FilePage("b.bin");
                Get<TextBox>(d, "directoryTextBox").Text = Path.Combine(dir, "downloads");
            });
            Click(gui, "toolStripButton2");
            List<downloadInstance> jobs = Get<List<downloadInstance>>(gui, "virtualDownloadItemList");
            int most = 0;
            // Each pass samples how many jobs have Status 2 and keeps the largest count, until
            // every job is past 2.
            WaitFor(() =>
            {
                most = Math.Max(most, jobs.Count(j => j.Status == 2));
                return jobs.All(j => j.Status > 2);
            });
            gui.Close();

            // A maximum of 1 means a job was seen running and never two at once. Both must then
            // end with 3.
            Assert.Equal(1, most);
            Assert.All(jobs, j => Assert.Equal(3, j.Status));
        }

        [Fact]
        public void QueuedUploadsAndDownloadsAreSavedOnCloseAndReloadedStopped()
        {
            string file = Path.Combine(dir, "a.txt");
            File.WriteAllText(file, "12345");
            string folder = "http://cid-" + DriveServer.Cid(Account) + ".skydrive.live.com/browse.aspx/docs";
            mainGUI gui = Open();
            Get<Timer>(gui, "updateUITimer").Enabled = false;
            AddAccount(gui, Account, Password, "");
            Answer<newUploadGUI>(d =>
            {
                Get<TextBox>(d, "filesTextBox").Text = file;
                Get<TextBox>(d, "labelTextBox").Text = "L1";
                Get<TextBox>(d, "uploadUrlTextBox").Text = folder;
                Get<TextBox>(d, "descriptionTextBox").Text = "D1";
            });
            Click(gui, "toolStripButton1");
            Answer<newDownloadGUI>(d =>
            {
                // The text after "|" becomes the job's FileName, and the URL is kept without it.
                Get<TextBox>(d, "urlTextBox").Text = FilePage("b.txt") + "|b.txt";
                Get<TextBox>(d, "labelTextBox").Text = "L2";
                Get<TextBox>(d, "directoryTextBox").Text = "/tmp/dl";
            });
            Click(gui, "toolStripButton2");
            gui.Close();

            gui = Open();
            uploadInstance upload = Get<List<uploadInstance>>(gui, "virtualUploadItemList").Single();
            downloadInstance download = Get<List<downloadInstance>>(gui, "virtualDownloadItemList").Single();
            gui.Close();

            // TotalSize 5.0 is the five bytes of "12345" as a double. Both jobs come back with
            // Status 0, and /tmp/dl comes back with a trailing slash.
            Assert.Equal(new object[] { file, "a.txt", "L1", Account, 5.0, folder, "D1", 0 },
                new object[] { upload.FilePath, upload.FileName, upload.Label, upload.UploadAccount, upload.TotalSize, upload.UploadUrl, upload.Description, upload.Status });
            Assert.Equal(new object[] { FilePage("b.txt"), "b.txt", "L2", "/tmp/dl/", 0 },
                new object[] { download.Url, download.FileName, download.Label, download.SaveDirectory, download.Status });
        }

        [Fact]
        public void ADeleteJobSignsInItsAccountAndDeletesTheFileFromTheDrive()
        {
            Directory.CreateDirectory(Path.GetDirectoryName(DriveFile("x")));
            File.WriteAllText(DriveFile("old.txt"), "old");
            mainGUI gui = Open();
            AddAccount(gui, Account, Password, "");
            // A line for the delete dialog: account, file page and file name, separated by "|".
            Answer<newDeleteGUI>(d => Get<TextBox>(d, "listTextBox").Text = Account + "|" + FilePage("old.txt") + "|old.txt");
            Click(gui, "toolStripMenuItem35");
            deleteInstance job = Get<List<deleteInstance>>(gui, "virtualDeleteItemList").Single();
            WaitFor(() => job.Status > 2);
            // 清除日志 on the delete log with no job selected
            typeof(mainGUI).GetMethod("clearDeleteLog", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(gui, null);
            // Reaching this line shows that the clear invoked above did not throw, since Invoke
            // would have wrapped any exception in a TargetInvocationException.
            gui.Close();

            Assert.Equal(3, job.Status);
            // The job ended with 3, and the file is gone from the server's disk.
            Assert.False(File.Exists(DriveFile("old.txt")));
        }
    }
}
