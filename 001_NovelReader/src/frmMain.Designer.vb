<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.DownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.DockPanel = New WeifenLuo.WinFormsUI.DockPanel()
        Me.MtSplitter1 = New MT.WindowsUI.MTSplitter()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.退出程序ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.imageListMain = New System.Windows.Forms.ImageList(Me.components)
        Me.trayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New BSE.Windows.Forms.Panel()
        Me.XPanderPanelList2 = New BSE.Windows.Forms.XPanderPanelList()
        Me.XPanderPanel2 = New BSE.Windows.Forms.XPanderPanel()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.MtSplitter2 = New MT.WindowsUI.MTSplitter()
        Me.XPanderPanelList1 = New BSE.Windows.Forms.XPanderPanelList()
        Me.XPanderPanel1 = New BSE.Windows.Forms.XPanderPanel()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.Splitter1 = New BSE.Windows.Forms.Splitter()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YasuoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VesionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitTooItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.用户专版定制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.HomeButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OpenTxtButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.MusicSearchButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TxtNovelDown = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SkyDriveButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImageButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.WorkToolButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpGoButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.HideButton = New System.Windows.Forms.ToolStripButton()
        Me.MyCollect2 = New NovelReader.myCollect()
        Me.MyCollect1 = New NovelReader.myCollect()
        Me.AutoUpdate1 = New NovelReader.AutoUpdate(Me.components)
        Me.StatusStrip.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.XPanderPanelList2.SuspendLayout()
        Me.XPanderPanel2.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.XPanderPanelList1.SuspendLayout()
        Me.XPanderPanel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel5, Me.ToolStripStatusLabel, Me.ToolStripStatusLabel3, Me.ToolStripDropDownButton1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 523)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.StatusStrip.Size = New System.Drawing.Size(1028, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Tag = "1"
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.Image = CType(resources.GetObject("ToolStripStatusLabel5.Image"), System.Drawing.Image)
        Me.ToolStripStatusLabel5.IsLink = True
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(117, 17)
        Me.ToolStripStatusLabel5.Tag = My.Resources.Resources.Sort
        Me.ToolStripStatusLabel5.Text = "访问书香阅读站"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(750, 17)
        Me.ToolStripStatusLabel.Spring = True
        Me.ToolStripStatusLabel.Tag = "33E914E6AA4D5ABB84EE87BD0F87EEA2"
        Me.ToolStripStatusLabel.Text = "更多精彩小说和图书请访问书香阅读站：www.novelsite.example(点击此处直接访问网站）"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.ForeColor = System.Drawing.Color.Red
        Me.ToolStripStatusLabel3.Image = CType(resources.GetObject("ToolStripStatusLabel3.Image"), System.Drawing.Image)
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(57, 17)
        Me.ToolStripStatusLabel3.Text = "V3.0.0"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.ToolStripMenuItem3, Me.ToolStripMenuItem2, Me.ToolStripSeparator7, Me.DownToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(58, 20)
        Me.ToolStripDropDownButton1.Text = "升级"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItem4.Tag = "1"
        Me.ToolStripMenuItem4.Text = "不提醒不升级"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItem3.Tag = "0"
        Me.ToolStripMenuItem3.Text = "只提醒有新版"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Checked = True
        Me.ToolStripMenuItem2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(166, 22)
        Me.ToolStripMenuItem2.Tag = " "
        Me.ToolStripMenuItem2.Text = "自动下载新版升级"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(163, 6)
        Me.ToolStripSeparator7.Tag = "11"
        '
        'DownToolStripMenuItem
        '
        Me.DownToolStripMenuItem.Image = CType(resources.GetObject("DownToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DownToolStripMenuItem.Name = "DownToolStripMenuItem"
        Me.DownToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.DownToolStripMenuItem.Tag = "12"
        Me.DownToolStripMenuItem.Text = "手动升级"
        '
        'DockPanel
        '
        Me.DockPanel.ActiveAutoHideContent = Nothing
        Me.DockPanel.BackColor = System.Drawing.SystemColors.Control
        Me.DockPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DockPanel.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.DockPanel.Location = New System.Drawing.Point(4, 0)
        Me.DockPanel.Name = "DockPanel"
        Me.DockPanel.ShowDocumentIcon = True
        Me.DockPanel.Size = New System.Drawing.Size(1024, 523)
        Me.DockPanel.TabIndex = 23
        '
        'MtSplitter1
        '
        Me.MtSplitter1.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.MtSplitter1.Location = New System.Drawing.Point(0, 0)
        Me.MtSplitter1.Name = "MtSplitter1"
        Me.MtSplitter1.Size = New System.Drawing.Size(4, 523)
        Me.MtSplitter1.SplitterBorderColor = System.Drawing.Color.Transparent
        Me.MtSplitter1.SplitterDarkColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MtSplitter1.SplitterLightColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.MtSplitter1.SplitterPaintAngle = 90.0!
        Me.MtSplitter1.SplitterPointCount = 3
        Me.MtSplitter1.TabIndex = 22
        Me.MtSplitter1.TabStop = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.退出程序ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(119, 26)
        '
        '退出程序ToolStripMenuItem
        '
        Me.退出程序ToolStripMenuItem.Name = "退出程序ToolStripMenuItem"
        Me.退出程序ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.退出程序ToolStripMenuItem.Text = "退出程序"
        '
        'imageListMain
        '
        Me.imageListMain.ImageStream = CType(resources.GetObject("imageListMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageListMain.TransparentColor = System.Drawing.Color.Transparent
        Me.imageListMain.Images.SetKeyName(0, "01087.ico")
        Me.imageListMain.Images.SetKeyName(1, "mailbox.png")
        Me.imageListMain.Images.SetKeyName(2, "drafts.png")
        Me.imageListMain.Images.SetKeyName(3, "basket.png")
        Me.imageListMain.Images.SetKeyName(4, "sentitems.png")
        Me.imageListMain.Images.SetKeyName(5, "junk.png")
        Me.imageListMain.Images.SetKeyName(6, "inbox.png")
        Me.imageListMain.Images.SetKeyName(7, "outbox.png")
        '
        'trayIcon
        '
        Me.trayIcon.BalloonTipText = "txt电子书免费下载"
        Me.trayIcon.ContextMenuStrip = Me.ContextMenuStrip1
        Me.trayIcon.Icon = CType(resources.GetObject("trayIcon.Icon"), System.Drawing.Icon)
        Me.trayIcon.Text = "txt电子书免费下载"
        Me.trayIcon.Visible = True
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 30000
        '
        'Timer2
        '
        Me.Timer2.Interval = 6000
        '
        'Panel2
        '
        Me.Panel2.AssociatedSplitter = Nothing
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.CaptionFont = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Panel2.CaptionHeight = 27
        Me.Panel2.Controls.Add(Me.XPanderPanelList2)
        Me.Panel2.Controls.Add(Me.MtSplitter2)
        Me.Panel2.Controls.Add(Me.XPanderPanelList1)
        Me.Panel2.Controls.Add(Me.Splitter1)
        Me.Panel2.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.Panel2.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.Panel2.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.Panel2.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Panel2.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.Panel2.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Panel2.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel2.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.Panel2.CustomColors.CollapsedCaptionText = System.Drawing.SystemColors.ControlText
        Me.Panel2.CustomColors.ContentGradientBegin = System.Drawing.SystemColors.ButtonFace
        Me.Panel2.CustomColors.ContentGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Panel2.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel2.Image = Nothing
        Me.Panel2.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.Panel2.Location = New System.Drawing.Point(4, 0)
        Me.Panel2.MinimumSize = New System.Drawing.Size(27, 27)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.Panel2.ShowExpandIcon = True
        Me.Panel2.ShowTransparentBackground = False
        Me.Panel2.ShowXPanderPanelProfessionalStyle = True
        Me.Panel2.Size = New System.Drawing.Size(200, 523)
        Me.Panel2.TabIndex = 29
        Me.Panel2.Text = "令狐冲 积分：1099"
        Me.Panel2.ToolTipTextCloseIcon = "close panel1"
        Me.Panel2.ToolTipTextExpandIconPanelCollapsed = "maximize panel1"
        Me.Panel2.ToolTipTextExpandIconPanelExpanded = "minimize panel1"
        '
        'XPanderPanelList2
        '
        Me.XPanderPanelList2.CaptionStyle = BSE.Windows.Forms.CaptionStyle.Flat
        Me.XPanderPanelList2.Controls.Add(Me.XPanderPanel2)
        Me.XPanderPanelList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XPanderPanelList2.GradientBackground = System.Drawing.Color.Empty
        Me.XPanderPanelList2.Location = New System.Drawing.Point(0, 358)
        Me.XPanderPanelList2.Name = "XPanderPanelList2"
        Me.XPanderPanelList2.PanelColors = Nothing
        Me.XPanderPanelList2.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanelList2.Size = New System.Drawing.Size(200, 164)
        Me.XPanderPanelList2.TabIndex = 7
        Me.XPanderPanelList2.Text = "XPanderPanelList2"
        '
        'XPanderPanel2
        '
        Me.XPanderPanel2.CaptionFont = New System.Drawing.Font("微软雅黑", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.XPanderPanel2.CaptionHeight = 22
        Me.XPanderPanel2.Controls.Add(Me.MyCollect2)
        Me.XPanderPanel2.Controls.Add(Me.ToolStrip2)
        Me.XPanderPanel2.CustomColors.BackColor = System.Drawing.SystemColors.Control
        Me.XPanderPanel2.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.XPanderPanel2.CustomColors.CaptionCheckedGradientBegin = System.Drawing.Color.Empty
        Me.XPanderPanel2.CustomColors.CaptionCheckedGradientEnd = System.Drawing.Color.Empty
        Me.XPanderPanel2.CustomColors.CaptionCheckedGradientMiddle = System.Drawing.Color.Empty
        Me.XPanderPanel2.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel2.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel2.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanel2.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.XPanderPanel2.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanel2.CustomColors.CaptionPressedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel2.CustomColors.CaptionPressedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel2.CustomColors.CaptionPressedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel2.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel2.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel2.CustomColors.CaptionSelectedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel2.CustomColors.CaptionSelectedText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel2.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel2.CustomColors.FlatCaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanel2.CustomColors.FlatCaptionGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanel2.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.XPanderPanel2.Expand = True
        Me.XPanderPanel2.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.XPanderPanel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel2.Image = Nothing
        Me.XPanderPanel2.Name = "XPanderPanel2"
        Me.XPanderPanel2.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanel2.Size = New System.Drawing.Size(200, 164)
        Me.XPanderPanel2.TabIndex = 0
        Me.XPanderPanel2.Text = "最近阅读（点击图标加入我的书签）"
        Me.XPanderPanel2.ToolTipTextCloseIcon = Nothing
        Me.XPanderPanel2.ToolTipTextExpandIconPanelCollapsed = Nothing
        Me.XPanderPanel2.ToolTipTextExpandIconPanelExpanded = Nothing
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton6})
        Me.ToolStrip2.Location = New System.Drawing.Point(1, 45)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(198, 25)
        Me.ToolStrip2.TabIndex = 0
        Me.ToolStrip2.Text = "ToolStrip2"
        Me.ToolStrip2.Visible = False
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton6.Text = "ToolStripButton1"
        '
        'MtSplitter2
        '
        Me.MtSplitter2.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.MtSplitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.MtSplitter2.Location = New System.Drawing.Point(0, 354)
        Me.MtSplitter2.Name = "MtSplitter2"
        Me.MtSplitter2.Size = New System.Drawing.Size(200, 4)
        Me.MtSplitter2.SplitterBorderColor = System.Drawing.Color.Transparent
        Me.MtSplitter2.SplitterDarkColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(143, Byte), Integer))
        Me.MtSplitter2.SplitterLightColor = System.Drawing.Color.White
        Me.MtSplitter2.SplitterPaintAngle = 90.0!
        Me.MtSplitter2.SplitterPointCount = 0
        Me.MtSplitter2.TabIndex = 6
        Me.MtSplitter2.TabStop = False
        '
        'XPanderPanelList1
        '
        Me.XPanderPanelList1.CaptionStyle = BSE.Windows.Forms.CaptionStyle.Normal
        Me.XPanderPanelList1.Controls.Add(Me.XPanderPanel1)
        Me.XPanderPanelList1.Dock = System.Windows.Forms.DockStyle.Top
        Me.XPanderPanelList1.GradientBackground = System.Drawing.Color.Empty
        Me.XPanderPanelList1.Location = New System.Drawing.Point(0, 31)
        Me.XPanderPanelList1.Name = "XPanderPanelList1"
        Me.XPanderPanelList1.PanelColors = Nothing
        Me.XPanderPanelList1.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanelList1.Size = New System.Drawing.Size(200, 323)
        Me.XPanderPanelList1.TabIndex = 5
        Me.XPanderPanelList1.Text = "XPanderPanelList1"
        '
        'XPanderPanel1
        '
        Me.XPanderPanel1.CaptionFont = New System.Drawing.Font("微软雅黑", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.XPanderPanel1.CaptionHeight = 22
        Me.XPanderPanel1.Controls.Add(Me.MyCollect1)
        Me.XPanderPanel1.Controls.Add(Me.ToolStrip1)
        Me.XPanderPanel1.CustomColors.BackColor = System.Drawing.SystemColors.Control
        Me.XPanderPanel1.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.XPanderPanel1.CustomColors.CaptionCheckedGradientBegin = System.Drawing.Color.Empty
        Me.XPanderPanel1.CustomColors.CaptionCheckedGradientEnd = System.Drawing.Color.Empty
        Me.XPanderPanel1.CustomColors.CaptionCheckedGradientMiddle = System.Drawing.Color.Empty
        Me.XPanderPanel1.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel1.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel1.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanel1.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.XPanderPanel1.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanel1.CustomColors.CaptionPressedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel1.CustomColors.CaptionPressedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel1.CustomColors.CaptionPressedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel1.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel1.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel1.CustomColors.CaptionSelectedGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.XPanderPanel1.CustomColors.CaptionSelectedText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel1.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel1.CustomColors.FlatCaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.XPanderPanel1.CustomColors.FlatCaptionGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.XPanderPanel1.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.XPanderPanel1.Expand = True
        Me.XPanderPanel1.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.XPanderPanel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.XPanderPanel1.Image = Nothing
        Me.XPanderPanel1.Name = "XPanderPanel1"
        Me.XPanderPanel1.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.XPanderPanel1.Size = New System.Drawing.Size(200, 323)
        Me.XPanderPanel1.TabIndex = 0
        Me.XPanderPanel1.Text = "我的书签  "
        Me.XPanderPanel1.ToolTipTextCloseIcon = Nothing
        Me.XPanderPanel1.ToolTipTextExpandIconPanelCollapsed = Nothing
        Me.XPanderPanel1.ToolTipTextExpandIconPanelExpanded = Nothing
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(1, 225)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(198, 25)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Transparent
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 28)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(200, 3)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Controls.Add(Me.MenuStrip)
        Me.Panel1.Controls.Add(Me.ToolStrip)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(204, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(824, 28)
        Me.Panel1.TabIndex = 32
        '
        'MenuStrip
        '
        Me.MenuStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolsMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(739, 1)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(185, 24)
        Me.MenuStrip.TabIndex = 22
        Me.MenuStrip.Text = "MenuStrip"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem, Me.YasuoToolStripMenuItem, Me.SaveToolStripMenuItem, Me.VesionToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(59, 20)
        Me.ToolsMenu.Text = "设置(&O)"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.OptionsToolStripMenuItem.Text = "老板键设置"
        '
        'YasuoToolStripMenuItem
        '
        Me.YasuoToolStripMenuItem.Name = "YasuoToolStripMenuItem"
        Me.YasuoToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.YasuoToolStripMenuItem.Text = "数据库压缩"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SaveToolStripMenuItem.Text = "备份数据库"
        '
        'VesionToolStripMenuItem
        '
        Me.VesionToolStripMenuItem.Name = "VesionToolStripMenuItem"
        Me.VesionToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.VesionToolStripMenuItem.Text = "版本控制"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitTooItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(59, 20)
        Me.WindowsMenu.Text = "窗口(&W)"
        '
        'ExitTooItem
        '
        Me.ExitTooItem.Name = "ExitTooItem"
        Me.ExitTooItem.Size = New System.Drawing.Size(94, 22)
        Me.ExitTooItem.Text = "退出"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.IndexToolStripMenuItem, Me.SearchToolStripMenuItem, Me.ToolStripSeparator8, Me.用户专版定制ToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(59, 20)
        Me.HelpMenu.Text = "帮助(&H)"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Image = CType(resources.GetObject("IndexToolStripMenuItem.Image"), System.Drawing.Image)
        Me.IndexToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.IndexToolStripMenuItem.Text = "官方博客"
        '
        'SearchToolStripMenuItem
        '
        Me.SearchToolStripMenuItem.Image = CType(resources.GetObject("SearchToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SearchToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SearchToolStripMenuItem.Name = "SearchToolStripMenuItem"
        Me.SearchToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.SearchToolStripMenuItem.Text = "官方网站"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(139, 6)
        '
        '用户专版定制ToolStripMenuItem
        '
        Me.用户专版定制ToolStripMenuItem.Name = "用户专版定制ToolStripMenuItem"
        Me.用户专版定制ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.用户专版定制ToolStripMenuItem.Text = "用户专版定制"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.AboutToolStripMenuItem.Text = "关于"
        '
        'ToolStrip
        '
        Me.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HomeButton, Me.ToolStripSeparator1, Me.OpenTxtButton, Me.ToolStripSeparator14, Me.MusicSearchButton, Me.ToolStripSeparator3, Me.TxtNovelDown, Me.ToolStripSeparator4, Me.SkyDriveButton, Me.ToolStripSeparator6, Me.ImageButton, Me.ToolStripSeparator9, Me.WorkToolButton, Me.ToolStripSeparator12, Me.HelpGoButton, Me.ToolStripSeparator13, Me.HideButton})
        Me.ToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(727, 25)
        Me.ToolStrip.TabIndex = 21
        Me.ToolStrip.Text = "ToolStrip"
        '
        'HomeButton
        '
        Me.HomeButton.Image = CType(resources.GetObject("HomeButton.Image"), System.Drawing.Image)
        Me.HomeButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HomeButton.Name = "HomeButton"
        Me.HomeButton.Size = New System.Drawing.Size(61, 22)
        Me.HomeButton.Text = " 首页 "
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'OpenTxtButton
        '
        Me.OpenTxtButton.Image = CType(resources.GetObject("OpenTxtButton.Image"), System.Drawing.Image)
        Me.OpenTxtButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenTxtButton.Name = "OpenTxtButton"
        Me.OpenTxtButton.Size = New System.Drawing.Size(79, 22)
        Me.OpenTxtButton.Text = " 打开文件"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 25)
        '
        'MusicSearchButton
        '
        Me.MusicSearchButton.Image = CType(resources.GetObject("MusicSearchButton.Image"), System.Drawing.Image)
        Me.MusicSearchButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MusicSearchButton.Name = "MusicSearchButton"
        Me.MusicSearchButton.Size = New System.Drawing.Size(85, 22)
        Me.MusicSearchButton.Text = " 音乐搜索 "
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'TxtNovelDown
        '
        Me.TxtNovelDown.Image = CType(resources.GetObject("TxtNovelDown.Image"), System.Drawing.Image)
        Me.TxtNovelDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TxtNovelDown.Name = "TxtNovelDown"
        Me.TxtNovelDown.Size = New System.Drawing.Size(85, 22)
        Me.TxtNovelDown.Text = " 小说下载 "
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'SkyDriveButton
        '
        Me.SkyDriveButton.Image = CType(resources.GetObject("SkyDriveButton.Image"), System.Drawing.Image)
        Me.SkyDriveButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SkyDriveButton.Name = "SkyDriveButton"
        Me.SkyDriveButton.Size = New System.Drawing.Size(73, 22)
        Me.SkyDriveButton.Text = "网络硬盘"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'ImageButton
        '
        Me.ImageButton.Image = CType(resources.GetObject("ImageButton.Image"), System.Drawing.Image)
        Me.ImageButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImageButton.Name = "ImageButton"
        Me.ImageButton.Size = New System.Drawing.Size(73, 22)
        Me.ImageButton.Text = "时事新闻"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 25)
        '
        'WorkToolButton
        '
        Me.WorkToolButton.Image = CType(resources.GetObject("WorkToolButton.Image"), System.Drawing.Image)
        Me.WorkToolButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.WorkToolButton.Name = "WorkToolButton"
        Me.WorkToolButton.Size = New System.Drawing.Size(85, 22)
        Me.WorkToolButton.Text = " 工作日志 "
        Me.WorkToolButton.ToolTipText = " 写作日志 "
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'HelpGoButton
        '
        Me.HelpGoButton.Image = My.Resources.Resources.config_date
        Me.HelpGoButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.HelpGoButton.Name = "HelpGoButton"
        Me.HelpGoButton.Size = New System.Drawing.Size(73, 22)
        Me.HelpGoButton.Text = "日常记帐"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'HideButton
        '
        Me.HideButton.Image = CType(resources.GetObject("HideButton.Image"), System.Drawing.Image)
        Me.HideButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HideButton.Name = "HideButton"
        Me.HideButton.Size = New System.Drawing.Size(55, 22)
        Me.HideButton.Text = " 隐藏"
        Me.HideButton.ToolTipText = "快捷键初始默认为：Ctrl + Alt + G"
        '
        'MyCollect2
        '
        Me.MyCollect2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyCollect2.Location = New System.Drawing.Point(1, 22)
        Me.MyCollect2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyCollect2.Name = "MyCollect2"
        Me.MyCollect2.Query = My.Resources.Resources.Sort
        Me.MyCollect2.Size = New System.Drawing.Size(198, 142)
        Me.MyCollect2.TabIndex = 1
        '
        'MyCollect1
        '
        Me.MyCollect1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyCollect1.Location = New System.Drawing.Point(1, 22)
        Me.MyCollect1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyCollect1.Name = "MyCollect1"
        Me.MyCollect1.Query = My.Resources.Resources.Sort
        Me.MyCollect1.Size = New System.Drawing.Size(198, 301)
        Me.MyCollect1.TabIndex = 1
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1028, 545)
        Me.Controls.Add(Me.DockPanel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.MtSplitter1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "frmMain"
        Me.Tag = "txt电子书免费下载软件 - 您的快乐就是我的幸福！      "
        Me.Text = "txt电子书免费下载软件 - 分享阅读的快乐"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.XPanderPanelList2.ResumeLayout(False)
        Me.XPanderPanel2.ResumeLayout(False)
        Me.XPanderPanel2.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.XPanderPanelList1.ResumeLayout(False)
        Me.XPanderPanel1.ResumeLayout(False)
        Me.XPanderPanel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents DockPanel As WeifenLuo.WinFormsUI.DockPanel
    Friend WithEvents MtSplitter1 As MT.WindowsUI.MTSplitter
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Public WithEvents imageListMain As System.Windows.Forms.ImageList
    Friend WithEvents trayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents AutoUpdate1 As NovelReader.AutoUpdate
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DownToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Private WithEvents Panel2 As BSE.Windows.Forms.Panel
    Private WithEvents XPanderPanelList2 As BSE.Windows.Forms.XPanderPanelList
    Private WithEvents XPanderPanel2 As BSE.Windows.Forms.XPanderPanel
    Friend WithEvents MyCollect2 As NovelReader.myCollect
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents MtSplitter2 As MT.WindowsUI.MTSplitter
    Private WithEvents XPanderPanelList1 As BSE.Windows.Forms.XPanderPanelList
    Private WithEvents XPanderPanel1 As BSE.Windows.Forms.XPanderPanel
    Friend WithEvents MyCollect1 As NovelReader.myCollect
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Splitter1 As BSE.Windows.Forms.Splitter
    Friend WithEvents 退出程序ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents YasuoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VesionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitTooItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 用户专版定制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents HomeButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenTxtButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MusicSearchButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TxtNovelDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SkyDriveButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents WorkToolButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpGoButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HideButton As System.Windows.Forms.ToolStripButton
End Class
