Imports Novel.Windows.Utility
Imports Novel.Crypt
Imports System.Text
Imports Novel.Windows.Forms
Imports NovelDB_dao

Partial Public Class frmNovelConetnt
    Inherits WeifenLuo.WinFormsUI.DockContent

    Private mBoldFont As Font

    ''' <summary>
    ''' Makes a keyword literal inside a DataTable LIKE filter. Wildcard and bracket characters are
    ''' wrapped in brackets, and single quotes are doubled so the quoted string is not cut short.
    ''' For example, 50%'s becomes 50[%]''s. Nothing is returned unchanged.
    ''' </summary>
    Private Shared Function EscapeLikeValue(ByVal value As String) As String
        If value Is Nothing Then Return value
        Dim sb As New StringBuilder()
        For Each ch As Char In value
            Select Case ch
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(ch).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Rebuilds the grid from the first table of ds, keeping rows whose title or content contains
    ''' KeyWord. An empty keyword gives '%%', which matches every row.
    ''' </summary>
    Private Sub getSearchData(ByVal ds As DataSet, ByVal KeyWord As String)
        mDS = ds
        Try
            If pictureBox1.Visible Then pictureBox1.Visible = False
            If ds Is Nothing Then Exit Sub
            DVList.Rows.Clear()
            ' An empty table exits here, after the grid is cleared but before the header is
            ' updated, so the header keeps the previous count.
            If ds.Tables(0).Rows.Count <= 0 Then
                Exit Sub
            End If
            ' One bold font is kept for the form and shared by every bold row.
            If mBoldFont Is Nothing Then mBoldFont = New Font(DVList.DefaultCellStyle.Font, FontStyle.Bold)
            Dim myfont As Font = mBoldFont
            Dim safeKeyWord As String = EscapeLikeValue(KeyWord)

            For Each DR As DataRow In ds.Tables(0).Select("BC_CONTENT like '%" & safeKeyWord & "%' or BC_TITLE like '%" & safeKeyWord & "%'")
                ' When the button's Tag holds a data set, it acts as a cache. Any row whose BC_ID
                ' is already in that set is left out.
                If ToolStripButton1.Tag IsNot Nothing Then
                    Dim cacheDs As DataSet = CType(ToolStripButton1.Tag, DataSet)
                    If cacheDs.Tables(0).Select("BC_ID='" & DR("BC_ID").ToString.Replace("'", "''") & "'").Length > 0 Then
                        Continue For
                    End If
                    ' In cache mode, a chapter with no content gets image 2. Otherwise BC_FLAG is
                    ' used as the image index, so it must be a number within the image list.
                    If DR("BC_CONTENT").ToString = "" Then
                        DVList.Rows.Add(ImageListFlag.Images(2), DR("BC_TITLE").ToString, DR("BC_SIZE").ToString, CInt(DR("BC_SCROE").ToString), DR("BC_DATE").ToString, _
                    DR("BC_BOLD").ToString, DR("BC_SORT").ToString, DR("BC_LINK").ToString, DR("BC_STATUS").ToString, DR("BC_CONTENT").ToString, DR("BC_FLAG").ToString, DR("BC_ID").ToString)
                    Else
                        DVList.Rows.Add(ImageListFlag.Images(CInt(DR("BC_FLAG").ToString)), DR("BC_TITLE").ToString, DR("BC_SIZE").ToString, CInt(DR("BC_SCROE").ToString), DR("BC_DATE").ToString, _
                DR("BC_BOLD").ToString, DR("BC_SORT").ToString, DR("BC_LINK").ToString, DR("BC_STATUS").ToString, DR("BC_CONTENT").ToString, DR("BC_FLAG").ToString, DR("BC_ID").ToString)
                    End If
                    ' A BC_BOLD or BC_FLAG value other than "0" styles the row just added, which
                    ' is always the last row.
                    If DR("BC_BOLD").ToString <> "0" Then
                        DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.Font = myfont
                    End If
                    If DR("BC_FLAG").ToString <> "0" Then
                        DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.ForeColor = Color.Red
                    End If
                    Continue For
                End If
                ' Without a cache, content containing the images marker gets image 7 instead of
                ' its flag image.
                If DR("BC_CONTENT").ToString.IndexOf("images:▓") > -1 Then
                    DVList.Rows.Add(ImageListFlag.Images(7), DR("BC_TITLE").ToString, DR("BC_SIZE").ToString, CInt(DR("BC_SCROE").ToString), DR("BC_DATE").ToString, _
                DR("BC_BOLD").ToString, DR("BC_SORT").ToString, DR("BC_LINK").ToString, DR("BC_STATUS").ToString, DR("BC_CONTENT").ToString, DR("BC_FLAG").ToString, DR("BC_ID").ToString)
                Else
                    DVList.Rows.Add(ImageListFlag.Images(CInt(DR("BC_FLAG").ToString)), DR("BC_TITLE").ToString, DR("BC_SIZE").ToString, CInt(DR("BC_SCROE").ToString), DR("BC_DATE").ToString, _
                    DR("BC_BOLD").ToString, DR("BC_SORT").ToString, DR("BC_LINK").ToString, DR("BC_STATUS").ToString, DR("BC_CONTENT").ToString, DR("BC_FLAG").ToString, DR("BC_ID").ToString)
                End If
                If DR("BC_BOLD").ToString <> "0" Then
                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.Font = myfont
                End If
                If DR("BC_FLAG").ToString <> "0" Then
                    DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.ForeColor = Color.Red
                End If
            Next
            ' If a flag or score value fails to convert, the catch below reports it and this
            ' header is not updated. Rows added before the failure stay in the grid.
            DVList.Columns(1).HeaderText = "共找到 " & DVList.RowCount.ToString & " 章"
        Catch ex1 As Exception
            ShowStandardError(ex1, "getSearchData")
        End Try
    End Sub
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        getSearchData(mDS, TextBox2.Text.Trim)
    End Sub

    ''' <summary>
    ''' Clears the keyword and filters again, which lists every row of the stored data set.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        TextBox2.Text = ""
        getSearchData(mDS, TextBox2.Text.Trim)
    End Sub
    ''' <summary>
    ''' Searches from the end of the current selection to the end of the text. For example, with the
    ''' selection at 10 and length 3, the search starts at 13. On a miss, the caret goes back to 0,
    ''' so the next call wraps to the top.
    ''' </summary>
    Private Sub TextFind(ByVal Txt As String)
        Try
            If texteditorDetail.Find(Txt, texteditorDetail.SelectionStart + texteditorDetail.SelectionLength, texteditorDetail.TextLength, RichTextBoxFinds.None) < 0 Then
                texteditorDetail.SelectionStart = 0
                texteditorDetail.SelectionLength = 0
            End If
            ' Focus is moved to the editor so the found text shows as selected.
            texteditorDetail.Focus()
        Catch ex As Exception
            ShowStandardError(ex, "TextFind")
        End Try
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        Try
            ' Enter runs the same filter as the search link. Any exception is swallowed.
            If e.KeyCode = Keys.Enter Then
                LinkLabel1_LinkClicked(Nothing, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged

    End Sub

    Private Sub frmNovelConetnt_BoldFontDisposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If mBoldFont IsNot Nothing Then
            mBoldFont.Dispose()
            mBoldFont = Nothing
        End If
    End Sub

End Class
