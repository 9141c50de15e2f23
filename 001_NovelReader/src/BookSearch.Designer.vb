<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BookSearch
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BookSearch))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBoxKey = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.AdText1 = New NovelReader.ADText
        Me.Off_button1 = New NovelReader.Off_Button.off_button
        Me.AdPicture1 = New NovelReader.ADPicture
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AdPicture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Panel1.Controls.Add(Me.AdPicture1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(506, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(451, 136)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.ListBox1)
        Me.Panel2.Controls.Add(Me.AdText1)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Off_button1)
        Me.Panel2.Controls.Add(Me.RadioButton4)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.RadioButton1)
        Me.Panel2.Controls.Add(Me.Button1)
        Me.Panel2.Controls.Add(Me.TextBoxKey)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(503, 136)
        Me.Panel2.TabIndex = 1
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(83, 58)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(338, 86)
        Me.ListBox1.TabIndex = 74
        Me.ListBox1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Silver
        Me.Label2.Location = New System.Drawing.Point(150, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 12)
        Me.Label2.TabIndex = 76
        Me.Label2.Text = "点击广告得小说积分"
        Me.Label2.Visible = False
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton4.Location = New System.Drawing.Point(186, 75)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(83, 16)
        Me.RadioButton4.TabIndex = 73
        Me.RadioButton4.Text = "按作者搜索"
        Me.RadioButton4.UseVisualStyleBackColor = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(83, 65)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(104, 10)
        Me.PictureBox2.TabIndex = 69
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.BackColor = System.Drawing.Color.Transparent
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(84, 75)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(95, 16)
        Me.RadioButton1.TabIndex = 70
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "按小说名搜索"
        Me.RadioButton1.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.BackColor = System.Drawing.Color.Transparent
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Image = CType(resources.GetObject("Button1.Image"), System.Drawing.Image)
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(425, 38)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 20)
        Me.Button1.TabIndex = 68
        Me.Button1.Text = "  搜索"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'TextBoxKey
        '
        Me.TextBoxKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBoxKey.BackColor = System.Drawing.Color.White
        Me.TextBoxKey.ForeColor = System.Drawing.Color.Red
        Me.TextBoxKey.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.TextBoxKey.Location = New System.Drawing.Point(83, 38)
        Me.TextBoxKey.Name = "TextBoxKey"
        Me.TextBoxKey.Size = New System.Drawing.Size(338, 21)
        Me.TextBoxKey.TabIndex = 67
        Me.TextBoxKey.Text = "点击查看小说下载榜"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 66
        Me.Label1.Text = "小说下载榜："
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 6000
        '
        'AdText1
        '
        Me.AdText1.AutoSize = True
        Me.AdText1.Location = New System.Drawing.Point(286, 0)
        Me.AdText1.mBookSearch = Nothing
        Me.AdText1.Name = "AdText1"
        Me.AdText1.Size = New System.Drawing.Size(47, 12)
        Me.AdText1.TabIndex = 77
        Me.AdText1.TabStop = True
        Me.AdText1.Text = "AdText1"
        Me.AdText1.Visible = False
        '
        'Off_button1
        '
        Me.Off_button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Off_button1.BackColor = System.Drawing.Color.Transparent
        Me.Off_button1.BackgroundImage = CType(resources.GetObject("Off_button1.BackgroundImage"), System.Drawing.Image)
        Me.Off_button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Off_button1.filename = Nothing
        Me.Off_button1.FlatAppearance.BorderSize = 0
        Me.Off_button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Off_button1.folder = Nothing
        Me.Off_button1.Image = CType(resources.GetObject("Off_button1.Image"), System.Drawing.Image)
        Me.Off_button1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Off_button1.img = CType(resources.GetObject("Off_button1.img"), System.Drawing.Image)
        Me.Off_button1.img_back = My.Resources.Resources.background
        Me.Off_button1.img_click = My.Resources.Resources.b_click
        Me.Off_button1.img_on = My.Resources.Resources.b_on
        Me.Off_button1.Location = New System.Drawing.Point(394, 40)
        Me.Off_button1.Name = "Off_button1"
        Me.Off_button1.Size = New System.Drawing.Size(25, 16)
        Me.Off_button1.TabIndex = 75
        Me.Off_button1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Off_button1.UseVisualStyleBackColor = True
        '
        'AdPicture1
        '
        Me.AdPicture1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.AdPicture1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AdPicture1.Dock = System.Windows.Forms.DockStyle.Right
        Me.AdPicture1.Image = CType(resources.GetObject("AdPicture1.Image"), System.Drawing.Image)
        Me.AdPicture1.Location = New System.Drawing.Point(171, 0)
        Me.AdPicture1.mBookSearch = Nothing
        Me.AdPicture1.Name = "AdPicture1"
        Me.AdPicture1.Size = New System.Drawing.Size(280, 136)
        Me.AdPicture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.AdPicture1.TabIndex = 0
        Me.AdPicture1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.AdPicture1, "点击图片访问掌上阅读网：www.pocketread.example" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "给您带来精彩的小说阅读快乐，您可直接将小说下" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "载到您的手机上。")
        '
        'BookSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "BookSearch"
        Me.Size = New System.Drawing.Size(957, 136)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AdPicture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Off_button1 As NovelReader.Off_Button.off_button
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBoxKey As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AdPicture1 As NovelReader.ADPicture
    Friend WithEvents AdText1 As NovelReader.ADText
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
