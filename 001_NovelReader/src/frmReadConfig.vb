''' <summary>
''' 设置 of 仿书: the reading font (ReadFont), the background colour around the book (ReadBackColor),
''' the characters per line (ReadSize) and whether the reader fills the screen without a window
''' border (ReadShowTitle). 确定 stores them and sets booOK; 取消 leaves them as they were.
''' </summary>
Public Class frmReadConfig
    Inherits Form

    Public booOK As Boolean = False
    Friend WithEvents Button1 As New Button
    Friend WithEvents Button2 As New Button
    Friend WithEvents Button3 As New Button
    Friend WithEvents Button4 As New Button
    Friend WithEvents Label1 As New Label
    Friend WithEvents Panel1 As New Panel
    Friend WithEvents NumericUpDown1 As New NumericUpDown
    Friend WithEvents CheckBox1 As New CheckBox
    ''' <summary>
    ''' Holds the pending font. It starts as the stored ReadFont and changes only when the font
    ''' dialog is confirmed, so 取消 leaves the setting as it was.
    ''' </summary>
    Private mFont As Font = My.Settings.ReadFont

    Public Sub New()
        Me.Text = "阅读设置"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(330, 170)
        Button3.Text = "字体..."
        Button3.SetBounds(12, 12, 75, 24)
        Label1.SetBounds(96, 16, 220, 18)
        Button4.Text = "背景颜色..."
        Button4.SetBounds(12, 44, 75, 24)
        Panel1.SetBounds(96, 46, 60, 20)
        Panel1.BorderStyle = BorderStyle.FixedSingle
        Dim lbl As New Label With {.Text = "每行字数：", .AutoSize = True, .Location = New Point(12, 82)}
        NumericUpDown1.SetBounds(96, 78, 60, 21)
        ' Load clamps the stored ReadSize into this 10 to 60 range, because setting Value outside
        ' Minimum..Maximum throws: a stored 80 shows as 60 and a stored 5 as 10.
        NumericUpDown1.Minimum = 10
        NumericUpDown1.Maximum = 60
        CheckBox1.Text = "全屏阅读（不显示窗口边框）"
        CheckBox1.SetBounds(12, 106, 300, 22)
        Button1.Text = "确定"
        Button1.SetBounds(160, 136, 75, 24)
        Button2.Text = "取消"
        Button2.SetBounds(243, 136, 75, 24)
        Me.Controls.AddRange(New Control() {Button3, Label1, Button4, Panel1, lbl, NumericUpDown1, CheckBox1, Button1, Button2})
        ' Enter acts as 确定 and Esc as 取消.
        Me.AcceptButton = Button1
        Me.CancelButton = Button2
    End Sub

    Private Sub frmReadConfig_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Shows the font as name and point size, for example "宋体 12pt". Button3 repeats this
        ' format after a new font is picked.
        Label1.Text = mFont.Name & " " & mFont.SizeInPoints.ToString & "pt"
        Panel1.BackColor = My.Settings.ReadBackColor
        NumericUpDown1.Value = Math.Min(Math.Max(My.Settings.ReadSize, 10), 60)
        CheckBox1.Checked = My.Settings.ReadShowTitle
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        ' The dialog opens on the pending font. ShowColor is off because this form sets no text
        ' colour.
        Using fd As New FontDialog With {.Font = mFont, .ShowColor = False}
            If fd.ShowDialog(Me) = DialogResult.OK Then
                mFont = fd.Font
                Label1.Text = mFont.Name & " " & mFont.SizeInPoints.ToString & "pt"
            End If
        End Using
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        ' Panel1's BackColor is the pending background colour; Button1 stores it from there.
        Using cd As New ColorDialog With {.Color = Panel1.BackColor}
            If cd.ShowDialog(Me) = DialogResult.OK Then Panel1.BackColor = cd.Color
        End Using
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Settings are written only here. Save persists them, and booOK tells the caller to apply
        ' the new look.
        My.Settings.ReadFont = mFont
        My.Settings.ReadBackColor = Panel1.BackColor
        My.Settings.ReadSize = CInt(NumericUpDown1.Value)
        My.Settings.ReadShowTitle = CheckBox1.Checked
        My.Settings.Save()
        booOK = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything, so booOK stays False.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
