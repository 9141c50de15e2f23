<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReadList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReadList))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.L40 = New System.Windows.Forms.Label()
        Me.L21 = New System.Windows.Forms.Label()
        Me.L22 = New System.Windows.Forms.Label()
        Me.L23 = New System.Windows.Forms.Label()
        Me.L24 = New System.Windows.Forms.Label()
        Me.L25 = New System.Windows.Forms.Label()
        Me.L26 = New System.Windows.Forms.Label()
        Me.L27 = New System.Windows.Forms.Label()
        Me.L28 = New System.Windows.Forms.Label()
        Me.L29 = New System.Windows.Forms.Label()
        Me.L30 = New System.Windows.Forms.Label()
        Me.L31 = New System.Windows.Forms.Label()
        Me.L32 = New System.Windows.Forms.Label()
        Me.L33 = New System.Windows.Forms.Label()
        Me.L34 = New System.Windows.Forms.Label()
        Me.L35 = New System.Windows.Forms.Label()
        Me.L36 = New System.Windows.Forms.Label()
        Me.L37 = New System.Windows.Forms.Label()
        Me.L38 = New System.Windows.Forms.Label()
        Me.L39 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.L20 = New System.Windows.Forms.Label()
        Me.L1 = New System.Windows.Forms.Label()
        Me.L2 = New System.Windows.Forms.Label()
        Me.L3 = New System.Windows.Forms.Label()
        Me.L4 = New System.Windows.Forms.Label()
        Me.L5 = New System.Windows.Forms.Label()
        Me.L6 = New System.Windows.Forms.Label()
        Me.L7 = New System.Windows.Forms.Label()
        Me.L8 = New System.Windows.Forms.Label()
        Me.L9 = New System.Windows.Forms.Label()
        Me.L10 = New System.Windows.Forms.Label()
        Me.L11 = New System.Windows.Forms.Label()
        Me.L12 = New System.Windows.Forms.Label()
        Me.L13 = New System.Windows.Forms.Label()
        Me.L14 = New System.Windows.Forms.Label()
        Me.L15 = New System.Windows.Forms.Label()
        Me.L16 = New System.Windows.Forms.Label()
        Me.L17 = New System.Windows.Forms.Label()
        Me.L18 = New System.Windows.Forms.Label()
        Me.L19 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 388.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.L40, 0, 19)
        Me.TableLayoutPanel1.Controls.Add(Me.L21, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.L22, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.L23, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.L24, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.L25, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.L26, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.L27, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.L28, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.L29, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.L30, 0, 9)
        Me.TableLayoutPanel1.Controls.Add(Me.L31, 0, 10)
        Me.TableLayoutPanel1.Controls.Add(Me.L32, 0, 11)
        Me.TableLayoutPanel1.Controls.Add(Me.L33, 0, 12)
        Me.TableLayoutPanel1.Controls.Add(Me.L34, 0, 13)
        Me.TableLayoutPanel1.Controls.Add(Me.L35, 0, 14)
        Me.TableLayoutPanel1.Controls.Add(Me.L36, 0, 15)
        Me.TableLayoutPanel1.Controls.Add(Me.L37, 0, 16)
        Me.TableLayoutPanel1.Controls.Add(Me.L38, 0, 17)
        Me.TableLayoutPanel1.Controls.Add(Me.L39, 0, 18)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(494, 43)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 20
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(388, 607)
        Me.TableLayoutPanel1.TabIndex = 22
        '
        'L40
        '
        Me.L40.BackColor = System.Drawing.Color.Transparent
        Me.L40.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L40.Location = New System.Drawing.Point(3, 570)
        Me.L40.Name = "L40"
        Me.L40.Size = New System.Drawing.Size(382, 22)
        Me.L40.TabIndex = 20
        Me.L40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L21
        '
        Me.L21.BackColor = System.Drawing.Color.Transparent
        Me.L21.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L21.Location = New System.Drawing.Point(3, 0)
        Me.L21.Name = "L21"
        Me.L21.Size = New System.Drawing.Size(382, 22)
        Me.L21.TabIndex = 1
        Me.L21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L22
        '
        Me.L22.BackColor = System.Drawing.Color.Transparent
        Me.L22.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L22.Location = New System.Drawing.Point(3, 30)
        Me.L22.Name = "L22"
        Me.L22.Size = New System.Drawing.Size(382, 22)
        Me.L22.TabIndex = 2
        Me.L22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L23
        '
        Me.L23.BackColor = System.Drawing.Color.Transparent
        Me.L23.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L23.Location = New System.Drawing.Point(3, 60)
        Me.L23.Name = "L23"
        Me.L23.Size = New System.Drawing.Size(382, 22)
        Me.L23.TabIndex = 3
        Me.L23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L24
        '
        Me.L24.BackColor = System.Drawing.Color.Transparent
        Me.L24.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L24.Location = New System.Drawing.Point(3, 90)
        Me.L24.Name = "L24"
        Me.L24.Size = New System.Drawing.Size(382, 22)
        Me.L24.TabIndex = 4
        Me.L24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L25
        '
        Me.L25.BackColor = System.Drawing.Color.Transparent
        Me.L25.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L25.Location = New System.Drawing.Point(3, 120)
        Me.L25.Name = "L25"
        Me.L25.Size = New System.Drawing.Size(382, 22)
        Me.L25.TabIndex = 5
        Me.L25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L26
        '
        Me.L26.BackColor = System.Drawing.Color.Transparent
        Me.L26.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L26.Location = New System.Drawing.Point(3, 150)
        Me.L26.Name = "L26"
        Me.L26.Size = New System.Drawing.Size(382, 22)
        Me.L26.TabIndex = 6
        Me.L26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L27
        '
        Me.L27.BackColor = System.Drawing.Color.Transparent
        Me.L27.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L27.Location = New System.Drawing.Point(3, 180)
        Me.L27.Name = "L27"
        Me.L27.Size = New System.Drawing.Size(382, 22)
        Me.L27.TabIndex = 7
        Me.L27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L28
        '
        Me.L28.BackColor = System.Drawing.Color.Transparent
        Me.L28.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L28.Location = New System.Drawing.Point(3, 210)
        Me.L28.Name = "L28"
        Me.L28.Size = New System.Drawing.Size(382, 22)
        Me.L28.TabIndex = 8
        Me.L28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L29
        '
        Me.L29.BackColor = System.Drawing.Color.Transparent
        Me.L29.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L29.Location = New System.Drawing.Point(3, 240)
        Me.L29.Name = "L29"
        Me.L29.Size = New System.Drawing.Size(382, 22)
        Me.L29.TabIndex = 9
        Me.L29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L30
        '
        Me.L30.BackColor = System.Drawing.Color.Transparent
        Me.L30.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L30.Location = New System.Drawing.Point(3, 270)
        Me.L30.Name = "L30"
        Me.L30.Size = New System.Drawing.Size(382, 22)
        Me.L30.TabIndex = 10
        Me.L30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L31
        '
        Me.L31.BackColor = System.Drawing.Color.Transparent
        Me.L31.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L31.Location = New System.Drawing.Point(3, 300)
        Me.L31.Name = "L31"
        Me.L31.Size = New System.Drawing.Size(382, 22)
        Me.L31.TabIndex = 11
        Me.L31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L32
        '
        Me.L32.BackColor = System.Drawing.Color.Transparent
        Me.L32.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L32.Location = New System.Drawing.Point(3, 330)
        Me.L32.Name = "L32"
        Me.L32.Size = New System.Drawing.Size(382, 22)
        Me.L32.TabIndex = 12
        Me.L32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L33
        '
        Me.L33.BackColor = System.Drawing.Color.Transparent
        Me.L33.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L33.Location = New System.Drawing.Point(3, 360)
        Me.L33.Name = "L33"
        Me.L33.Size = New System.Drawing.Size(382, 22)
        Me.L33.TabIndex = 13
        Me.L33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L34
        '
        Me.L34.BackColor = System.Drawing.Color.Transparent
        Me.L34.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L34.Location = New System.Drawing.Point(3, 390)
        Me.L34.Name = "L34"
        Me.L34.Size = New System.Drawing.Size(382, 22)
        Me.L34.TabIndex = 14
        Me.L34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L35
        '
        Me.L35.BackColor = System.Drawing.Color.Transparent
        Me.L35.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L35.Location = New System.Drawing.Point(3, 420)
        Me.L35.Name = "L35"
        Me.L35.Size = New System.Drawing.Size(382, 22)
        Me.L35.TabIndex = 15
        Me.L35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L36
        '
        Me.L36.BackColor = System.Drawing.Color.Transparent
        Me.L36.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L36.Location = New System.Drawing.Point(3, 450)
        Me.L36.Name = "L36"
        Me.L36.Size = New System.Drawing.Size(382, 22)
        Me.L36.TabIndex = 16
        Me.L36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L37
        '
        Me.L37.BackColor = System.Drawing.Color.Transparent
        Me.L37.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L37.Location = New System.Drawing.Point(3, 480)
        Me.L37.Name = "L37"
        Me.L37.Size = New System.Drawing.Size(382, 22)
        Me.L37.TabIndex = 17
        Me.L37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L38
        '
        Me.L38.BackColor = System.Drawing.Color.Transparent
        Me.L38.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L38.Location = New System.Drawing.Point(3, 510)
        Me.L38.Name = "L38"
        Me.L38.Size = New System.Drawing.Size(382, 22)
        Me.L38.TabIndex = 18
        Me.L38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L39
        '
        Me.L39.BackColor = System.Drawing.Color.Transparent
        Me.L39.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L39.Location = New System.Drawing.Point(3, 540)
        Me.L39.Name = "L39"
        Me.L39.Size = New System.Drawing.Size(382, 22)
        Me.L39.TabIndex = 19
        Me.L39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Font = New System.Drawing.Font("黑体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Gray
        Me.Label20.Location = New System.Drawing.Point(178, 667)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(100, 25)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "打开中..."
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Font = New System.Drawing.Font("黑体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Gray
        Me.Label21.Location = New System.Drawing.Point(641, 667)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(100, 25)
        Me.Label21.TabIndex = 24
        Me.Label21.Text = "打开中..."
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 388.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.L20, 0, 19)
        Me.TableLayoutPanel2.Controls.Add(Me.L1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.L2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.L3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.L4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.L5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.L6, 0, 5)
        Me.TableLayoutPanel2.Controls.Add(Me.L7, 0, 6)
        Me.TableLayoutPanel2.Controls.Add(Me.L8, 0, 7)
        Me.TableLayoutPanel2.Controls.Add(Me.L9, 0, 8)
        Me.TableLayoutPanel2.Controls.Add(Me.L10, 0, 9)
        Me.TableLayoutPanel2.Controls.Add(Me.L11, 0, 10)
        Me.TableLayoutPanel2.Controls.Add(Me.L12, 0, 11)
        Me.TableLayoutPanel2.Controls.Add(Me.L13, 0, 12)
        Me.TableLayoutPanel2.Controls.Add(Me.L14, 0, 13)
        Me.TableLayoutPanel2.Controls.Add(Me.L15, 0, 14)
        Me.TableLayoutPanel2.Controls.Add(Me.L16, 0, 15)
        Me.TableLayoutPanel2.Controls.Add(Me.L17, 0, 16)
        Me.TableLayoutPanel2.Controls.Add(Me.L18, 0, 17)
        Me.TableLayoutPanel2.Controls.Add(Me.L19, 0, 18)
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(35, 43)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 20
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(388, 607)
        Me.TableLayoutPanel2.TabIndex = 25
        '
        'L20
        '
        Me.L20.BackColor = System.Drawing.Color.Transparent
        Me.L20.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L20.Location = New System.Drawing.Point(3, 570)
        Me.L20.Name = "L20"
        Me.L20.Size = New System.Drawing.Size(382, 22)
        Me.L20.TabIndex = 20
        Me.L20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L1
        '
        Me.L1.BackColor = System.Drawing.Color.Transparent
        Me.L1.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L1.Location = New System.Drawing.Point(3, 0)
        Me.L1.Name = "L1"
        Me.L1.Size = New System.Drawing.Size(382, 22)
        Me.L1.TabIndex = 1
        Me.L1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L2
        '
        Me.L2.BackColor = System.Drawing.Color.Transparent
        Me.L2.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L2.Location = New System.Drawing.Point(3, 30)
        Me.L2.Name = "L2"
        Me.L2.Size = New System.Drawing.Size(382, 22)
        Me.L2.TabIndex = 2
        Me.L2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L3
        '
        Me.L3.BackColor = System.Drawing.Color.Transparent
        Me.L3.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L3.Location = New System.Drawing.Point(3, 60)
        Me.L3.Name = "L3"
        Me.L3.Size = New System.Drawing.Size(382, 22)
        Me.L3.TabIndex = 3
        Me.L3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L4
        '
        Me.L4.BackColor = System.Drawing.Color.Transparent
        Me.L4.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L4.Location = New System.Drawing.Point(3, 90)
        Me.L4.Name = "L4"
        Me.L4.Size = New System.Drawing.Size(382, 22)
        Me.L4.TabIndex = 4
        Me.L4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L5
        '
        Me.L5.BackColor = System.Drawing.Color.Transparent
        Me.L5.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L5.Location = New System.Drawing.Point(3, 120)
        Me.L5.Name = "L5"
        Me.L5.Size = New System.Drawing.Size(382, 22)
        Me.L5.TabIndex = 5
        Me.L5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L6
        '
        Me.L6.BackColor = System.Drawing.Color.Transparent
        Me.L6.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L6.Location = New System.Drawing.Point(3, 150)
        Me.L6.Name = "L6"
        Me.L6.Size = New System.Drawing.Size(382, 22)
        Me.L6.TabIndex = 6
        Me.L6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L7
        '
        Me.L7.BackColor = System.Drawing.Color.Transparent
        Me.L7.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L7.Location = New System.Drawing.Point(3, 180)
        Me.L7.Name = "L7"
        Me.L7.Size = New System.Drawing.Size(382, 22)
        Me.L7.TabIndex = 7
        Me.L7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L8
        '
        Me.L8.BackColor = System.Drawing.Color.Transparent
        Me.L8.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L8.Location = New System.Drawing.Point(3, 210)
        Me.L8.Name = "L8"
        Me.L8.Size = New System.Drawing.Size(382, 22)
        Me.L8.TabIndex = 8
        Me.L8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L9
        '
        Me.L9.BackColor = System.Drawing.Color.Transparent
        Me.L9.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L9.Location = New System.Drawing.Point(3, 240)
        Me.L9.Name = "L9"
        Me.L9.Size = New System.Drawing.Size(382, 22)
        Me.L9.TabIndex = 9
        Me.L9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L10
        '
        Me.L10.BackColor = System.Drawing.Color.Transparent
        Me.L10.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L10.Location = New System.Drawing.Point(3, 270)
        Me.L10.Name = "L10"
        Me.L10.Size = New System.Drawing.Size(382, 22)
        Me.L10.TabIndex = 10
        Me.L10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L11
        '
        Me.L11.BackColor = System.Drawing.Color.Transparent
        Me.L11.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L11.Location = New System.Drawing.Point(3, 300)
        Me.L11.Name = "L11"
        Me.L11.Size = New System.Drawing.Size(382, 22)
        Me.L11.TabIndex = 11
        Me.L11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L12
        '
        Me.L12.BackColor = System.Drawing.Color.Transparent
        Me.L12.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L12.Location = New System.Drawing.Point(3, 330)
        Me.L12.Name = "L12"
        Me.L12.Size = New System.Drawing.Size(382, 22)
        Me.L12.TabIndex = 12
        Me.L12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L13
        '
        Me.L13.BackColor = System.Drawing.Color.Transparent
        Me.L13.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L13.Location = New System.Drawing.Point(3, 360)
        Me.L13.Name = "L13"
        Me.L13.Size = New System.Drawing.Size(382, 22)
        Me.L13.TabIndex = 13
        Me.L13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L14
        '
        Me.L14.BackColor = System.Drawing.Color.Transparent
        Me.L14.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L14.Location = New System.Drawing.Point(3, 390)
        Me.L14.Name = "L14"
        Me.L14.Size = New System.Drawing.Size(382, 22)
        Me.L14.TabIndex = 14
        Me.L14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L15
        '
        Me.L15.BackColor = System.Drawing.Color.Transparent
        Me.L15.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L15.Location = New System.Drawing.Point(3, 420)
        Me.L15.Name = "L15"
        Me.L15.Size = New System.Drawing.Size(382, 22)
        Me.L15.TabIndex = 15
        Me.L15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L16
        '
        Me.L16.BackColor = System.Drawing.Color.Transparent
        Me.L16.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L16.Location = New System.Drawing.Point(3, 450)
        Me.L16.Name = "L16"
        Me.L16.Size = New System.Drawing.Size(382, 22)
        Me.L16.TabIndex = 16
        Me.L16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L17
        '
        Me.L17.BackColor = System.Drawing.Color.Transparent
        Me.L17.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L17.Location = New System.Drawing.Point(3, 480)
        Me.L17.Name = "L17"
        Me.L17.Size = New System.Drawing.Size(382, 22)
        Me.L17.TabIndex = 17
        Me.L17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L18
        '
        Me.L18.BackColor = System.Drawing.Color.Transparent
        Me.L18.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L18.Location = New System.Drawing.Point(3, 510)
        Me.L18.Name = "L18"
        Me.L18.Size = New System.Drawing.Size(382, 22)
        Me.L18.TabIndex = 18
        Me.L18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'L19
        '
        Me.L19.BackColor = System.Drawing.Color.Transparent
        Me.L19.Font = New System.Drawing.Font("黑体", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.L19.Location = New System.Drawing.Point(3, 540)
        Me.L19.Name = "L19"
        Me.L19.Size = New System.Drawing.Size(382, 22)
        Me.L19.TabIndex = 19
        Me.L19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label43.ForeColor = System.Drawing.Color.Silver
        Me.Label43.Location = New System.Drawing.Point(847, 16)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(43, 13)
        Me.Label43.TabIndex = 26
        Me.Label43.Text = "跳页到"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Silver
        Me.LinkLabel1.Location = New System.Drawing.Point(848, 687)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(43, 13)
        Me.LinkLabel1.TabIndex = 27
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "下一页"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Silver
        Me.LinkLabel2.Location = New System.Drawing.Point(39, 687)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(43, 13)
        Me.LinkLabel2.TabIndex = 28
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "上一页"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(403, 306)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(10, 20)
        Me.TextBox1.TabIndex = 0
        '
        'LabelTitle
        '
        Me.LabelTitle.BackColor = System.Drawing.Color.Transparent
        Me.LabelTitle.Font = New System.Drawing.Font("黑体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LabelTitle.ForeColor = System.Drawing.Color.Gray
        Me.LabelTitle.Location = New System.Drawing.Point(894, 43)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(19, 607)
        Me.LabelTitle.TabIndex = 29
        Me.LabelTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label1.ForeColor = System.Drawing.Color.Silver
        Me.Label1.Location = New System.Drawing.Point(39, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 30
        Me.Label1.Text = "设置"
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(434, 298)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(60, 60)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 56
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label2.ForeColor = System.Drawing.Color.Silver
        Me.Label2.Location = New System.Drawing.Point(74, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Esc 键退出"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("黑体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.DarkGray
        Me.Label3.Location = New System.Drawing.Point(14, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(16, 607)
        Me.Label3.TabIndex = 58
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.Visible = False
        '
        'ReadList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelTitle)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label43)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "ReadList"
        Me.Size = New System.Drawing.Size(926, 715)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents L40 As System.Windows.Forms.Label
    Friend WithEvents L21 As System.Windows.Forms.Label
    Friend WithEvents L22 As System.Windows.Forms.Label
    Friend WithEvents L23 As System.Windows.Forms.Label
    Friend WithEvents L24 As System.Windows.Forms.Label
    Friend WithEvents L25 As System.Windows.Forms.Label
    Friend WithEvents L26 As System.Windows.Forms.Label
    Friend WithEvents L27 As System.Windows.Forms.Label
    Friend WithEvents L28 As System.Windows.Forms.Label
    Friend WithEvents L29 As System.Windows.Forms.Label
    Friend WithEvents L30 As System.Windows.Forms.Label
    Friend WithEvents L31 As System.Windows.Forms.Label
    Friend WithEvents L32 As System.Windows.Forms.Label
    Friend WithEvents L33 As System.Windows.Forms.Label
    Friend WithEvents L34 As System.Windows.Forms.Label
    Friend WithEvents L35 As System.Windows.Forms.Label
    Friend WithEvents L36 As System.Windows.Forms.Label
    Friend WithEvents L37 As System.Windows.Forms.Label
    Friend WithEvents L38 As System.Windows.Forms.Label
    Friend WithEvents L39 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents L20 As System.Windows.Forms.Label
    Friend WithEvents L1 As System.Windows.Forms.Label
    Friend WithEvents L2 As System.Windows.Forms.Label
    Friend WithEvents L3 As System.Windows.Forms.Label
    Friend WithEvents L4 As System.Windows.Forms.Label
    Friend WithEvents L5 As System.Windows.Forms.Label
    Friend WithEvents L6 As System.Windows.Forms.Label
    Friend WithEvents L7 As System.Windows.Forms.Label
    Friend WithEvents L8 As System.Windows.Forms.Label
    Friend WithEvents L9 As System.Windows.Forms.Label
    Friend WithEvents L10 As System.Windows.Forms.Label
    Friend WithEvents L11 As System.Windows.Forms.Label
    Friend WithEvents L12 As System.Windows.Forms.Label
    Friend WithEvents L13 As System.Windows.Forms.Label
    Friend WithEvents L14 As System.Windows.Forms.Label
    Friend WithEvents L15 As System.Windows.Forms.Label
    Friend WithEvents L16 As System.Windows.Forms.Label
    Friend WithEvents L17 As System.Windows.Forms.Label
    Friend WithEvents L18 As System.Windows.Forms.Label
    Friend WithEvents L19 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
