<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BookGetDown
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写了释放以清理组件列表。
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
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim Resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BookGetDown))
        Me.DVList = New System.Windows.Forms.DataGridView
        Me.ImageListFlag = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DVList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DVList
        '
        Me.DVList.AllowUserToAddRows = False
        Me.DVList.AllowUserToResizeColumns = False
        Me.DVList.AllowUserToResizeRows = False
        Me.DVList.BackgroundColor = System.Drawing.Color.White
        Me.DVList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DVList.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Sunken
        Me.DVList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle11.Font = New System.Drawing.Font("微软雅黑", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(196, Byte), Integer), CType(CType(238, Byte), Integer), CType(CType(146, Byte), Integer))
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.DVList.ColumnHeadersHeight = 21
        Me.DVList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DVList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DVList.EnableHeadersVisualStyles = False
        Me.DVList.GridColor = System.Drawing.Color.WhiteSmoke
        Me.DVList.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DVList.Location = New System.Drawing.Point(0, 0)
        Me.DVList.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.DVList.MultiSelect = False
        Me.DVList.Name = "DVList"
        Me.DVList.ReadOnly = True
        Me.DVList.RowHeadersWidth = 60
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DVList.RowsDefaultCellStyle = DataGridViewCellStyle10
        Me.DVList.RowTemplate.Height = 23
        Me.DVList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DVList.Size = New System.Drawing.Size(530, 301)
        Me.DVList.StandardTab = True
        Me.DVList.TabIndex = 33
        '
        'ImageListFlag
        '
        Me.ImageListFlag.ImageStream = CType(Resources.GetObject("ImageListFlag.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListFlag.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListFlag.Images.SetKeyName(0, "03.png")
        Me.ImageListFlag.Images.SetKeyName(1, "04.png")
        Me.ImageListFlag.Images.SetKeyName(2, "01.png")
        Me.ImageListFlag.Images.SetKeyName(3, "02.png")
        Me.ImageListFlag.Images.SetKeyName(4, "timer.png")
        Me.ImageListFlag.Images.SetKeyName(5, "00033.ico")
        Me.ImageListFlag.Images.SetKeyName(6, "09633.ico")
        Me.ImageListFlag.Images.SetKeyName(7, "03848.ico")
        Me.ImageListFlag.Images.SetKeyName(8, "00129.ico")
        Me.ImageListFlag.Images.SetKeyName(9, "01087.ico")
        Me.ImageListFlag.Images.SetKeyName(10, "00964.ico")
        Me.ImageListFlag.Images.SetKeyName(11, "06947.ico")
        Me.ImageListFlag.Images.SetKeyName(12, "07014.ico")
        Me.ImageListFlag.Images.SetKeyName(13, "09474.ico")
        '
        'BookGetDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DVList)
        Me.Name = "BookGetDown"
        Me.Size = New System.Drawing.Size(530, 301)
        CType(Me.DVList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DVList As System.Windows.Forms.DataGridView
    Friend WithEvents ImageListFlag As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
