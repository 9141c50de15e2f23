Imports System.Windows.Forms
''' <summary>
''' Shows a chapter as two facing pages of 20 lines each: the left page is L1–L20 in
''' TableLayoutPanel2 and the right page is L21–L40 in TableLayoutPanel1. strContentResult holds the
''' wrapped lines that getList builds and getPageContent reads, and mPage selects which block of 40
''' lines is shown.
''' </summary>
Public Class ReadList
    ''' <summary>
    ''' Counts the wrapped lines that getList produces and drives its refresh every 100 lines.
    ''' Chapter changes reset it to 0 before calling getList again.
    ''' </summary>
    Private mRow As Integer = 0
    ''' <summary>
    ''' Zero-based spread index. Spread mPage shows lines mPage*40 to mPage*40+39 and page numbers
    ''' mPage*2+1 and mPage*2+2.
    ''' </summary>
    Public mPage As Integer = 0
    Private strContentResult() As String
    ''' <summary>
    ''' getPageContent sets these two flags, and the link handlers read them to decide whether to
    ''' turn a page or change chapter.
    ''' </summary>
    Private mNextChap As Boolean = False
    Private mUpChap As Boolean = False
    ''' <summary>
    ''' Set on Escape or exit so the wrapping loop in getList stops at its next check.
    ''' </summary>
    Private mCancel As Boolean = False
    ''' <summary>
    ''' True while getList is wrapping lines, so chapter changes wait until it finishes.
    ''' </summary>
    Private mWrapping As Boolean = False
    Public Property Content As String = ""
    Public Property BookID As String = ""
    Public Property Title As String = ""
    Public Property Type As String = ""
    Public Property MainData As frmNovelConetnt = Nothing
    Public Property FormReadBook As frmReadBook = Nothing
    '获取内容
    Public Function getList() As String
        '仿读模式
        Dim Result As String = ""
        '是否有上一页或下一章
        mNextChap = False
        mUpChap = False
        Try
            ' In "read" mode, Content is already the "|"-joined line list that the txt branch
            ' saves, so splitting it is enough.
            If _Type = "read" Then
                strContentResult = _Content.Split("|")
                LabelTitle.Text = _Title
                PictureBox2.Visible = False
                Label1.Visible = True
                Return Result
            Else
                ' Replacing repeatedly until no double LF remains collapses any run of blank
                ' lines; for example, three LFs become two and then one.
                While _Content.IndexOf(vbLf & vbLf) > -1
                    _Content = _Content.Replace(vbLf & vbLf, vbLf)
                End While
                _Content = _Title & vbCrLf & vbCrLf & _Content
                _Content = _Content & vbCrLf & "  ----本章结束----  "
                ' The estimate halves the row count and adds 2, and CInt rounds half to even; for
                ' example, 101 rows give CInt(50.5)=50, and 50+2 gives 52 pages.
                Label3.Text = "字数：" & _Content.Length.ToString & " 页数：" & (CInt(_Content.Split(vbLf).Length / 2) + 2)
                Dim strArray As String() = _Content.Split(vbLf)
                mWrapping = True


                ' Cuts each row into chunks of ReadSize characters, each followed by "|". With
                ' ReadSize 20, a 45-character row gives 20, 20 and 5. Empty rows add no line.
                For Each Row As String In strArray
                    While Row <> ""
                        Dim strLine As String = Microsoft.VisualBasic.Left(Row, My.Settings.ReadSize)
                        If Row.Length >= My.Settings.ReadSize Then
                            ' When the length equals ReadSize exactly, the remainder is empty and
                            ' the While loop ends.
                            Row = Microsoft.VisualBasic.Right(Row, Row.Length - My.Settings.ReadSize)
                        Else
                            Row = ""
                        End If
                        Result = Result & strLine & "|"
                        ' DoEvents lets keys and clicks run during the loop, which is how Escape
                        ' can set mCancel. Exit For then leaves both loops.
                        Application.DoEvents()
                        mRow += 1
                        If mCancel = True Then
                            Exit For
                        End If
                        ' On every 100th line, the spread is redrawn from the partial result so
                        ' reading can start before wrapping finishes.
                        If Microsoft.VisualBasic.Right(mRow.ToString, 2) = "00" Then
                            strContentResult = Result.Split("|")
                            PictureBox2.Visible = False
                            getPageContent()
                        End If
                    End While
                Next
                '将内容保存
                If _Type = "txt" AndAlso mCancel = False Then
                    ' Imported text is overwritten into book\<Title>.vib with the default ANSI
                    ' encoding, in the same "|"-joined form that the "read" branch splits. The
                    ' B_ID of the first returned row becomes BookID.
                    Dim FilePath As String = AppDomain.CurrentDomain.BaseDirectory & "book\" & _Title & ".vib"
                    If Not IO.Directory.Exists(AppDomain.CurrentDomain.BaseDirectory & "book\") Then
                        IO.Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & "book\")
                    End If
                    My.Computer.FileSystem.WriteAllText(FilePath, Result, False, System.Text.Encoding.Default)
                    BookID = DataDowith_TBOOK(sysParams, "", _Title, "", "", "电子书", Now().ToString, "", "", "txt", "", FilePath, "0", "0", "1", sysParams(1), Now().ToString, "").Tables(0).Rows(0)("B_ID").ToString
                End If

                strContentResult = Result.Split("|")
                LabelTitle.Text = _Title
                PictureBox2.Visible = False
                Label1.Visible = True
            End If
        Catch ex As Exception
            ' On error, the message is shown and whatever Result holds so far is returned.
            ShowStandardError(ex, "")
        Finally
            mWrapping = False
        End Try
        Return Result
    End Function
    Public Sub getPageContent()
        Dim L As Integer = 0
        Dim R As Integer = 20
        Try
            LinkLabel1.Enabled = True
            LinkLabel2.Enabled = True

            Label20.Text = (mPage * 2 + 1).ToString
            Label21.Text = (mPage * 2 + 2).ToString


            ' On the first spread, the previous link is disabled, but the arrow keys still call
            ' its handler, and mUpChap sends them to the previous chapter.
            If mPage < 1 Then
                LinkLabel1.Enabled = True
                LinkLabel2.Enabled = False
                mUpChap = True
            Else
                mUpChap = False
            End If

            Try
                ' All 40 labels are cleared first so a short final spread shows no text left from
                ' the one before.
                For n As Integer = 0 To 19
                    Try
                        Dim L1 As Windows.Forms.Label = Me.getLabelControl("L" & (n + 1).ToString, TableLayoutPanel2)
                        L1.Text = ""
                    Catch ex As Exception

                    End Try
                Next
                For n As Integer = 20 To 39
                    Try
                        Dim L1 As Windows.Forms.Label = Me.getLabelControl("L" & (n + 1).ToString, TableLayoutPanel1)
                        L1.Text = ""
                    Catch ex As Exception

                    End Try
                Next
            Catch ex As Exception

            End Try
            ' Fewer than mPage*40+42 entries marks this as the last spread. For example, at mPage
            ' 0 with 40 lines plus the trailing empty entry, 41 < 42 and mNextChap is set.
            If strContentResult.Length < (mPage * 40 + 42) Then
                mNextChap = True
            Else
                mNextChap = False
            End If

            ' Reading past the end of strContentResult throws, and the outer Try catches it, so
            ' the remaining labels stay blank.
            For n As Integer = 0 To 19
                L += 1
                Dim L1 As Windows.Forms.Label = Me.getLabelControl("L" & (n + 1).ToString, TableLayoutPanel2)
                L1.Text = strContentResult((mPage * 40) + n)
            Next

            For n As Integer = 20 To 39
                R += 1
                Dim L1 As Windows.Forms.Label = Me.getLabelControl("L" & (n + 1).ToString, TableLayoutPanel1)
                L1.Text = strContentResult((mPage * 40) + n)
            Next
        Catch ex As Exception

        End Try
        ' Keeps focus on TextBox1 so key presses reach TextBox1_KeyDown.
        TextBox1.Focus()
    End Sub
    '取得控件
    Private Function getLabelControl(Nmae As String, TLP As TableLayoutPanel) As Label
        ' Linear search by Name among the panel's children. It returns Nothing if no child
        ' matches, and callers then fail inside their own Try blocks.
        Dim returnLabel As Label = Nothing
        Try
            For Each ctr As Control In TLP.Controls
                If ctr.Name = Nmae Then
                    returnLabel = ctr
                    Exit For
                End If
            Next
        Catch ex As Exception
            ShowStandardError(ex, "getLabelControl")
        End Try
        Return returnLabel
    End Function
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        If mNextChap = False Then
            mPage += 1
            getPageContent()
        Else
            If mWrapping Then Exit Sub
            ' The next chapter comes from MainData: after its handler runs, the editor text
            ' becomes Content and column 1 of the grid's current row becomes Title. The counters
            ' are then reset and the chapter is rebuilt from spread 0.
            Me.MainData.ToolStripButton4_Click(Nothing, Nothing)
            Me.Content = Me.MainData.texteditorDetail.Text
            Me.Title = Me.MainData.DVList.Rows(Me.MainData.DVList.CurrentCell.RowIndex).Cells(1).Value.ToString
            mRow = 0
            mPage = 0
            getList()
            getPageContent()
        End If
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        If mUpChap = False Then
            mPage -= 1
            Me.getPageContent()
        Else
            If mWrapping Then Exit Sub
            ' Mirrors the next-chapter path using MainData's other handler, and also opens at
            ' spread 0.
            Me.MainData.ToolStripButton5_Click(Nothing, Nothing)
            Me.Content = Me.MainData.texteditorDetail.Text
            Me.Title = Me.MainData.DVList.Rows(Me.MainData.DVList.CurrentCell.RowIndex).Cells(1).Value.ToString
            mRow = 0
            mPage = 0
            getList()
            getPageContent()
        End If
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Try
            ' Enter, Right and Down turn forward; Left and Up turn back.
            If e.KeyCode = Keys.Enter Then
                LinkLabel1_LinkClicked(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Left Or e.KeyCode = Keys.Up Then
                LinkLabel2_LinkClicked(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Right Or e.KeyCode = Keys.Down Then
                LinkLabel1_LinkClicked(Nothing, Nothing)
            ElseIf e.KeyCode = Keys.Escape Then
                ' mCancel is set before Close so a wrap still running in getList stops.
                mCancel = True
                Me.FormReadBook.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Applies the saved reading font to all 40 line labels.
    ''' </summary>
    Private Sub innFont()
        Try
            For n As Integer = 0 To 19
                Dim L1 As Windows.Forms.Label = Me.getLabelControl("L" & (n + 1).ToString, TableLayoutPanel2)
                L1.Font = My.Settings.ReadFont
            Next
            For n As Integer = 20 To 39
                Dim L1 As Windows.Forms.Label = Me.getLabelControl("L" & (n + 1).ToString, TableLayoutPanel1)
                L1.Font = My.Settings.ReadFont
            Next
        Catch ex As Exception
            ShowStandardError(ex, "innFont")
        End Try
    End Sub
    '设置字体包含背景设置
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Dim myFrmReadConfig As New frmReadConfig
        myFrmReadConfig.ShowDialog()
        ' Settings are applied only when the dialog reports booOK. When ReadShowTitle is false the
        ' reading form gets a sizable border; otherwise it is borderless.
        If myFrmReadConfig.booOK = True Then
            innFont()
            If Me.FormReadBook.ReadBook1.BackColor <> My.Settings.ReadBackColor Then
                Me.FormReadBook.ReadBook1.BackColor = My.Settings.ReadBackColor
            End If
            If My.Settings.ReadShowTitle = False Then
                Me.FormReadBook.FormBorderStyle = FormBorderStyle.Sizable
            Else
                Me.FormReadBook.FormBorderStyle = FormBorderStyle.None
            End If
        End If
        myFrmReadConfig.Dispose()
    End Sub

    Private Sub ReadList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        innFont()
        ' The 50 ms timer defers the first layout until after Load.
        Timer1.Enabled = True
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer disables itself so the chapter is built only once.
        Timer1.Enabled = False
        getList()
        getPageContent()
    End Sub
    '退出
    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        mCancel = True
        Me.FormReadBook.Close()
    End Sub
    '跳页
    Private Sub Label43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label43.Click
        Try
            Dim mStr As String = InputBox("请输入跳转的页数：", "跳转", "")
            If IsNumeric(mStr) Then
                ' The entry is a page number as shown in the labels, so entering 5 or 6 shows spread
                ' index 2, pages 5 and 6. Non-numeric input is ignored, and a spread past the end
                ' shows blank labels.
                mPage = (CInt(mStr) - 1) \ 2
                getPageContent()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
