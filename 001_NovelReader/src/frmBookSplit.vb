Imports System.Text.RegularExpressions

''' <summary>
''' Splits a .txt file (mFile) into chapters and stores it as the book mTitle. Load reads the file
''' through DatabaseBackDo's "getFileContent" job, whose completion puts the text into RichTextBox1,
''' hides PictureBox2 and calls Button1_Click. That cuts the text at each chapter heading line
''' (第…章/节/回/卷/集/部/篇 then a space, a colon or the line's end), keeps text before the first
''' heading as 前言, and stores a TBOOK row (type 电子书, big type "opentxt", so the bookmark list
''' opens it as a book tab) with one TBOOK_CONTENT row per chapter, listed on the right.
''' </summary>
Public Class frmBookSplit
    Inherits Form

    Public mFile As String = ""
    Public mTitle As String = ""
    Friend WithEvents RichTextBox1 As New RichTextBox
    Friend WithEvents PictureBox2 As New PictureBox
    Friend WithEvents ListBox1 As New ListBox
    Friend WithEvents Label1 As New Label
    Friend WithEvents Button1 As New Button
    Friend WithEvents Button2 As New Button
    Private Shared ReadOnly mHead As New Regex("^\s*第[0-9０-９零〇一二三四五六七八九十百千万两]+[章节回卷集部篇](\s|:|：|$)")

    Public Sub New()
        Me.ClientSize = New Size(760, 520)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "章节拆分"
        RichTextBox1.Dock = DockStyle.Fill
        RichTextBox1.ReadOnly = True
        ListBox1.Dock = DockStyle.Right
        ListBox1.Width = 220
        Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 36, .Width = 760}

        Label1.SetBounds(8, 10, 500, 18)
        Button1.Text = "拆分保存"
        Button1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Button1.SetBounds(590, 6, 75, 24)
        Button2.Text = "关闭"
        Button2.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Button2.SetBounds(672, 6, 75, 24)
        bottom.Controls.AddRange(New Control() {Label1, Button1, Button2})
        PictureBox2.Image = SystemIcons.Information.ToBitmap
        PictureBox2.SizeMode = PictureBoxSizeMode.CenterImage
        PictureBox2.SetBounds(250, 200, 32, 32)
        Me.Controls.Add(PictureBox2)
        Me.Controls.Add(RichTextBox1)
        Me.Controls.Add(ListBox1)
        Me.Controls.Add(bottom)
    End Sub

    Private Sub frmBookSplit_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = "章节拆分：" & mTitle
        Label1.Text = "正在读取 " & mFile
        Dim mBack As New DatabaseBackDo
        mBack.mType = "getFileContent"
        mBack.mName = mFile
        mBack.mForm = Me
        mBack.startRunBGSearch()
    End Sub

    ''' <summary>Splits the text of RichTextBox1 into chapters and stores the book with them.</summary>
    Public Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Try
            Dim titles As New List(Of String)
            Dim texts As New List(Of String)
            Dim sb As New System.Text.StringBuilder
            For Each line As String In RichTextBox1.Text.Replace(vbCr, "").Split(CChar(vbLf))
                If mHead.IsMatch(line) AndAlso line.Trim.Length <= 50 Then
                    If titles.Count > 0 OrElse sb.ToString.Trim <> "" Then
                        If titles.Count = 0 Then titles.Add("前言")
                        texts.Add(sb.ToString.Trim)
                    End If
                    titles.Add(line.Trim)
                    sb.Length = 0
                Else
                    sb.AppendLine(line)
                End If
            Next
            If titles.Count = 0 Then titles.Add(mTitle)
            texts.Add(sb.ToString.Trim)

            Dim bookID As String = DataDowith_TBOOK(sysParams, "", mTitle, "", "opentxt", "电子书", Now.ToString, "", titles(titles.Count - 1), "txt", "", mFile, "0", "0", "1", sysParams(1), Now.ToString, "").Tables(0).Rows(0).Item("B_ID").ToString
            Dim cmd(15, titles.Count - 1) As String
            For i As Integer = 0 To titles.Count - 1
                cmd(0, i) = "BC_BOOK〓" & bookID
                cmd(1, i) = "BC_TITLE〓" & titles(i)
                cmd(2, i) = "BC_TYPE〓电子书"
                cmd(3, i) = "BC_SIZE〓" & texts(i).Length.ToString
                cmd(4, i) = "BC_CONTENT〓" & texts(i)
                cmd(5, i) = "BC_LINK〓" & mFile
                cmd(6, i) = "BC_WEB〓"
                cmd(7, i) = "BC_SCROE〓0"
                cmd(8, i) = "BC_DATE〓" & Format(Now, "yyyy-MM-dd")
                cmd(9, i) = "BC_BOLD〓1"
                cmd(10, i) = "BC_FLAG〓0"
                cmd(11, i) = "BC_STATUS〓1"
                cmd(12, i) = "BC_SORT〓" & Format(Now, "yyyyMMddHHmmss") & Format(i, "000000")
                cmd(13, i) = "BC_CREATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                cmd(14, i) = "BC_UPDATE_DATE〓" & Format(Now, "yyyy-MM-dd HH:mm:ss")
                cmd(15, i) = "BC_USER〓" & sysParams(1)
            Next
            DBBase.AppDB.AddNew(sysParams, "TBOOK_CONTENT", "BC_ID", cmd, True)
            ListBox1.Items.Clear()
            ListBox1.Items.AddRange(titles.ToArray)
            Button1.Enabled = False
            Label1.Text = "《" & mTitle & "》共 " & titles.Count.ToString & " 章，已保存到我的书签"
            G_Main.MyCollect1.startRunBGSearch()
        Catch ex As Exception
            ShowStandardError(ex, "frmBookSplit")
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
