Imports Mono.Data.Sqlite

'the log file and the TipMessage cache are shared by all tests
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh database made from 001's schema NovelBook.sql, and sysParams that point at it the way the program does.
''' </summary>
Friend Module TestDb
    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "dbbase-tests-" & Process.GetCurrentProcess().Id)

    ''' <summary>sysParams (direct mode) on a new database, as modBas sets them: (3) the folder of the shipped _Cfg\TipMessage.xml.</summary>
    Function NewParams() As String()
        Directory.CreateDirectory(Folder)
        Dim dbFile As String = Path.Combine(Folder, Guid.NewGuid().ToString("N") & ".vbk")
        Using con As New SqliteConnection("Data Source=" & dbFile)
            con.Open()
            Using cmd As New SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NovelBook.sql")), con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Return New String() {"01", "tester", "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security Info=False;Data Source=" & dbFile & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD", AppDomain.CurrentDomain.BaseDirectory, "GB", "", "0", ""}
    End Function

    ''' <summary>The same database read directly, whatever mode sp is in.</summary>
    Function Direct(ByVal sp As String()) As String()
        Dim d As String() = CType(sp.Clone(), String())
        d(6) = "0"
        Return d
    End Function

    Function Rows(ByVal sp As String(), ByVal sql As String) As DataRowCollection
        Return DBBase.AppDB.getDataSet(Direct(sp), sql).Tables(0).Rows
    End Function
End Module
