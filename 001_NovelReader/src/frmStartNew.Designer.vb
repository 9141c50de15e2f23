<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartNew
    Inherits WeifenLuo.WinFormsUI.DockContent

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BookSearch1 = New NovelReader.BookSearch()
        Me.DVList = New System.Windows.Forms.DataGridView()
        Me.ColumnCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnName = New System.Windows.Forms.DataGridViewLinkColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.BaiduBook1 = New NovelReader.BaiduBook()
        Me.QiDianNew1 = New NovelReader.QiDianNew()
        Me.Sina1 = New NovelReader.Sina()
        Me.Sohu1 = New NovelReader.Sohu()
        Me.BaiduNews1 = New NovelReader.BaiduNews()
        Me.TianYaChap1 = New NovelReader.TianYaChap()
        CType(Me.DVList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BookSearch1
        '
        Me.BookSearch1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BookSearch1.Location = New System.Drawing.Point(0, 0)
        Me.BookSearch1.Name = "BookSearch1"
        Me.BookSearch1.Size = New System.Drawing.Size(957, 136)
        Me.BookSearch1.TabIndex = 0
        '
        'DVList
        '
        Me.DVList.AllowUserToAddRows = False
        Me.DVList.AllowUserToDeleteRows = False
        Me.DVList.BackgroundColor = System.Drawing.Color.White
        Me.DVList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnCount, Me.ColumnName})
        Me.DVList.Location = New System.Drawing.Point(12, 136)
        Me.DVList.Name = "DVList"
        Me.DVList.ReadOnly = True
        Me.DVList.RowHeadersVisible = False
        Me.DVList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DVList.Size = New System.Drawing.Size(300, 320)
        Me.DVList.TabIndex = 2
        Me.DVList.Visible = False
        '
        'ColumnCount
        '
        Me.ColumnCount.HeaderText = "下载次数"
        Me.ColumnCount.Name = "ColumnCount"
        Me.ColumnCount.Width = 70
        '
        'ColumnName
        '
        Me.ColumnName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnName.HeaderText = "小说下载榜"
        Me.ColumnName.Name = "ColumnName"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.BaiduBook1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.QiDianNew1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Sina1, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Sohu1, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BaiduNews1, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TianYaChap1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 136)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 60.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(957, 364)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'BaiduBook1
        '
        Me.BaiduBook1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BaiduBook1.Name = "BaiduBook1"
        Me.BaiduBook1.TabIndex = 0
        '
        'QiDianNew1
        '
        Me.QiDianNew1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.QiDianNew1.Name = "QiDianNew1"
        Me.QiDianNew1.TabIndex = 1
        '
        'Sina1
        '
        Me.Sina1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sina1.Name = "Sina1"
        Me.Sina1.TabIndex = 2
        '
        'Sohu1
        '
        Me.Sohu1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Sohu1.Name = "Sohu1"
        Me.Sohu1.TabIndex = 3
        '
        'BaiduNews1
        '
        Me.BaiduNews1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BaiduNews1.Name = "BaiduNews1"
        Me.BaiduNews1.TabIndex = 4
        '
        'TianYaChap1
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.TianYaChap1, 5)
        Me.TianYaChap1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TianYaChap1.Name = "TianYaChap1"
        Me.TianYaChap1.TabIndex = 5
        '
        'frmStartNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(957, 500)
        Me.Controls.Add(Me.DVList)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.BookSearch1)
        Me.DockableAreas = WeifenLuo.WinFormsUI.DockAreas.Document
        Me.Name = "frmStartNew"
        Me.TabText = "首页"
        Me.Tag = "home"
        Me.Text = "首页"
        CType(Me.DVList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BookSearch1 As NovelReader.BookSearch
    Friend WithEvents DVList As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnName As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents BaiduBook1 As NovelReader.BaiduBook
    Friend WithEvents QiDianNew1 As NovelReader.QiDianNew
    Friend WithEvents Sina1 As NovelReader.Sina
    Friend WithEvents Sohu1 As NovelReader.Sohu
    Friend WithEvents BaiduNews1 As NovelReader.BaiduNews
    Friend WithEvents TianYaChap1 As NovelReader.TianYaChap
End Class
