''' <summary>
''' Lets the user enter one bookkeeping record: a header with date, summary, reimbursement status
''' and invoice count, plus detail rows edited in the DVMoney grid through overlay controls that are
''' placed over the clicked cell. On load it seeds the remembered category and payment lists, adds
''' three blank rows, then getList fills the header and rows from mDS when mMainID names an existing
''' record. Each overlay editor uses its Tag as a guard: Tag is "" while the cell value is being
''' loaded and Nothing once editing is live, so its change or LostFocus handler writes back only
''' real edits. On OK, any old record is deleted, the header and non-zero rows are inserted through
''' TIC_CRM_Add, and the parent frmMoney list is reloaded and positioned on the new header.
''' </summary>
Public Class frmMoneyAdd
    ''' <summary>
    ''' Must be a frmMoney, because OK_Click casts it to that type to reload its list and move its
    ''' current row.
    ''' </summary>
    Public mParent As System.Windows.Forms.Form = Nothing
    ''' <summary>
    ''' Source rows for getList; table 0 holds header rows (IC_CLASS "10") and detail rows (IC_CLASS
    ''' "11").
    ''' </summary>
    Public mDS As System.Data.DataSet = Nothing
    ''' <summary>
    ''' IC_ID of the header being edited, or "" for a new record; it selects which rows getList
    ''' loads and which rows OK_Click deletes before saving.
    ''' </summary>
    Public mMainID As String = ""
    ''' <summary>
    ''' Receives the IC_ID that TIC_CRM_Add returns for the saved header; detail rows store it as
    ''' ID_MAIN_ID, and the parent list is positioned on it.
    ''' </summary>
    Public mUpID As String = ""
    Public mID As String = ""
    ''' <summary>
    ''' Parent list grid whose Tag holds the cached DataSet that OK_Click and updateShowData keep in
    ''' step with the database.
    ''' </summary>
    Public DVList As DataGridView

    ''' <summary>
    ''' Appends a default row: empty ID, the header date, expense, blank category and note, amount
    ''' 0.00 and cash; load and getList also call it to fill an empty grid.
    ''' </summary>
    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        DVMoney.Rows.Insert(DVMoney.Rows.Count, _
        "", Format(DateTimePicker2.Value, "yyyy-MM-dd"), "支出", "", "", "0.00", "现金")
    End Sub

    Private Sub getList()
        Try
            If mDS Is Nothing Then
            Else
                ' With an empty table the grid keeps the rows it already has, so the three blank
                ' rows added at load stay and are summed.
                If mDS.Tables(0).Rows.Count > 0 Then
                    Dim oRow As System.Data.DataRow
                    Dim strW As String = ""
                    If mMainID = "" Then
                        ' For a new record "1=1" matches every row, but both cases below skip rows
                        ' when mMainID is "", so the grid ends up empty and gets one blank row.
                        strW = "1=1"
                    Else
                        ' Matches the header itself by IC_ID and its detail rows by ID_MAIN_ID.
                        strW = "ID_MAIN_ID='" & mMainID & "' or IC_ID='" & mMainID & "'"
                    End If
                    DVMoney.Rows.Clear()
                    For Each oRow In mDS.Tables(0).Select(strW)
                        ' Class "10" rows fill the header controls; class "11" rows become grid
                        ' lines, with IC_FLAG "1" meaning income and any other value expense.
                        Select Case oRow("IC_CLASS").ToString
                            Case "10"
                                If mMainID = "" Then
                                Else
                                    DateTimePicker2.Value = CDate(oRow("IC_DATE").ToString)
                                    TextBoxReamark.Text = oRow("IC_REMARK").ToString
                                    PowerComboBox2.Text = oRow("IC_NAME").ToString
                                    ' CInt throws on an empty or non-numeric IC_VOUCHER, and the
                                    ' Catch shows the error with the rest of the rows unloaded.
                                    NumericUpDown1.Value = CInt(oRow("IC_VOUCHER").ToString)
                                End If
                            Case "11"
                                If mMainID = "" Then
                                Else
                                    If oRow("IC_FLAG").ToString = "1" Then
                                        DVMoney.Rows.Add(oRow("IC_ID").ToString, Format(CDate(oRow("IC_DATE").ToString), "yyyy-MM-dd"), _
                                        "收入", _
                                        oRow("IC_TYPE").ToString, oRow("IC_REMARK").ToString, Format(CSng(oRow("IC_MONEY").ToString), "0.00"), _
                                        oRow("IC_PAYTYPE").ToString)
                                    Else
                                        DVMoney.Rows.Add(oRow("IC_ID").ToString, Format(CDate(oRow("IC_DATE").ToString), "yyyy-MM-dd"), _
                                        "支出", _
                                        oRow("IC_TYPE").ToString, oRow("IC_REMARK").ToString, Format(CSng(oRow("IC_MONEY").ToString), "0.00"), _
                                        oRow("IC_PAYTYPE").ToString)
                                    End If
                                End If
                        End Select
                    Next
                End If
                ComboBox2.Tag = ""
                ' An empty grid gets one blank row so the user always has a line to edit;
                ' otherwise the income and expense totals are recomputed.
                If DVMoney.Rows.Count < 1 Then
                    LinkLabel6_LinkClicked(Nothing, Nothing)
                Else
                    sumMoney()
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "getList")
        End Try
    End Sub

    ''' <summary>
    ''' Row -1 is the header row, so a header click only removes any overlay editor. For data cells
    ''' it removes the previous editor, sizes the editor for that column to the cell rectangle,
    ''' loads the cell value while its Tag is "", then clears Tag so later edits are written back.
    ''' Column 0 holds the hidden ID and gets no editor.
    ''' </summary>
    Private Sub DV_TBILL_CONTENT_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DVMoney.CellClick
        If e.RowIndex = -1 Then
            DVMoney.Controls.Clear()
            Return
        Else
            DVMoney.Controls.Clear()
            Select Case e.ColumnIndex
                Case 1
                    DateTimePicker1.Tag = ""
                    DateTimePicker1.Bounds = DVMoney.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                    DateTimePicker1.Visible = True
                    ' CDate of the cell text throws if the cell does not hold a date.
                    DateTimePicker1.Value = CDate(DVMoney(e.ColumnIndex, e.RowIndex).Value.ToString)
                    DVMoney.Controls.Add(Me.DateTimePicker1)
                    DateTimePicker1.Tag = Nothing
                Case 2
                    PowerComboBox3.Tag = ""
                    PowerComboBox3.Bounds = DVMoney.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                    PowerComboBox3.Visible = True
                    If DVMoney(e.ColumnIndex, e.RowIndex).Value.ToString = "收入" Then
                        PowerComboBox3.SelectedIndex = 0
                    Else
                        ' Any value other than income, including an empty cell, selects expense at
                        ' index 1.
                        PowerComboBox3.SelectedIndex = 1
                    End If
                    DVMoney.Controls.Add(Me.PowerComboBox3)
                    PowerComboBox3.Tag = Nothing
                    PowerComboBox3.DroppedDown = True
                    PowerComboBox3.Focus()
                Case 3
                    ' The category list depends on the row's direction in column 2: income rows
                    ' use the Bak5 list and expense rows use the Bak6 list; empty entries from
                    ' trailing separators are skipped.
                    ComboBoxType.Items.Clear()
                    Dim strItem As String
                    If DVMoney(2, e.RowIndex).Value.ToString = "收入" Then
                        For Each strItem In My.Settings.Bak5.Split("|"c)
                            If strItem.Trim <> "" Then
                                ComboBoxType.Items.Add(strItem)
                            End If
                        Next
                    Else
                        For Each strItem In My.Settings.Bak6.Split("|"c)
                            If strItem.Trim <> "" Then
                                ComboBoxType.Items.Add(strItem)
                            End If
                        Next
                    End If
                    ComboBoxType.Tag = ""
                    ComboBoxType.Bounds = DVMoney.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                    ComboBoxType.Visible = True
                    ComboBoxType.Text = DVMoney(e.ColumnIndex, e.RowIndex).Value.ToString
                    DVMoney.Controls.Add(Me.ComboBoxType)
                    ComboBoxType.Tag = Nothing
                    ComboBoxType.DroppedDown = True
                    ComboBoxType.Focus()
                Case 4
                    TextBoxRemark.Tag = ""
                    TextBoxRemark.Bounds = DVMoney.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                    TextBoxRemark.Visible = True
                    TextBoxRemark.Text = DVMoney(e.ColumnIndex, e.RowIndex).Value.ToString
                    DVMoney.Controls.Add(Me.TextBoxRemark)
                    TextBoxRemark.Tag = Nothing
                    TextBoxRemark.Focus()
                Case 5
                    TextBoxMoney.Tag = ""
                    TextBoxMoney.Bounds = DVMoney.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                    TextBoxMoney.Visible = True
                    TextBoxMoney.Text = DVMoney(e.ColumnIndex, e.RowIndex).Value.ToString
                    DVMoney.Controls.Add(Me.TextBoxMoney)
                    TextBoxMoney.Tag = Nothing
                    TextBoxMoney.Focus()
                Case 6
                    ComboBoxPay.Tag = ""
                    ComboBoxPay.Bounds = DVMoney.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)
                    ComboBoxPay.Visible = True
                    ComboBoxPay.Text = DVMoney(e.ColumnIndex, e.RowIndex).Value.ToString
                    DVMoney.Controls.Add(Me.ComboBoxPay)
                    ComboBoxPay.Tag = Nothing
                    ComboBoxPay.DroppedDown = True
                    ComboBoxPay.Focus()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Commits the category when its editor loses focus, and clears the "不能为空" error that
    ''' checkDataRight sets on an empty category.
    ''' </summary>
    Private Sub ComboBoxType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxType.LostFocus
        Try
            If ComboBoxType.Tag Is Nothing Then
            Else
                Return
            End If
            DVMoney.Rows(DVMoney.CurrentCell.RowIndex).Cells(DVMoney.CurrentCell.ColumnIndex).Value = ComboBoxType.Text
            DVMoney.Rows(DVMoney.CurrentCell.RowIndex).Cells(DVMoney.CurrentCell.ColumnIndex).ErrorText = ""
            ComboBoxType.Visible = False
            If DVMoney(2, DVMoney.CurrentCell.RowIndex).Value.ToString = "收入" Then
                ' A category not yet in the pipe-separated list is appended: "a|b|" plus "c" gives
                ' "a|b||c", and the empty entry is skipped when lists are rebuilt. An empty entry
                ' already exists in such a list, so blank text is not appended.
                If Array.IndexOf(My.Settings.Bak5.Split("|"c), ComboBoxType.Text.Trim) = -1 Then
                    My.Settings.Bak5 &= "|" & ComboBoxType.Text.Trim
                    ComboBoxType.Items.Add(ComboBoxType.Text.Trim)
                End If
            Else
                If Array.IndexOf(My.Settings.Bak6.Split("|"c), ComboBoxType.Text.Trim) = -1 Then
                    My.Settings.Bak6 &= "|" & ComboBoxType.Text.Trim
                    ComboBoxType.Items.Add(ComboBoxType.Text.Trim)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Commits the income or expense choice to column 2 and recomputes the totals, as the row's
    ''' amount moves to the other side.
    ''' </summary>
    Private Sub PowerComboBox3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles PowerComboBox3.LostFocus
        Try
            If PowerComboBox3.Tag Is Nothing Then
            Else
                Return
            End If
            DVMoney.Rows(DVMoney.CurrentCell.RowIndex).Cells(DVMoney.CurrentCell.ColumnIndex).Value = PowerComboBox3.Text
            PowerComboBox3.Visible = False
            sumMoney()
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The first value change after loading writes the date as yyyy-MM-dd and hides the picker.
    ''' </summary>
    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateTimePicker1.ValueChanged
        Try
            If DateTimePicker1.Tag Is Nothing Then
            Else
                Return
            End If
            DVMoney.Rows(DVMoney.CurrentCell.RowIndex).Cells(DVMoney.CurrentCell.ColumnIndex).Value = Format(DateTimePicker1.Value, "yyyy-MM-dd")
            DateTimePicker1.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Walks every grid row and adds column 5 to the income total when column 2 is income, else to
    ''' the expense total. Rows of 100.00 income, 30.50 expense and 0.00 expense give 100.00 and
    ''' 30.50. A non-numeric amount throws, the error is shown, and neither total box changes.
    ''' </summary>
    Private Sub sumMoney()
        Try
            Dim fCol As Single = 0
            Dim fCol2 As Single = 0
            For iRow As Integer = 0 To DVMoney.RowCount - 1
                If DVMoney.Rows(iRow).Cells(2).Value.ToString.Trim = "收入" Then
                    fCol += CSng(DVMoney.Rows(iRow).Cells(5).Value.ToString)
                Else
                    fCol2 += CSng(DVMoney.Rows(iRow).Cells(5).Value.ToString)
                End If
            Next
            TextBox6.Text = Format(fCol, "0.00")
            TextBox4.Text = Format(fCol2, "0.00")
        Catch ex As Exception
            ShowStandardError(ex, "sumMoney")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the note on every keystroke, so the cell always matches the editor while it is shown.
    ''' </summary>
    Private Sub TextBoxRemark_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxRemark.TextChanged
        Try
            If TextBoxRemark.Tag Is Nothing Then
            Else
                Return
            End If
            DVMoney.Rows(DVMoney.CurrentCell.RowIndex).Cells(DVMoney.CurrentCell.ColumnIndex).Value = TextBoxRemark.Text
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs when the payment editor loses focus; it commits the text and appends an unseen payment
    ''' method to the Bak7 list the same way categories are remembered.
    ''' </summary>
    Private Sub ComboBoxPay_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxPay.LostFocus
        Try
            If ComboBoxPay.Tag Is Nothing Then
            Else
                Return
            End If
            DVMoney.Rows(DVMoney.CurrentCell.RowIndex).Cells(DVMoney.CurrentCell.ColumnIndex).Value = ComboBoxPay.Text
            ComboBoxPay.Visible = False
            If Array.IndexOf(My.Settings.Bak7.Split("|"c), ComboBoxPay.Text.Trim) = -1 Then
                My.Settings.Bak7 &= "|" & ComboBoxPay.Text.Trim
                ComboBoxPay.Items.Add(ComboBoxPay.Text.Trim)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Removes whatever overlay editor is currently hosted inside the grid.
    ''' </summary>
    Private Sub DV_TBILL_CONTENT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        DVMoney.Controls.Clear()
    End Sub

    Private Sub frmNewMoney_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clsIme.SetIme(Me)
        PowerComboBox2.SelectedIndex = 0
        ' Each list is seeded only when its setting is empty, so items the user has added are
        ' kept. The trailing separator leaves an empty last entry that the Trim checks skip.
        If My.Settings.Bak5 = "" Then
            My.Settings.Bak5 = "工资|奖金|福利|过节费|账户初始余额|其他|"
        End If
        If My.Settings.Bak6 = "" Then
            My.Settings.Bak6 = "业务招待费|打车|礼品|工作餐|食品|公交费|"
        End If
        If My.Settings.Bak7 = "" Then
            My.Settings.Bak7 = "现金|信用卡|工资卡|农行卡|公交卡|"
        End If

        ComboBoxType.Items.Clear()
        Dim strItem As String
        For Each strItem In My.Settings.Bak6.Split("|"c)
            If strItem.Trim <> "" Then
                ComboBoxType.Items.Add(strItem)
            End If
        Next

        ComboBoxPay.Items.Clear()
        For Each strItem In My.Settings.Bak7.Split("|"c)
            If strItem.Trim <> "" Then
                ComboBoxPay.Items.Add(strItem)
            End If
        Next

        ' Three blank rows are added first; getList replaces them when mDS has rows and keeps them
        ' when mDS is Nothing or empty.
        For i As Integer = 0 To 2
            LinkLabel6_LinkClicked(Nothing, Nothing)
        Next

        DVMoney.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DVMoney.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DVMoney.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        ' ComboBox2.Items is cleared at no point in this form, so this empty item is added once
        ' per load.
        ComboBox2.Items.Add("")
        getList()
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click
        Try
            ' Removing the overlay first fires its LostFocus handler, so a value still being
            ' edited reaches the grid before validation and saving.
            DVMoney.Controls.Clear()
            ' checkDataRight returns True when some row fails, so a True result stops the save.
            If checkDataRight() Then
                Return
            End If
            ' Disabled while saving to block a second click; the Catch re-enables it.
            OK.Enabled = False
            Dim oFrm As frmMoney = mParent
            ' An existing record is saved by deleting the header and all its detail rows and
            ' inserting them again, so the saved header receives a new IC_ID.
            If mMainID <> "" Then
                Dim strSQL As String = "delete from TIC_CRM where ID_MAIN_ID='" & mMainID.Replace("'", "''") & "' or IC_ID='" & mMainID.Replace("'", "''") & "'"
                DBBase.AppDB.ExecuteSql(sysParams, strSQL)
            End If
            If DVList Is Nothing Then
            Else
                Dim dsT As System.Data.DataSet = DVList.Tag
                If dsT Is Nothing Then
                Else
                    Dim oT As System.Data.DataTable = dsT.Tables(0)
                    Dim oRow As System.Data.DataRow
                    ' The same header and detail rows are removed from the parent's cached DataSet
                    ' so it matches the database after the delete.
                    For Each oRow In oT.Select("ID_MAIN_ID='" & mMainID & "' or IC_ID='" & mMainID & "'")
                        dsT.Tables(0).Rows.Remove(oRow)
                    Next
                    DVList.Tag = dsT
                    mDS = DVList.Tag
                    oFrm.DVList.Tag = mDS
                End If
            End If
            ' The header is class "10" with flag "0", and its amount is income minus expense:
            ' 100.00 income and 30.50 expense store 69.5.
            mUpID = TIC_CRM_Add(sysParams, "", "", "10", PowerComboBox2.Text, "", "", "", "", "", TextBoxReamark.Text.Trim, _
            "0", "0", "black", "white", _
            Format(DateTimePicker2.Value, "yyyy-MM-dd"), Now.ToString, "", "", CSng(TextBox6.Text) - CSng(TextBox4.Text), CInt(NumericUpDown1.Value), "")

            ' Only rows with an amount above zero are saved, so 0.00 rows are dropped; income rows
            ' get flag "1" and expense rows "-1", and each links to the header through mUpID.
            For iRow As Integer = 0 To DVMoney.Rows.Count - 1
                If CSng(DVMoney.Rows(iRow).Cells(5).Value.ToString) > 0 Then
                    If DVMoney.Rows(iRow).Cells(2).Value.ToString = "收入" Then
                        TIC_CRM_Add(sysParams, "", DVMoney.Rows(iRow).Cells(3).Value.ToString, "11", PowerComboBox2.Text, "", "", "", "", "", DVMoney.Rows(iRow).Cells(4).Value.ToString.Trim, _
                                    "1", "0", "black", "white", _
                                    Format(CDate(DVMoney.Rows(iRow).Cells(1).Value.ToString), "yyyy-MM-dd"), Now.ToString, mUpID, "", CSng(DVMoney.Rows(iRow).Cells(5).Value.ToString), 0, DVMoney.Rows(iRow).Cells(6).Value.ToString)
                    Else
                        TIC_CRM_Add(sysParams, "", DVMoney.Rows(iRow).Cells(3).Value.ToString, "11", PowerComboBox2.Text, "", "", "", "", "", DVMoney.Rows(iRow).Cells(4).Value.ToString.Trim, _
                                   "-1", "0", "black", "white", _
                                   Format(CDate(DVMoney.Rows(iRow).Cells(1).Value.ToString), "yyyy-MM-dd"), Now.ToString, mUpID, "", CSng(DVMoney.Rows(iRow).Cells(5).Value.ToString), 0, DVMoney.Rows(iRow).Cells(6).Value.ToString)
                    End If
                End If
            Next

            ' Reloads the parent list, then makes the new header row current there when its IC_ID
            ' appears in the list.
            oFrm.getMoneyList(sysParams, 0, "")
            For iRow As Integer = 0 To oFrm.DVList.RowCount - 1
                If oFrm.DVList.Rows(iRow).Cells("IC_ID").Value.ToString = Me.mUpID Then
                    oFrm.DVList.CurrentCell = oFrm.DVList.Rows(iRow).Cells(1)
                    Exit For
                End If
            Next
            Me.Close()
        Catch ex As Exception
            ShowStandardError(ex, "")
            OK.Enabled = True
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Marks every row with an amount above zero and a blank category and returns True if any was
    ''' marked. A parse error ends the loop, and the result reflects only the rows checked before
    ''' it.
    ''' </summary>
    Private Function checkDataRight() As Boolean
        Dim booRight As Boolean = False
        Try
            For iRow As Integer = 0 To DVMoney.RowCount - 1
                If CSng(DVMoney.Rows(iRow).Cells(5).Value.ToString) > 0 AndAlso DVMoney.Rows(iRow).Cells(3).Value.ToString.Trim = "" Then
                    DVMoney.Rows(iRow).Cells(3).ErrorText = "不能为空"
                    booRight = True
                End If
            Next
        Catch ex As Exception
        End Try
        Return booRight
    End Function

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Try
            ' Starts the calculator; a failure to start is shown to the user.
            Shell("calc.exe")
        Catch ex As System.Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the row holding the current cell after removing any overlay editor; with no current
    ''' cell the exception is swallowed. The totals are recomputed without the row.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Try
            DVMoney.Controls.Clear()
            DVMoney.Rows.RemoveAt(DVMoney.CurrentCell.RowIndex)
            sumMoney()
        Catch ex As System.Exception

        End Try
    End Sub

    '保存
    Function TIC_CRM_Add(ByVal sysParams() As String, ByVal IC_UP_ID As String, ByVal IC_TYPE As String, ByVal IC_CLASS As String, ByVal IC_NAME As String, ByVal IC_CONTENT As String, _
    ByVal IC_EMAIL As String, ByVal IC_TEL As String, ByVal IC_WEBSITE As String, ByVal IC_ADD As String, _
    ByVal IC_REMARK As String, ByVal IC_FLAG As String, ByVal IC_BOLD As String, ByVal IC_FORECOLOR As String, _
    ByVal IC_BACKCOLOR As String, ByVal IC_DATE As String, ByVal IC_UPDATE As String, ByVal ID_MAIN_ID As String, ByVal IC_ID As String, ByVal IC_MONEY As Single, ByVal IC_VOUCHER As Integer, ByVal IC_PAYTYPE As String) As String
        ' Builds "field〓value" pairs for the TIC_CRM table, inserts when IC_ID is "" and otherwise
        ' updates that row, and returns the IC_ID of the first row in the returned DataSet. It
        ' returns "" when no row comes back or when an exception is logged.
        Dim ds As DataSet = Nothing
        Dim strID As String = ""
        Try

            Dim strTemp(32) As String
            strTemp(0) = "IC_UP_ID〓" & IC_UP_ID
            strTemp(1) = "IC_TYPE〓" & IC_TYPE
            strTemp(2) = "IC_CLASS〓" & IC_CLASS
            strTemp(3) = "IC_NAME〓" & IC_NAME
            strTemp(4) = "IC_CONTENT〓" & IC_CONTENT
            strTemp(5) = "IC_EMAIL〓" & IC_EMAIL
            strTemp(6) = "IC_TEL〓" & IC_TEL
            strTemp(7) = "IC_WEBSITE〓" & IC_WEBSITE
            strTemp(8) = "IC_ADD〓" & IC_ADD
            strTemp(9) = "IC_REMARK〓" & IC_REMARK
            strTemp(10) = "IC_FLAG〓" & IC_FLAG
            strTemp(11) = "IC_BOLD〓" & IC_BOLD
            strTemp(12) = "IC_FORECOLOR〓" & IC_FORECOLOR
            strTemp(13) = "IC_BACKCOLOR〓" & IC_BACKCOLOR
            strTemp(14) = "IC_DATE〓" & IC_DATE
            strTemp(15) = "IC_UPDATE〓" & IC_UPDATE
            strTemp(16) = "ID_MAIN_ID〓" & ID_MAIN_ID
            ' sysParams(1) is recorded as the creating, owning and updating user.
            strTemp(17) = "IC_CREATE_USER〓" & sysParams(1)
            strTemp(18) = "IC_USER〓" & sysParams(1)
            strTemp(19) = "IC_UPDATE_USER〓" & sysParams(1)
            strTemp(20) = "IC_REMIND_FLAG〓0"
            strTemp(21) = "IC_REMIND〓"
            strTemp(22) = "IC_REMIND_TIME〓"
            strTemp(23) = "IC_ATTACHMENT〓"
            strTemp(24) = "IC_MONEY〓" & IC_MONEY
            strTemp(25) = "IC_VOUCHER〓" & IC_VOUCHER
            strTemp(26) = "IC_PAYTYPE〓" & IC_PAYTYPE
            ' Day, month and year keys are derived from the date text as yyyyMMdd, yyyyMM and
            ' yyyy, giving eight, six and four digits; CDate throws if the text is not a date,
            ' which reaches the Catch.
            strTemp(27) = "IC_DATE_DAY〓" & Format(CDate(IC_DATE), "yyyyMMdd")
            strTemp(28) = "IC_DATE_MONTH〓" & Format(CDate(IC_DATE), "yyyyMM")
            strTemp(29) = "IC_DATE_YEAR〓" & Format(CDate(IC_DATE), "yyyy")
            ' IC_UPDATE is passed as Now.ToString, so CDate parses it back under the same culture.
            strTemp(30) = "IC_UPDATE_DAY〓" & Format(CDate(IC_UPDATE), "yyyyMMdd")
            strTemp(31) = "IC_UPDATE_MONTH〓" & Format(CDate(IC_UPDATE), "yyyyMM")
            strTemp(32) = "IC_UPDATE_YEAR〓" & Format(CDate(IC_UPDATE), "yyyy")
            If IC_ID = "" Then
                ds = DBBase.AppDB.AddNew(sysParams, "TIC_CRM", "IC_ID", strTemp, True)
            Else
                ds = DBBase.AppDB.UpdateData(sysParams, "TIC_CRM", "IC_ID='" & IC_ID.Replace("'", "''") & "'", strTemp)
            End If
            If ds.Tables(0).Rows.Count > 0 Then
                strID = ds.Tables(0).Rows(0)("IC_ID").ToString
            End If

        Catch ex As Exception
            Dim strSql As String = "TIC_CRMAdd New"
            DBBase.ApplicationLog.WriteToFile(sysParams, ex, strSql, Nothing)
        End Try
        Return strID
    End Function

    ''' <summary>
    ''' Copies the first row of ds into the current row of DVList, then replaces the matching row in
    ''' the cached DataSet in DVList.Tag. An empty ds changes nothing.
    ''' </summary>
    Sub updateShowData(ByVal ds As System.Data.DataSet)
        Try
            If ds.Tables(0).Rows.Count < 1 Then
                Exit Sub
            End If
            Dim oRow As DataRow = ds.Tables(0).Rows(0)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_NAME").Value = (oRow("IC_NAME").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_ID").Value = (oRow("IC_ID").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_UP_ID").Value = (oRow("IC_UP_ID").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_TYPE").Value = (oRow("IC_TYPE").ToString)
            ' Flag icons come from ImageListFlag by offset: IC_FLAG picks index 0 or 1, IC_BOLD
            ' "0" picks index 2, and IC_REMIND_FLAG "0" picks index 6.
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_FLAG").Value = Me.ImageListFlag.Images(CInt(oRow("IC_FLAG").ToString))
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_BOLD").Value = Me.ImageListFlag.Images(CInt(oRow("IC_BOLD").ToString) + 2)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_CLASS").Value = (oRow("IC_CLASS").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_DATE").Value = (oRow("IC_DATE").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_UPDATE").Value = (oRow("IC_UPDATE").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_REMARK").Value = (oRow("IC_REMARK").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_FLAG_VALUE").Value = (oRow("IC_FLAG").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_BOLD_VALUE").Value = (oRow("IC_BOLD").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("TIMER").Value = Me.ImageListFlag.Images(CInt(oRow("IC_REMIND_FLAG").ToString) + 6)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("ID_MAIN_ID").Value = (oRow("ID_MAIN_ID").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_ATTACHMENT").Value = (oRow("IC_ATTACHMENT").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_REMIND_TIME").Value = (oRow("IC_REMIND_TIME").ToString)
            DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_REMIND").Value = (oRow("IC_REMIND").ToString)

            ' The two combined columns show different fields by record type; money and moneylist
            ' rows leave them unchanged.
            Select Case oRow("IC_TYPE").ToString.ToLower
                Case "company"
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_EMAIL-IC_WEBSITE").Value = (oRow("IC_ADD").ToString)
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_ADD-IC_TEL").Value = (oRow("IC_WEBSITE").ToString)
                Case "contact"
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_EMAIL-IC_WEBSITE").Value = (oRow("IC_EMAIL").ToString)
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_ADD-IC_TEL").Value = (oRow("IC_TEL").ToString)
                Case "list"
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_EMAIL-IC_WEBSITE").Value = (oRow("IC_CONTENT").ToString)
                    DVList.Rows(DVList.CurrentCell.RowIndex).Cells("IC_ADD-IC_TEL").Value = (oRow("IC_TEL").ToString)
                Case "money"

                Case "moneylist"
            End Select

            Dim oTemp As System.Data.DataSet = DVList.Tag
            ' Select(...)(0) throws if the cache has no row with this IC_ID, and the error is
            ' shown before the new row is added.
            oTemp.Tables(0).Rows.Remove(oTemp.Tables(0).Select("IC_ID='" & oRow("IC_ID").ToString & "'")(0))
            oTemp.Tables(0).Rows.Add(oRow.ItemArray)
            DVList.Tag = oTemp
        Catch ex As System.Exception
            ShowStandardError(ex, "updateShowData")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the first row of ds to the cached DataSet in DVList.Tag; an empty ds adds nothing.
    ''' </summary>
    Private Sub insertShowData(ByVal ds As System.Data.DataSet)
        Try
            If ds.Tables(0).Rows.Count < 1 Then
                Exit Sub
            End If
            Dim oRow As DataRow = ds.Tables(0).Rows(0)

            Dim oTemp As System.Data.DataSet = DVList.Tag
            oTemp.Tables(0).Rows.Add(oRow.ItemArray)
            DVList.Tag = oTemp

            Dim strID As String = oRow("ID_MAIN_ID").ToString
            If strID = "" Then
                strID = oRow("IC_ID").ToString
            End If
        Catch ex As System.Exception
            ShowStandardError(ex, "insertShowData")
        End Try
    End Sub


    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Try
            Shell("calc.exe")
        Catch ex As System.Exception
            ShowStandardError(ex, "")
        End Try
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        Try
            DVMoney.Controls.Clear()
            DVMoney.Rows.RemoveAt(DVMoney.CurrentCell.RowIndex)
            sumMoney()
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' A click in the grid outside a cell removes any overlay editor.
    ''' </summary>
    Private Sub DVMoney_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DVMoney.Click
        ' Mono raises Click after CellClick, so a click on a cell must keep the editor CellClick has just placed
        If DVMoney.HitTest(DVMoney.PointToClient(MousePosition).X, DVMoney.PointToClient(MousePosition).Y).Type <> DataGridViewHitTestType.Cell Then DVMoney.Controls.Clear()
    End Sub

    ''' <summary>
    ''' Both links open the list editor as a modal dialog; when it reports booOK, the list controls
    ''' are rebuilt from the saved settings.
    ''' </summary>
    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked, LinkLabel8.LinkClicked
        Dim ofrm As New frmMoneyTye
        ofrm.ShowDialog()
        If ofrm.booOK Then
            Dim strItem As String
            ComboBoxType.Items.Clear()
            For Each strItem In My.Settings.Bak6.Split("|"c)
                If strItem.Trim <> "" Then
                    ComboBoxType.Items.Add(strItem)
                End If
            Next

            ComboBoxPay.Items.Clear()
            For Each strItem In My.Settings.Bak7.Split("|"c)
                If strItem.Trim <> "" Then
                    ComboBoxPay.Items.Add(strItem)
                End If
            Next
        End If
        ' ShowDialog does not dispose the form, so it is disposed here after booOK has been read.
        ofrm.Dispose()
    End Sub

    ''' <summary>
    ''' Parses the amount and stores it with two decimals, so "12.5" becomes "12.50", then
    ''' recomputes the totals. Text that CSng cannot parse throws, and the exception is swallowed,
    ''' so the cell and totals keep their previous values.
    ''' </summary>
    Private Sub TextBoxMoney_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxMoney.LostFocus
        Try
            If TextBoxMoney.Tag Is Nothing Then
            Else
                Return
            End If
            DVMoney.Rows(DVMoney.CurrentCell.RowIndex).Cells(DVMoney.CurrentCell.ColumnIndex).Value = Format(CSng(TextBoxMoney.Text), "0.00")
            sumMoney()
        Catch ex As Exception

        End Try
    End Sub

End Class
