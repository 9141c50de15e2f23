''' <summary>
''' 体验阅读's two-page view inside frmAllRead: two equal pages side by side, Panel1 holding
''' RichTextBox1 and Panel2 RichTextBox2, and the page number in Label3 below them. RichTextBox0,
''' holding the whole text, lies behind RichTextBox1 with the same size, so one Page Down in it
''' covers exactly one page: frmAllRead cuts the pages out of it that way, and 全文拉动 brings it to
''' the front to scroll the whole text. mfrmAllRead is the window it belongs to.
''' </summary>
Public Class AllRead
    Inherits UserControl

    Public mfrmAllRead As frmAllRead
    Friend WithEvents RichTextBox0 As New RichTextBox
    Friend WithEvents RichTextBox1 As New RichTextBox
    Friend WithEvents RichTextBox2 As New RichTextBox
    Friend WithEvents Panel1 As New Panel
    Friend WithEvents Panel2 As New Panel
    Friend WithEvents Label3 As New Label

    Public Sub New()
        Dim t As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .RowCount = 2, .Padding = New Padding(20, 20, 20, 0)}
        t.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        t.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        t.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        t.RowStyles.Add(New RowStyle(SizeType.Absolute, 24))
        For Each p As Panel In {Panel1, Panel2}
            p.Dock = DockStyle.Fill
            p.Margin = New Padding(6)
            p.Padding = New Padding(24)
        Next
        For Each r As RichTextBox In {RichTextBox0, RichTextBox1, RichTextBox2}
            r.Dock = DockStyle.Fill
            r.BorderStyle = BorderStyle.None
            r.ScrollBars = RichTextBoxScrollBars.None
            r.ReadOnly = True
        Next
        Panel1.Controls.Add(RichTextBox1)
        Panel1.Controls.Add(RichTextBox0)
        Panel2.Controls.Add(RichTextBox2)
        Label3.Dock = DockStyle.Fill
        Label3.TextAlign = ContentAlignment.MiddleCenter
        Label3.ForeColor = Color.White
        t.Controls.Add(Panel1, 0, 0)
        t.Controls.Add(Panel2, 1, 0)
        t.Controls.Add(Label3, 0, 1)
        t.SetColumnSpan(Label3, 2)
        Me.Controls.Add(t)
    End Sub

    ''' <summary>
    ''' Page Down (pages 1) or Page Up (pages -1) in a text box: the caret moves that many pages of lines
    ''' and the view shows its line at the top, as the Windows control does for those keys. The readers
    ''' call it where they sent those keys (SendKeys reaches no control under Mono, nor moves its caret).
    ''' </summary>
    Public Shared Sub MovePage(ByVal box As RichTextBox, ByVal pages As Integer)
        Dim lineHeight As Integer = box.Font.Height
        If box.GetFirstCharIndexFromLine(1) > 0 Then lineHeight = Math.Max(1, box.GetPositionFromCharIndex(box.GetFirstCharIndexFromLine(1)).Y - box.GetPositionFromCharIndex(0).Y)
        Dim target As Integer = box.GetLineFromCharIndex(box.SelectionStart) + pages * Math.Max(1, box.ClientSize.Height \ lineHeight)
        Dim idx As Integer = If(target <= 0, 0, box.GetFirstCharIndexFromLine(target))
        box.SelectionStart = box.TextLength
        box.ScrollToCaret()
        box.SelectionStart = If(idx < 0, box.TextLength, idx)
        box.ScrollToCaret()
    End Sub

End Class
