Imports System.Threading.Thread
Imports Novel.Windows.Forms.CustomBrowser
Partial Public Class frmNovelConetnt
    Inherits WeifenLuo.WinFormsUI.DockContent

    '播放

    ''' <summary>
    ''' Picks the text background colour, starting the dialog from the current one, and keeps the
    ''' choice in My.Settings.TextBack. Any exception is only reported in a message box.
    ''' </summary>
    Private Sub BackToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackToolStripMenuItem.Click
        Try
            Using colorDialog1 As New ColorDialog
                colorDialog1.Color = Me.texteditorDetail.BackColor
                If colorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Me.texteditorDetail.BackColor = colorDialog1.Color
                    My.Settings.TextBack = Me.texteditorDetail.BackColor
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the background picker, for the text colour kept in My.Settings.TextColor.
    ''' </summary>
    Private Sub TextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextToolStripMenuItem.Click
        Try
            Using colorDialog1 As New ColorDialog
                colorDialog1.Color = Me.texteditorDetail.ForeColor
                If colorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Me.texteditorDetail.ForeColor = colorDialog1.Color
                    My.Settings.TextColor = Me.texteditorDetail.ForeColor
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Colour choice is hidden because text colour has its own menu item. Unlike the colour
    ''' pickers, this calls My.Settings.Save at once.
    ''' </summary>
    Private Sub TestFontToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestFontToolStripMenuItem.Click
        Me.fd.ShowColor = False
        If Me.fd.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Me.texteditorDetail.Font = Me.fd.Font
            My.Settings.DefaultFont = Me.fd.Font
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Resets font, text colour, background (RGB 237, 245, 253) and zoom to fixed values. It writes
    ''' each to My.Settings and saves them in one call at the end.
    ''' </summary>
    Private Sub DefaultToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultToolStripMenuItem.Click
        Me.texteditorDetail.Font = New Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        My.Settings.DefaultFont = Me.texteditorDetail.Font
        Me.texteditorDetail.ForeColor = Color.Black
        My.Settings.TextColor = Me.texteditorDetail.ForeColor
        Me.texteditorDetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(253, Byte), Integer))
        My.Settings.TextBack = Me.texteditorDetail.BackColor
        Me.texteditorDetail.ZoomFactor = 1.0!
        My.Settings.TextSize = 1.0!
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Zoom grows in steps of 0.1, for example 1.0 to 1.1. The stored size is changed first and
    ''' then applied. A factor the RichTextBox rejects throws, and the Catch falls back to 1.0 on
    ''' the control only.
    ''' </summary>
    Private Sub ZoombigToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoombigToolStripMenuItem.Click
        Try
            My.Settings.TextSize = My.Settings.TextSize + 0.1
            Me.texteditorDetail.ZoomFactor = My.Settings.TextSize
        Catch ex As Exception
            Me.texteditorDetail.ZoomFactor = 1.0!
        End Try

    End Sub

    ''' <summary>
    ''' Mirror of the zoom-in handler. Repeated clicks can push the stored size below what the
    ''' RichTextBox accepts, and the Catch then shows zoom 1.0.
    ''' </summary>
    Private Sub ZoomsmallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomsmallToolStripMenuItem.Click
        Try
            My.Settings.TextSize = My.Settings.TextSize - 0.1
            Me.texteditorDetail.ZoomFactor = My.Settings.TextSize
        Catch ex As Exception
            Me.texteditorDetail.ZoomFactor = 1.0!
            My.Settings.TextSize = 1.0!
        End Try
    End Sub

    ''' <summary>
    ''' Writes the generated book text to a user-chosen .txt file in the system ANSI code page
    ''' (Encoding.Default). An empty strResult skips the dialog, but the export button is always
    ''' restored to its idle label and enabled state that TXTToolStripMenuItem_Click changed.
    ''' </summary>
    Sub saveBook(ByVal strResult As String)
        If strResult <> "" Then
            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments  '默认地址在 我的文档
            saveFileDialog1.Filter = "文本文件(*.txt)|*.txt"
            ' The suggested name is the tab title plus the row count. A book "X" with 120 rows
            ' gives "X 共120章.txt".
            saveFileDialog1.FileName = Me.TabText & " 共" & Me.DVList.RowCount.ToString & "章.txt"
            If saveFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim sName As String = saveFileDialog1.FileName  '获取要保存的全路径
                My.Computer.FileSystem.WriteAllText(sName, strResult, False, System.Text.Encoding.Default)
            End If
        End If
        Me.TxtBookToolStripMenuItem.Text = "生成电子书"
        Me.TxtBookToolStripMenuItem.Enabled = True
    End Sub
    ''' <summary>
    ''' Scans rows from last to first and returns True at the first row whose "id" cell text is
    ''' empty. A null cell makes ToString throw, and the empty Catch then returns the initial False.
    ''' </summary>
    Private Function BooCheckSave() As Boolean
        BooCheckSave = False
        Try
            For i As Integer = Me.DVList.RowCount - 1 To 0 Step -1
                If Me.DVList.Rows(i).Cells("id").Value.ToString = "" Then
                    BooCheckSave = True
                    Exit For
                End If
            Next
        Catch ex As Exception
        End Try
    End Function

    '删除章节
    Private Sub DVList_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DVList.KeyDown
        ' Delete on the list runs the delete menu handler with no sender or args, so both paths
        ' share one deletion routine.
        Try
            If e.KeyCode = Keys.Delete Then
                DeleteToolStripMenuItem_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub texteditorDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles texteditorDetail.TextChanged

    End Sub

    ''' <summary>
    ''' Search tabs are identified by the string "搜索：" plus the trimmed title, used as TabText, Text
    ''' and Tag. A new frmNovelSearch is docked only when G_Main.boo_ShowFormTure returns False for
    ''' that string.
    ''' </summary>
    Private Sub ToolStripButton2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        Dim NewForm As Form = Nothing
        If G_Main.boo_ShowFormTure("搜索：" & Me.Title.Trim, NewForm) = False Then
            Dim NCT = New frmNovelSearch
            NCT.KeyWord = Me.Title.Trim
            NCT.TabText = "搜索：" & Me.Title.Trim
            NCT.Text = NCT.TabText
            NCT.Tag = NCT.TabText
            NCT.Show(G_Main.DockPanel)
        End If
    End Sub

    ''' <summary>
    ''' Only asks for the target path. The PDF is produced by frmPdfMake, which gets this form
    ''' through frmNC so it can read the book. A blank or whitespace path opens nothing.
    ''' </summary>
    Private Sub PDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDFToolStripMenuItem.Click
        Dim pdfFile = New SaveFileDialog()
        pdfFile.RestoreDirectory = True
        pdfFile.Filter = "PDF文件(*.pdf)|*.pdf|所有文件(*.*)|*.*"
        pdfFile.FileName = Me.Title & ".pdf"
        If pdfFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim FN = pdfFile.FileName
            If FN.Trim <> "" Then
                Dim frmpdf As New frmPdfMake
                frmpdf.frmNC = Me
                frmpdf.Text = FN
                frmpdf.FileName = FN
                frmpdf.Show()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Disables and relabels the export button and lets DoEvents repaint it before the work starts.
    ''' Generation is handed to DatabaseBackDo in "saveChapContent" mode with the list and this
    ''' form, and saveBook restores the button.
    ''' </summary>
    Private Sub TXTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXTToolStripMenuItem.Click
        Try
            Me.TxtBookToolStripMenuItem.Enabled = False
            Me.TxtBookToolStripMenuItem.Text = "正在生成,请稍后..."
            System.Windows.Forms.Application.DoEvents()
            Dim mD As New DatabaseBackDo
            mD.mType = "saveChapContent"
            mD.mName = Me.TabText & " 共" & Me.DVList.RowCount.ToString & "章"
            mD.mDVlist = Me.DVList
            mD.mForm = Me
            mD.startRunBGSearch()
        Catch ex As Exception
            ShowStandardError(ex, "TxtBookToolStripMenuItem_Click")
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode: the text becomes writable, an ivory background marks editing, and the save
    ''' button and its separator appear. ToolStripButton9_Click leaves the mode.
    ''' </summary>
    Private Sub ToolStripButton6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Me.texteditorDetail.ReadOnly = False
        Me.texteditorDetail.BackColor = System.Drawing.Color.Ivory
        Me.ToolStripButton9.Visible = True
        Me.ToolStripSeparator12.Visible = True
    End Sub

    ''' <summary>
    ''' Each tick greys the phrase just read, advances mIC and sets the next interval from the new
    ''' phrase's length. It then finds and blackens the new phrase and returns focus to TextBox1.
    ''' After the last phrase the timer stops.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.texteditorDetail.Focus()
            ' The length plus one also covers the punctuation mark that followed the phrase in the
            ' original text.
            Me.texteditorDetail.Select(Me.mIMove, Me.mSContent(Me.mIC).Length + 1)
            Me.texteditorDetail.SelectionColor = Color.Silver
            Me.mIC += 1
            If Me.mIC >= Me.mSContent.Length Then
                Me.Timer1.Enabled = False
                Me.mIC = 0
                Exit Sub
            End If
            ' Longer phrases get 100 ms per character and short ones 200 ms, so 15 characters last
            ' 1500 ms while 10 characters last 2000 ms. An empty phrase yields interval 0, which
            ' Timer rejects with an exception.
            If Me.mSContent(Me.mIC).Length > 10 Then
                Me.Timer1.Interval = Me.mSContent(Me.mIC).Length * 100
            Else
                Me.Timer1.Interval = Me.mSContent(Me.mIC).Length * 200
            End If
            ' IndexOf searches from the end of the previous phrase, so the offset is that of the
            ' phrase's next occurrence.
            Me.mIMove = Me.texteditorDetail.Text.IndexOf(Me.mSContent(Me.mIC), Me.mIMove + Me.mSContent(Me.mIC - 1).Length)
            Me.texteditorDetail.Select(Me.mIMove, Me.mSContent(Me.mIC).Length + 1)
            Me.texteditorDetail.SelectionColor = Color.Black
            Me.TextBox1.Focus()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts highlighting: the timer is enabled, all text turns silver, and the text is split into
    ''' phrases. The phrase at the current mIC is then shown in black, with the first interval set
    ''' by the same length rule as Timer1_Tick.
    ''' </summary>
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        Me.Timer1.Enabled = True
        Me.texteditorDetail.ForeColor = Color.Silver
        Dim a As String = Me.texteditorDetail.Text
        a = a.Replace("，", "|")
        a = a.Replace("。", "|")
        a = a.Replace("：", "|")
        a = a.Replace("；", "|")
        a = a.Replace("？", "|")
        a = a.Replace("！", "|")
        a = a.Replace("、", "|")
        a = a.Replace(",", "|")
        a = a.Replace(".", "|")
        a = a.Replace(":", "|")
        a = a.Replace(";", "|")
        a = a.Replace("?", "|")
        a = a.Replace("!", "|")
        a = a.Replace("\", "|")
        Me.mSContent = a.Split(New Char() {"|"c})
        Me.mIMove = Me.texteditorDetail.Text.IndexOf(Me.mSContent(Me.mIC))
        Me.texteditorDetail.Select(Me.mIMove, Me.mSContent(Me.mIC).Length + 1)
        Me.texteditorDetail.SelectionColor = Color.Black
        If Me.mSContent(Me.mIC).Length > 10 Then
            Me.Timer1.Interval = Me.mSContent(Me.mIC).Length * 100
        Else
            Me.Timer1.Interval = Me.mSContent(Me.mIC).Length * 200
        End If
    End Sub

    ''' <summary>
    ''' Focus stays on the text box while AllRead.MovePage pages it down. DoEvents lets
    ''' the Page Down be processed before the caret is compared. An unmoved caret means the end is
    ''' reached, and ToolStripButton4_Click is run.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            Me.texteditorDetail.Focus()
            Dim HL = Me.texteditorDetail.SelectionStart
            AllRead.MovePage(Me.texteditorDetail, 1)
            System.Windows.Forms.Application.DoEvents()
            If HL = Me.texteditorDetail.SelectionStart Then
                ToolStripButton4_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Any non-numeric entry becomes 60 seconds before being stored and applied. The button's
    ''' Checked state and the timer's Enabled state each flip, so they stay in step only if they
    ''' start in step. The interval box and label show only while checked.
    ''' </summary>
    Private Sub ToolStripSplitButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSplitButton1.Click
        If Not IsNumeric(ToolStripTextBox1.Text.Trim) OrElse CDbl(ToolStripTextBox1.Text.Trim) <= 0 Then
            ToolStripTextBox1.Text = 60
        End If
        My.Settings.AD = Me.ToolStripTextBox1.Text.Trim
        Me.Timer2.Interval = My.Settings.AD * 1000
        Me.ToolStripSplitButton1.Checked = Not Me.ToolStripSplitButton1.Checked
        Me.Timer2.Enabled = Not Me.Timer2.Enabled
        Me.ToolStripTextBox1.Visible = Me.ToolStripSplitButton1.Checked
        Me.ToolStripLabel2.Visible = Me.ToolStripSplitButton1.Checked
    End Sub

    Private Sub ToolStripTextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click
    End Sub

    ''' <summary>
    ''' Reapplies the interval when the box loses focus, with the same fallback to 60. It does not
    ''' start or stop the timer.
    ''' </summary>
    Private Sub ToolStripTextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.LostFocus
        If Not IsNumeric(ToolStripTextBox1.Text.Trim) OrElse CDbl(ToolStripTextBox1.Text.Trim) <= 0 Then
            ToolStripTextBox1.Text = 60
        End If
        My.Settings.AD = Me.ToolStripTextBox1.Text.Trim
        Me.Timer2.Interval = My.Settings.AD * 1000
    End Sub

    Private Sub ShareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            ShowStandardError(ex, "ShareToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub AllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

        Catch ex As Exception
            ShowStandardError(ex, "ShareToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Me.PictureBox2.Visible = False
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Me.texteditorDetail.Copy()
    End Sub

    ''' <summary>
    ''' After pasting, the saved zoom, font and colours are reapplied to the whole control, so
    ''' pasted text takes the reader's settings. This also replaces an ivory edit background with
    ''' the saved one.
    ''' </summary>
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Me.texteditorDetail.Paste()
        Me.texteditorDetail.ZoomFactor = My.Settings.TextSize
        Me.texteditorDetail.Font = My.Settings.DefaultFont
        Me.texteditorDetail.BackColor = My.Settings.TextBack
        Me.texteditorDetail.ForeColor = My.Settings.TextColor
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
        Me.texteditorDetail.Cut()
    End Sub

    Private Sub AllToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllToolStripMenuItem.Click
        Me.texteditorDetail.SelectAll()
    End Sub

    ''' <summary>
    ''' Saves the edited chapter into list column 9 and into TBOOK_CONTENT.BC_CONTENT for the BC_ID
    ''' in column 11. The button is disabled and repainted while saving. The text then returns to
    ''' read-only with the saved background.
    ''' </summary>
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        Me.ToolStripButton9.Enabled = False
        System.Windows.Forms.Application.DoEvents()
        Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells(9).Value = Me.texteditorDetail.Text
        update_BookTable("TBOOK_CONTENT", "BC_ID", Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells(11).Value.ToString, "BC_CONTENT", Me.texteditorDetail.Text, "")
        Me.ToolStripButton9.Enabled = True

        Me.ToolStripButton9.Visible = False
        Me.ToolStripSeparator12.Visible = False
        Me.texteditorDetail.ReadOnly = True
        Me.texteditorDetail.BackColor = My.Settings.TextBack
    End Sub

    ''' <summary>
    ''' frmWebRead gets this form as NewfrmNovelConetnt and runs modally. It is disposed explicitly
    ''' because ShowDialog does not dispose the form on close.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        Dim nfm = New frmWebRead
        nfm.NewfrmNovelConetnt = Me
        nfm.ShowDialog()
        nfm.Dispose()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' The toggle state controls whether Panel2 and Splitter1 are shown, and both always follow it
    ''' together.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        Me.SaveToolStripMenuItem.Checked = Not Me.SaveToolStripMenuItem.Checked
        Me.Splitter1.Visible = Me.SaveToolStripMenuItem.Checked
        Me.Panel2.Visible = Me.SaveToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Cancelling NewWindow keeps pop-ups from opening a separate browser window. Link clicks are
    ''' handled by LinkClicked.
    ''' </summary>
    Private Sub WebBrowser1_NewWindow(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WebBrowser1.NewWindow
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Every progress event also pulls focus back to the text box.
    ''' </summary>
    Private Sub WebBrowser1_ProgressChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserProgressChangedEventArgs) Handles WebBrowser1.ProgressChanged
        If Me.texteditorDetail.Focused = False Then
            Me.texteditorDetail.Focus()
        End If
        ' Tag "0" only hides a visible bar. Otherwise a progress of 0 hides it and any other value
        ' shows current against maximum.
        If Me.WebBrowser1.Tag = "0" Then
            If Me.ToolStripProgressBar1.Visible Then
                Me.ToolStripProgressBar1.Visible = False
                Exit Sub
            End If
        Else
            If e.CurrentProgress = 0 Then
                If Me.ToolStripProgressBar1.Visible Then Me.ToolStripProgressBar1.Visible = False
            Else
                If Not Me.ToolStripProgressBar1.Visible Then Me.ToolStripProgressBar1.Visible = True
                ToolStripProgressBar1.Maximum = e.MaximumProgress
                ToolStripProgressBar1.Value = Math.Min(Math.Max(e.CurrentProgress, 0), e.MaximumProgress)
            End If
            ' The label shows a percentage computed in Double, so 50 of 200 shows 25%. S11 picks
            ' which caption prefix is shown.
            If My.Settings.S11 = "1" Then
                Me.ToolStripProgressBar1.Text = "图片识别" & (e.CurrentProgress / e.MaximumProgress * 100).ToString & "%"
            Else
                Me.ToolStripProgressBar1.Text = "图片打开" & (e.CurrentProgress / e.MaximumProgress * 100).ToString & "%"
            End If
        End If
    End Sub

    Private Sub ToolStripProgressBar1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripProgressBar1.Click
        Me.ToolStripProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Runs after each page load. Every link gets an onclick handler, so links in newly loaded
    ''' pages are covered again.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Try
            Dim Links As HtmlElementCollection = WebBrowser1.Document.Links
            For Each link As HtmlElement In Links
                link.AttachEventHandler("onclick", AddressOf LinkClicked)
            Next link
        Catch ex As Exception
            ShowStandardError(ex, "WebBrowser1_DocumentCompleted")
        End Try
    End Sub
    ''' <summary>
    ''' Reads the clicked link from Document.ActiveElement rather than from sender.
    ''' </summary>
    Private Sub LinkClicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim MyEle As HtmlElement = CType(WebBrowser1.Document.ActiveElement, HtmlElement)
            Dim FileName As String = MyEle.GetAttribute("href")
            If Microsoft.VisualBasic.Left(FileName, 7).ToLower = "http://" Then
                Dim NewForm As Form = Nothing
                If G_Main.boo_ShowFormTure(FileName, NewForm) = False Then
                    Dim NCT = New frmWeb
                    NCT.mURL = FileName
                    NCT.TabText = ToolStripLabel1.Text
                    NCT.Text = NCT.TabText
                    NCT.Tag = FileName
                    NCT.Show(G_Main.DockPanel)
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when _SameLink contains "▓". A null _SameLink throws and is reported by the Catch.
    ''' </summary>
    Private Sub AllTextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllTextToolStripMenuItem.Click
        Try
            If Me._SameLink.IndexOf("▓") > -1 Then
                ' Only chapters whose text is empty or contains "images:▓" are fetched. Each gets
                ' its own getAllTextChap with the row index, chapter name, link and this form.
                For intI As Integer = 0 To Me.DVList.RowCount - 1
                    '检查图片
                    If Me.DVList.Rows(intI).Cells(9).Value.ToString.IndexOf("images:▓") > -1 Or Me.DVList.Rows(intI).Cells(9).Value.ToString.Trim = "" Then
                        Dim chaplist1 = New getAllTextChap
                        chaplist1.Row = intI
                        chaplist1.mName = Me.DVList.Rows(intI).Cells(1).Value.ToString
                        chaplist1.URL = Me._SameLink
                        chaplist1.mfrmNovelConetnt = Me
                        chaplist1.getChapList()
                    End If
                Next
            End If
        Catch ex As Exception
            ShowStandardError(ex, " AllTextToolStripMenuItem_Click")
        End Try
    End Sub

    Private Sub AllTextToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllTextToolStripMenuItem1.Click
        Me.AllTextToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Tag "1" makes WebBrowser1_ProgressChanged show progress, and BringToFront places the browser
    ''' over the text editor.
    ''' </summary>
    Private Sub ImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageToolStripMenuItem.Click
        Me.WebBrowser1.Tag = "1"
        Me.WebBrowser1.BringToFront()
    End Sub
    ''' <summary>
    ''' S11 is "1" while checked and "0" otherwise. It selects the caption shown in the progress
    ''' bar.
    ''' </summary>
    Private Sub CloseImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseImageToolStripMenuItem.Click
        Me.CloseImageToolStripMenuItem.Checked = Not Me.CloseImageToolStripMenuItem.Checked
        If Me.CloseImageToolStripMenuItem.Checked = True Then
            My.Settings.S11 = "1"
        Else
            My.Settings.S11 = "0"
        End If
    End Sub
    ''' <summary>
    ''' Opens the current chapter in frmReadBook. A row whose "bold" is "1" is first set to "0",
    ''' given regular font and given image 2 in the "  " column.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Dim frmRead As frmReadBook = Nothing
        Try
            If Me.DVList.Rows.Count < 1 Then Exit Sub
            If Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "1" Then
                Dim fontT1 As New System.Drawing.Font(Me.DVList.DefaultCellStyle.Font, System.Drawing.FontStyle.Regular)
                Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("bold").Value = "0"
                Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).DefaultCellStyle.Font = fontT1
                Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells("  ").Value = Me.ImageListFlag.Images(2)
            End If
            Me.texteditorDetail.Text = Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells(9).Value.ToString
            ' The row index is zero-based, so the fifth of 120 chapters shows "( 4 \ 120 )". Line
            ' breaks in the name are removed.
            Me.ToolStripLabel1.Text = "  " & Me.DVList.Rows(Me.DVList.CurrentCell.RowIndex).Cells(1).Value.ToString.Replace(vbCr, "").Replace(vbLf, "") & "  ( " & Me.DVList.CurrentCell.RowIndex.ToString & " \ " & Me.DVList.RowCount.ToString & " ) "
            ' The reader gets the chapter text, the tab title, its own form and this form as
            ' MainData, and runs modally.
            frmRead = New frmReadBook
            frmRead.ReadBook1.BackColor = My.Settings.ReadBackColor
            frmRead.booOK = True
            frmRead.ReadBook1.ReadList1.MainData = Me
            frmRead.ReadBook1.ReadList1.Content = Me.texteditorDetail.Text
            frmRead.ReadBook1.ReadList1.Title = Me.TabText
            frmRead.ReadBook1.ReadList1.FormReadBook = frmRead
            frmRead.ShowDialog()
        Catch ex As Exception
            ShowStandardError(ex, "ToolStripButton3_Click")
        End Try
        If frmRead IsNot Nothing Then frmRead.Dispose()
    End Sub

    ''' <summary>
    ''' Hands the editor's current text and _Title to a modal frmAllRead, with this form as
    ''' mfrmNovelConetnt.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Dim allr = New NovelReader.frmAllRead
        allr.mfrmNovelConetnt = Me
        allr.mNovelContent = Me.texteditorDetail.Text
        allr.mNovelTitle = Me._Title
        allr.ShowDialog()
    End Sub


End Class
