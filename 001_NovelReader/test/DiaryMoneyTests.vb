''' <summary>
''' The diary tab (frmDiary: Diary, frmWLContent, TWORK_LOG) and the money book (frmMoney, frmMoneyAdd,
''' frmMoneyTye, TIC_CRM), opened from the main window's tool bar.
''' </summary>
Public Class DiaryMoneyTests

    ''' <summary>Enters a value into a detail cell of frmMoneyAdd through the editor its click lays over the cell.</summary>
    Private Shared Sub EditCell(ByVal add As frmMoneyAdd, ByVal row As Integer, ByVal col As Integer, ByVal value As String)
        ' The click makes the form lay its editor over the cell, and the editor's LostFocus then
        ' writes the value back. Column 2 is the direction combo, column 3 the type combo and
        ' column 5 the amount box; any other column gets only the click.
        add.DVMoney.Focus()
        add.DVMoney.CurrentCell = add.DVMoney.Rows(row).Cells(col)
        Raise(add, "DV_TBILL_CONTENT_CellClick", add.DVMoney, New DataGridViewCellEventArgs(col, row))
        Select Case col
            Case 2
                add.PowerComboBox3.SelectedItem = value
                Raise(add, "PowerComboBox3_LostFocus", add.PowerComboBox3, EventArgs.Empty)
            Case 3
                add.ComboBoxType.Text = value
                Raise(add, "ComboBoxType_LostFocus", add.ComboBoxType, EventArgs.Empty)
            Case 5
                add.TextBoxMoney.Text = value
                Raise(add, "TextBoxMoney_LostFocus", add.TextBoxMoney, EventArgs.Empty)
        End Select
    End Sub

    ''' <summary>
    ''' Builds one TIC_CRM insert with IC_NAME 未报销, payment 现金 and voucher 0, with every date field
    ''' taken from day. For example, 2025-03-07 gives IC_DATE '2025-03-07 00:00:00', months
    ''' '202503', years '2025' and IC_UPDATE_DAY '20250307'. In these tests, class 10 is a header
    ''' with an empty ID_MAIN_ID, and class 11 is a row that points to its header.
    ''' </summary>
    Private Shared Function Crm(ByVal id As String, ByVal mainId As String, ByVal cls As Integer, ByVal type As String, ByVal flag As String, ByVal money As Double, ByVal day As Date) As String
        Return String.Format("INSERT INTO TIC_CRM (IC_ID, ID_MAIN_ID, IC_CLASS, IC_TYPE, IC_NAME, IC_REMARK, IC_FLAG, IC_MONEY, IC_VOUCHER, IC_PAYTYPE, IC_ATTACHMENT, IC_DATE, IC_DATE_MONTH, IC_DATE_YEAR, IC_UPDATE_DAY, IC_UPDATE_MONTH, IC_UPDATE_YEAR) VALUES ('{0}', '{1}', {2}, '{3}', '未报销', '', '{4}', {5}, 0, '现金', '', '{6:yyyy-MM-dd} 00:00:00', '{6:yyyyMM}', '{6:yyyy}', '{6:yyyyMMdd}', '{6:yyyyMM}', '{6:yyyy}')", id, mainId, cls, type, flag, money, day)
    End Function

    <Fact>
    Public Sub Diary_NewEntryFromWLContentIsStoredAndShownOnceAndReopensForEditing()
        ' The database starts empty, so the first pass must create the entry and the second pass
        ' must edit it.
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                frm.WorkToolButton.PerformClick()
                Dim diary As Diary = frm.MdiChildren.OfType(Of frmDiary).Single.Diary1
                Dim shown As List(Of Calendar.Appointment) = Nothing
                ' Each resolve of the day view records the appointments whose end is later than
                ' their start.
                AddHandler diary.DayView1.ResolveAppointments, Sub(s, a) shown = a.Appointments.Where(Function(x) x.EndDate > x.StartDate).ToList
                diary.DayView1.SelectionStart = Today.AddHours(14)
                For Each text As String In {"写周报", "写周报，已发出"}
                    Dim opened As String = Nothing
                    ' Records the text the editor opened with, then types the pass's text and
                    ' confirms with OK.
                    Answer("frmWLContent", Sub(f)
                                               Dim wl As frmWLContent = CType(f, frmWLContent)
                                               opened = wl.TextBoxContent.Text
                                               wl.TextBoxContent.Text = text
                                               wl.OK.PerformClick()
                                           End Sub)
                    diary.ToolStripMenuItem3.PerformClick()
                    ' The first pass opens empty. The second opens with only the earlier title,
                    ' without the id mark that follows it in mWLContent.
                    Assert.Equal(If(text = "写周报", "", "写周报"), opened)
                    Dim rows As DataTable = Query("SELECT * FROM TWORK_LOG")
                    ' One row after the second pass proves that the edit updated the entry instead
                    ' of adding a new one.
                    Assert.Equal(1, rows.Rows.Count)
                    Assert.Equal(text, rows.Rows(0)("WL_TITLE").ToString)
                    Assert.Equal(Format(Today, "yyyy-MM-dd"), rows.Rows(0)("WL_DATE").ToString)
                    Assert.Equal(sysParams(1), rows.Rows(0)("WL_CREATE_USER").ToString)
                    ' shown is cleared and the view refreshed, so the check below waits for a
                    ' fresh resolve instead of reading the old result.
                    shown = Nothing
                    diary.DayView1.Refresh()
                    Assert.True(WaitFor(Function() shown IsNot Nothing, 5))
                    ' The view's title is the stored text followed by CRLF, which is the form
                    ' frmWLContent_Load splits back apart.
                    Assert.StartsWith(text & vbCrLf, shown.Single.Title)
                    Assert.Equal(Today.AddHours(9), shown.Single.StartDate)
                Next
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Money_RecordWithTwoRowsIsStoredListedUnderItsPeriodReplacedOnEditAndDeleted()
        ' OLD1 is dated a year ago, so it must stay out of this month's list.
        NewDatabase(Crm("OLD1", "", 10, "", "0", 5, Today.AddYears(-1)))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                frm.HelpGoButton.PerformClick()
                Dim money As frmMoney = frm.MdiChildren.OfType(Of frmMoney).Single
                Answer("frmMoneyAdd", Sub(f)
                                          Dim add As frmMoneyAdd = CType(f, frmMoneyAdd)
                                          add.TextBoxReamark.Text = "出差"
                                          add.PowerComboBox2.SelectedItem = "未报销"
                                          EditCell(add, 0, 2, "收入")
                                          EditCell(add, 0, 3, "奖金")
                                          EditCell(add, 0, 5, "500")
                                          EditCell(add, 1, 3, "打车")
                                          EditCell(add, 1, 5, "30.5")
                                          add.OK.PerformClick()
                                      End Sub)
                money.TBNew.PerformClick()
                ' Single requires that exactly one new header was stored besides OLD1.
                Dim header As DataRow = Query("SELECT * FROM TIC_CRM WHERE IC_CLASS=10 AND IC_ID<>'OLD1'").Rows.Cast(Of DataRow).Single
                Assert.Equal(469.5, CDbl(header("IC_MONEY")))
                Assert.Equal("未报销", header("IC_NAME").ToString)
                ' Amounts are stored as positive numbers, with the direction in IC_FLAG (1 income,
                ' -1 expense); ordering by amount puts 500 first.
                Assert.Equal({"1|奖金|500", "-1|打车|30.5"}, Query("SELECT IC_FLAG, IC_TYPE, IC_MONEY FROM TIC_CRM WHERE ID_MAIN_ID='" & header("IC_ID").ToString & "' ORDER BY IC_MONEY DESC").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & "|" & r(1).ToString & "|" & CDbl(r(2)).ToString).ToArray)
                ' this month's list: the new header, its two rows hidden under it; last year's record is not there
                Assert.Equal(header("IC_ID").ToString, money.DVList.Rows(0).Cells("IC_ID").Value.ToString)
                Assert.Equal({"", header("IC_ID").ToString, header("IC_ID").ToString}, money.DVList.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("ID_MAIN_ID").Value.ToString).ToArray)
                Assert.Equal({True, False, False}, money.DVList.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Visible).ToArray)

                Dim opened As String = Nothing
                Answer("frmMoneyAdd", Sub(f)
                                          Dim add As frmMoneyAdd = CType(f, frmMoneyAdd)
                                          ' The edit must reopen with the remark and both detail
                                          ' rows.
                                          opened = add.TextBoxReamark.Text & "|" & add.DVMoney.RowCount
                                          ' Row 1 changes from 30.5 to 40, so the net becomes 500
                                          ' - 40 = 460.
                                          EditCell(add, 1, 5, "40")
                                          add.OK.PerformClick()
                                      End Sub)
                money.TBModify.PerformClick()
                Assert.Equal("出差|2", opened)
                Dim records As DataTable = Query("SELECT IC_ID, ID_MAIN_ID, IC_MONEY FROM TIC_CRM WHERE IC_ID<>'OLD1'")
                ' There are still three records, but the header's IC_ID differs from before, so an
                ' edit replaces the record rather than updating it in place. The list's current
                ' row must follow the new id.
                Assert.Equal(3, records.Rows.Count)
                Dim edited As DataRow = records.Select("ID_MAIN_ID=''").Single
                Assert.NotEqual(header("IC_ID").ToString, edited("IC_ID").ToString)
                Assert.Equal(460.0, CDbl(edited("IC_MONEY")))
                Assert.Equal(edited("IC_ID").ToString, money.DVList.CurrentRow.Cells("IC_ID").Value.ToString)

                ' a deleted row, and then a row turned from income to expense, change the totals, and so the stored
                ' header's net amount
                Dim nets As New List(Of String)
                ' One change is made per edit. The first deletes row 1, leaving a net of 500; the
                ' second turns row 0 into an expense, giving -500.
                For Each change As Action(Of frmMoneyAdd) In {Sub(add As frmMoneyAdd)
                                                                 add.DVMoney.CurrentCell = add.DVMoney.Rows(1).Cells(1)
                                                                 Raise(add, "LinkLabel2_LinkClicked", add.LinkLabel2, New LinkLabelLinkClickedEventArgs(add.LinkLabel2.Links(0)))
                                                             End Sub, Sub(add As frmMoneyAdd) EditCell(add, 0, 2, "支出")}
                    Answer("frmMoneyAdd", Sub(f)
                                              change(CType(f, frmMoneyAdd))
                                              CType(f, frmMoneyAdd).OK.PerformClick()
                                          End Sub)
                    money.TBModify.PerformClick()
                    nets.Add(String.Join(",", Query("SELECT IC_MONEY FROM TIC_CRM WHERE IC_ID<>'OLD1' AND IC_CLASS=10").Rows.Cast(Of DataRow).Select(Function(r) CDbl(r(0)).ToString)))
                Next
                Assert.Equal({"500", "-500"}, nets)

                ' Answering Yes must delete the current header together with its rows, leaving
                ' only OLD1 in the table and an empty list.
                AnswerMsgBox(DialogResult.Yes)
                money.ToolStripButton3.PerformClick()
                Assert.Equal({"OLD1"}, Query("SELECT IC_ID FROM TIC_CRM").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
                Assert.Equal(0, money.DVList.RowCount)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Money_SearchAndPeriodsKeepToTheirDates()
        ' The first day of the current quarter; for example, in August, ((8 - 1) \ 3) * 3 + 1 = 7
        ' gives 1 July, so LASTQUARTER falls on 30 June.
        Dim quarterStart As New Date(Today.Year, ((Today.Month - 1) \ 3) * 3 + 1, 1)
        Dim days As New Dictionary(Of String, Date) From {{"TODAY", Today}, {"LASTYEAR", Today.AddYears(-1)}, {"LASTQUARTER", quarterStart.AddDays(-1)}, {"THREEDAYS", Today.AddDays(-3)}}
        ' each record is a header with one row, both of the type 午餐, dated and updated on its day
        NewDatabase(days.SelectMany(Function(d) {Crm(d.Key, "", 10, "午餐", "0", 5, d.Value), Crm("C" & d.Key, d.Key, 11, "午餐", "-1", 5, d.Value)}).ToArray)
        Run(Sub()
                Dim frm As frmMain = StartMain()
                frm.HelpGoButton.PerformClick()
                Dim money As frmMoney = frm.MdiChildren.OfType(Of frmMoney).Single
                Dim shown As Func(Of List(Of String)) = Function() money.DVList.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("IC_ID").Value.ToString).ToList
                ' a search under this month's records
                money.ToolStripTextBox1.Text = "午餐"
                money.TBQuery.PerformClick()
                Assert.Contains("TODAY", shown())
                Assert.DoesNotContain("LASTYEAR", shown())
                ' Each period must still show TODAY. The two quarter items must drop LASTQUARTER,
                ' and the week item must drop LASTYEAR.
                For Each item As ToolStripItem In {money.TomquarterToolStripMenuItem, money.QuarterToolStripMenuItem, money.WeekToolStripMenuItem}
                    ' The period is chosen through the drop-down's item-clicked handler, as
                    ' picking it from the menu would do.
                    Raise(money, "ToolStripDropDownButton1_DropDownItemClicked", money.ToolStripDropDownButton1, New ToolStripItemClickedEventArgs(item))
                    Assert.Contains("TODAY", shown())
                    Assert.DoesNotContain(If(item Is money.WeekToolStripMenuItem, "LASTYEAR", "LASTQUARTER"), shown())
                Next
                ' With the week item chosen last, the record from three days ago must still be
                ' shown.
                Assert.Contains("THREEDAYS", shown())
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Money_ReimbursedToggleOnAHeaderChangesItsRowsAndWhatEditOpens()
        ' Header H1 holds 70, which equals its two expense rows of 30 and 40.
        NewDatabase(Crm("H1", "", 10, "", "0", 70, Today), Crm("C1", "H1", 11, "打车", "-1", 30, Today), Crm("C2", "H1", 11, "餐费", "-1", 40, Today))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                frm.HelpGoButton.PerformClick()
                Dim money As frmMoney = frm.MdiChildren.OfType(Of frmMoney).Single
                ' The first click on column 8 must mark the header and both rows 已报销, and the
                ' second must mark them 未报销 again, both in TIC_CRM and in the grid.
                For Each status As String In {"已报销", "未报销"}
                    money.DVList.CurrentCell = money.DVList.Rows(0).Cells(8)
                    Raise(money, "DVList_CellContentClick", money.DVList, New DataGridViewCellEventArgs(8, 0))
                    Assert.Equal({status, status, status}, Query("SELECT IC_NAME FROM TIC_CRM ORDER BY IC_ID DESC").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
                    Assert.Equal({status, status, status}, money.DVList.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(8).Value.ToString).ToArray)
                    Dim opened As String = Nothing
                    ' The edit dialog must open showing the header's current status; it is then
                    ' closed without saving.
                    Answer("frmMoneyAdd", Sub(f)
                                              opened = CType(f, frmMoneyAdd).PowerComboBox2.Text
                                              f.Close()
                                          End Sub)
                    money.TBModify.PerformClick()
                    Assert.Equal(status, opened)
                Next
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub MoneyTye_EditedListsAreStoredAndOfferedAgainAndTheDirectionListStays()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                frm.HelpGoButton.PerformClick()
                Dim money As frmMoney = frm.MdiChildren.OfType(Of frmMoney).Single
                Dim shownPay As String() = Nothing, offered As String() = Nothing, directions As String() = Nothing, types As String() = Nothing
                Answer("frmMoneyAdd", Sub(f)
                                          Dim add As frmMoneyAdd = CType(f, frmMoneyAdd)
                                          ' This handler is registered inside the frmMoneyAdd
                                          ' handler, so it answers the frmMoneyTye window that
                                          ' LinkLabel7 opens.
                                          Answer("frmMoneyTye", Sub(t)
                                                                    Dim tye As frmMoneyTye = CType(t, frmMoneyTye)
                                                                    shownPay = tye.TextBoxPay.Lines
                                                                    ' The blank line and the padded entry must be stored
                                                                    ' as "现金|支付宝|", with empty lines dropped, spaces
                                                                    ' trimmed and each item followed by "|".
                                                                    tye.TextBoxPay.Text = "现金" & vbCrLf & vbCrLf & " 支付宝 "
                                                                    tye.TextBoxOut.Text = "打印"
                                                                    tye.OK.PerformClick()
                                                                End Sub)
                                          Raise(add, "LinkLabel7_LinkClicked", add.LinkLabel7, New LinkLabelLinkClickedEventArgs(add.LinkLabel7.Links(0)))
                                          offered = add.ComboBoxPay.Items.Cast(Of String).ToArray
                                          ' The direction list is not affected by frmMoneyTye and
                                          ' must remain 收入 and 支出.
                                          directions = add.PowerComboBox3.Items.Cast(Of String).ToArray
                                          add.DVMoney.CurrentCell = add.DVMoney.Rows(0).Cells(3)
                                          Raise(add, "DV_TBILL_CONTENT_CellClick", add.DVMoney, New DataGridViewCellEventArgs(3, 0))
                                          types = add.ComboBoxType.Items.Cast(Of String).ToArray
                                          f.Close()
                                      End Sub)
                money.TBNew.PerformClick()
                Assert.Contains("现金", shownPay)
                Assert.Equal({"打印"}, types)
                Assert.Equal({"现金", "支付宝"}, offered)
                Assert.Equal({"收入", "支出"}, directions)
                Assert.Equal("现金|支付宝|", Global.NovelReader.My.MySettings.Default.Bak7)
                Assert.Equal("打印|", Global.NovelReader.My.MySettings.Default.Bak6)
                frm.Close()
            End Sub)
    End Sub
End Class
