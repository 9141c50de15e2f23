''' <summary>
''' 设置 of 快乐阅读 (frmWebRead): the HR* settings its page template reads — font, size and colour,
''' lines per page and characters per line, automatic turning and its seconds, the background picture
''' from Page\images\Normal (or a random one), the Flash decoration from Page\swfs (or a random one)
''' with its size, and full screen. 确定 stores them and sets _booOK.
''' </summary>
Public Class frmWebReadConfig
    Inherits Form

    ''' <summary>
    ''' Stays False unless 确定 has saved the settings, so closing by 取消, Esc or the close box leaves
    ''' it False and the caller can tell whether anything was stored.
    ''' </summary>
    Public _booOK As Boolean = False
    Friend WithEvents ComboFont As New ComboBox
    ''' <summary>
    ''' These Minimum and Maximum bounds are the same ranges Load clamps the stored values into;
    ''' assigning a NumericUpDown a Value outside its range throws, so the clamping in Load is
    ''' required.
    ''' </summary>
    Friend WithEvents NumSize As New NumericUpDown With {.Minimum = 8, .Maximum = 72}
    Friend WithEvents ComboColor As New ComboBox
    Friend WithEvents NumRow As New NumericUpDown With {.Minimum = 5, .Maximum = 60}
    Friend WithEvents NumTextCount As New NumericUpDown With {.Minimum = 5, .Maximum = 80}
    Friend WithEvents CheckAuto As New CheckBox With {.Text = "自动翻页"}
    Friend WithEvents NumAutoTime As New NumericUpDown With {.Minimum = 1, .Maximum = 600}
    Friend WithEvents ComboImage As New ComboBox
    Friend WithEvents CheckShuiJi As New CheckBox With {.Text = "随机背景"}
    Friend WithEvents ComboSwf As New ComboBox
    Friend WithEvents CheckShuiJiSwf As New CheckBox With {.Text = "随机动画"}
    ''' <summary>
    ''' The Flash width and height are free text boxes, so whatever is typed is stored back into
    ''' HRFlashWidth and HRFlashHeight as it stands.
    ''' </summary>
    Friend WithEvents TextFlashWidth As New TextBox
    Friend WithEvents TextFlashHeight As New TextBox
    Friend WithEvents CheckAllScream As New CheckBox With {.Text = "全屏显示"}
    Friend WithEvents Button1 As New Button With {.Text = "确定"}
    Friend WithEvents Button2 As New Button With {.Text = "取消"}

    Public Sub New()
        Me.Text = "快乐阅读设置"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(380, 400)
        ' The first column is a fixed 100 pixels wide for the captions, and the second takes all
        ' the remaining width.
        Dim t As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .Padding = New Padding(8)}
        t.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 100))
        t.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        ' The items come in pairs of caption and field, 26 items making 13 rows. A string becomes
        ' a Label, and an empty string becomes an empty label that keeps the check box after it in
        ' the right-hand column. CheckAuto sits in the caption column, with its seconds beside it.
        Dim rows() As Object = {"字体", ComboFont, "字号", NumSize, "字体颜色", ComboColor, "每页行数", NumRow, "每行字数", NumTextCount,
                                CheckAuto, NumAutoTime, "背景图片", ComboImage, "", CheckShuiJi, "动画", ComboSwf, "", CheckShuiJiSwf,
                                "动画宽", TextFlashWidth, "动画高", TextFlashHeight, "", CheckAllScream}
        For i As Integer = 0 To rows.Length - 1
            ' The If operator evaluates only the chosen branch, so a Label is built only for a
            ' string item; any other item must already be a Control, or CType throws.
            Dim c As Control = If(TypeOf rows(i) Is String, New Label With {.Text = CStr(rows(i)), .AutoSize = True, .Anchor = AnchorStyles.Left}, CType(rows(i), Control))
            ' With ColumnCount 2, the table fills its cells left to right and row by row, so an
            ' odd index always lands in the field column, and only those controls are widened.
            If i Mod 2 = 1 Then c.Width = 240
            t.Controls.Add(c)
        Next
        ' The panel flows right to left, so the first button added, 取消, sits at the right edge and
        ' 确定 sits to its left.
        Dim p As New FlowLayoutPanel With {.FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Bottom, .Height = 34}
        p.Controls.Add(Button2)
        p.Controls.Add(Button1)
        ' The Fill table is added before the Bottom panel so that the panel gets its strip first
        ' and the table does not run under the buttons.
        Me.Controls.Add(t)
        Me.Controls.Add(p)
        ' Enter runs Button1_Click, and Esc runs Button2_Click.
        Me.AcceptButton = Button1
        Me.CancelButton = Button2
    End Sub

    Private Sub frmWebReadConfig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Every installed font family is offered. Because ComboFont.Text is set directly, a stored
        ' font that is no longer installed still appears as typed text.
        For Each f As FontFamily In FontFamily.Families
            ComboFont.Items.Add(f.Name)
        Next
        ComboColor.Items.AddRange(New String() {"Black", "White", "DarkBlue", "DarkGreen", "Maroon", "Purple", "Gray"})
        ' Only the bare file names are listed, and only bare names are stored. A missing folder
        ' simply yields an empty list.
        ComboImage.Items.AddRange(fileNames("Page\images\Normal\", "*.jpg"))
        ComboSwf.Items.AddRange(fileNames("Page\swfs\", "*.swf"))
        ComboFont.Text = My.Settings.HRFont
        ' HRSize is stored as a string, and Val reads its leading number, so "12pt" gives 12,
        ' "abc" gives 0 and is raised to 8, and "100" is cut to 72.
        NumSize.Value = Math.Min(Math.Max(CDec(Val(My.Settings.HRSize)), NumSize.Minimum), NumSize.Maximum)
        ComboColor.Text = My.Settings.HRFontColor
        ' The integer settings are clamped the same way; for example, a stored HRRow of 0 shows as
        ' 5.
        NumRow.Value = Math.Min(Math.Max(My.Settings.HRRow, 5), 60)
        NumTextCount.Value = Math.Min(Math.Max(My.Settings.HRTextCount, 5), 80)
        CheckAuto.Checked = My.Settings.HRAuto
        NumAutoTime.Value = Math.Min(Math.Max(My.Settings.HRAutoTime, 1), 600)
        ComboImage.Text = My.Settings.HRBGImage
        CheckShuiJi.Checked = My.Settings.HRShuiJi
        ComboSwf.Text = My.Settings.HRSwf
        CheckShuiJiSwf.Checked = My.Settings.HRShuiJiSwf
        TextFlashWidth.Text = My.Settings.HRFlashWidth
        TextFlashHeight.Text = My.Settings.HRFlashHeight
        CheckAllScream.Checked = My.Settings.HRAllScream
    End Sub

    ''' <summary>The names of the files in a folder beside the program, none when it is missing.</summary>
    Private Function fileNames(ByVal folder As String, ByVal pattern As String) As Object()
        ' The names are collected as Object so that the result can go straight into
        ' Items.AddRange. The folder is appended to the base directory, which ends with its
        ' separator.
        Dim names As New List(Of Object)
        Dim dir As New System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory & folder)
        If dir.Exists Then
            For Each f As System.IO.FileInfo In dir.GetFiles(pattern)
                names.Add(f.Name)
            Next
        End If
        Return names.ToArray
    End Function

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        My.Settings.HRFont = ComboFont.Text
        ' The size is written back as the text of the decimal value, matching the string form that
        ' Load reads with Val.
        My.Settings.HRSize = NumSize.Value.ToString
        My.Settings.HRFontColor = ComboColor.Text
        My.Settings.HRRow = CInt(NumRow.Value)
        My.Settings.HRTextCount = CInt(NumTextCount.Value)
        My.Settings.HRAuto = CheckAuto.Checked
        My.Settings.HRAutoTime = CInt(NumAutoTime.Value)
        My.Settings.HRBGImage = ComboImage.Text
        My.Settings.HRShuiJi = CheckShuiJi.Checked
        My.Settings.HRSwf = ComboSwf.Text
        My.Settings.HRShuiJiSwf = CheckShuiJiSwf.Checked
        My.Settings.HRFlashWidth = TextFlashWidth.Text
        My.Settings.HRFlashHeight = TextFlashHeight.Text
        My.Settings.HRAllScream = CheckAllScream.Checked
        ' Without Save, the changed settings would last only for the current run of the program.
        My.Settings.Save()
        _booOK = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing here leaves My.Settings untouched and _booOK False, so the edits in the dialog are
    ''' dropped.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
