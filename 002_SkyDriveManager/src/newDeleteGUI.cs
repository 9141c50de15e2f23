/*
 * Dialog for new delete jobs, one per "account|url|filename" line. Only what mainGUI calls is here
 * so far; the dialog itself comes with the queues (issue 8). Until then it returns no jobs.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace SkyDriveManager
{
    public partial class newDeleteGUI : Form
    {
        public List<deleteInstance> getDeleteInstanceList() { return new List<deleteInstance>(); }
    }
}
