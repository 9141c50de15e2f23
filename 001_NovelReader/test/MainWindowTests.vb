''' <summary>
''' frmMain started as the program starts it, on a database made from the schema, under Xvfb: the home
''' tab, the bookmark and recent lists, the quip, the tool bar, the menus and the bookmark-list actions.
''' </summary>
Public Class MainWindowTests

    Private Shared Function Tabs(ByVal frm As frmMain, ByVal tag As String) As Form()
        ' Tabs matches MDI children by the text of their Tag and skips children that have none.
        Return frm.MdiChildren.Where(Function(f) f.Tag IsNot Nothing AndAlso f.Tag.ToString = tag).ToArray
    End Function

    <Fact>
    Public Sub Start_ShowsHomeTabCaptionAndBothListsFromTBOOK()
        ' As the assertions show, rows with third argument 1 fill MyCollect1, latest time first,
        ' and the row with 0 fills MyCollect2.
        NewDatabase(Book("B01", "旧书签", 1, "2026-01-01 10:00:00"), Book("B02", "新书签", 1, "2026-01-02 10:00:00"), Book("B03", "最近读", 0, "2026-01-03 10:00:00"))
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Dim home As Form = Tabs(frm, "home").Single
                Assert.IsType(Of frmStartNew)(home)
                ' The home tab's search control holds a reference back to the home tab itself.
                Assert.Same(home, DirectCast(home, frmStartNew).BookSearch1.NewfrmStartNew)
                Assert.Equal({"新书签", "旧书签"}, Names(frm.MyCollect1))
                Assert.Equal({"最近读"}, Names(frm.MyCollect2))
                Dim caption As String = frm.Controls("Panel2").Text
                Assert.StartsWith("星期", caption)
                Assert.Contains("农历[", caption)
                ' DBBase's coded errors read their text from the _Cfg\TipMessage.xml shipped beside the program
                Assert.Equal("编号更新失败，无法生成新编号！", New DBBase.ACException(sysParams, "01.001.00008").Message)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Start_PutsAQuipFromTQUIPIntoTheTitle()
        ' Only one quip is left in TQUIP, so the title it produces is known.
        NewDatabase("DELETE FROM TQUIP", "INSERT INTO TQUIP VALUES ('书山有路勤为径')")
        Run(Sub()
                Dim frm As frmMain = StartMain()
                ' The title becomes the window's Tag text, a space and the quip.
                Assert.True(WaitFor(Function() frm.Text = frm.Tag.ToString & " 书山有路勤为径"), frm.Text)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ZuiBangJob_GivesTheMainWindowItsRows()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                ' The job is given its type and SQL directly. The row it reads is handed to the
                ' main window's mZuiAiBang.
                Dim job As New DatabaseBackDo With {.mType = "getZuiBang", .mSql = "SELECT '斗破苍穹' AS USER_REMARK, '读者' AS USER_NAME"}
                job.startRunBGSearch()
                Assert.True(WaitFor(Function() frm.mZuiAiBang IsNot Nothing, 5))
                ' The columns come through in the order the SELECT gives them.
                Assert.Equal("斗破苍穹|读者", String.Join("|", frm.mZuiAiBang.Tables(0).Rows(0).ItemArray))
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub ToolBar_EachButtonOpensItsTabOnce()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                ' Each button is paired with the Tag of the tab it opens.
                For Each b As KeyValuePair(Of ToolStripButton, String) In New Dictionary(Of ToolStripButton, String) From {
                        {frm.MusicSearchButton, "music"}, {frm.SkyDriveButton, "mySkyDrive"}, {frm.ImageButton, "NEWS"},
                        {frm.WorkToolButton, "diary"}, {frm.HelpGoButton, "money"}, {frm.HomeButton, "home"}}
                    b.Key.PerformClick()
                    b.Key.PerformClick()
                    Application.DoEvents()
                    ' Two clicks still leave one tab with that Tag, and that tab is active.
                    Assert.Single(Tabs(frm, b.Value))
                    Assert.Same(Tabs(frm, b.Value)(0), frm.ActiveMdiChild)
                Next
                Assert.True(frm.SolutionExplorer.Visible)
                frm.TxtNovelDown.PerformClick()
                frm.TxtNovelDown.PerformClick()
                Assert.True(frm.PropertiesWindow.Visible)
                ' The properties window is added to the dock panel once, however many times the
                ' button is clicked.
                Assert.Single(frm.DockPanel.Contents.Where(Function(c) c Is frm.PropertiesWindow))
                frm.Close()
                ' Closing the main window removes every docked content.
                Assert.Empty(frm.DockPanel.Contents)
            End Sub)
    End Sub

    <Fact>
    Public Sub HideButtonTrayAndBossKey_HideAndShowTheWindow()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                frm.HideButton.PerformClick()
                Assert.False(frm.Visible)
                Raise(frm, "trayIcon_MouseClick", frm.trayIcon, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                Assert.True(frm.Visible)
                ' The same message sent twice hides and then shows the window again.
                Raise(frm, "WndProc", Message.Create(frm.Handle, 786, IntPtr.Zero, IntPtr.Zero))
                Assert.False(frm.Visible)
                Raise(frm, "WndProc", Message.Create(frm.Handle, 786, IntPtr.Zero, IntPtr.Zero))
                Assert.True(frm.Visible)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Exit_SavesTheBookmarkPanelHeightAndClosesEveryTab()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                frm.MusicSearchButton.PerformClick()
                ' The height is changed just before Exit so the saved value can be told from the
                ' default.
                frm.Controls("Panel2").Controls("XPanderPanelList1").Height = 211
                frm.ExitTooItem.PerformClick()
                Assert.True(frm.IsDisposed OrElse Not frm.Visible)
                ' Exit writes the panel height into the THeight setting.
                Assert.Equal(211, Global.NovelReader.My.MySettings.Default.THeight)
                Assert.Empty(frm.DockPanel.Contents)
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsSave_KeepsTheSettingsLeftAtTheirDefaultsForTheNextStart()
        ' a settings object of its own, so the other tests' changes to My.Settings stay unsaved
        Dim settings As New Global.NovelReader.My.MySettings
        Dim height As Integer = settings.THeight
        settings.THeight = height + 1
        settings.Save()
        ' A new settings object reads what Save wrote, as the next start would.
        Dim nextStart As New Global.NovelReader.My.MySettings
        Assert.Equal(height + 1, nextStart.THeight)
        ' The font settings that were not changed come back with their defaults.
        Assert.Equal("华文新魏", nextStart.HRFont)
        Assert.NotNull(nextStart.DefaultFont)
        settings.THeight = height
        ' THeight is restored and saved so the next start is not left with the changed height.
        settings.Save()
    End Sub

    <Fact>
    Public Sub UpdateModeMenu_StoresBak1AndMovesTheCheckMark()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                frm.ToolStripMenuItem3.PerformClick()
                ' The two update-mode items store "0" and "" in Bak1, and only the last one
                ' clicked stays checked.
                Assert.Equal("0", Global.NovelReader.My.MySettings.Default.Bak1)
                Assert.True(frm.ToolStripMenuItem3.Checked)
                Assert.False(frm.ToolStripMenuItem2.Checked)
                frm.ToolStripMenuItem2.PerformClick()
                Assert.Equal("", Global.NovelReader.My.MySettings.Default.Bak1)
                Assert.True(frm.ToolStripMenuItem2.Checked)
                Assert.False(frm.ToolStripMenuItem3.Checked)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub HelpMenu_OpensTheHelpTabOnceAndTheAboutBox()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                frm.IndexToolStripMenuItem.PerformClick()
                frm.IndexToolStripMenuItem.PerformClick()
                ' The help tab is tagged with its URL. Single shows that the second click opened
                ' no other tab.
                Dim help As Form = Tabs(frm, "http://www.novelsite.example/help/").Single
                Assert.Equal("帮助和反馈", DirectCast(help, frmWeb).TabText)
                Dim version As String = ""
                ' The about box's Label2 text is read before the handler closes it.
                Answer("frmAbout", Sub(f)
                                       version = DirectCast(f, frmAbout).Label2.Text
                                       f.Close()
                                   End Sub)
                frm.AboutToolStripMenuItem.PerformClick()
                Assert.Equal("版本 V3.0.0", version)
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub BossKeyDialog_StoresTheKeysInConfigIni()
        NewDatabase()
        Run(Sub()
                Dim frm As frmMain = StartMain()
                Answer("frmKeyConfig", Sub(f)
                                           Dim k As frmKeyConfig = DirectCast(f, frmKeyConfig)
                                           k.CheckBox2.Checked = True
                                           ' With CheckBox2 checked, saving the dialog writes the
                                           ' modifier and key values read back from config.ini
                                           ' below.
                                           k.Button1.PerformClick()
                                       End Sub)
                frm.OptionsToolStripMenuItem.PerformClick()
                Dim ini As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "config.ini"))
                Assert.Contains("hotfsModifiers = 3", ini)
                Assert.Contains("hotVkey = 71", ini)
                Assert.Equal(3, hotfsModifiers_reg)
                ' The modifier is set back to 2 and written again so config.ini does not keep the
                ' value set by this test.
                hotfsModifiers = 2
                set_Config(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "config.ini"))
                frm.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub CompactMenu_VacuumsNovelBook()
        NewDatabase()
        ' 200 rows of 2000 three-byte UTF-8 characters (about 1.2 MB) are written and then
        ' deleted, which leaves the file large and its freed pages unused.
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & DbFile)
            con.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO TBOOK_CONTENT (BC_ID, BC_CONTENT) VALUES (@id, @c)", con)
                For i As Integer = 1 To 200
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@id", "BC" & i)
                    cmd.Parameters.AddWithValue("@c", New String("文"c, 2000))
                    cmd.ExecuteNonQuery()
                Next
            End Using
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("DELETE FROM TBOOK_CONTENT", con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim before As Long = New FileInfo(DbFile).Length
        Run(Sub()
                Dim frm As frmMain = StartMain()
                ' The compact command's message box is answered OK in advance.
                AnswerMsgBox(DialogResult.OK)
                frm.YasuoToolStripMenuItem.PerformClick()
                frm.Close()
            End Sub)
        ' After compacting, the file has to shrink below a quarter of its size before, and no free
        ' pages may remain.
        Assert.True(New FileInfo(DbFile).Length < before / 4, "not compacted")
        Assert.Equal(0L, CLng(Query("PRAGMA freelist_count").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub StartupUpdateCheck_DownloadsANewerVersionFromTheSite()
        NewDatabase()
        UseSiteStandIn()
        Dim site As String = Path.Combine(Pages, "www.novelsite.example", "update")
        Directory.CreateDirectory(site)
        ' The version page carries the version marker and a link to setup.exe beside it.
        File.WriteAllText(Path.Combine(site, "version.htm"), "<html><!-- v9.1.0v--><a href=""setup.exe"">下载</a></html>")
        File.WriteAllBytes(Path.Combine(site, "setup.exe"), {1, 2, 3, 4, 5})
        Dim saved As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Download", "setup.exe")
        ' Any setup.exe left from an earlier run is removed so the wait below sees only this run's
        ' download.
        File.Delete(saved)
        ' Bak1 is set to "", the value the update-mode menu stores for ToolStripMenuItem2, before
        ' the window starts and makes its check.
        Global.NovelReader.My.MySettings.Default.Bak1 = ""
        Run(Sub()
                Dim frm As frmMain = StartMain()
                ' The wait ends only when the file holds all 5 bytes.
                Assert.True(WaitFor(Function() File.Exists(saved) AndAlso New FileInfo(saved).Length = 5), "setup not downloaded")
                frm.Close()
            End Sub)
        Assert.Equal({CByte(1), CByte(2), CByte(3), CByte(4), CByte(5)}, File.ReadAllBytes(saved))
        ' The update folder is removed so other tests start without it.
        Directory.Delete(site, True)
    End Sub
End Class
