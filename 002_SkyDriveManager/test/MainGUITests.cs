/*
 * Tests of 002's accounts, sign-in and settings, driven through the real mainGUI under Xvfb with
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

namespace SkyDriveManager.Tests
{
    public partial class MainGUITests : IDisposable
    {
        const string Account = "user@example.com";
        const string Password = "secret1";
        readonly string dir = Path.Combine(Path.GetTempPath(), "skydrive-test-" + Guid.NewGuid().ToString("N"));
        readonly DriveServer server;

        public MainGUITests()
        {
            Directory.CreateDirectory(dir);
            server = new DriveServer(Path.Combine(dir, "drive"), new Dictionary<string, string> { { Account, Password } });
            server.Start(0);
            SetConfig("");
        }

        /// <summary>Writes config.xml: the stand-in as proxy, no retries, plus the given settings.</summary>
        void SetConfig(string settings)
        {
            File.WriteAllText(Path.Combine(dir, "config.xml"),
                "<config><ProxyMode>2</ProxyMode><ProxyAddress>http://127.0.0.1:" + server.Port + "</ProxyAddress>" +
                "<MaxRetry>0</MaxRetry><RetryDelay>0</RetryDelay>" + settings + "</config>");
        }

        /// <summary>Lets the window run (its timer, the workers' reports) until done or 30 s.</summary>
        static void WaitFor(Func<bool> done)
        {
            DateTime end = DateTime.Now.AddSeconds(30);
            while (!done() && DateTime.Now < end)
            {
                Application.DoEvents();
                Thread.Sleep(20);
            }
            Application.DoEvents();
        }

        public void Dispose()
        {
            server.Stop();
            Directory.Delete(dir, true);
        }

        static T Get<T>(object o, string field)
        {
            return (T)o.GetType().GetField(field, BindingFlags.Instance | BindingFlags.NonPublic).GetValue(o);
        }

        /// <summary>Creates the window with its files in the test folder and shows it (Form1_Load runs).</summary>
        mainGUI Open()
        {
            mainGUI gui = new mainGUI();
            foreach (FieldInfo f in typeof(mainGUI).GetFields(BindingFlags.Instance | BindingFlags.NonPublic))
            {
                string value = f.GetValue(gui) as string;
                if (f.FieldType == typeof(string) && value != null && value.StartsWith(Application.StartupPath))
                {
                    f.SetValue(gui, dir + value.Substring(Application.StartupPath.Length));
                }
            }
            gui.Show();
            return gui;
        }

        static void AddAccount(mainGUI gui, string account, string password, string description)
        {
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
            accountInstance account = Get<List<accountInstance>>(gui, "accountInstanceList")[0];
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
            Assert.Contains("cid-" + DriveServer.Cid(Account) + ".skydrive.live.com/home.aspx?", account.HomeUrl);
            Assert.Contains(account.MySession, c => c.Name == "SDAuth");
            Assert.Equal(25000, account.TotalSize);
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
            Assert.Empty(Get<List<Thread>>(gui, "loginThreadList"));
        }

        [Fact]
        public void AccountsAreSavedOnCloseAndShownAgainAfterARestart()
        {
            mainGUI gui = Open();
            AddAccount(gui, Account, Password, "main");
            AddAccount(gui, "other@example.com", "pw2", "second");
            gui.Close();

            gui = Open();
            List<accountInstance> accounts = Get<List<accountInstance>>(gui, "accountInstanceList");
            int rows = Get<ListView>(gui, "myListView1").VirtualListSize;
            gui.Close();

            Assert.Equal(2, rows);
            Assert.Equal(new[] { Account, Password, "main" }, new[] { accounts[0].UserAccount, accounts[0].UserPassword, accounts[0].Description });
            Assert.Equal(new[] { "other@example.com", "pw2", "second" }, new[] { accounts[1].UserAccount, accounts[1].UserPassword, accounts[1].Description });
        }

        [Fact]
        public void SettingsConfirmedWithOkAreWrittenToConfigXmlAndReadAtTheNextStart()
        {
            string configPath = Path.Combine(dir, "config.xml");
            settingGUI settings = new settingGUI();
            settings.setCurrentConfig(new config(), configPath);
            settings.Show();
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
            Assert.Equal(3, loaded.MaxRetry);
        }
    }
}
