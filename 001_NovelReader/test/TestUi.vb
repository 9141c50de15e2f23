Imports System.Threading
Imports Mono.Data.Sqlite

'one program, one database file beside it: the window tests run one after another
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the window tests share: a fresh NovelBook.vbk made from the schema beside the program, a UI thread
''' for each test, a message pump that waits for a condition, and answers to the program's modal boxes.
''' </summary>
Friend Module TestUi
    Friend ReadOnly DbFile As String = Path.Combine(ProgramBase(), "NovelBook.vbk")

    ''' <summary>
    ''' The program appends file names straight to AppDomain.BaseDirectory, which ends with a separator when
    ''' the program runs on its own; the test runner's domain has none, so it is added (Mono's domain setup).
    ''' </summary>
    Private Function ProgramBase() As String
        Dim base As String = AppDomain.CurrentDomain.BaseDirectory
        If Not base.EndsWith("/") Then
            Dim setup As AppDomainSetup = CType(GetType(AppDomain).GetMethod("getSetup", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(AppDomain.CurrentDomain, Nothing), AppDomainSetup)
            setup.ApplicationBase = base & "/"
        End If
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>Makes NovelBook.vbk from NovelBook.sql and runs the given statements on it.</summary>
    Sub NewDatabase(ByVal ParamArray sql() As String)
        SqliteConnection.ClearAllPools()
        File.Delete(DbFile)
        File.Delete(DbFile & "-journal")
        Using con As New SqliteConnection("Data Source=" & DbFile)
            con.Open()
            For Each s As String In {File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NovelBook.sql"))}.Concat(sql)
                Using cmd As New SqliteCommand(s, con)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Function Query(ByVal sql As String) As DataTable
        Dim t As New DataTable
        Using con As New SqliteConnection("Data Source=" & DbFile)
            con.Open()
            Using da As New SqliteDataAdapter(sql, con)
                da.Fill(t)
            End Using
        End Using
        Return t
    End Function

    ''' <summary>A TBOOK row as the program stores it.</summary>
    Function Book(ByVal id As String, ByVal name As String, ByVal status As Integer, ByVal created As String, Optional ByVal link As String = "http://www.pashu.org/book/1/") As String
        Return String.Format("INSERT INTO TBOOK (B_ID, B_NAME, B_TYPE, B_STATUS, B_LINK, B_FLAG, B_BIGTYPE, B_CREATE_DATE, B_DOWITH, B_REMARK) VALUES ('{0}', '{1}', '玄幻', {2}, '{4}', '0', '', '{3}', '', '')", id, name, status, created, link)
    End Function

    ''' <summary>The book names a bookmark list shows, top first.</summary>
    Function Names(ByVal list As myCollect) As String()
        Return list.DVList.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value.ToString).ToArray
    End Function

    Private ReadOnly mWork As New Concurrent.BlockingCollection(Of Action)
    Private mUiThread As Thread

    ''' <summary>
    ''' Runs a test body on the one UI thread all window tests share (Windows Forms under Mono hands the
    ''' background workers' results to the first thread that made a window) and hands back what it threw.
    ''' </summary>
    Sub Run(ByVal body As Action)
        If mUiThread Is Nothing Then
            mUiThread = New Thread(Sub()
                                       For Each work As Action In mWork.GetConsumingEnumerable()
                                           work()
                                       Next
                                   End Sub)
            mUiThread.SetApartmentState(ApartmentState.STA)
            mUiThread.IsBackground = True
            mUiThread.Start()
        End If
        Dim err As Exception = Nothing
        Using done As New ManualResetEventSlim
            mWork.Add(Sub()
                          Try
                              body()
                          Catch ex As Exception
                              err = ex
                          Finally
                              done.Set()
                          End Try
                      End Sub)
            done.Wait()
        End Using
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
    End Sub

    ''' <summary>Pumps the UI thread's messages until cond holds or the time is up.</summary>
    Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim endTime As Date = Now.AddSeconds(seconds)
        While Not cond() AndAlso Now < endTime
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return cond()
    End Function

    ''' <summary>The web-site stand-in every fetch of the program goes through, answering from Pages.</summary>
    Friend ReadOnly Pages As String = Path.Combine(Path.GetTempPath(), "nr-tests-pages-" & Process.GetCurrentProcess().Id)
    Private mSites As WebSiteProxy

    Sub UseSiteStandIn()
        If mSites IsNot Nothing Then Exit Sub
        Directory.CreateDirectory(Pages)
        mSites = New WebSiteProxy(0, Pages)
        mSites.Start()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", mSites.Port)
    End Sub

    ''' <summary>
    ''' Lays out the stand-in's page for url and gives its file: &lt;host&gt;/&lt;path&gt;, then a query as Mono sends it
    ''' (%2D, %3A... unescaped) after %3F, with / \ : * ? " &lt; &gt; | written %XX. The query's own escapes are laid
    ''' out in both cases (Mono sends either).
    ''' </summary>
    Function Lay(ByVal url As String, ByVal body As String) As String
        Dim u As New Uri(url)
        Dim file As String = Nothing
        For Each up As Boolean In {False, True}
            Dim name As String = u.AbsolutePath.Substring(1)
            If u.Query <> "" Then name &= "%3F" & Text.RegularExpressions.Regex.Replace(Text.RegularExpressions.Regex.Replace(u.Query.Substring(1), "%[0-9a-fA-F]{2}", Function(m) If(up, m.Value.ToUpper, m.Value.ToLower)), "[/\\:*?""<>|]", Function(m) "%" & AscW(m.Value).ToString("X2"))
            file = Path.Combine(Pages, u.Host, name)
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            IO.File.WriteAllText(file, body)
        Next
        Return file
    End Function

    ''' <summary>Calls a handler the designer wires to a control event, as the event would.</summary>
    Sub Raise(ByVal target As Object, ByVal handler As String, ByVal ParamArray args() As Object)
        target.GetType.GetMethod(handler, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, args)
    End Sub

    ''' <summary>The main window, started as the program starts it, with its lists loaded.</summary>
    Function StartMain() As frmMain
        UseSiteStandIn()
        Dim frm As New frmMain
        frm.Show()
        ' the start-up work waits six seconds on Timer2; once the lists are created it may start at once
        WaitFor(Function() frm.MyCollect1.Created AndAlso frm.MyCollect2.Created, 10)
        frm.Timer2.Interval = 100
        Assert.True(WaitFor(Function() frm.MyCollect1.mDS IsNot Nothing AndAlso frm.MyCollect2.mDS IsNot Nothing), "lists not loaded")
        Return frm
    End Function

    ''' <summary>
    ''' Answers the next modal window of the given type name (Mono's message box is a MessageBoxForm) with act,
    ''' from a timer on the UI thread, which keeps ticking inside the modal loop.
    ''' </summary>
    Sub Answer(ByVal typeName As String, ByVal act As Action(Of Form))
        Dim tm As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If f.GetType.Name = typeName AndAlso f.Visible Then
                                        tm.Stop()
                                        act(f)
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    Sub AnswerMsgBox(ByVal result As DialogResult)
        Answer("MessageBoxForm", Sub(f) f.DialogResult = result)
    End Sub
End Module
