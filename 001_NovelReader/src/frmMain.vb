Imports WeifenLuo.WinFormsUI
Imports SkyDriveManager
Imports NovelSkyDrive

''' <summary>
''' Main MDI window. It hosts child forms in DockPanel and does its heavy startup work once, on
''' Timer2's first tick. Timer1 rotates quips into the title bar. The tray icon, the hide button and
''' a global hotkey toggle the window's visibility, and all three keep the booHide flag in step.
''' </summary>
Public Class frmMain
    ''' <summary>
    ''' Native entry point in the ICSharpSetup library. It is called once from frmMain_Load, and its
    ''' return value is ignored.
    ''' </summary>
    Public Declare Function IntallCuntFun Lib "ICSharpSetup" () As Long
    ''' <summary>
    ''' Docked to the right by the music buttons when not visible. ReloadContent replaces this
    ''' instance when the "frmSolution" layout string is restored.
    ''' </summary>
    Public SolutionExplorer As New frmMusic()
    ''' <summary>
    ''' Shown docked right by ToolStripButton7_Click. ReloadContent replaces it for the
    ''' "frmProperty" layout string.
    ''' </summary>
    Public PropertiesWindow As New frmTxtDownload()
    ''' <summary>
    ''' Count of documents opened so far. ShowNewForm uses it to choose a tab caption, and OpenFile
    ''' also advances it, so the two share one sequence.
    ''' </summary>
    Private m_ChildFormNumber As Integer = 0
    Private oDefaultRenderer As New System.Windows.Forms.ToolStripProfessionalRenderer(New PropertyGridEx.CustomColorScheme)
    ''' <summary>
    ''' Tab captions for the first eight documents that ShowNewForm creates, indexed by
    ''' m_ChildFormNumber from 0 to 7.
    ''' </summary>
    Private Filename() As String = {"frmMain.vb", "frmMain.vb [Design]", "frmDocument.vb", _
 "frmDocument.vb [Design]", "frmProperty.vb", "frmProperty.vb [Design]", _
 "frmSolution.vb", "frmSolution.vb [Design]"}
    ''' <summary>
    ''' True while the window is hidden. Every show/hide path flips it together with Show/Hide, so
    ''' the next tray click or hotkey does the opposite.
    ''' </summary>
    Private booHide As Boolean = False
    ''' <summary>
    ''' Cached quip rows (column Q_CONTENT). getQuip fills it once a DataSet is handed in, and
    ''' Timer1 ticks reuse it afterwards.
    ''' </summary>
    Private mQuipDs As DataSet = Nothing
    Public mZuiAi As DataSet = Nothing
    ''' <summary>
    ''' Rows with USER_REMARK and USER_NAME columns. getQuip samples one of them into the start
    ''' page's search box.
    ''' </summary>
    Public mZuiAiBang As DataSet = Nothing
    Private mFenShu As String = ""
    ''' <summary>
    ''' Hour of day at startup as a number; for example, "14" from Format(Now, "HH") is converted
    ''' implicitly to 14.
    ''' </summary>
    Private mStartDate As Integer = 0

    Private frmStart As New frmStartNew
    ''' <summary>
    ''' The order matters here. The connection string and G_Main must be set before any child form
    ''' or database call runs. The slower loading is left to Timer2, so the window appears first.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Connection string for the Jet database NovelBook.vbk in the program directory. The
        ' database helpers read it through sysParams, and the backup menu items copy the same
        ' file.
        sysParams(2) = "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" + System.AppDomain.CurrentDomain.BaseDirectory + "NovelBook.vbk;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        ' Global reference to this form. The handlers below call G_Main.boo_ShowFormTure and
        ' G_Main.DockPanel interchangeably with Me.
        G_Main = Me
        ' Mono maximizes through the window manager only; without one the window takes the screen itself
        If WindowState = FormWindowState.Maximized Then Bounds = Screen.PrimaryScreen.WorkingArea
        ToolStripManager.Renderer = New Office2007Renderer.Office2007Renderer
        DockPanel.ActiveAutoHideContent = Nothing
        DockPanel.Parent = Me
        VS2005Extender.VS2005Style.Extender.SetSchema(DockPanel, VS2005Extender.VS2005Style.Extender.Schema.Blue)
        ' The Panel2 caption is replaced by the weekday plus the lunar date and solar term. The
        ' ByRef argument is a temporary string, so only the return value is used.
        Panel2.Text = getTodayInfo(Now().ToString())
        mStartDate = Format(Now, "HH")
        ' The start page is docked before anything else, so it is the first content in DockPanel.
        frmStart.Show(DockPanel)
        Me.CreateBasicLayout()
        ' Restores the update-mode check marks from the saved setting: "" means automatic download
        ' (ToolStripMenuItem2), "0" means remind only (ToolStripMenuItem3) and "1" means no
        ' reminder (ToolStripMenuItem4). Any other value keeps the designer default, which leaves
        ' item 2 checked.
        Select Case My.Settings.Bak1
            Case ""
                ToolStripMenuItem2.Checked = True
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = False
            Case "0"
                ToolStripMenuItem2.Checked = False
                ToolStripMenuItem3.Checked = True
                ToolStripMenuItem4.Checked = False
            Case "1"
                ToolStripMenuItem2.Checked = False
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = True
        End Select
        IntallCuntFun()
        ' Timer2's interval is 6000 ms, so the list, quip, update and hotkey setup in Timer2_Tick
        ' starts about six seconds after load.
        Timer2.Enabled = True
        ' Restores the bookmark panel height that frmMain_FormClosing saved.
        XPanderPanelList1.Height = My.Settings.THeight

        ToolStripStatusLabel5.Tag = ""
    End Sub

    ''' <summary>
    ''' Builds a one-line date caption as weekday, then "农历[year attribute]" with the lunar month
    ''' and day, then the solar term and holiday. Each part is separated by three spaces. The date
    ''' comes from the UTC clock, not local time. On any exception the text gathered so far is
    ''' returned, which may be empty.
    ''' </summary>
    Private Function getTodayInfo(ByRef strToday As String) As String
        Dim Getday As String = ""
        Try
            Dim mUCnCalendar As New UCnCalendar
            Dim strTerm As String
            Dim strHoliday As String
            strTerm = ""
            strHoliday = ""
            mUCnCalendar.SolarInitDate((My.Computer.Clock.GmtTime).Year, (My.Computer.Clock.GmtTime).Month, (My.Computer.Clock.GmtTime).Day)
            Getday &= mUCnCalendar.CNWeekDayStr() & "   "
            Getday &= "农历[" & mUCnCalendar.YearAttribute(mUCnCalendar.SolarYear) & "]" & mUCnCalendar.CNMonthStr(mUCnCalendar.LunarMonth) & "月" & mUCnCalendar.CNDayStr(mUCnCalendar.LunarDay) & "   "
            strTerm = mUCnCalendar.LunarTerm
            strHoliday = mUCnCalendar.SolarHoliday
            If strTerm = "" Then
                Getday &= strHoliday
            Else
                Getday &= strTerm & vbCrLf & strHoliday
            End If
            ' Removing CR and LF keeps the caption on one line. Term "立春" with holiday "X"
            ' therefore ends up as "立春X", with no separator.
            Getday = Replace(Getday, vbCr, "")
            Getday = Replace(Getday, vbLf, "")
        Catch ex As Exception

        End Try
        strToday = Getday
        Return Getday
    End Function
    ''' <summary>
    ''' Both assignments go to the same Tag, so SolutionExplorer ends up tagged "musicplay".
    ''' </summary>
    Private Sub CreateBasicLayout()
        SolutionExplorer.Tag = "小说下载搜索"
        SolutionExplorer.Tag = "musicplay"
    End Sub
    ''' <summary>
    ''' Saves the panel height and removes the tray icon. It then unregisters the hotkey while the
    ''' window handle still exists and closes every docked content.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.THeight = XPanderPanelList1.Height
        If Not (trayIcon Is Nothing) Then
            trayIcon.Dispose()
        End If
        Call hotkey_unload()
        ' Always closes the first content until none remain. Each Close must remove its content
        ' from the collection, or the count never drops. A content that is not a DockContent makes
        ' DirectCast throw.
        While Me.DockPanel.Contents.Count > 0
            Dim dc As DockContent = DirectCast(Me.DockPanel.Contents(0), DockContent)
            dc.Close()
        End While
    End Sub
    ''' <summary>
    ''' Maps a saved layout string to a new window. Documents ("frmDocument") are not recreated, and
    ''' unknown strings also give Nothing. The two tool windows are rebuilt and stored back into the
    ''' public fields.
    ''' </summary>
    Private Function ReloadContent(ByVal persistString As String) As IDockContent
        Dim cc As String = persistString

        Select Case cc
            Case "frmDocument"
                Return Nothing
            Case "frmSolution"
                SolutionExplorer = New frmMusic()
                Return SolutionExplorer
            Case "frmProperty"
                PropertiesWindow = New frmTxtDownload()

                Return PropertiesWindow
        End Select


        Return Nothing
    End Function
    ''' <summary>
    ''' Opens a blank frmDocument whose caption comes from the counter. Number 0 also gets sample
    ''' text and a visible toolbar, numbers 1 to 7 take names from Filename, and later ones are
    ''' numbered, for example 8 gives "Class1.vb".
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frmCurrent As New frmDocument()

        Select Case m_ChildFormNumber
            Case 0
                frmCurrent.TabText = Filename(m_ChildFormNumber)
                frmCurrent.ToolStrip1.Visible = True
                frmCurrent.DocumentText.Text = "This is a sample on how to customize the DockPanel Suite. " & _
                "Please refer to the component documentation and to the related web site for any question on it or on it's usage."
            Case 1, 2, 3, 4, 5, 6, 7
                frmCurrent.TabText = Filename(m_ChildFormNumber)
            Case Else
                frmCurrent.TabText = "Class" & CInt(m_ChildFormNumber - 7) & ".vb"
        End Select

        m_ChildFormNumber += 1
        frmCurrent.Text = frmCurrent.TabText
        frmCurrent.Show(DockPanel)
    End Sub

    ''' <summary>
    ''' Loads the chosen file as plain text into a new document tab titled with the full path.
    ''' Advancing the counter here shifts the names that ShowNewForm hands out next.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
        If (OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim strFilePath As String = OpenFileDialog.FileName
            Dim frmCurrent As New frmDocument
            With frmCurrent
                .DocumentText.LoadFile(strFilePath, RichTextBoxStreamType.PlainText)
                .TabText = strFilePath
                m_ChildFormNumber += 1
                .Text = .TabText
            End With
            frmCurrent.Show(DockPanel)
        End If

    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If (SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim strFilePath As String = SaveFileDialog.FileName
        End If
    End Sub
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Closes every MDI child, including untagged ones and the "home" form, unlike CloseAllForm.
    ''' </summary>
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        For Each frm As Form In Me.MdiChildren
            frm.Close()
        Next
    End Sub

    ''' <summary>
    ''' ToolStrip1 starts hidden in the designer. These two handlers show it while the mouse is over
    ''' the bookmark list and hide it when the mouse leaves.
    ''' </summary>
    Private Sub MyCollect1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyCollect1.MouseLeave
        If ToolStrip1.Visible = True Then
            ToolStrip1.Visible = False
        End If
    End Sub

    Private Sub MyCollect1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyCollect1.MouseMove
        If ToolStrip1.Visible = False Then
            ToolStrip1.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Searches MDI children for the first one whose Tag string equals formTag, activates it,
    ''' returns it through myForm and gives True. Untagged children are skipped. On False, myForm is
    ''' left unchanged and callers create a new form, which must carry the same Tag or every click
    ''' opens another copy.
    ''' </summary>
    Function boo_ShowFormTure(ByVal formTag As String, Optional ByRef myForm As Form = Nothing) As Boolean
        boo_ShowFormTure = False
        If Me.MdiChildren.Length > 0 Then
            Dim fm As Form
            For Each fm In Me.MdiChildren
                If fm.Tag IsNot Nothing Then
                    If fm.Tag.ToString = formTag Then
                        myForm = fm
                        fm.Activate()
                        boo_ShowFormTure = True
                        Exit Function
                    End If
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Matches on the window caption (Text), not Tag, and closes every match. MdiChildren returns a
    ''' fresh array, so closing inside the loop does not disturb the iteration.
    ''' </summary>
    Sub CloseCurForm(ByVal strFrm As String)
        If Me.MdiChildren.Length > 0 Then
            Dim fm As Form
            For Each fm In Me.MdiChildren
                If fm.Text = strFrm Then
                    fm.Close()
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Closes every tagged child except the one tagged formTag and the "home" form. Children with
    ''' no Tag are left open.
    ''' </summary>
    Sub CloseOtherForm(ByVal formTag As String)
        If Me.MdiChildren.Length > 0 Then
            Dim fm As Form
            For Each fm In Me.MdiChildren
                If fm.Tag IsNot Nothing Then
                    If Not fm.Tag.ToString = formTag And Not fm.Tag.ToString = "home" Then
                        fm.Close()
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Same as CloseOtherForm with no exception other than "home".
    ''' </summary>
    Sub CloseAllForm()
        If Me.MdiChildren.Length > 0 Then
            Dim fm As Form
            For Each fm In Me.MdiChildren
                If fm.Tag IsNot Nothing Then
                    If Not fm.Tag.ToString = "home" Then
                        fm.Close()
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Toggles visibility on any mouse button. WndProc's hotkey branch and HideButton_Click keep
    ''' booHide consistent with this.
    ''' </summary>
    Private Sub trayIcon_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trayIcon.MouseClick
        If booHide = True Then
            booHide = False
            Me.Show()
        Else
            booHide = True
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' The URL doubles as the Tag, so a second click activates the open help tab instead of
    ''' creating another.
    ''' </summary>
    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim strUrl As String = "http://www.novelsite.example/help/"
            Dim myForm As Form = Nothing
            If G_Main.boo_ShowFormTure(strUrl, myForm) = False Then
                Dim frmCurrent As New frmWeb
                frmCurrent.mURL = strUrl
                frmCurrent.TabText = "帮助和反馈"
                frmCurrent.Text = frmCurrent.TabText
                frmCurrent.Tag = strUrl
                frmCurrent.Show(G_Main.DockPanel)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Finds the first row whose column 3 equals bookID, first in the bookmark grid and then in the
    ''' recent-reading grid, and writes Value into column 6. It stops at the first match, so a book
    ''' listed in both grids is updated only in the bookmarks. A row with an empty cell 3 throws and
    ''' is reported through ShowStandardError.
    ''' </summary>
    Public Sub updateDowith(ByVal bookID As String, ByVal Value As String)
        Try
            Dim i As Integer
            For i = 0 To MyCollect1.DVList.RowCount - 1
                If bookID = MyCollect1.DVList.Rows(i).Cells(3).Value.ToString Then
                    MyCollect1.DVList.Rows(i).Cells(6).Value = Value
                    Exit Sub
                End If
            Next
            For i = 0 To MyCollect2.DVList.RowCount - 1
                If bookID = MyCollect2.DVList.Rows(i).Cells(3).Value.ToString Then
                    MyCollect2.DVList.Rows(i).Cells(6).Value = Value
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ShowStandardError(ex, "updateDowith 87978956")
        End Try
    End Sub
    ''' <summary>
    ''' Starts the quip query through DatabaseBackDo. mType names the request and mSql is the
    ''' statement run.
    ''' </summary>
    Private Sub getQuipDS()
        Dim mBack As New DatabaseBackDo
        mBack.mType = "getQuipDS"
        mBack.mSql = "select Q_CONTENT from TQUIP"
        mBack.startRunBGSearch()
    End Sub
    ''' <summary>
    ''' A non-Nothing ds replaces the cache, while Nothing (from Timer1) reuses it. Until a DataSet
    ''' has arrived the method returns quietly.
    ''' </summary>
    Public Sub getQuip(ByVal ds As DataSet)
        Try
            If ds IsNot Nothing Then
                mQuipDs = ds
            End If
            If mQuipDs Is Nothing Then
                Exit Sub
            End If
            ' Random.Next excludes its upper bound, so with 5 rows the index is 0 to 4. An empty
            ' table gives 0 and Rows(0) throws; the exception is reported by the handler below.
            Dim rd As Integer = New Random().Next(0, mQuipDs.Tables(0).Rows.Count)
            ' The title is the form's Tag (its base caption from the designer) followed by the
            ' quip.
            Me.Text = Me.Tag.ToString & " " & mQuipDs.Tables(0).Rows(rd).Item("Q_CONTENT").ToString
            If Not mZuiAiBang Is Nothing Then
                ' Skipped while the user is typing in the search box, so their input is not
                ' overwritten.
                If Not frmStart.BookSearch1.TextBoxKey.Focused Then
                    rd = New Random().Next(0, mZuiAiBang.Tables(0).Rows.Count)
                    frmStart.BookSearch1.TextBoxKey.Text = mZuiAiBang.Tables(0).Rows(rd).Item("USER_REMARK").ToString & "   ( " & mZuiAiBang.Tables(0).Rows(rd).Item("USER_NAME").ToString & " )"
                End If
            End If
        Catch ex As Exception
            ShowStandardError(ex, "getQuip")
        End Try
    End Sub
    ''' <summary>
    ''' Fires every 30000 ms (30 seconds). The title changes only after the quip data has been
    ''' handed to getQuip.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        getQuip(Nothing)
    End Sub

    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNovelDown.Click
        If PropertiesWindow.Visible = False Then
            PropertiesWindow.Show(G_Main.DockPanel, DockState.DockRight)
        End If
    End Sub
    ''' <summary>
    ''' Unregisters the hotkey with the id stored by Hotkey_Load. The form handle must still exist,
    ''' which is why FormClosing calls this before the form is destroyed.
    ''' </summary>
    Public Sub hotkey_unload()
        Call UnregisterHotkey(Me.Handle, hotId)
    End Sub

    ''' <summary>
    ''' Records the modifier and key being registered in the _reg variables. It takes an id from
    ''' GlobalAddAtom and registers the hotkey against this window, so its WM_HOTKEY message arrives
    ''' in WndProc. It runs in Timer2_Tick after get_Config.
    ''' </summary>
    Public Sub Hotkey_Load()
        hotfsModifiers_reg = hotfsModifiers
        hotVkey_reg = hotVkey
        hotId = GlobalAddAtom("a")

        Call RegisterHotkey(Me.Handle, hotId, hotfsModifiers, hotVkey)
    End Sub
    <System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Message 10 returns before MyBase.WndProc, so the form never handles it.
        If m.Msg = 10 Then
            Exit Sub

        ElseIf m.Msg = 786 Then '监视快捷键，你可以在这儿添加监视快捷键WM_HOTKEY消息786
            ' Same toggle as the tray click. The hotkey message is still passed on to
            ' MyBase.WndProc afterwards.
            If booHide = True Then
                booHide = False
                Me.Show()
            Else
                booHide = True
                Me.Hide()
            End If

        End If
        MyBase.WndProc(m)
    End Sub
    Private Sub ToolStripDropDownButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripDropDownButton1.Click

    End Sub

    ''' <summary>
    ''' Stores the clicked item's trimmed Tag as the update mode. Item 2's Tag " " trims to "",
    ''' while the separator ("11") and the manual-update item ("12") store values that match no
    ''' case, so the check marks stay as they were.
    ''' </summary>
    Private Sub ToolStripDropDownButton1_DropDownItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStripDropDownButton1.DropDownItemClicked
        My.Settings.Bak1 = e.ClickedItem.Tag.ToString.Trim
        Select Case My.Settings.Bak1
            Case ""
                ToolStripMenuItem2.Checked = True
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = False
            Case "0"
                ToolStripMenuItem2.Checked = False
                ToolStripMenuItem3.Checked = True
                ToolStripMenuItem4.Checked = False
            Case "1"
                ToolStripMenuItem2.Checked = False
                ToolStripMenuItem3.Checked = False
                ToolStripMenuItem4.Checked = True
        End Select
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Opens the update window without a modal wait, separate from the background check AutoUpdate1
    ''' runs at startup.
    ''' </summary>
    Private Sub DownToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownToolStripMenuItem.Click
        Dim mfrm As New frmUpdate
        mfrm.Show()
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub XPanderPanel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XPanderPanel1.Click

    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mfrm As New frmBookSplit
        mfrm.mFile = "C:\Users\User\Desktop\庆余年.txt"
        mfrm.ShowDialog()
        mfrm.Dispose()
    End Sub

    ''' <summary>
    ''' Runs once, because the timer disables itself first. Query "1 " loads the bookmark list
    ''' (MyCollect1, panel "我的书签") and "0 " loads the recent-reading list (MyCollect2). The quip
    ''' query, update check, config file and hotkey follow.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Me.Timer2.Enabled = False
        Me.MyCollect1.Query = "1 "
        Me.MyCollect1.startRunBGSearch()

        Me.MyCollect2.Query = "0 "
        Me.MyCollect2.startRunBGSearch()

        Call getQuipDS()

        Me.AutoUpdate1.startRunBGSearch()

        load_default_if_needed()
        get_Config(System.AppDomain.CurrentDomain.BaseDirectory & "config.ini")
        Call Hotkey_Load()
        ' The flag is set before the grant, so full ("F") rights on the program directory are
        ' requested for the current Windows user only once, even if that call fails.
        If My.Settings.FolderRight = False Then
            My.Settings.FolderRight = True
            addDirectorySecurity(System.AppDomain.CurrentDomain.BaseDirectory, System.Security.Principal.WindowsIdentity.GetCurrent.Name, "F")
        End If
        ' Brings the form tagged "home" to the front if one is open. The ad window opens only when
        ' ads are enabled and the user is not VIP.
        G_Main.boo_ShowFormTure("home")
        If G_AD_Open = True Then
            If G_VIP = False Then
                Call getADFlash()
            End If
        End If
    End Sub

    Private Sub ToolStripStatusLabel6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub WebGettestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mfrm As New WebGetTest
        mfrm.Show()

    End Sub

    Private Sub TestadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mfrm As New ADFlash
        mfrm.Show()
    End Sub

    ''' <summary>
    ''' The same find-or-create pattern as boo_ShowFormTure's other callers, here using the tag
    ''' "money".
    ''' </summary>
    Private Sub MoneyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myForm As Form = Nothing
        If G_Main.boo_ShowFormTure("money", myForm) = False Then
            Dim frmCurrent As New frmMoney
            frmCurrent.Show(G_Main.DockPanel)
        End If
    End Sub

    Private Sub WorkToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myForm As Form = Nothing
        If Me.boo_ShowFormTure("diary", myForm) = False Then
            Dim frmCurrent As New frmDiary
            frmCurrent.Show(Me.DockPanel)
        End If
    End Sub

    Private Sub ImageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myForm As Form = Nothing
        If G_Main.boo_ShowFormTure("NEWS", myForm) = False Then
            Dim frmCurrent As New frmCurrentNews
            frmCurrent.Show(Me.DockPanel)
        End If
    End Sub

    Private Sub SkyDriveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myForm As Form = Nothing
        If G_Main.boo_ShowFormTure("mySkyDrive", myForm) = False Then
            Dim frmCurrent As New SkyDriveManager.mainGUI
            frmCurrent.Tag = "mySkyDrive"
            frmCurrent.Show(Me.DockPanel)
        End If
    End Sub

    ''' <summary>
    ''' Opens or activates the music list. Whether or not the list was already open, the frmMusic
    ''' window is also docked right if it is hidden.
    ''' </summary>
    Private Sub MusicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim myForm As Form = Nothing
        If Me.boo_ShowFormTure("music", myForm) = False Then
            Dim frmCurrent As New frmMusicList
            With frmCurrent
                .TabText = "音乐搜索"
                .Text = .TabText
                .Tag = "music"
            End With
            frmCurrent.Show(Me.DockPanel)
        End If
        If Not G_Main.SolutionExplorer.Visible Then
            G_Main.SolutionExplorer.Show(G_Main.DockPanel, DockState.DockRight)
        End If
    End Sub

    ''' <summary>
    ''' Same as ToolStripStatusLabel5_Click: opens the site in a frmWeb tab tagged with its URL, or
    ''' activates the existing one.
    ''' </summary>
    Private Sub ToolStripStatusLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel.Click
        Try
            Dim strUrl As String = "http://www.novelsite.example/"
            Dim myForm As Form = Nothing
            If G_Main.boo_ShowFormTure(strUrl, myForm) = False Then
                Dim frmCurrent As New frmWeb
                frmCurrent.mURL = strUrl
                frmCurrent.TabText = "书香阅读站"
                frmCurrent.Text = frmCurrent.TabText
                frmCurrent.Tag = strUrl
                frmCurrent.Show(G_Main.DockPanel)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ToolStripStatusLabel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripStatusLabel5.Click
        Try
            Dim strUrl As String = "http://www.novelsite.example/"
            Dim myForm As Form = Nothing
            If G_Main.boo_ShowFormTure(strUrl, myForm) = False Then
                Dim frmCurrent As New frmWeb
                frmCurrent.mURL = strUrl
                frmCurrent.TabText = "书香阅读站"
                frmCurrent.Text = frmCurrent.TabText
                frmCurrent.Tag = strUrl
                frmCurrent.Show(G_Main.DockPanel)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub TestwebToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mfrm As New frmWebRead
        mfrm.Show()


    End Sub

    Private Sub HomeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HomeButton.Click
        Me.boo_ShowFormTure("home")
    End Sub

    ''' <summary>
    ''' Yes sends the file to frmBookSplit for chapter splitting. No reads the whole file in the
    ''' system's default ANSI code page, shows it in frmAllRead, records the book in TBOOK and saves
    ''' the page reached into B_DOWITH. The bookmark list is then refreshed.
    ''' </summary>
    Private Sub OpenTxtButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenTxtButton.Click
        Dim openFile As New OpenFileDialog
        Dim savePath As String
        openFile.RestoreDirectory = True
        openFile.Filter = "文本文件(*.txt)|*.txt"
        If (openFile.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            savePath = openFile.FileName
            If MsgBox("是否需要对文件内容进行章节拆分？如果不拆分将按 体验阅读 方式打开！", vbInformation + vbYesNo, "系统提示") = vbYes Then
                Dim mfrm As New frmBookSplit
                mfrm.mFile = savePath
                ' Takes the file name without its extension: "D:\books\abc.txt" gives "abc".
                mfrm.mTitle = IO.Path.GetFileNameWithoutExtension(savePath)
                mfrm.ShowDialog()
                mfrm.Dispose()
            Else
                Dim _content As String = My.Computer.FileSystem.ReadAllText(savePath, System.Text.Encoding.Default)
                Dim mfrm As New frmAllRead
                mfrm.mNovelContent = _content
                mfrm.mNovelTitle = IO.Path.GetFileNameWithoutExtension(savePath)
                mfrm.ShowDialog()
                ' The book is written after the modal reader closes, so mfrm.mSavePage already
                ' holds the position reached. B_ID is read from the first row of the DataSet that
                ' DataDowith_TBOOK returns.
                Dim mBid As String = DataDowith_TBOOK(sysParams, "", mfrm.mNovelTitle, "", "", "电子书", Now().ToString, "", "", "txt", "", savePath, "0", "0", "1", sysParams(1), Now.ToString, "").Tables(0).Rows(0).Item("B_ID").ToString
                If mBid <> "" Then
                    update_Table("TBOOK", "B_ID", mBid, "B_DOWITH", mfrm.mSavePage)
                    Call MyCollect1.startRunBGSearch()
                End If
                mfrm.Dispose()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides the window without a toggle. Setting booHide first lets the tray icon or hotkey show
    ''' it again on their next use.
    ''' </summary>
    Private Sub HideButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideButton.Click
        booHide = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Identical to MusicToolStripMenuItem_Click.
    ''' </summary>
    Private Sub MusicSearchButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MusicSearchButton.Click
        Dim myForm As Form = Nothing
        If Me.boo_ShowFormTure("music", myForm) = False Then
            Dim frmCurrent As New frmMusicList
            With frmCurrent
                .TabText = "音乐搜索"
                .Text = .TabText
                .Tag = "music"
            End With
            frmCurrent.Show(Me.DockPanel)
        End If
        If Not G_Main.SolutionExplorer.Visible Then
            G_Main.SolutionExplorer.Show(G_Main.DockPanel, DockState.DockRight)
        End If

    End Sub

    Private Sub SkyDriveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SkyDriveButton.Click
        Dim myForm As Form = Nothing
        If G_Main.boo_ShowFormTure("mySkyDrive", myForm) = False Then
            Dim frmCurrent As New SkyDriveManager.mainGUI
            frmCurrent.Tag = "mySkyDrive"
            frmCurrent.Show(Me.DockPanel)
        End If

    End Sub

    ''' <summary>
    ''' This button opens the news window (tag "NEWS").
    ''' </summary>
    Private Sub ImageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageButton.Click
        Dim myForm As Form = Nothing
        If G_Main.boo_ShowFormTure("NEWS", myForm) = False Then
            Dim frmCurrent As New frmCurrentNews
            frmCurrent.Show(Me.DockPanel)
        End If

    End Sub

    Private Sub WorkToolButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkToolButton.Click
        Dim myForm As Form = Nothing
        If Me.boo_ShowFormTure("diary", myForm) = False Then
            Dim frmCurrent As New frmDiary
            frmCurrent.Show(Me.DockPanel)
        End If

    End Sub

    ''' <summary>
    ''' Despite its name, this opens the money form; its caption in the designer is "日常记帐".
    ''' </summary>
    Private Sub HelpGoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpGoButton.Click
        Dim myForm As Form = Nothing
        If G_Main.boo_ShowFormTure("money", myForm) = False Then
            Dim frmCurrent As New frmMoney
            frmCurrent.Show(G_Main.DockPanel)
        End If

    End Sub

    Private Sub DockPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DockPanel.Paint

    End Sub

    ''' <summary>
    ''' Copies the database file to the chosen path, over a file that is there (the dialog has asked).
    ''' </summary>
    Private Sub SaveDbItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "VIPBook数据文件(*.vbk)|*.vbk"
        If (SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim strFilePath As String = SaveFileDialog.FileName
            My.Computer.FileSystem.CopyFile(System.AppDomain.CurrentDomain.BaseDirectory & "NovelBook.vbk", strFilePath, True)
        End If

    End Sub

    ''' <summary>
    ''' Starts VersionControl.exe from the program directory only if that file exists. Failures are
    ''' reported through ShowStandardError.
    ''' </summary>
    Private Sub VesionItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If System.IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & "VersionControl.exe") Then
                Shell(System.AppDomain.CurrentDomain.BaseDirectory & "VersionControl.exe", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "系统出错")
        End Try
    End Sub


    Private Sub ExitTooItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitTooItem.Click
        Me.Close()
    End Sub

    Private Sub MenuStrip_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip.ItemClicked

    End Sub


    ''' <summary>
    ''' Reuses the help handler, so the menu item and the help tab share one frmWeb keyed by the
    ''' help URL.
    ''' </summary>
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        HelpToolStripButton_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Opens the site in Internet Explorer rather than in a frmWeb tab. Any failure to start it is
    ''' ignored.
    ''' </summary>
    Private Sub SearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        Try
            System.Diagnostics.Process.Start("IExplore.exe", "http://www.novelsite.example")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        Dim mfrm As New frmAbout
        mfrm.ShowDialog()
        mfrm.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the hotkey settings modally. Nothing here registers the hotkey again after the dialog
    ''' closes.
    ''' </summary>
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim mfrm As New frmKeyConfig
        mfrm.ShowDialog()
    End Sub

    Private Sub YasuoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YasuoToolStripMenuItem.Click
        CompactAccessDB("", "")
    End Sub

    ''' <summary>
    ''' Same backup copy as SaveDbItem_Click, reached from the 备份数据库 menu item (Ctrl+S).
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click

        Dim SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "VIPBook数据文件(*.vbk)|*.vbk"
        If (SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then
            Dim strFilePath As String = SaveFileDialog.FileName
            My.Computer.FileSystem.CopyFile(System.AppDomain.CurrentDomain.BaseDirectory & "NovelBook.vbk", strFilePath, True)
        End If

    End Sub

    Private Sub VesionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VesionToolStripMenuItem.Click
        Try
            If System.IO.File.Exists(System.AppDomain.CurrentDomain.BaseDirectory & "VersionControl.exe") Then
                Shell(System.AppDomain.CurrentDomain.BaseDirectory & "VersionControl.exe", AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            ShowStandardError(ex, "系统出错")
        End Try
    End Sub

    Private Sub ExitTooItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    ''' <summary>
    ''' Exit item of the tray icon's context menu. Closing runs frmMain_FormClosing's cleanup.
    ''' </summary>
    Private Sub 退出程序ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出程序ToolStripMenuItem.Click
        Me.Close()
    End Sub
End Class
