/*
 * The delete queue's worker: deletes one queued file of a signed-in account on a background thread
 * and ends with OnDeleteCompleted. Only what mainGUI calls is here so far; the deletion itself
 * comes with the queues (issue 8). Until then every job ends at once, unsuccessful.
 */
using System;
using System.Windows.Forms;

namespace SkyDriveManager
{
    class SkyDriveDeleteWorker : baseHttpAbstract
    {
        public SkyDriveDeleteWorker(ContainerControl _sender, Delegate _deleteMessage, Delegate _deleteCompleted,
            Delegate _reportAccountSpace, Delegate _returnCookieSession, deleteInstance _deleteInstance, accountInstance _accountInstance)
        {
            sender = _sender;
            reportDeleteMessage = _deleteMessage;
            deleteCompleted = _deleteCompleted;
            reportAccountSpace = _reportAccountSpace;
            returnCookieSession = _returnCookieSession;
            mDeleteInstance = _deleteInstance;
            mAccountInstance = _accountInstance;
        }

        public override void OnReportMessage(int messageType, string message)
        {
            sender.BeginInvoke(reportDeleteMessage, new object[] { mDeleteInstance.InstanceID, messageType, message });
        }

        public override void DataUpdate(int updateType, string updateString)
        {
        }

        /// <summary>
        /// 删除
        /// </summary>
        public void delete()
        {
            OnDeleteCompleted(false);
        }
    }
}
