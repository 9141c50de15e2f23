Imports DBBase.AppDB
Imports PublicFunction.FileFolder
Imports PublicFunction.Win32
Imports PublicFunction.ImageImp
Imports PublicFunction.iniControl
Imports System.Windows.Forms.TextBox
Imports Novel.Windows.Forms

''' <summary>
''' Loads income and expense records from table TIC_CRM into the DVList grid and lets the user edit
''' them. getMoneyList is the single loader: getDateQuery adds a period filter, and the search,
''' refresh and period handlers call it with a view mode. The grid keeps one rule that every other
''' handler depends on: each group header row (IC_CLASS 10, empty ID_MAIN_ID) is followed directly
''' by its child rows (IC_CLASS 11, ID_MAIN_ID equal to the header's IC_ID). Expand and collapse,
''' marking a group reimbursed, and deleting a group all walk downward from the header and stop at
''' the first row that is not one of its children. Cell Tag values and row visibility hold the
''' expand state, and sumMoney rebuilds the subtotals from the grid's cells rather than from the
''' database.
''' </summary>
Public Class frmMoney
    Private Sub CloseallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseallToolStripMenuItem.Click
        G_Main.CloseAllForm()
    End Sub

    Private Sub CloseallotherToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseallotherToolStripMenuItem.Click
        ' Passes this form's Tag, set to "money" in the designer, as the key of the form that
        ' stays open.
        G_Main.CloseOtherForm(Me.Tag.ToString)
    End Sub

    Private Sub CloseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The designer allows Float docking, but this handler closes and disposes the window as soon
    ''' as it floats, so it only ever stays open as a docked document.
    ''' </summary>
    Private Sub me_DockStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.DockStateChanged
        '如果不是浮动，则忽略这个事件
        If Not Me.IsFloat Then Exit Sub

        '如果是浮动的，则释放自己
        G_Main.Focus()
        ' Hiding the window before Close and Dispose keeps the floating frame from showing while
        ' it is torn down; focus goes back to the main window before and after.
        Me.Visible = False
        Me.Close()
        Me.Dispose()
        G_Main.Focus()
    End Sub

    ''' <summary>
    ''' iType 0 gives the grouped view, with headers shown and children hidden under them. Any other
    ''' value gives a flat view, with headers hidden and children shown. strQuery must be empty or
    ''' begin with " and " or " or ", because it is appended straight after the date clause.
    ''' </summary>
    Public Sub getMoneyList(ByVal sysParams() As String, ByVal iType As Integer, ByVal strQuery As String)
        Dim ds As DataSet

        ' "where 1=1" lets both getDateQuery and strQuery begin with " and " whether or not any
        ' other condition comes before them. Rows are ordered newest first by IC_DATE.
        Dim sqlStr As String = "SELECT IC_ID, ID_MAIN_ID, IC_UP_ID, IC_TYPE, IC_CLASS, IC_NAME, IC_CONTENT, IC_FLAG, IC_REMARK, IC_DATE, IC_MONEY, IC_VOUCHER, IC_PAYTYPE,IC_ATTACHMENT FROM TIC_CRM"
        sqlStr = sqlStr & " where 1=1 " & getDateQuery(Me.ToolStripDropDownButton1.Tag.ToString) & strQuery & " order by IC_DATE desc"
        ds = getDataSet(sysParams, sqlStr)
        ' The whole DataSet is kept on the grid's Tag, even when it is Nothing. The edit dialog
        ' receives it from DVList_CellDoubleClick.
        DVList.Tag = ds
        ' The grid is cleared before the null check, so a failed load leaves an empty grid, and
        ' the status label keeps its old subtotals because sumMoney is not reached.
        DVList.Rows.Clear()
        Try
            If ds Is Nothing Then Exit Sub
            Dim dr As DataRow
            If ds.Tables(0).Rows.Count > 0 Then
                For Each dr In ds.Tables(0).Rows
                    ' Only header rows start an output block, and their children are pulled in
                    ' right after them. A child whose header is not in the result set is never
                    ' shown.
                    If dr("IC_CLASS").ToString = "10" Then
                        Dim voucher As String = ""
                        ' A voucher count of "0" is shown as a blank cell instead of a zero.
                        If dr("IC_VOUCHER").ToString = "0" Then
                            voucher = ""
                        Else
                            voucher = dr("IC_VOUCHER").ToString
                        End If
                        If CType(dr("IC_MONEY").ToString, Single) > 0 Then
                            DVList.Rows.Add(ImageList1.Images(0), Format(CType(dr("IC_DATE").ToString, Date), "yyyy-MM-dd"), dr("IC_REMARK").ToString, "合计：" & Format(CType(dr("IC_MONEY").ToString, Single), "0.00"), "", "", "", voucher, dr("IC_NAME").ToString, dr("IC_ATTACHMENT").ToString, dr("IC_ID").ToString, dr("ID_MAIN_ID").ToString)
                        Else
                            DVList.Rows.Add(ImageList1.Images(0), Format(CType(dr("IC_DATE").ToString, Date), "yyyy-MM-dd"), dr("IC_REMARK").ToString, "合计：" & Format(CType(dr("IC_MONEY").ToString, Single), "0.00"), "", "", "", voucher, dr("IC_NAME").ToString, dr("IC_ATTACHMENT").ToString, dr("IC_ID").ToString, dr("ID_MAIN_ID").ToString)
                        End If
                        ' The WhiteSmoke background is what marks header rows apart from child
                        ' rows in the grid.
                        DVList.Rows(DVList.RowCount - 1).DefaultCellStyle.BackColor = Color.WhiteSmoke

                        Dim strType As String = ""
                        If iType = 0 Then
                            DVList.Rows(DVList.Rows.Count - 1).Visible = True
                            ' In grouped mode, six spaces are put in front of each child's type
                            ' text so it looks indented under its header. In flat mode the text
                            ' has no indent.
                            strType = "      "
                        Else
                            DVList.Rows(DVList.Rows.Count - 1).Visible = False
                            strType = ""
                        End If
                        Dim dr1 As DataRow
                        ' Children come from the same DataSet through a DataTable filter rather
                        ' than a new query. Single quotes in the id are doubled so the id stays a
                        ' literal inside the filter expression.
                        For Each dr1 In ds.Tables(0).Select("IC_CLASS=11 and ID_MAIN_ID='" & dr("IC_ID").ToString.Replace("'", "''") & "' ")
                            ' IC_FLAG "1" sends the amount to the income column (cell 4) with
                            ' image 2. Any other value sends it to the expense column (cell 5)
                            ' with image 3. The other amount cell gets "" so sumMoney skips it.
                            If dr1("IC_FLAG").ToString = "1" Then
                                DVList.Rows.Add(ImageList1.Images(2), Format(CType(dr1("IC_DATE").ToString, Date), "yyyy-MM-dd"), dr1("IC_REMARK").ToString, strType & dr1("IC_TYPE").ToString, Format(CType(dr1("IC_MONEY").ToString, Single), "0.00"), "", dr1("IC_PAYTYPE").ToString, "", dr1("IC_NAME").ToString, dr1("IC_ATTACHMENT").ToString, dr1("IC_ID").ToString, dr1("ID_MAIN_ID").ToString)
                            Else
                                DVList.Rows.Add(ImageList1.Images(3), Format(CType(dr1("IC_DATE").ToString, Date), "yyyy-MM-dd"), dr1("IC_REMARK").ToString, strType & dr1("IC_TYPE").ToString, "", Format(CType(dr1("IC_MONEY").ToString, Single), "0.00"), dr1("IC_PAYTYPE").ToString, "", dr1("IC_NAME").ToString, dr1("IC_ATTACHMENT").ToString, dr1("IC_ID").ToString, dr1("ID_MAIN_ID").ToString)
                            End If
                            If iType = 0 Then
                                DVList.Rows(DVList.Rows.Count - 1).Visible = False
                            Else
                                DVList.Rows(DVList.Rows.Count - 1).Visible = True
                            End If
                        Next
                    End If
                Next
            End If
            ' Any exception while rows are being built is swallowed without a message, which
            ' leaves the grid partly filled.
            Call sumMoney()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every row is summed, hidden ones included, so collapsing a group does not change the totals.
    ''' A header's total sits in cell 3 with a "合计：" prefix, so it is never counted twice. For
    ''' example, a child with income 100.00 and another with expense 30.50 give the subtotals 100
    ''' and 30.5 and a balance of 69.5.
    ''' </summary>
    Private Sub sumMoney()
        Dim m1 As Single = 0
        Dim m2 As Single = 0
        Dim i As Integer
        Try
            For i = 0 To DVList.RowCount - 1
                ' IsNumeric skips the "" placeholder in the unused amount cell. A row whose cell
                ' value is Nothing throws at ToString and is reported through ShowStandardError.
                If IsNumeric(DVList.Rows(i).Cells(4).Value.ToString.Trim) Then m1 += CType(DVList.Rows(i).Cells(4).Value.ToString, Single)
                If IsNumeric(DVList.Rows(i).Cells(5).Value.ToString.Trim) Then m2 += CType(DVList.Rows(i).Cells(5).Value.ToString, Single)
            Next
            Me.ToolStripStatusLabel1.Text = "当前收入小计：" & m1.ToString & "    支出小计：" & m2.ToString & "    收支合计：" & (m1 - m2).ToString
        Catch ex As Exception
            ShowStandardError(ex, "sumMoney")
        End Try
    End Sub

    ''' <summary>
    ''' Widths are fractions of the grid's current width. At a width of 900, column 1 becomes 100,
    ''' column 2 250, column 3 150, and columns 4 to 6 90 each. Columns 0, 7 and 8 stay fixed at 50,
    ''' 60 and 80.
    ''' </summary>
    Private Sub setDVWidth()
        With DVList
            .Columns(0).Width = 50
            .Columns(1).Width = .Width / 9
            .Columns(2).Width = .Width / 3.6
            .Columns(3).Width = .Width / 6
            .Columns(4).Width = .Width / 10
            .Columns(5).Width = .Width / 10
            .Columns(6).Width = .Width / 10
            .Columns(7).Width = 60
            .Columns(8).Width = 80
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
    End Sub

    Private Sub frmMoney_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsIme.SetIme(Me) '在切换窗体化自动切换输入法状态
        ToolStripTextBox1.Control.MinimumSize = New Size(160, 0) ' Mono lays a ToolStripTextBox out 0 wide
        ' The first load uses the designer's drop-down Tag "tomonth" and the grouped view, with no
        ' search text.
        Call getMoneyList(sysParams, 0, "")
        setDVWidth()
        DVList.Refresh()
    End Sub

    '展开或隐藏子项目
    Private Sub DVList_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellClick
        Try
            ' A click on the column header row (-1) is ignored.
            If e.RowIndex = -1 Then Exit Sub
            Select Case e.ColumnIndex
                Case 0
                    ' Only header rows toggle. A click on a child row's image cell does nothing.
                    If DVList.Rows(e.RowIndex).Cells("ID_MAIN_ID").Value.ToString = "" Then
                        ' A header cell's Tag of Nothing means collapsed and "" means expanded.
                        ' Image 1 and image 0 show the two states.
                        If DVList.Rows(e.RowIndex).Cells(0).Tag Is Nothing Then
                            DVList.Rows(e.RowIndex).Cells(0).Tag = ""
                            DVList.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images(1)
                            Dim i As Integer
                            ' The walk stops at the first row that is not a child of this header,
                            ' which relies on getMoneyList placing children directly after their
                            ' header.
                            For i = e.RowIndex + 1 To DVList.RowCount - 1
                                If DVList.Rows(i).Cells("ID_MAIN_ID").Value.ToString = DVList.Rows(e.RowIndex).Cells("IC_ID").Value.ToString Then
                                    DVList.Rows(i).Visible = True
                                Else
                                    Exit For
                                End If
                            Next
                        Else
                            DVList.Rows(e.RowIndex).Cells(0).Tag = Nothing
                            DVList.Rows(e.RowIndex).Cells(0).Value = ImageList1.Images(0)
                            Dim i As Integer
                            For i = e.RowIndex + 1 To DVList.RowCount - 1
                                If DVList.Rows(i).Cells("ID_MAIN_ID").Value.ToString = DVList.Rows(e.RowIndex).Cells("IC_ID").Value.ToString Then
                                    DVList.Rows(i).Visible = False
                                Else
                                    Exit For
                                End If
                            Next
                        End If
                    End If
            End Select

        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellContentClick QiDian")
        End Try
    End Sub

    '已报销
    Private Sub DVList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick
        Try
            ' Column 8 holds the reimbursed status as a link. Only the exact text "未报销" switches
            ' to "已报销"; any other text, empty included, switches to "未报销".
            If e.ColumnIndex = 8 Then
                Dim IC_ID As String = DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_ID").Value.ToString.Replace("'", "''")
                Dim strSql As String
                If DVList.CurrentCell.Value.ToString = "未报销" Then
                    If DVList.Rows(DVList.CurrentCell.RowIndex).Cells("ID_MAIN_ID").Value.ToString = "" Then
                        ' For a header, one UPDATE marks the header and all its children in the
                        ' database. The loop below then brings the header's contiguous child rows
                        ' in the grid into line.
                        strSql = "update TIC_CRM set IC_NAME='已报销' where ID_MAIN_ID='" & IC_ID & "' or IC_ID='" & IC_ID & "'"
                        ExecuteSql(sysParams, strSql)
                        DVList.CurrentCell.Value = "已报销"
                        Dim i As Integer
                        For i = e.RowIndex + 1 To DVList.RowCount - 1
                            If DVList.Rows(i).Cells("ID_MAIN_ID").Value.ToString = DVList.Rows(e.RowIndex).Cells("IC_ID").Value.ToString Then
                                DVList.Rows(i).Cells(8).Value = "已报销"
                            Else
                                Exit For
                            End If
                        Next
                    Else
                        ' For a child row, only that record changes, and its header's status stays
                        ' as it was.
                        strSql = "update TIC_CRM set IC_NAME='已报销' where IC_ID='" & IC_ID & "'"
                        ExecuteSql(sysParams, strSql)
                        DVList.CurrentCell.Value = "已报销"
                    End If
                Else
                    If DVList.Rows(DVList.CurrentCell.RowIndex).Cells("ID_MAIN_ID").Value.ToString = "" Then
                        strSql = "update TIC_CRM set IC_NAME='未报销' where ID_MAIN_ID='" & IC_ID & "' or IC_ID='" & IC_ID & "'"
                        ExecuteSql(sysParams, strSql)
                        DVList.CurrentCell.Value = "未报销"
                        Dim i As Integer
                        For i = e.RowIndex + 1 To DVList.RowCount - 1
                            If DVList.Rows(i).Cells("ID_MAIN_ID").Value.ToString = DVList.Rows(e.RowIndex).Cells("IC_ID").Value.ToString Then
                                DVList.Rows(i).Cells(8).Value = "未报销"
                            Else
                                Exit For
                            End If
                        Next
                    Else
                        strSql = "update TIC_CRM set IC_NAME='未报销' where IC_ID='" & IC_ID & "'"
                        ExecuteSql(sysParams, strSql)
                        DVList.CurrentCell.Value = "未报销"
                    End If
                End If
                ' the rows kept on DVList.Tag, which 修改 hands to frmMoneyAdd, follow the database
                For Each oRow As DataRow In CType(DVList.Tag, DataSet).Tables(0).Select("IC_ID='" & IC_ID & "' or ID_MAIN_ID='" & IC_ID & "'")
                    oRow("IC_NAME") = DVList.CurrentCell.Value
                Next
            ElseIf e.ColumnIndex = 6 Then
                ToolStripTextBox1.Text = DVList.Rows(e.RowIndex).Cells(6).Value.ToString
                TBQuery_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "    Private Sub DVList_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellContentClick")
        End Try
    End Sub

    Private Sub DVList_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVList.CellDoubleClick
        Try
            Dim f As New frmMoneyAdd
            f.mParent = Me
            f.mDS = CType(DVList.Tag, DataSet)
            ' The dialog always receives the group's id: the header's own IC_ID, or the ID_MAIN_ID
            ' of a selected child. Editing a child therefore opens its whole group.
            If DVList.Rows(DVList.CurrentCell.RowIndex).Cells("ID_MAIN_ID").Value.ToString = "" Then
                f.mMainID = DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_ID").Value.ToString
            Else
                f.mMainID = DVList.Rows(DVList.CurrentCell.RowIndex).Cells("ID_MAIN_ID").Value.ToString
            End If
            ' The dialog gets this form and this grid as well as the DataSet, so it can reach back
            ' into them after a save.
            f.DVList = Me.DVList
            f.ShowDialog()
            f.Dispose()
        Catch ex As Exception
            ShowStandardError(ex, "DVList_CellDoubleClick")
        End Try
    End Sub

    '增加记录
    Private Sub TBNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBNew.Click
        Dim f As New frmMoneyAdd
        f.mParent = Me
        ' A new record opens the dialog with no DataSet and an empty group id, unlike the edit
        ' path in DVList_CellDoubleClick.
        f.mDS = Nothing
        f.mMainID = ""
        f.ShowDialog()
        f.Dispose()
    End Sub

    ''' <summary>
    ''' The toolbar button and the context-menu Delete item share this handler. Both act on the
    ''' current cell's row, not on a right-clicked row.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click, DelToolStripMenuItem.Click
        Try
            If MsgBox("您确定要删除所选的数据吗？取消请按 No ", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Information, MsgBoxStyle), "系统提示") = MsgBoxResult.Yes Then
                Dim sqlStr As String = ""
                Dim IC_ID As String = DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_ID").Value.ToString.Replace("'", "''")
                If DVList.Rows(DVList.CurrentCell.RowIndex).Cells("ID_MAIN_ID").Value.ToString = "" Then
                    ' Deleting a header removes the header and all its children in one statement,
                    ' including children that are hidden in the grid.
                    sqlStr = "delete from TIC_CRM where ID_MAIN_ID='" & IC_ID & "' or IC_ID='" & IC_ID & "'"
                    ExecuteSql(sysParams, sqlStr)
                    Dim iCurrentRow As Integer = DVList.CurrentCell.RowIndex
                    Dim i As Integer
                    ' Rows are removed from the bottom up so that RemoveAt does not shift rows
                    ' still to be checked. The header at iCurrentRow stays in place until all its
                    ' children are gone.
                    For i = DVList.RowCount - 1 To iCurrentRow + 1 Step -1
                        If DVList.Rows(i).Cells("ID_MAIN_ID").Value.ToString = DVList.Rows(iCurrentRow).Cells("IC_ID").Value.ToString Then
                            DVList.Rows.RemoveAt(i)
                        End If
                    Next
                    DVList.Rows.RemoveAt(iCurrentRow)
                    Try
                        ' Selection moves to the row above the deleted one. When the deleted row
                        ' was row 0, no new current cell is set.
                        If iCurrentRow > 0 Then
                            DVList.CurrentCell = DVList.Rows(iCurrentRow - 1).Cells(1)
                        ElseIf iCurrentRow = 0 Then
                        Else
                            DVList.CurrentCell = DVList.Rows(0).Cells(1)
                        End If
                    Catch ex As Exception

                    End Try
                Else
                    sqlStr = "delete from TIC_CRM where IC_ID='" & IC_ID & "'"
                    ExecuteSql(sysParams, sqlStr)
                    Dim iCurrentRow As Integer = DVList.CurrentCell.RowIndex
                    DVList.Rows.RemoveAt(iCurrentRow)
                    Try
                        If iCurrentRow > 0 Then
                            DVList.CurrentCell = DVList.Rows(iCurrentRow - 1).Cells(1)
                        ElseIf iCurrentRow = 0 Then
                        Else
                            DVList.CurrentCell = DVList.Rows(0).Cells(1)
                        End If
                    Catch ex As Exception

                    End Try
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click, DelToolStripMenuItem.Click")
        End Try
    End Sub

    Private Sub TBModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBModify.Click, ClearToolStripMenuItem.Click
        ' The arguments are unused because the handler reads the grid's current cell, so passing
        ' Nothing works.
        Call DVList_CellDoubleClick(Nothing, Nothing)
    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        Call TBNew_Click(Nothing, Nothing)
    End Sub

    Private Sub TBQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TBQuery.Click
        ' A blank search box still reloads the grid as a flat view of the current period, with no
        ' text filter.
        If ToolStripTextBox1.Text.Trim <> "" Then
            ' Doubling single quotes keeps the search key a literal inside the SQL strings.
            Dim strKey As String = ToolStripTextBox1.Text.Trim.Replace("'", "''")
            ' The key is wrapped in % for a substring match over IC_TYPE, IC_NAME, IC_REMARK and
            ' IC_PAYTYPE. The unioned IC_ID sets bring in a matching header, the headers of
            ' matching children, and children whose header matches. Headers must be in the result
            ' because getMoneyList only shows children under a header it has loaded. The four sets
            ' are bracketed together so the period filter before them applies to all of them.
            Me.getMoneyList(sysParams, 1, " and (IC_ID in (SELECT IC_ID FROM TIC_CRM WHERE (IC_CLASS=10 and (IC_TYPE LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_REMARK LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_PAYTYPE LIKE '%" & strKey & "%'))) or  IC_ID in (SELECT IC_ID FROM TIC_CRM WHERE IC_ID in (SELECT ID_MAIN_ID FROM TIC_CRM WHERE IC_CLASS=11 and ((IC_TYPE LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_REMARK LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_PAYTYPE LIKE '%" & strKey & "%')))) or IC_ID in (SELECT IC_ID FROM TIC_CRM WHERE ((IC_TYPE LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_REMARK LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_PAYTYPE LIKE '%" & strKey & "%')) and ID_MAIN_ID in (SELECT IC_ID FROM TIC_CRM WHERE (IC_CLASS=10 and (IC_TYPE LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_REMARK LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_PAYTYPE LIKE '%" & strKey & "%')))) or IC_ID in (SELECT IC_ID FROM TIC_CRM WHERE ((IC_TYPE LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_REMARK LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_PAYTYPE LIKE '%" & strKey & "%')) and ID_MAIN_ID in (SELECT IC_ID FROM TIC_CRM WHERE IC_ID in (SELECT ID_MAIN_ID FROM TIC_CRM WHERE IC_CLASS=11 and ((IC_TYPE LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_REMARK LIKE '%" & strKey & "%') OR (IC_NAME LIKE '%" & strKey & "%') OR (IC_PAYTYPE LIKE '%" & strKey & "%'))))))")
        Else
            Me.getMoneyList(sysParams, 1, "")
        End If
    End Sub

    Private Sub ButtonRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRefresh.Click
        ' Goes back to the grouped view with no text filter. The search box text is left as it is.
        Me.getMoneyList(sysParams, 0, "")
    End Sub

    Private Sub ToolStripTextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripTextBox1.Click

    End Sub

    Private Sub ToolStripTextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ToolStripTextBox1.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then TBQuery_Click(Nothing, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutToolStripMenuItem.Click
        Try
            ' Only the grid row goes and the database is untouched, so the next reload brings the
            ' record back. The subtotals are recalculated without it.
            DVList.Rows.RemoveAt(DVList.CurrentCell.RowIndex)
            sumMoney()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Try
            ' The button's Tag follows the same rule as a header cell's Tag: Nothing means
            ' collapsed and "" means expanded.
            If ToolStripButton1.Tag Is Nothing Then
                ToolStripButton1.Tag = ""
                ToolStripButton1.Image = ImageList1.Images(1)
                Dim i As Integer
                ' Expanding makes every hidden row visible, which also reveals the headers hidden
                ' by the flat search view.
                For i = 0 To DVList.RowCount - 1
                    If DVList.Rows(i).Visible = False Then
                        DVList.Rows(i).Visible = True
                        DVList.Rows(i).Cells(0).Tag = ""
                    End If
                Next
            Else
                ToolStripButton1.Tag = Nothing
                ToolStripButton1.Image = ImageList1.Images(0)
                Dim i As Integer
                For i = 0 To DVList.RowCount - 1
                    ' Collapsing hides only child rows, those with a non-empty ID_MAIN_ID, so
                    ' header rows always stay visible afterwards.
                    If DVList.Rows(i).Visible And DVList.Rows(i).Cells("ID_MAIN_ID").Value.ToString <> "" Then
                        DVList.Rows(i).Visible = False
                        DVList.Rows(i).Cells(0).Tag = Nothing
                    End If
                Next
            End If
        Catch ex As Exception
            ShowStandardError(ex, "Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click")
        End Try
    End Sub

    Private Sub ToolStripDropDownButton1_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked
        Try
            Me.ToolStripDropDownButton1.Text = e.ClickedItem.Text
            ' getDateQuery reads the button's Tag, so the chosen item's Tag must be copied here
            ' before the reload. The reload always returns to the grouped view.
            Me.ToolStripDropDownButton1.Tag = e.ClickedItem.Tag
            getMoneyList(sysParams, 0, "")
        Catch ex As Exception

        End Try
    End Sub

    Private Function getDateQuery(ByVal strTag As String) As String
        Dim sqlStr As String = ""
        ' The filter comes from the drop-down button's current Tag. A blank or unknown tag yields
        ' an empty clause, which means no date filter, and " " trims to "" and matches the first
        ' case.
        Select Case ToolStripDropDownButton1.Tag.ToString.ToLower.Trim
            Case "all", ""
                sqlStr = ""
            Case "today"
                ' Dates are compared as text against columns that hold ready-made date keys: eight
                ' digits for a day, six for a month, four for a year. Each key is built from Now
                ' with the matching Format pattern.
                sqlStr = sqlStr & " and IC_DATE_DAY='" & Format(Now, "yyyyMMdd") & "' "
            Case "tomonth"
                sqlStr = sqlStr & " and IC_DATE_MONTH='" & Format(Now, "yyyyMM") & "' "
            Case "tomquarter"
                ' The quarter's first and last months: any day in October to December gives
                ' 202610 to 202612.
                sqlStr = sqlStr & " and IC_DATE_MONTH>='" & Format(Now, "yyyy") & Format(((Now.Month - 1) \ 3) * 3 + 1, "00") & "' and IC_DATE_MONTH<='" & Format(Now, "yyyy") & Format(((Now.Month - 1) \ 3) * 3 + 3, "00") & "' "
            Case "toyear"
                sqlStr = sqlStr & " and IC_DATE_YEAR='" & Format(Now, "yyyy") & "' "
            Case "week"
                ' Today and the six days before it.
                sqlStr = sqlStr & " and IC_UPDATE_DAY>='" & Format(Now.AddDays(-6), "yyyyMMdd") & "' "
            Case "month"
                sqlStr = sqlStr & " and IC_UPDATE_MONTH='" & Format(Now, "yyyyMM") & "' "
            Case "quarter"
                sqlStr = sqlStr & " and IC_UPDATE_MONTH>='" & Format(Now, "yyyy") & Format(((Now.Month - 1) \ 3) * 3 + 1, "00") & "' and IC_UPDATE_MONTH<='" & Format(Now, "yyyy") & Format(((Now.Month - 1) \ 3) * 3 + 3, "00") & "' "
            Case "year"
                sqlStr = sqlStr & " and IC_UPDATE_YEAR='" & Format(Now, "yyyy") & "' "
        End Select
        ' The result is empty or starts with " and ", ready to follow "where 1=1" in getMoneyList.
        Return sqlStr
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
    End Sub
End Class
