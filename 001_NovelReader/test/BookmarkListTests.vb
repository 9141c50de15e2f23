''' <summary>
''' The bookmark list (MyCollect1, B_STATUS 1) and the recent list (MyCollect2, B_STATUS 0) of the main window:
''' their clicks and menu items change TBOOK, and the lists follow.
''' </summary>
Public Class BookmarkListTests

    ''' <summary>A click on a cell, as the grid raises it to the list's CellClick handler.</summary>
    Private Shared Sub ClickCell(ByVal list As myCollect, ByVal row As Integer, ByVal col As Integer)
        ' The current cell is set first, as a real click would do, so the handler finds the grid
        ' on the same row and column that the event arguments name.
        list.DVList.CurrentCell = list.DVList.Rows(row).Cells(col)
        Raise(list, "DVList_CellClick", list.DVList, New DataGridViewCellEventArgs(col, row))
    End Sub

    ''' <summary>
    ''' Reads one column of one TBOOK row as text; the book is expected to exist, because Rows(0) is
    ''' read without a check.
    ''' </summary>
    Private Shared Function Field(ByVal id As String, ByVal col As String) As String
        Return Query("SELECT " & col & " FROM TBOOK WHERE B_ID='" & id & "'").Rows(0)(0).ToString
    End Function

    <Fact>
    Public Sub FirstColumn_MovesABookmarkToTheTopAndARecentBookIntoTheBookmarks()
        ' Two bookmarks (B_STATUS 1) and one recent book (0) are seeded, each with a later
        ' B_CREATE_DATE than the one before it.
        NewDatabase(Book("B01", "旧书签", 1, "2026-01-01 10:00:00"), Book("B02", "新书签", 1, "2026-01-02 10:00:00"), Book("B03", "最近读", 0, "2026-01-03 10:00:00"))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                ClickCell(frm.MyCollect1, 1, 0)
                ' After the first-column click on row 1, 旧书签 must reach the top; the current names
                ' are joined into the failure message.
                Assert.True(WaitFor(Function() Names(frm.MyCollect1)(0) = "旧书签"), String.Join(",", Names(frm.MyCollect1)))
                ' The move is checked in the table: B01's create date must now be later than
                ' B02's, so the list order follows B_CREATE_DATE.
                Assert.True(CDate(Field("B01", "B_CREATE_DATE")) > CDate(Field("B02", "B_CREATE_DATE")))

                ' A first-column click in the recent list must set B03's B_STATUS to 1, empty the
                ' recent list and show the book in the bookmark list.
                ClickCell(frm.MyCollect2, 0, 0)
                Assert.Equal("1", Field("B03", "B_STATUS"))
                Assert.Empty(Names(frm.MyCollect2))
                Assert.True(WaitFor(Function() Names(frm.MyCollect1).Contains("最近读")))
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub TypeFilter_ThatMatchesNoBookLeavesTheListEmpty()
        NewDatabase(Book("B01", "书签", 1, "2026-01-01 10:00:00"))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Assert.True(WaitFor(Function() frm.MyCollect1.DVList.RowCount = 1))
                ' 电子书 matches no seeded book, so the grid must end with no rows rather than keep
                ' the one row it showed before.
                frm.MyCollect1.getColletcList("B_TYPE='电子书'")
                Assert.Equal(0, frm.MyCollect1.DVList.RowCount)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub NameOfAWebBook_OpensItsBookTabOnce()
        ' The stored name is the title, a space, then the author; the tab is expected to show only
        ' the part before the space.
        NewDatabase(Book("B01", "斗破苍穹 天蚕土豆", 1, "2026-01-01 10:00:00", "http://www.pashu.org/book/7/"))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim list As myCollect = frm.MyCollect1
                ' The name is clicked twice, and Single then requires exactly one frmNovelConetnt,
                ' so the second click must reuse the open tab.
                For i As Integer = 1 To 2
                    Raise(list, "DVList_CellContentClick", list.DVList, New DataGridViewCellEventArgs(1, 0))
                Next
                Dim book As frmNovelConetnt = frm.MdiChildren.OfType(Of frmNovelConetnt).Single
                Assert.Equal("http://www.pashu.org/book/7/", book.Tag.ToString)
                Assert.Equal("斗破苍穹", book.TabText)
                Assert.Equal("B01", book.BOOKID)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub UpdateFlagColumn_TogglesB_FLAG()
        NewDatabase(Book("B01", "书签", 1, "2026-01-01 10:00:00"))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                ' Column 7 toggles B_FLAG: the first click must give "1" and the second must bring
                ' it back to "0".
                ClickCell(frm.MyCollect1, 0, 7)
                Assert.Equal("1", Field("B01", "B_FLAG"))
                ClickCell(frm.MyCollect1, 0, 7)
                Assert.Equal("0", Field("B01", "B_FLAG"))
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheSelectedBookAndItsChaptersOnlyWhenConfirmed()
        ' Each book has one chapter, so the test can show that a delete removes only the chapters
        ' of the deleted book.
        NewDatabase(Book("B01", "甲", 1, "2026-01-01 10:00:00"), Book("B02", "乙", 1, "2026-01-02 10:00:00"),
                    "INSERT INTO TBOOK_CONTENT (BC_ID, BC_BOOK, BC_TITLE) VALUES ('BC1', 'B01', '第一章'), ('BC2', 'B02', '第一章')")
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim list As myCollect = frm.MyCollect1
                ' The current cell and the selected cell are placed on different rows; the
                ' assertions below fix the outcome, in which B01 is removed and 乙 stays.
                list.DVList.ClearSelection()
                list.DVList.CurrentCell = list.DVList.Rows(1).Cells(1)
                list.DVList.Rows(1).Cells(0).Selected = True
                ' Answering No must leave both books in the table.
                AnswerMsgBox(DialogResult.No)
                list.DeleteToolStripMenuItem.PerformClick()
                Assert.Equal(2, Query("SELECT * FROM TBOOK").Rows.Count)

                ' Answering Yes must remove B01 and its chapter BC1, while B02's chapter stays.
                AnswerMsgBox(DialogResult.Yes)
                list.DeleteToolStripMenuItem.PerformClick()
                Assert.Equal({"乙"}, Names(list))
                Assert.Equal(0, Query("SELECT * FROM TBOOK WHERE B_ID='B01'").Rows.Count)
                Assert.Equal(0, Query("SELECT * FROM TBOOK_CONTENT WHERE BC_BOOK='B01'").Rows.Count)
                Assert.Equal(1, Query("SELECT * FROM TBOOK_CONTENT WHERE BC_BOOK='B02'").Rows.Count)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub DeleteAll_RemovesEveryBookOfThatListOnly()
        ' Only B01 and B02 are bookmarks, so deleting all of them from MyCollect1 must leave B03,
        ' the recent book, as the only row in TBOOK.
        NewDatabase(Book("B01", "甲", 1, "2026-01-01 10:00:00"), Book("B02", "乙", 1, "2026-01-02 10:00:00"), Book("B03", "丙", 0, "2026-01-03 10:00:00"))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                AnswerMsgBox(DialogResult.Yes)
                frm.MyCollect1.DelToolStripMenuItem.PerformClick()
                Assert.Empty(Names(frm.MyCollect1))
                Assert.Equal({"B03"}, Query("SELECT B_ID FROM TBOOK").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
                frm.Close()
            End Sub)
    End Sub
End Class
