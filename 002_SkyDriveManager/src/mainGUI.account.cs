/*
 * Runs the accounts tab of the main window. myListView1 shows the accounts from the cached rows in
 * accountInstanceItem (index-aligned with accountInstanceList), and myListView2 the event log of
 * the account selected there. The account, password and description boxes fill the add and modify
 * buttons. Signing in only marks an account with status 4; the timer's checkLoginPanel then starts
 * a SkyDriveLoginWorker for it on a thread named by the account's InstanceID, the same path the
 * upload and delete queues take when they need an account. The worker reports through the
 * callbacks below, posted with BeginInvoke. "Use session" hands a signed-in account to the manage
 * tab. Accounts are kept in accountData.xml.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using System.Xml;

namespace SkyDriveManager
{
    public partial class mainGUI
    {
        private void initLoginPanel()
        {
            // Handlers are attached here rather than in the designer, so this must run exactly
            // once; a second call would attach every handler twice and, for example, save an added
            // account twice.
            myListView1.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(myListView1_RetrieveVirtualItem);
            myListView1.SelectedIndexChanged += new EventHandler(myListView1_SelectedIndexChanged);
            myListView2.RetrieveVirtualItem += new RetrieveVirtualItemEventHandler(myListView2_RetrieveVirtualItem);

            addAccountToolStripButton.Click += new EventHandler(addAccountToolStripButton_Click);
            modifyAccountToolStripButton.Click += new EventHandler(modifyAccountToolStripButton_Click);
            delAccountToolStripButton.Click += new EventHandler(delAccountToolStripButton_Click);
            loginToolStripButton.Click += new EventHandler(loginToolStripButton_Click);
            useSessionToolStripButton.Click += new EventHandler(useSessionToolStripButton_Click);
        }

        private void myListView1_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            // The virtual list only reads these cached rows, so any change to an account must also
            // rebuild its row with getInItemFormat, and VirtualListSize must never exceed the row
            // count.
            e.Item = accountInstanceItem[e.ItemIndex];
        }

        private void myListView2_RetrieveVirtualItem(object sender, RetrieveVirtualItemEventArgs e)
        {
            // The count check guards the moment after the log list is replaced by an empty one
            // while the view may still ask for a row.
            if (accountLoginLogItem.Count > 0)
            {
                e.Item = accountLoginLogItem[e.ItemIndex];
            }
        }

        /// <summary>
        /// The first selected account drives the log pane and fills the three boxes for modify.
        /// </summary>
        private void myListView1_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (myListView1.SelectedIndices.Count > 0)
            {
                // Only the first selected index is used, so with several rows selected the boxes
                // and the log follow the lowest-indexed one in the selection collection.
                list1Index = myListView1.SelectedIndices[0];
                accountTextBox.Text = accountInstanceList[list1Index].UserAccount;
                passwordTextBox.Text = accountInstanceList[list1Index].UserPassword;
                descriptionTextBox.Text = accountInstanceList[list1Index].Description;
            }
            else
            {
                list1Index = -1;
            }
            updateLoginLog();
        }

        private void updateLoginLog()
        {
            if (list1Index != -1)
            {
                // The log list is re-read from the account on every call, and the size is set only
                // when it changed; each timer pass therefore picks up events that callbacks added
                // since.
                accountLoginLogItem = accountInstanceList[list1Index].EventLog;
                if (myListView2.VirtualListSize != accountLoginLogItem.Count)
                {
                    myListView2.VirtualListSize = accountLoginLogItem.Count;
                }
            }
            else
            {
                // With nothing selected the view is shrunk first, so it does not ask for rows from
                // the list that is replaced next.
                myListView2.VirtualListSize = 0;
                accountLoginLogItem = new List<ListViewItem>();
            }
        }

        /// <summary>
        /// Timer pass: starts a sign-in for every account waiting with status 4, then repaints the
        /// list and the selected account's log.
        /// </summary>
        private void checkLoginPanel()
        {
            // One pass can start several sign-ins, one thread per waiting account.
            for (int i = 0; i < accountInstanceList.Count; i++)
            {
                if (accountInstanceList[i].Status == 4)
                {
                    startLogin(i);
                }
            }
            // removeLogin raises this flag while the account lists and the list view's size are
            // being shrunk, so no repaint reads rows in between.
            if (!removingAccount)
            {
                myListView1.Refresh();
            }
            updateLoginLog();
        }

        private void startLogin(int index)
        {
            accountInstance account = accountInstanceList[index];
            // The callback delegates are rebuilt on every start, and each running worker holds its
            // own set.
            _reportAccountSpace = new reportAccountSpace(ReportAccountSpace);
            _reportLoginMessage = new reportLoginMessage(ReportLoginMessage);
            _returnCookieSession = new returnCookieSession(ReturnCookieSession);
            _completedLogin = new completedLogin(CompletedLogin);
            _returnHomeUrl = new returnHomeUrl(ReturnHomeUrl);

            // Status moves from 4 to 1 before the thread starts, so the next checkLoginPanel pass
            // skips this account instead of starting a second worker.
            account.Status = 1;
            accountInstanceItem[index] = account.getInItemFormat();

            // The worker gets the account object itself, and its instance ID comes back in every
            // callback.
            SkyDriveLoginWorker worker = new SkyDriveLoginWorker(this, _reportAccountSpace, _reportLoginMessage,
                _returnCookieSession, _completedLogin, _returnHomeUrl, account, exeLocalPath);
            worker.setConfig(_config);
            Thread thread = new Thread(new ThreadStart(worker.login));
            // A background thread does not keep the process alive when the window closes.
            thread.IsBackground = true;
            // stopAllJob and stopLogin find the worker by this name.
            thread.Name = account.InstanceID.ToString();
            thread.Start();
            // loginThreadList and loginList are filled together, so index j in one matches index j
            // in the other; CompletedLogin removes from both at the same index to keep them
            // aligned.
            loginThreadList.Add(thread);
            loginList.Add(worker);
        }

        /// <summary>
        /// Callbacks look accounts up by instance ID, not by list position, because positions shift
        /// when accounts are removed. A missing ID returns -1, and every callback then ignores the
        /// report.
        /// </summary>
        private int getAccountInstanceIDInList(int accountInstanceID)
        {
            for (int i = 0; i < accountInstanceList.Count; i++)
            {
                if (accountInstanceList[i].InstanceID == accountInstanceID)
                {
                    return i;
                }
            }
            return -1;
        }

        private void ReportLoginMessage(int instanceID, int messageType, string message)
        {
            int i = getAccountInstanceIDInList(instanceID);
            if (i != -1)
            {
                // Only the event is added here; the log view shows it when updateLoginLog next
                // runs on a timer pass.
                accountInstanceList[i].addEvent(messageType, message);
            }
        }

        private void ReturnHomeUrl(int instanceID, string homeUrl)
        {
            int i = getAccountInstanceIDInList(instanceID);
            if (i != -1)
            {
                accountInstanceList[i].HomeUrl = homeUrl;
                // The row is rebuilt so the home URL shows in the list without waiting for another
                // change.
                accountInstanceItem[i] = accountInstanceList[i].getInItemFormat();
            }
        }

        private void ReturnCookieSession(int instanceID, List<myCookie> session)
        {
            int i = getAccountInstanceIDInList(instanceID);
            if (i != -1)
            {
                // The cookie session is stored but not shown, so no row rebuild is needed.
                accountInstanceList[i].MySession = session;
            }
        }

        /// <summary>
        /// Keeps the reported space on the account; the manage tab's bar shows it when the account
        /// is the one in use there.
        /// </summary>
        private void ReportAccountSpace(int instanceID, double usedSize, double totalSize)
        {
            int i = getAccountInstanceIDInList(instanceID);
            if (i != -1)
            {
                accountInstanceList[i].UsedSize = usedSize;
                accountInstanceList[i].TotalSize = totalSize;
                accountInstanceItem[i] = accountInstanceList[i].getInItemFormat();
                // This is a reference comparison: the bar updates only when this exact account
                // object is the one chosen with "Use session".
                if (accountInstanceList[i] == currentAccountInstance)
                {
                    setSpaceInfo(usedSize, totalSize);
                }
            }
        }

        /// <summary>
        /// A stopped sign-in goes back to 0, otherwise the account ends at 2 (signed in) or 3.
        /// The worker is detached even when its account was removed meanwhile.
        /// </summary>
        private void CompletedLogin(int instanceID, bool success, bool userStop)
        {
            // The loop runs backwards so that RemoveAt does not shift an unvisited entry into the
            // slot just checked. It matches on the thread name that startLogin set from the
            // instance ID.
            for (int j = loginThreadList.Count - 1; j >= 0; j--)
            {
                if (loginThreadList[j].Name == instanceID.ToString())
                {
                    loginThreadList.RemoveAt(j);
                    loginList.RemoveAt(j);
                }
            }
            int i = getAccountInstanceIDInList(instanceID);
            if (i != -1)
            {
                // A user stop adds no success or failure event and returns the account to 0, so it
                // can be queued again.
                if (userStop)
                {
                    accountInstanceList[i].Status = 0;
                }
                else
                {
                    // For example, a failed sign-in sets status 3 and logs event type 1 with the
                    // failure text; a success sets 2 and logs type 0.
                    accountInstanceList[i].Status = success ? 2 : 3;
                    accountInstanceList[i].addEvent(success ? 0 : 1, success ? "登入成功" : "登入失败");
                }
                accountInstanceItem[i] = accountInstanceList[i].getInItemFormat();
            }
        }

        /// <summary>
        /// Stops the sign-in of each selected account, or takes it off the waiting list.
        /// </summary>
        private void stopLogin()
        {
            // Only statuses 1 and 4 react. For a running account the worker is only asked to stop,
            // and its status changes when CompletedLogin reports userStop.
            foreach (int i in myListView1.SelectedIndices)
            {
                // A running account's row is not rebuilt here; its row changes only when the
                // worker reports completion.
                if (accountInstanceList[i].Status == 1)
                {
                    for (int j = 0; j < loginThreadList.Count; j++)
                    {
                        if (loginThreadList[j].Name == accountInstanceList[i].InstanceID.ToString())
                        {
                            loginList[j].requestStop();
                        }
                    }
                }
                else if (accountInstanceList[i].Status == 4)
                {
                    // A waiting account has no thread yet, so setting it back to 0 is enough to
                    // keep checkLoginPanel from starting one.
                    accountInstanceList[i].Status = 0;
                    accountInstanceItem[i] = accountInstanceList[i].getInItemFormat();
                }
            }
        }

        /// <summary>
        /// Removes the selected accounts (a running sign-in is asked to stop) and saves the rest.
        /// </summary>
        private void removeLogin()
        {
            removingAccount = true;
            // The selection is about to disappear, so the log pane is cleared first and modify has
            // no stale index to write through.
            list1Index = -1;
            myListView2.VirtualListSize = 0;
            accountLoginLogItem = new List<ListViewItem>();
            // The indices are copied first because removing rows changes the view's selection
            // while it is being walked.
            List<int> selectedIndex = new List<int>();
            foreach (int i in myListView1.SelectedIndices)
            {
                selectedIndex.Add(i);
            }
            // The copied indices are walked backwards. When they are in ascending order, removing
            // later positions first keeps the earlier ones pointing at the same accounts.
            for (int i = selectedIndex.Count - 1; i >= 0; i--)
            {
                int targetIndex = selectedIndex[i];
                // A running worker is asked to stop but not waited for. Its later callbacks find
                // no account with its ID and change nothing, and CompletedLogin still drops it
                // from the thread lists.
                if (accountInstanceList[targetIndex].Status == 1)
                {
                    for (int j = 0; j < loginThreadList.Count; j++)
                    {
                        if (loginThreadList[j].Name == accountInstanceList[targetIndex].InstanceID.ToString())
                        {
                            loginList[j].requestStop();
                        }
                    }
                }
                // Both lists lose the same position and the view size drops by one, so accounts,
                // rows and size stay aligned.
                accountInstanceList.RemoveAt(targetIndex);
                accountInstanceItem.RemoveAt(targetIndex);
                myListView1.VirtualListSize--;
            }
            myListView1.Refresh();
            // The file is rewritten from the remaining accounts, so removed ones are gone on the
            // next load.
            saveAccountData();
            removingAccount = false;
        }

        private void addAccountToolStripButton_Click(object sender, EventArgs e)
        {
            // An empty account name is refused, but an empty password or description is accepted.
            if (String.IsNullOrEmpty(accountTextBox.Text))
            {
                MessageBox.Show("账号不能为空", "错误", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            // Instance IDs come from a running counter and are not stored in the file, so they are
            // unique only within one session. For example, with the counter at 5, the new account
            // gets ID 5 and the counter becomes 6.
            accountInstance account = new accountInstance(accountInstanceListCounter, accountTextBox.Text,
                passwordTextBox.Text, descriptionTextBox.Text);
            accountInstanceListCounter++;
            accountInstanceList.Add(account);
            accountInstanceItem.Add(account.getInItemFormat());
            myListView1.VirtualListSize = accountInstanceList.Count;
            myListView1.Refresh();
            saveAccountData();
        }

        private void modifyAccountToolStripButton_Click(object sender, EventArgs e)
        {
            // Modify writes into the selected account in place, keeping its instance ID, status
            // and session; nothing is signed in again.
            if (list1Index == -1)
            {
                return;
            }
            accountInstance account = accountInstanceList[list1Index];
            account.UserAccount = accountTextBox.Text;
            account.UserPassword = passwordTextBox.Text;
            account.Description = descriptionTextBox.Text;
            // The changed fields reach the file at once, but a sign-in already running keeps the
            // account data it was started with.
            accountInstanceItem[list1Index] = account.getInItemFormat();
            myListView1.Refresh();
            saveAccountData();
        }

        private void delAccountToolStripButton_Click(object sender, EventArgs e)
        {
            if (MessageBox.Show("要刪除帳號嗎?", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                removeLogin();
            }
        }

        /// <summary>
        /// Queues a sign-in for the selected accounts, or for every account when none is selected
        /// (as at start with AutoLogin). A sign-in already running is left alone.
        /// </summary>
        private void loginToolStripButton_Click(object sender, EventArgs e)
        {
            // An account with no selection filter and status 1 is skipped, so its running worker
            // is not duplicated. For example, with nothing selected, statuses [0,1,3] become
            // [4,1,4].
            for (int i = 0; i < accountInstanceList.Count; i++)
            {
                if (myListView1.SelectedIndices.Count > 0 && !myListView1.SelectedIndices.Contains(i))
                {
                    continue;
                }
                if (accountInstanceList[i].Status != 1)
                {
                    // Only the status is changed here; the thread starts on the next timer pass in
                    // checkLoginPanel.
                    accountInstanceList[i].Status = 4;
                    accountInstanceItem[i] = accountInstanceList[i].getInItemFormat();
                }
            }
        }

        /// <summary>
        /// Makes the selected signed-in account the one the manage tab works with, and opens it.
        /// </summary>
        private void useSessionToolStripButton_Click(object sender, EventArgs e)
        {
            // Status 2 is required, so a failed, waiting, running or stopped account cannot be
            // handed to the manage tab.
            if (list1Index == -1 || accountInstanceList[list1Index].Status != 2)
            {
                MessageBox.Show("请先选择已登入的账号", "错误", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            currentAccountInstance = accountInstanceList[list1Index];
            // The bar is set from the stored values now; later space reports for this account
            // update it through ReportAccountSpace.
            setSpaceInfo(currentAccountInstance.UsedSize, currentAccountInstance.TotalSize);
            tabControl1.SelectTab(tabPage4);
            refreshMainPage();
        }

        /// <summary>
        /// Writes AccountData/Account elements (UserAccount, UserPassword, Description) in list
        /// order.
        /// </summary>
        private void saveAccountData()
        {
            // The flag stays raised until the finally block, even when the write throws.
            savingAccountData = true;
            statusLabel.Text = "储存账号资料中....";

            XmlDocument accountXml = new XmlDocument();
            // Only the three text fields are written; status, session, space and events live only
            // in memory.
            accountXml.LoadXml(@"<?xml version=""1.0"" encoding=""UTF-8""?><AccountData></AccountData>");
            foreach (accountInstance account in accountInstanceList)
            {
                XmlElement _account = accountXml.CreateElement("Account");
                XmlElement _userAccount = accountXml.CreateElement("UserAccount");
                XmlElement _userPassword = accountXml.CreateElement("UserPassword");
                // The element order and names must match what loadAccountData reads back.
                XmlElement _description = accountXml.CreateElement("Description");
                _userAccount.InnerText = account.UserAccount;
                _userPassword.InnerText = account.UserPassword;
                _description.InnerText = account.Description;
                _account.AppendChild(_userAccount);
                _account.AppendChild(_userPassword);
                _account.AppendChild(_description);
                accountXml.DocumentElement.AppendChild(_account);
            }
            FileStream fs = null;
            try
            {
                // FileMode.Create truncates an existing file, so the whole document is rewritten
                // each time. An exception from opening or saving still runs the finally block and
                // then reaches the caller.
                fs = new FileStream(accountDataPath, FileMode.Create);
                accountXml.Save(fs);
            }
            finally
            {
                if (fs != null)
                {
                    fs.Close();
                }

                statusLabel.Text = "";
                savingAccountData = false;
            }
        }

        private void loadAccountData()
        {
            XmlDocument accountXml = new XmlDocument();
            // With no resolver set, the loader fetches no external DTDs or entities named in the
            // file.
            accountXml.XmlResolver = null;
            accountXml.Load(accountDataPath);
            // An Account element that lacks any of the three children makes SelectSingleNode
            // return null, and reading InnerText then throws, so the load stops at that account.
            foreach (XmlNode _xmlNode in accountXml.SelectNodes("AccountData/Account"))
            {
                // Loaded accounts get fresh IDs from the counter in file order, and each starts
                // with the status that the constructor gives it.
                accountInstance account = new accountInstance(accountInstanceListCounter,
                    _xmlNode.SelectSingleNode("UserAccount").InnerText,
                    _xmlNode.SelectSingleNode("UserPassword").InnerText,
                    _xmlNode.SelectSingleNode("Description").InnerText);
                accountInstanceListCounter++;
                accountInstanceList.Add(account);
                accountInstanceItem.Add(account.getInItemFormat());
            }
            // The view size is set once after the loop, to the full count including accounts
            // already in the list.
            myListView1.VirtualListSize = accountInstanceList.Count;
        }
    }
}
