Public Class frmAllRead
    Public mfrmNovelConetnt As frmNovelConetnt = Nothing
    Public mNovelContent As String = ""
    Public mNovelTitle As String = ""
    Public mStart As Long = 0
    ''' <summary>
    ''' Closing the form raises FormClosing, which stops the page-turn and highlight timers before
    ''' the form goes away.
    ''' </summary>
    Private Sub ToolStripStatusLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel2.Click
        Me.Close()
    End Sub

    Private Sub ToolStripStatusLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel1.Click
        NextPage()
    End Sub
    ''' <summary>
    ''' Shows the next two pages by paging through RichTextBox0, which holds the whole chapter, and
    ''' copying each screen's text into RichTextBox1 and RichTextBox2. It is called by the next-page
    ''' link, the auto-turn timer, the highlight timer at the end of a second page, and the back
    ''' link.
    ''' </summary>
    Public Sub NextPage()
        ' The saved font and colours are reapplied to all three boxes before each turn.
        ' RichTextBox0 must match the shown pages, because the amount of text one Page Down covers
        ' depends on its font.
        Me.AllRead1.RichTextBox0.Font = My.Settings.DefaultFont
        Me.AllRead1.RichTextBox0.BackColor = My.Settings.TextBack
        Me.AllRead1.RichTextBox0.ForeColor = My.Settings.TextColor


        Me.AllRead1.RichTextBox1.Font = My.Settings.DefaultFont
        Me.AllRead1.RichTextBox1.BackColor = My.Settings.TextBack
        Me.AllRead1.RichTextBox1.ForeColor = My.Settings.TextColor

        Me.AllRead1.RichTextBox2.Font = My.Settings.DefaultFont
        Me.AllRead1.RichTextBox2.BackColor = My.Settings.TextBack
        Me.AllRead1.RichTextBox2.ForeColor = My.Settings.TextColor

        Me.AllRead1.Panel1.BackColor = My.Settings.TextBack
        Me.AllRead1.Panel2.BackColor = My.Settings.TextBack

        ' Lets pending style changes settle before the caret position is read.
        Application.DoEvents()
        ' mSavePage counts every turn, including those made by the back link, and Label3 shows the
        ' count.
        mSavePage += 1
        Me.AllRead1.Label3.Text = mSavePage.ToString
        ' The phrases kept for a restart belong to the pages shown before, so highlighting starts
        ' again at the first phrase of the new first page.
        mPage = 0
        mIMove = 1
        mIC = 0
        ' A caret at or past the end means the chapter is used up. The source form's
        ' ToolStripButton4 handler is invoked, then its title and editor text are taken as the new
        ' chapter. With no book tab behind the reader, the end of the text is the end.
        If Me.AllRead1.RichTextBox0.SelectionStart >= Me.AllRead1.RichTextBox0.TextLength AndAlso Me.mfrmNovelConetnt IsNot Nothing Then
            Me.mfrmNovelConetnt.ToolStripButton4_Click(Nothing, Nothing)
            mNovelTitle = Me.mfrmNovelConetnt.ToolStripLabel1.Text.Trim
            mNovelContent = Me.mfrmNovelConetnt.texteditorDetail.Text
            ' The text is reloaded only when highlight reading is off. In highlight mode the
            ' Timer1 tick path calls this method and rebuilds the phrases itself.
            If Timer1.Enabled = False Then
                frmAllRead_Load(Nothing, Nothing)
            End If


        End If

        ' Each Page Down (AllRead.MovePage) moves RichTextBox0's caret by one page; the box takes
        ' the focus first.
        Me.AllRead1.RichTextBox0.Focus()
        Dim iShow As Integer
        Dim iBegin As Integer = Me.AllRead1.RichTextBox0.SelectionStart
        ' Mid is 1-based, so a caret at 0 becomes start 1.
        If iBegin = 0 Then
            iBegin = 1
        End If
        ' After each Page Down, SelectionStart holds the
        ' scrolled position. Example: caret 0 gives iBegin 1; after Page Down the caret is 500, so
        ' Mid(text, 1, 499) fills page one.
        AllRead.MovePage(Me.AllRead1.RichTextBox0, 1)
        Application.DoEvents()
        iShow = Me.AllRead1.RichTextBox0.SelectionStart
        If iShow = 0 Then iShow = 1
        Me.AllRead1.RichTextBox1.Text = Mid(Me.AllRead1.RichTextBox0.Text, iBegin, iShow - iBegin)

        ' The second page starts where the first ended. With the caret moving from 500 to 1000,
        ' Mid(text, 500, 500) fills page two. At the end of the text the caret does not move, the
        ' length is 0, and the page is empty.
        iBegin = iShow
        AllRead.MovePage(Me.AllRead1.RichTextBox0, 1)
        Application.DoEvents()
        iShow = Me.AllRead1.RichTextBox0.SelectionStart
        If iShow = 0 Then iShow = 1
        Me.AllRead1.RichTextBox2.Text = Mid(Me.AllRead1.RichTextBox0.Text, iBegin, iShow - iBegin)

    End Sub
    ''' <summary>
    ''' Does the same two-screen slicing as NextPage, from the current caret. It skips restyling,
    ''' the page counter and the end-of-chapter check, and reports failures through
    ''' ShowStandardError.
    ''' </summary>
    Public Sub setNowPage()
        Try
            Me.AllRead1.RichTextBox0.Focus()
            Dim iShow As Integer
            Dim iBegin As Integer = Me.AllRead1.RichTextBox0.SelectionStart
            If iBegin = 0 Then
                iBegin = 1
            End If
            AllRead.MovePage(Me.AllRead1.RichTextBox0, 1)
            Application.DoEvents()
            iShow = Me.AllRead1.RichTextBox0.SelectionStart
            If iShow = 0 Then iShow = 1
            Me.AllRead1.RichTextBox1.Text = Mid(Me.AllRead1.RichTextBox0.Text, iBegin, iShow - iBegin)

            iBegin = iShow
            AllRead.MovePage(Me.AllRead1.RichTextBox0, 1)
            Application.DoEvents()
            iShow = Me.AllRead1.RichTextBox0.SelectionStart
            If iShow = 0 Then iShow = 1
            Me.AllRead1.RichTextBox2.Text = Mid(Me.AllRead1.RichTextBox0.Text, iBegin, iShow - iBegin)
        Catch ex As Exception
            ShowStandardError(ex, "setNowPage")
        End Try
    End Sub
    ''' <summary>
    ''' Timer4 is not stopped here; it switches itself off after its single tick.
    ''' </summary>
    Private Sub frmAllRead_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Timer1.Enabled = False
        Timer3.Enabled = False
        Timer2.Enabled = False
    End Sub

    ''' <summary>
    ''' Also re-run by NextPage to load a new chapter, so all of it must be safe to repeat:
    ''' defaults, timer interval, styling, text and window bounds.
    ''' </summary>
    Private Sub frmAllRead_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Gives the AllRead control a link back to this form.
        AllRead1.mfrmAllRead = Me

        ' Bak8 is the highlight speed factor and bak9 the auto-turn delay in tenths of a second.
        ' Both are filled in with defaults when empty.
        If My.Settings.Bak8 = "" Then My.Settings.Bak8 = 100
        If My.Settings.bak9 = "" Then My.Settings.bak9 = 200
        Me.TextBox1.Text = My.Settings.bak9
        ' Example: bak9 200 gives 200 × 100 = 20000 ms between automatic turns.
        Me.Timer3.Interval = CInt(My.Settings.bak9) * 100


        Me.AllRead1.RichTextBox0.Font = My.Settings.DefaultFont
        Me.AllRead1.RichTextBox0.BackColor = My.Settings.TextBack
        Me.AllRead1.RichTextBox0.ForeColor = My.Settings.TextColor

        Me.AllRead1.RichTextBox1.Font = My.Settings.DefaultFont
        Me.AllRead1.RichTextBox1.BackColor = My.Settings.TextBack
        Me.AllRead1.RichTextBox1.ForeColor = My.Settings.TextColor

        Me.AllRead1.RichTextBox2.Font = My.Settings.DefaultFont
        Me.AllRead1.RichTextBox2.BackColor = My.Settings.TextBack
        Me.AllRead1.RichTextBox2.ForeColor = My.Settings.TextColor

        Me.AllRead1.Panel1.BackColor = My.Settings.TextBack
        Me.AllRead1.Panel2.BackColor = My.Settings.TextBack
        ' With no chapter handed over, reading starts at the source editor's caret. For text of
        ' length 10000 with the caret at 3000, the last 7000 characters are shown.
        If mNovelContent = "" Then
            Me.AllRead1.RichTextBox0.Text = Strings.Right(Me.mfrmNovelConetnt.texteditorDetail.Text, mfrmNovelConetnt.texteditorDetail.Text.Length - mfrmNovelConetnt.texteditorDetail.SelectionStart)
            Me.ToolStripStatusLabel4.Text = mfrmNovelConetnt.ToolStripLabel1.Text
        Else
            Me.AllRead1.RichTextBox0.Text = mNovelContent
            Me.ToolStripStatusLabel4.Text = mNovelTitle
        End If

        ' Fills the screen's working area, which leaves the taskbar uncovered.
        With Me
            .Top = My.Computer.Screen.WorkingArea.Top
            .Left = My.Computer.Screen.WorkingArea.Left
            .Width = My.Computer.Screen.WorkingArea.Width
            .Height = My.Computer.Screen.WorkingArea.Height
        End With


    End Sub

    ''' <summary>
    ''' Starts or restarts highlight reading on the page chosen by mPage, at phrase mIC. Because
    ''' Stop keeps mIC, restarting resumes at the same phrase, unless the pages were turned in
    ''' between. Timer1_Tick also calls this to set up each new page.
    ''' </summary>
    Private Sub ToolStripStatusLabel3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel3.Click
        ToolStripStatusLabel10.Visible = True
        ToolStripStatusLabel5.Enabled = True
        ToolStripStatusLabel6.Enabled = True
        ToolStripStatusLabel3.Enabled = False
        Timer1.Enabled = True

        ' Both pages are dimmed to silver, and only the current phrase is drawn black.
        Me.AllRead1.RichTextBox1.ForeColor = System.Drawing.Color.Silver

        Me.AllRead1.RichTextBox2.ForeColor = System.Drawing.Color.Silver
        Dim sContent As String = ""
        If mPage = 0 Then
            sContent = Me.AllRead1.RichTextBox1.Text
        Else
            sContent = Me.AllRead1.RichTextBox2.Text
        End If
        ' Chinese and ASCII punctuation, plus backslash, all become '|' so Split cuts the page
        ' into phrases. Text after the last mark becomes the final element.
        sContent = sContent.Replace("，", "|")
        sContent = sContent.Replace("。", "|")
        sContent = sContent.Replace("：", "|")
        sContent = sContent.Replace("；", "|")
        sContent = sContent.Replace("？", "|")
        sContent = sContent.Replace("！", "|")
        sContent = sContent.Replace("、", "|")
        sContent = sContent.Replace(",", "|")
        sContent = sContent.Replace(".", "|")
        sContent = sContent.Replace(":", "|")
        sContent = sContent.Replace(";", "|")
        sContent = sContent.Replace("?", "|")
        sContent = sContent.Replace("!", "|")
        sContent = sContent.Replace("\", "|")
        mSContent = sContent.Split("|"c)
        If mPage = 0 Then
            ' The phrase is located by its first occurrence in the page. The selection is one
            ' character longer so the following punctuation mark is lit too.
            mIMove = Me.AllRead1.RichTextBox1.Text.IndexOf(mSContent(mIC))
            Me.AllRead1.RichTextBox1.Select(mIMove, mSContent(mIC).Length + 1)
            Me.AllRead1.RichTextBox1.SelectionColor = System.Drawing.Color.Black
        Else
            mIMove = Me.AllRead1.RichTextBox2.Text.IndexOf(mSContent(mIC))
            Me.AllRead1.RichTextBox2.Select(mIMove, mSContent(mIC).Length + 1)
            Me.AllRead1.RichTextBox2.SelectionColor = System.Drawing.Color.Black
        End If
        ' Shorter phrases get twice the time per character. With Bak8 100, a 12-character phrase
        ' lasts 12 × 80 = 960 ms and a 6-character phrase 6 × 160 = 960 ms. The empty phrase between
        ' two marks in a row gets 1 ms, as a timer interval must be above 0.
        If mSContent(mIC).Length > 10 Then
            Timer1.Interval = Math.Max(1, mSContent(mIC).Length * (CInt(My.Settings.Bak8) - 20))
        Else
            Timer1.Interval = Math.Max(1, mSContent(mIC).Length * ((2 * CInt(My.Settings.Bak8)) - 40))
        End If
    End Sub
    ''' <summary>
    ''' mIMove is where the current phrase starts in the displayed page, mIC is its index in
    ''' mSContent, and mSContent holds the phrases of that page.
    ''' </summary>
    Dim mIMove As Integer = 1
    Private mIC As Integer = 0
    Private mSContent() As String
    Private mPage As Integer = 0 '0是第一页，1是第二页
    ''' <summary>
    ''' Each tick greys the current phrase, moves to the next one and lights it. The last split
    ''' element is never shown: for "a，b。" the split gives three items, and the page ends once mIC
    ''' reaches 2. When the first page is done it moves to the second; when the second is done it
    ''' turns two pages and starts again on the first.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If mPage = 0 Then
                Me.AllRead1.RichTextBox1.Select(mIMove, mSContent(mIC).Length + 1)
                Me.AllRead1.RichTextBox1.SelectionColor = System.Drawing.Color.Silver
            Else
                Me.AllRead1.RichTextBox2.Select(mIMove, mSContent(mIC).Length + 1)
                Me.AllRead1.RichTextBox2.SelectionColor = System.Drawing.Color.Silver
            End If
            mIC += 1
            If mIC >= mSContent.Length - 1 Then
                If mPage = 1 Then
                    Me.NextPage()
                    mPage = 0
                    mIMove = 1
                    mIC = 0
                    ToolStripStatusLabel3_Click(Nothing, Nothing)
                Else
                    mPage = 1
                    mIMove = 1
                    mIC = 0
                    ToolStripStatusLabel3_Click(Nothing, Nothing)
                End If

            End If
            ' After a page switch the phrase list was just rebuilt, and phrase 0 is measured and
            ' lit again here.
            If mSContent(mIC).Length > 10 Then
                Timer1.Interval = Math.Max(1, mSContent(mIC).Length * (CInt(My.Settings.Bak8) - 20))
            Else
                Timer1.Interval = Math.Max(1, mSContent(mIC).Length * ((2 * CInt(My.Settings.Bak8)) - 40))
            End If


            If mPage = 0 Then
                mIMove = Me.AllRead1.RichTextBox1.Text.IndexOf(mSContent(mIC), If(mIC = 0, 0, mIMove + mSContent(mIC - 1).Length))
                Me.AllRead1.RichTextBox1.Select(mIMove, mSContent(mIC).Length + 1)
                Me.AllRead1.RichTextBox1.SelectionColor = System.Drawing.Color.Black
            Else
                mIMove = Me.AllRead1.RichTextBox2.Text.IndexOf(mSContent(mIC), If(mIC = 0, 0, mIMove + mSContent(mIC - 1).Length))
                Me.AllRead1.RichTextBox2.Select(mIMove, mSContent(mIC).Length + 1)
                Me.AllRead1.RichTextBox2.SelectionColor = System.Drawing.Color.Black
            End If
            ' Moves the source editor's caret to the phrase, so the main reader follows along. A
            ' phrase that is not found or cannot be set is ignored.
            Try
                Me.mfrmNovelConetnt.texteditorDetail.SelectionStart = Me.mfrmNovelConetnt.texteditorDetail.Text.IndexOf(mSContent(mIC))
            Catch ex As Exception
            End Try
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' mBooPage makes the catch-up scrolling in Timer2_Tick happen only once. mSavePage is public,
    ''' so the opener can set the page to resume from.
    ''' </summary>
    Dim mBooPage As Boolean = False
    Public mSavePage As Integer = 0
    ''' <summary>
    ''' Timer2 is enabled at design time and turns itself off on its first tick, so this runs once,
    ''' after Load has filled RichTextBox0. Example: mSavePage 3 sends four Page Downs, because the
    ''' loop is inclusive, before the first two pages are shown.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Timer2.Enabled = False
        If mBooPage = False Then
            mBooPage = True
            For i As Integer = 0 To mSavePage
                AllRead1.RichTextBox0.Focus()
                AllRead.MovePage(Me.AllRead1.RichTextBox0, 1)
                Application.DoEvents()
            Next
        End If
        NextPage()
    End Sub

    ''' <summary>
    ''' A lower Bak8 means shorter intervals and faster highlighting. Steps of 5 stop once the value
    ''' is below 30, so from 100 the floor is 25. The new speed applies from the next tick.
    ''' </summary>
    Private Sub ToolStripStatusLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel5.Click
        If CInt(My.Settings.Bak8) < 30 Then Exit Sub
        My.Settings.Bak8 = CInt(My.Settings.Bak8) - 5
    End Sub

    ''' <summary>
    ''' Slows highlighting by raising Bak8 in steps of 5. The check allows 300 to become 305, then
    ''' blocks further increases.
    ''' </summary>
    Private Sub ToolStripStatusLabel6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel6.Click
        If CInt(My.Settings.Bak8) > 300 Then Exit Sub
        My.Settings.Bak8 = CInt(My.Settings.Bak8) + 5
    End Sub


    ''' <summary>
    ''' Only Timer1 stops. The lit phrase, mIC and mPage stay as they are for a later restart.
    ''' </summary>
    Private Sub ToolStripStatusLabel10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel10.Click
        ToolStripStatusLabel5.Enabled = False
        ToolStripStatusLabel6.Enabled = False
        ToolStripStatusLabel3.Enabled = True

        Timer1.Enabled = False
        ToolStripStatusLabel10.Visible = False

    End Sub
    ''' <summary>
    ''' The caret sits after the two displayed screens. Four Page Ups followed by the two Page Downs
    ''' inside NextPage leave the previous pair shown. Near the top, Page Up stops at the start of
    ''' the text.
    ''' </summary>
    Public Sub ToolStripStatusLabel12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel12.Click
        For i As Integer = 0 To 3
            AllRead1.RichTextBox0.Focus()
            AllRead.MovePage(Me.AllRead1.RichTextBox0, -1)
            Application.DoEvents()
        Next
        NextPage()
    End Sub

    ''' <summary>
    ''' RichTextBox0 is not recoloured here; NextPage copies the saved TextBack to it on the next
    ''' turn.
    ''' </summary>
    Private Sub BackToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackToolStripMenuItem.Click
        Try
            Using dlg As New ColorDialog
                dlg.Color = AllRead1.RichTextBox1.BackColor
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    AllRead1.RichTextBox1.BackColor = dlg.Color
                    AllRead1.RichTextBox2.BackColor = dlg.Color
                    My.Settings.TextBack = Me.AllRead1.RichTextBox1.BackColor
                    Me.AllRead1.Panel1.BackColor = My.Settings.TextBack
                    Me.AllRead1.Panel2.BackColor = My.Settings.TextBack
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error")
        End Try
    End Sub


    Private Sub TextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextToolStripMenuItem.Click
        Try
            Using dlg As New ColorDialog
                dlg.Color = AllRead1.RichTextBox1.ForeColor
                If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    AllRead1.RichTextBox1.ForeColor = dlg.Color
                    AllRead1.RichTextBox2.ForeColor = dlg.Color
                    My.Settings.TextColor = Me.AllRead1.RichTextBox1.ForeColor
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Font colour is turned off in the dialog because text colour has its own menu item. The saved
    ''' font also reaches RichTextBox0 on the next NextPage, which changes how much text each page
    ''' holds.
    ''' </summary>
    Private Sub TestFontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestFontToolStripMenuItem.Click

        fd.ShowColor = False
        If fd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            AllRead1.RichTextBox1.Font = fd.Font
            AllRead1.RichTextBox2.Font = fd.Font
            My.Settings.DefaultFont = fd.Font
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Restores a 12 pt font, black text and the light background also used by TextBox1. TextSize
    ''' is reset to 1.0, and the settings are saved.
    ''' </summary>
    Private Sub DefaultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultToolStripMenuItem.Click
        AllRead1.RichTextBox1.Font = New Font("微软雅黑", 12, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        My.Settings.DefaultFont = AllRead1.RichTextBox1.Font
        AllRead1.RichTextBox1.ForeColor = System.Drawing.Color.Black
        My.Settings.TextColor = AllRead1.RichTextBox1.ForeColor
        AllRead1.RichTextBox1.BackColor = Drawing.Color.FromArgb(237, 245, 253)
        My.Settings.TextBack = AllRead1.RichTextBox1.BackColor

        AllRead1.RichTextBox2.Font = New Font("微软雅黑", 12, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        AllRead1.RichTextBox2.ForeColor = System.Drawing.Color.Black
        AllRead1.RichTextBox2.BackColor = Drawing.Color.FromArgb(237, 245, 253)

        My.Settings.TextSize = 1.0
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Hidden at design time. The stored TextSize ends equal to RichTextBox1's ZoomFactor.
    ''' </summary>
    Private Sub ZoombigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoombigToolStripMenuItem.Click

        Try
            My.Settings.TextSize += 0.1
        Catch ex As Exception

        End Try

        My.Settings.TextSize = AllRead1.RichTextBox1.ZoomFactor
    End Sub

    Private Sub ZoomsmallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomsmallToolStripMenuItem.Click

        Try
            My.Settings.TextSize -= 0.1
        Catch ex As Exception

        End Try

        My.Settings.TextSize = AllRead1.RichTextBox1.ZoomFactor
    End Sub

    ''' <summary>
    ''' TextBox1 holds tenths of a second, so 200 gives a 20000 ms interval. Non-numeric text leaves
    ''' the interval as it was, and each click toggles automatic turning.
    ''' </summary>
    Private Sub ToolStripStatusLabel7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel7.Click
        If IsNumeric(Me.TextBox1.Text) Then
            Timer3.Interval = CInt(Me.TextBox1.Text) * 100
        End If
        Timer3.Enabled = Not Timer3.Enabled
        If Timer3.Enabled Then
            Me.ToolStripStatusLabel7.Text = "停止翻页      /秒"
        Else
            Me.ToolStripStatusLabel7.Text = "自动翻页      /秒"
        End If
    End Sub

    ''' <summary>
    ''' At the end of a chapter, NextPage loads the next one, so automatic turning continues across
    ''' chapters.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        NextPage()
    End Sub

    ''' <summary>
    ''' The box's value is written to bak9 whether or not it is numeric. Non-numeric text is
    ''' replaced with "200" first.
    ''' </summary>
    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        If IsNumeric(Me.TextBox1.Text) Then
            Timer3.Interval = CInt(Me.TextBox1.Text) * 100
        Else
            Me.TextBox1.Text = "200"
            Timer3.Interval = 200000
        End If
        My.Settings.bak9 = Me.TextBox1.Text
    End Sub

    ''' <summary>
    ''' The form starts with ShowInTaskbar False; this menu item, hidden at design time, switches
    ''' it.
    ''' </summary>
    Private Sub ShowtaskToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowtaskToolStripMenuItem.Click
        ShowtaskToolStripMenuItem.Checked = Not ShowtaskToolStripMenuItem.Checked
        Me.ShowInTaskbar = Not Me.ShowInTaskbar
    End Sub

    Private Sub ToolStripStatusLabel8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Puts the full-chapter box in front of the two pages. The link is disabled after use, and
    ''' nothing here sends the box back.
    ''' </summary>
    Private Sub ToolStripStatusLabel8_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel8.Click
        AllRead1.RichTextBox0.BringToFront()
        ToolStripStatusLabel8.Enabled = False
    End Sub

    ''' <summary>
    ''' Timer4 is enabled at design time with a 30-second interval; its only tick switches it off.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Timer4.Enabled = False
    End Sub
End Class
