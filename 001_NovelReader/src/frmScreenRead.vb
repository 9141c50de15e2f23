''' <summary>
''' 自动阅读: shows mContent in the middle of the backdrop mBackForm and rolls it up one line at a time
''' on Timer1, in the reader's font and colours. Lines are cut to the width of the page. Space pauses,
''' Up and Down change the speed, Esc or a double-click ends. At the end of the text it goes on with
''' the next chapter of mMainForm when a DataMain opened it, else it stops.
''' </summary>
Public Class frmScreenRead
    Inherits Form

    Public mBackForm As frmScreen
    Public mContent As String = ""
    Public mMainForm As DataMain
    Friend WithEvents Label1 As New Label
    Friend WithEvents Label2 As New Label
    Friend WithEvents Timer1 As New Timer
    Private mLines As New List(Of String)
    Private mLine As Integer = 0

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.KeyPreview = True
        Label1.Dock = DockStyle.Fill
        Label1.Padding = New Padding(20)
        Label2.Dock = DockStyle.Bottom
        Label2.Height = 20
        Label2.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(Label1)
        Me.Controls.Add(Label2)
        Timer1.Interval = 2000
    End Sub

    Private Sub frmScreenRead_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim r As Rectangle = mBackForm.Bounds
        r.Inflate(-r.Width \ 8, -r.Height \ 10)
        Me.Bounds = r
        Me.BackColor = My.Settings.TextBack
        Label1.ForeColor = My.Settings.TextColor
        Label1.Font = My.Settings.DefaultFont
        Label2.ForeColor = Color.Gray
        makeLines()
        Timer1.Start()
    End Sub

    ''' <summary>Cuts mContent into lines as wide as the page and shows the first page.</summary>
    Private Sub makeLines()
        Dim perLine As Integer = Math.Max(8, (Label1.ClientSize.Width - 40) \ TextRenderer.MeasureText("中", Label1.Font).Width)
        mLines.Clear()
        mLine = 0
        For Each row As String In mContent.Replace(vbCr, "").Split(CChar(vbLf))
            row = row.Trim
            While row <> ""
                mLines.Add(Strings.Left(row, perLine))
                row = Mid(row, perLine + 1)
            End While
        Next
        showPage()
    End Sub

    Private Function pageRows() As Integer
        Return Math.Max(1, (Label1.ClientSize.Height - 40) \ Label1.Font.Height)
    End Function

    Private Sub showPage()
        Label1.Text = String.Join(vbCrLf, mLines.GetRange(mLine, Math.Min(pageRows, mLines.Count - mLine)).ToArray)
        Label2.Text = "空格 暂停/继续    ↑ 加快  ↓ 减慢 ( " & (Timer1.Interval / 1000).ToString("0.0") & " 秒/行 )    Esc 退出"
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If mLine + pageRows() < mLines.Count Then
            mLine += 1
            showPage()
        ElseIf mMainForm IsNot Nothing Then
            mMainForm.ToolStripButton4_Click(Nothing, Nothing)
            mContent = mMainForm.texteditorDetail.Text
            makeLines()
        Else
            Timer1.Stop()
        End If
    End Sub

    Private Sub frmScreenRead_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.Space
                Timer1.Enabled = Not Timer1.Enabled
            Case Keys.Up
                Timer1.Interval = Math.Max(200, Timer1.Interval - 200)
            Case Keys.Down
                Timer1.Interval += 200
        End Select
        showPage()
    End Sub

    Private Sub Label1_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles Label1.DoubleClick
        Me.Close()
    End Sub

    Private Sub frmScreenRead_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
    End Sub
End Class
