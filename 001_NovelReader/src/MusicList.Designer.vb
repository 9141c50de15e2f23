<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MusicList
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle4 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MusicList))
        Me.Panel1 = New BSE.Windows.Forms.Panel()
        Me.splitterPanel5 = New BSE.Windows.Forms.Splitter()
        Me.DVMusic = New System.Windows.Forms.DataGridView()
        Me.ColumnCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColumnName = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.ColumnSinger = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.ColumnMusic = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.ColumnLision = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.ColumnContent = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.ColumnSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnFormat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.UpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.DataGridViewImageColumn1 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ColumnSpeed = New System.Windows.Forms.DataGridViewImageColumn()
        Me.BaiduMusic1 = New NovelReader.BaiduMusic()
        Me.Panel1.SuspendLayout()
        CType(Me.DVMusic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AssociatedSplitter = Nothing
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.CaptionFont = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Panel1.CaptionHeight = 18
        Me.Panel1.Controls.Add(Me.BaiduMusic1)
        Me.Panel1.CustomColors.BorderColor = System.Drawing.Color.FromArgb(CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(184, Byte), Integer))
        Me.Panel1.CustomColors.CaptionCloseIcon = System.Drawing.SystemColors.ControlText
        Me.Panel1.CustomColors.CaptionExpandIcon = System.Drawing.SystemColors.ControlText
        Me.Panel1.CustomColors.CaptionGradientBegin = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Panel1.CustomColors.CaptionGradientEnd = System.Drawing.SystemColors.ButtonFace
        Me.Panel1.CustomColors.CaptionGradientMiddle = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Panel1.CustomColors.CaptionSelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.CustomColors.CaptionSelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(194, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.CustomColors.CaptionText = System.Drawing.SystemColors.ControlText
        Me.Panel1.CustomColors.CollapsedCaptionText = System.Drawing.SystemColors.ControlText
        Me.Panel1.CustomColors.ContentGradientBegin = System.Drawing.SystemColors.ButtonFace
        Me.Panel1.CustomColors.ContentGradientEnd = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.Panel1.CustomColors.InnerBorderColor = System.Drawing.SystemColors.Window
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel1.Image = Nothing
        Me.Panel1.LinearGradientMode = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.MinimumSize = New System.Drawing.Size(18, 18)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelStyle = BSE.Windows.Forms.PanelStyle.Office2007
        Me.Panel1.ShowExpandIcon = True
        Me.Panel1.Size = New System.Drawing.Size(244, 418)
        Me.Panel1.TabIndex = 0
        Me.Panel1.Text = "音乐推荐"
        Me.Panel1.ToolTipTextCloseIcon = Nothing
        Me.Panel1.ToolTipTextExpandIconPanelCollapsed = Nothing
        Me.Panel1.ToolTipTextExpandIconPanelExpanded = Nothing
        '
        'splitterPanel5
        '
        Me.splitterPanel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(141, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.splitterPanel5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.splitterPanel5.Location = New System.Drawing.Point(244, 0)
        Me.splitterPanel5.Name = "splitterPanel5"
        Me.splitterPanel5.Size = New System.Drawing.Size(3, 418)
        Me.splitterPanel5.TabIndex = 5
        Me.splitterPanel5.TabStop = False
        '
        'DVMusic
        '
        Me.DVMusic.AllowUserToAddRows = False
        Me.DVMusic.AllowUserToResizeColumns = False
        Me.DVMusic.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.DVMusic.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DVMusic.BackgroundColor = System.Drawing.Color.White
        Me.DVMusic.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DVMusic.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        Me.DVMusic.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("微软雅黑", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(143, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(98, Byte), Integer), CType(CType(148, Byte), Integer), CType(CType(204, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVMusic.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DVMusic.ColumnHeadersHeight = 21
        Me.DVMusic.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DVMusic.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnCheck, Me.ColumnName, Me.ColumnSinger, Me.ColumnMusic, Me.ColumnLision, Me.ColumnContent, Me.ColumnSize, Me.ColumnFormat, Me.ColumnSpeed})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(76, Byte), Integer), CType(CType(97, Byte), Integer), CType(CType(143, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVMusic.DefaultCellStyle = DataGridViewCellStyle5
        Me.DVMusic.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DVMusic.EnableHeadersVisualStyles = False
        Me.DVMusic.GridColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.DVMusic.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DVMusic.Location = New System.Drawing.Point(247, 0)
        Me.DVMusic.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DVMusic.MultiSelect = False
        Me.DVMusic.Name = "DVMusic"
        Me.DVMusic.ReadOnly = True
        Me.DVMusic.RowHeadersWidth = 60
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVMusic.RowsDefaultCellStyle = DataGridViewCellStyle6
        Me.DVMusic.RowTemplate.Height = 23
        Me.DVMusic.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DVMusic.Size = New System.Drawing.Size(479, 418)
        Me.DVMusic.StandardTab = True
        Me.DVMusic.TabIndex = 31
        '
        'ColumnCheck
        '
        Me.ColumnCheck.HeaderText = My.Resources.Sort
        Me.ColumnCheck.Name = "ColumnCheck"
        Me.ColumnCheck.ReadOnly = True
        Me.ColumnCheck.Visible = False
        '
        'ColumnName
        '
        DataGridViewCellStyle3.Font = New System.Drawing.Font("微软雅黑", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.ColumnName.DefaultCellStyle = DataGridViewCellStyle3
        Me.ColumnName.HeaderText = "歌曲名"
        Me.ColumnName.LinkColor = System.Drawing.Color.Blue
        Me.ColumnName.Name = "ColumnName"
        Me.ColumnName.ReadOnly = True
        Me.ColumnName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'ColumnSinger
        '
        Me.ColumnSinger.HeaderText = "歌手名"
        Me.ColumnSinger.LinkColor = System.Drawing.Color.ForestGreen
        Me.ColumnSinger.Name = "ColumnSinger"
        Me.ColumnSinger.ReadOnly = True
        '
        'ColumnMusic
        '
        Me.ColumnMusic.HeaderText = "专辑名"
        Me.ColumnMusic.LinkColor = System.Drawing.Color.ForestGreen
        Me.ColumnMusic.Name = "ColumnMusic"
        Me.ColumnMusic.ReadOnly = True
        '
        'ColumnLision
        '
        Me.ColumnLision.HeaderText = "添加"
        Me.ColumnLision.LinkColor = System.Drawing.Color.OrangeRed
        Me.ColumnLision.Name = "ColumnLision"
        Me.ColumnLision.ReadOnly = True
        '
        'ColumnContent
        '
        Me.ColumnContent.HeaderText = "歌词"
        Me.ColumnContent.Name = "ColumnContent"
        Me.ColumnContent.ReadOnly = True
        Me.ColumnContent.Visible = False
        '
        'ColumnSize
        '
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ColumnSize.DefaultCellStyle = DataGridViewCellStyle4
        Me.ColumnSize.HeaderText = "大小"
        Me.ColumnSize.Name = "ColumnSize"
        Me.ColumnSize.ReadOnly = True
        Me.ColumnSize.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnSize.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnFormat
        '
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ColumnFormat.DefaultCellStyle = DataGridViewCellStyle7
        Me.ColumnFormat.HeaderText = "格式"
        Me.ColumnFormat.Name = "ColumnFormat"
        Me.ColumnFormat.ReadOnly = True
        Me.ColumnFormat.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ColumnFormat.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(101, 26)
        '
        'UpdateToolStripMenuItem
        '
        Me.UpdateToolStripMenuItem.Name = "UpdateToolStripMenuItem"
        Me.UpdateToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
        Me.UpdateToolStripMenuItem.Text = "刷新"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(492, 154)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(35, 35)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox2.TabIndex = 36
        Me.PictureBox2.TabStop = False
        '
        'DataGridViewImageColumn1
        '
        Me.DataGridViewImageColumn1.HeaderText = "链接速度"
        Me.DataGridViewImageColumn1.Name = "DataGridViewImageColumn1"
        Me.DataGridViewImageColumn1.ReadOnly = True
        '
        'ColumnSpeed
        '
        Me.ColumnSpeed.HeaderText = "链接速度"
        Me.ColumnSpeed.Name = "ColumnSpeed"
        Me.ColumnSpeed.ReadOnly = True
        '
        'BaiduMusic1
        '
        Me.BaiduMusic1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BaiduMusic1.Location = New System.Drawing.Point(1, 19)
        Me.BaiduMusic1.MusicList = Nothing
        Me.BaiduMusic1.Name = "BaiduMusic1"
        Me.BaiduMusic1.Size = New System.Drawing.Size(242, 398)
        Me.BaiduMusic1.TabIndex = 0
        '
        'MusicList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.DVMusic)
        Me.Controls.Add(Me.splitterPanel5)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "MusicList"
        Me.Size = New System.Drawing.Size(726, 418)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DVMusic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As BSE.Windows.Forms.Panel
    Private WithEvents splitterPanel5 As BSE.Windows.Forms.Splitter
    Friend WithEvents DVMusic As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ColumnCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ColumnName As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents ColumnSinger As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents ColumnMusic As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents ColumnLision As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents ColumnContent As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents ColumnSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnFormat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnSpeed As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents BaiduMusic1 As NovelReader.BaiduMusic
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

End Class
