/*
 * Stand-in for the old DockPanel Suite API (namespace WeifenLuo.WinFormsUI, versions 1.x/2.x), which no
 * registry serves: NuGet holds only 3.1.1, under another namespace, whose DockPanel shows nothing without a
 * theme. It holds only the members that 001_NovelReader and 002_SkyDriveManager call.
 * Documents shown in a DockPanel of an MDI container form become MDI children of that form (so the form's
 * MdiChildren finds them); the form's MdiClient is laid over the panel's document area, under a strip with
 * one tab per document. Contents shown with DockState.DockRight sit in a tabbed area at the panel's right.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace WeifenLuo.WinFormsUI
{
    /// <summary>
    /// Imitates the docking panel with plain WinForms controls: showing a DockContent in a
    /// DockPanel adds it to the panel's list and gives it a tab, either as a borderless child
    /// filling a page in a right-hand tab area or as a document tab. When the panel's form is an
    /// MDI container, a document becomes an MDI child of that form, and PlaceMdiClient lays the
    /// form's MdiClient over the document area. Tab selection activates the child and activation
    /// selects the tab, with the selecting flag breaking the loop; closing or retitling a content
    /// updates its tabs.
    /// </summary>
    [Flags]
    public enum DockAreas { Float = 1, DockRight = 4, Document = 32 }

    public enum DockState { Unknown, Float, Document, DockRight }

    public interface IDockContent { }

    public class DockContent : Form, IDockContent
    {
        private string tabText;
        private DockState dockState = DockState.Unknown;

        public DockContent() { DockableAreas = DockAreas.Float | DockAreas.Document | DockAreas.DockRight; }

        public event EventHandler DockStateChanged;

        public string TabText
        {
            get { return string.IsNullOrEmpty(tabText) ? Text : tabText; }
            set { tabText = value; if (DockPanel != null) DockPanel.Relabel(this); }
        }

        public DockAreas DockableAreas { get; set; }
        public ContextMenuStrip TabPageContextMenuStrip { get; set; }
        public DockPanel DockPanel { get; private set; }
        public DockState DockState { get { return dockState; } }
        public bool IsFloat { get { return dockState == DockState.Float; } }

        public void Show(DockPanel dockPanel) { Show(dockPanel, DockState.Document); }

        public void Show(DockPanel dockPanel, DockState state)
        {
            if (DockPanel != null && DockPanel != dockPanel) DockPanel.Remove(this);
            DockPanel = dockPanel;
            dockPanel.Add(this, state);
            if (dockState != state)
            {
                dockState = state;
                OnDockStateChanged(EventArgs.Empty);
            }
        }

        protected virtual void OnDockStateChanged(EventArgs e) { DockStateChanged?.Invoke(this, e); }

        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (DockPanel != null && string.IsNullOrEmpty(tabText)) DockPanel.Relabel(this);
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            if (DockPanel != null) DockPanel.Remove(this);
            base.OnFormClosed(e);
        }
    }

    public class DockPanel : Panel
    {
        private readonly List<IDockContent> contents = new List<IDockContent>();
        private readonly TabControl documentTabs = new TabControl { Dock = DockStyle.Top, Height = 28 };
        private readonly TabControl rightTabs = new TabControl { Dock = DockStyle.Fill };
        private readonly Panel rightArea = new Panel { Dock = DockStyle.Right, Width = 300, Visible = false };
        private readonly Splitter rightSplitter = new Splitter { Dock = DockStyle.Right, Visible = false };
        private readonly Panel documentArea = new Panel { Dock = DockStyle.Fill };
        private bool selecting;

        public DockPanel()
        {
            rightArea.Controls.Add(rightTabs);
            Controls.Add(documentArea);
            Controls.Add(rightSplitter);
            Controls.Add(rightArea);
            Controls.Add(documentTabs);
            documentTabs.Visible = false;
            documentTabs.SelectedIndexChanged += (s, e) => { if (!selecting && documentTabs.SelectedTab != null) ((Form)documentTabs.SelectedTab.Tag).Activate(); };
            documentTabs.MouseUp += DocumentTabs_MouseUp;
            documentArea.SizeChanged += (s, e) => PlaceMdiClient();
            documentArea.LocationChanged += (s, e) => PlaceMdiClient();
            SizeChanged += (s, e) => PlaceMdiClient();
            LocationChanged += (s, e) => PlaceMdiClient();
        }

        /// <summary>
        /// Only stored here and never read, where DockPanel Suite uses it to show that content's
        /// auto-hide window.
        /// </summary>
        public IDockContent ActiveAutoHideContent { get; set; }
        /// <summary>
        /// Only stored here: tabs never show an icon.
        /// </summary>
        public bool ShowDocumentIcon { get; set; }
        public IList<IDockContent> Contents { get { return contents.AsReadOnly(); } }

        private Form HostForm { get { Form f = FindForm(); return f != null && f.IsMdiContainer ? f : null; } }

        private MdiClient HostMdiClient { get { Form f = HostForm; return f == null ? null : f.Controls.OfType<MdiClient>().FirstOrDefault(); } }

        internal void Add(DockContent content, DockState state)
        {
            if (!contents.Contains(content)) contents.Add(content);
            // Every state but DockRight, Float included, becomes a document tab here, while
            // DockPanel Suite puts a floating content in a window of its own.
            if (state == DockState.DockRight)
            {
                TabPage page = PageOf(rightTabs, content) ?? new TabPage(content.TabText) { Tag = content };
                if (page.Parent == null) rightTabs.TabPages.Add(page);
                content.TopLevel = false;
                content.FormBorderStyle = FormBorderStyle.None;
                content.Dock = DockStyle.Fill;
                page.Controls.Add(content);
                rightArea.Visible = rightSplitter.Visible = true;
                rightTabs.SelectedTab = page;
                content.Show();
                return;
            }
            Form host = HostForm;
            if (host != null && content.MdiParent == null)
            {
                content.FormBorderStyle = FormBorderStyle.None;
                content.MdiParent = host;
                content.Dock = DockStyle.Fill;
                content.Activated += (s, e) => SelectTab(content);
                // Under Mono, Activate on a child that is already the host's active control raises only the host's MdiChildActivate
                host.MdiChildActivate -= Host_MdiChildActivate;
                host.MdiChildActivate += Host_MdiChildActivate;
            }
            if (PageOf(documentTabs, content) == null)
                documentTabs.TabPages.Add(new TabPage(content.TabText) { Tag = content });
            documentTabs.Visible = true;
            PlaceMdiClient();
            content.Show();
            content.BringToFront();
            SelectTab(content);
        }

        internal void Remove(DockContent content)
        {
            contents.Remove(content);
            foreach (TabControl tabs in new[] { documentTabs, rightTabs })
            {
                TabPage page = PageOf(tabs, content);
                if (page != null) tabs.TabPages.Remove(page);
            }
            documentTabs.Visible = documentTabs.TabCount > 0;
            rightArea.Visible = rightSplitter.Visible = rightTabs.TabCount > 0;
        }

        internal void Relabel(DockContent content)
        {
            foreach (TabControl tabs in new[] { documentTabs, rightTabs })
            {
                TabPage page = PageOf(tabs, content);
                if (page != null) page.Text = content.TabText;
            }
        }

        private static TabPage PageOf(TabControl tabs, DockContent content)
        {
            return tabs.TabPages.Cast<TabPage>().FirstOrDefault(p => p.Tag == content);
        }

        private void Host_MdiChildActivate(object sender, EventArgs e)
        {
            DockContent content = ((Form)sender).ActiveMdiChild as DockContent;
            if (content != null) SelectTab(content);
        }

        private void SelectTab(DockContent content)
        {
            TabPage page = PageOf(documentTabs, content);
            if (page == null || documentTabs.SelectedTab == page) return;
            selecting = true;
            documentTabs.SelectedTab = page;
            selecting = false;
        }

        private void DocumentTabs_MouseUp(object sender, MouseEventArgs e)
        {
            if (e.Button != MouseButtons.Right) return;
            for (int i = 0; i < documentTabs.TabCount; i++)
            {
                if (!documentTabs.GetTabRect(i).Contains(e.Location)) continue;
                DockContent content = (DockContent)documentTabs.TabPages[i].Tag;
                content.Activate();
                if (content.TabPageContextMenuStrip != null) content.TabPageContextMenuStrip.Show(documentTabs, e.Location);
            }
        }

        /// <summary>Lays the host form's MDI client over the document area, so the documents show inside the panel.</summary>
        private void PlaceMdiClient()
        {
            MdiClient client = HostMdiClient;
            if (client == null || !IsHandleCreated && !client.IsHandleCreated && Parent == null) return;
            Form host = HostForm;
            Rectangle area = host.RectangleToClient(documentArea.RectangleToScreen(documentArea.ClientRectangle));
            client.Dock = DockStyle.None;
            client.Bounds = area;
            client.BringToFront();
        }
    }
}
