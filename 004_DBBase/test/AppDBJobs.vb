' Holds the database jobs shared by both modes. Each test gets fresh sysParams from the subclass's
' NewParams, works only through AppDB, then checks the stored rows with Rows, which reads the same
' database in direct mode. AddBook is the common way to make a TBOOK row: it passes fields as
' "column〓value" strings and returns the key AddNew assigned. Keys come from the TIDF counter row
' of the key column, so the ids each test expects rely on the database being new.
Imports DBBase

''' <summary>
''' The AppDB jobs that NovelReader runs, each checked by reading the database back directly.
''' Run once per mode: DirectModeTests (sysParams(6) = "0") and WebServiceModeTests (through the stand-in service).
''' </summary>
Public MustInherit Class AppDBJobs
    ''' <summary>sysParams of the mode under test, on a fresh database.</summary>
    Protected MustOverride Function NewParams() As String()

    ''' <summary>
    ''' Leaves B_SIZE empty and reads the new key from the first row of the DataSet that AddNew
    ''' returns.
    ''' </summary>
    Protected Shared Function AddBook(ByVal sp As String(), ByVal name As String, Optional ByVal status As String = "0", Optional ByVal created As String = "2024-01-01 08:00:00") As String
        Return AppDB.AddNew(sp, "TBOOK", "B_ID", New String() {"B_NAME〓" & name, "B_SIZE〓", "B_STATUS〓" & status, "B_CREATE_DATE〓" & created}).Tables(0).Rows(0)("B_ID").ToString
    End Function

    <Fact>
    Public Sub AddNew_OneRow_GetsNextKeyFromTIDF()
        Dim sp = NewParams()
        Assert.Equal("B00000001", AddBook(sp, "O'Neil"))
        Assert.Equal("B00000002", AddBook(sp, "二"))
        Dim r = Rows(sp, "select B_ID, B_NAME, B_SIZE from TBOOK order by B_ID")
        ' The empty B_SIZE value comes back as an empty string, not DBNull, and the quote in
        ' O'Neil is stored as given.
        Assert.Equal(New Object() {"B00000001", "O'Neil", ""}, r(0).ItemArray)
        ' TIDF keeps the last number issued, not the next one: after two adds it holds 2, read
        ' back as a Long.
        Assert.Equal(2L, Rows(sp, "select IDF_VALUE from TIDF where IDF_COL='B_ID'")(0)(0))
    End Sub

    <Fact>
    Public Sub AddNew_SeveralRows_EachGetsAKey_AndEmptyColumnsAreSkipped()
        Dim sp = NewParams()
        ' Fields run along the first index and rows along the second, so v(0, 1) and v(1, 1) form
        ' a row whose fields are all Nothing.
        Dim v(1, 2) As String
        v(0, 0) = "BC_TITLE〓第一章" : v(1, 0) = "BC_SORT〓1"
        v(0, 2) = "BC_TITLE〓第三章" : v(1, 2) = "BC_SORT〓3"
        Dim ds = AppDB.AddNew(sp, "TBOOK_CONTENT", "BC_ID", v)
        Assert.Equal(2, ds.Tables(0).Rows.Count)
        Dim r = Rows(sp, "select BC_ID, BC_TITLE from TBOOK_CONTENT order by BC_SORT")
        Assert.Equal(New Object() {"BC0000000001", "第一章"}, r(0).ItemArray)
        'the skipped column used up key 2
        Assert.Equal(New Object() {"BC0000000003", "第三章"}, r(1).ItemArray)
    End Sub

    <Fact>
    Public Sub AddNew_FromSeveralThreadsAtOnce_StoresEveryRowUnderItsOwnKey()
        'ChapDownload stores each chapter on a background worker of its own, without waiting for the one before
        Dim sp = NewParams()
        ' Eight adds start together; counting distinct keys catches both a lost row and two rows
        ' sharing one key.
        Dim adds = Enumerable.Range(1, 8).Select(Function(n) Threading.Tasks.Task.Run(Sub() AppDB.AddNew(sp, "TBOOK_CONTENT", "BC_ID", New String() {"BC_TITLE〓" & n}, True))).ToArray()
        Threading.Tasks.Task.WaitAll(adds)
        Assert.Equal(8, Rows(sp, "select distinct BC_ID from TBOOK_CONTENT").Count)
    End Sub

    <Fact>
    Public Sub UpdateData_ByQuery_ChangesTheMatchingRowOnly()
        Dim sp = NewParams()
        Dim id = AddBook(sp, "old")
        AddBook(sp, "other")
        ' The Nothing entry at the end of the field array is passed along, and the test expects it
        ' to change nothing.
        AppDB.UpdateData(sp, "TBOOK", "B_ID='" & id & "'", New String() {"B_NAME〓new", "B_CREATE_DATE〓2024-05-06 07:08:09", Nothing})
        Dim r = Rows(sp, "select B_NAME, B_CREATE_DATE from TBOOK order by B_ID")
        ' B_CREATE_DATE was sent as text and reads back as a DateTime.
        Assert.Equal(New Object() {"new", New DateTime(2024, 5, 6, 7, 8, 9)}, r(0).ItemArray)
        Assert.Equal("other", r(1)("B_NAME"))
    End Sub

    <Fact>
    Public Sub GetDataSet_CollectionQuery_NewestFirst()
        Dim sp = NewParams()
        AddBook(sp, "older", "1", "2024-01-01 08:00:00")
        AddBook(sp, "newer", "1", "2024-03-01 08:00:00")
        AddBook(sp, "elsewhere", "0", "2024-04-01 08:00:00")
        ' Only the two status-1 books are expected, the March one before the January one; the
        ' April book has status 0.
        Dim ds = AppDB.getDataSet(sp, "SELECT B_ID, B_NAME FROM TBOOK  where b_status=1 ORDER BY B_CREATE_DATE DESC")
        Assert.Equal(New String() {"newer", "older"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(x) x("B_NAME").ToString).ToArray)
    End Sub

    <Fact>
    Public Sub DelData_ByKey_DeletesThatRow()
        Dim sp = NewParams()
        Dim id = AppDB.AddNew(sp, "TWORK_LOG", "WL_ID", New String() {"WL_TITLE〓a"}).Tables(0).Rows(0)("WL_ID").ToString
        AppDB.AddNew(sp, "TWORK_LOG", "WL_ID", New String() {"WL_TITLE〓b"})
        ' DelData returns the number of rows removed, here one of the two log rows.
        Assert.Equal(1, AppDB.DelData(sp, "TWORK_LOG", "WL_ID", id, False, ""))
        Assert.Equal("b", Rows(sp, "select WL_TITLE from TWORK_LOG")(0)(0))
        Assert.Equal(1, Rows(sp, "select WL_ID from TWORK_LOG").Count)
    End Sub

    <Fact>
    Public Sub ExecuteSql_Delete_ReturnsRowsAffected()
        Dim sp = NewParams()
        Dim v(0, 1) As String
        ' One field and two rows: both rows get BC_BOOK B1, so the delete below reports 2.
        v(0, 0) = "BC_BOOK〓B1" : v(0, 1) = "BC_BOOK〓B1"
        AppDB.AddNew(sp, "TBOOK_CONTENT", "BC_ID", v)
        Assert.Equal(2, AppDB.ExecuteSql(sp, "delete from TBOOK_CONTENT where BC_BOOK='B1'"))
        Assert.Equal(0, Rows(sp, "select * from TBOOK_CONTENT").Count)
    End Sub
End Class
