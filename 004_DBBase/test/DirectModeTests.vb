' Runs the shared AppDB jobs in direct mode and adds tests for helpers checked only here:
' condition queries, DataSet paging, key generation, TipMessage errors, the error log file and the
' database clock. Each test builds its own database through NewParams, so the keys it expects
' start at 1. Cond only gathers the seven parts of one ConditionItem so each condition below fits
' on one line.
Imports DBBase

''' <summary>AppDB and its helpers on the database directly (sysParams(6) = "0"), as NovelReader runs them.</summary>
Public Class DirectModeTests
    Inherits AppDBJobs

    Protected Overrides Function NewParams() As String()
        Return TestDb.NewParams()
    End Function

    Private Shared Function Cond(ByVal logic As LogicOp, ByVal left As LeftBracketOp, ByVal fld As String, ByVal op As CompareOp, ByVal type As FieldDataType, ByVal value As String, ByVal right As RightBracketOp) As ConditionItem
        Return New ConditionItem With {.LogicOp = logic, .LeftBracket = left, .FldName = fld, .CompareOp = op, .FldDataType = type, .FldValue = value, .RightBracket = right}
    End Function

    <Fact>
    Public Sub QueryData_ConditionCollection_OperatorsAndBrackets()
        Dim sp = NewParams()
        AddBook(sp, "甲一", "0", "2024-01-01 08:00:00")
        AddBook(sp, "乙二", "1", "2024-02-01 08:00:00")
        AddBook(sp, "丙三", "1", "2024-03-01 08:00:00")
        AddBook(sp, "甲四", "0", "2024-04-01 08:00:00")
        'WHERE ((B_NAME LIKE '甲%' OR B_STATUS = '1') AND B_CREATE_DATE >= '2024-02-01') AND B_ID NOT IN ('B00000003') AND B_ID != 'B00000004'
        Dim cc As New ConditionCollection
        ' LeftBracketOp.Two opens both brackets of the comment above; the RightBracketOp.One on
        ' each of the next two items closes them one at a time.
        cc.Add(Cond(LogicOp.And, LeftBracketOp.Two, "B_NAME", CompareOp.Like, FieldDataType.FldString, "甲%", RightBracketOp.Zero))
        cc.Add(Cond(LogicOp.Or, LeftBracketOp.Zero, "B_STATUS", CompareOp.Equal, FieldDataType.FldNumber, "1", RightBracketOp.One))
        cc.Add(Cond(LogicOp.And, LeftBracketOp.Zero, "B_CREATE_DATE", CompareOp.GreaterThanEqual, FieldDataType.FldDateTime, "2024-02-01", RightBracketOp.One))
        ' For NotIn the value carries its own parentheses and quotes.
        cc.Add(Cond(LogicOp.And, LeftBracketOp.Zero, "B_ID", CompareOp.NotIn, FieldDataType.FldString, "('B00000003')", RightBracketOp.Zero))
        cc.Add(Cond(LogicOp.And, LeftBracketOp.Zero, "B_ID", CompareOp.NotEqual, FieldDataType.FldString, "B00000004", RightBracketOp.Zero))
        ' Tracing the four books: the bracket keeps all four, the date drops 甲一, NOT IN drops 丙三
        ' and != drops 甲四, leaving 乙二.
        Dim ds = AppDB.QueryData(sp, cc, "TBOOK", "B_NAME", "", "order by B_ID")
        Assert.Equal(New Object() {"乙二"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray)
        'the first item's logic word is cut off whichever it is; no conditions select every row
        cc.Clear()
        ' Despite LogicOp.Or, only the date test applies, so just 甲一 from January matches.
        cc.Add(Cond(LogicOp.Or, LeftBracketOp.Zero, "B_CREATE_DATE", CompareOp.LessThan, FieldDataType.FldDateTime, "2024-02-01", RightBracketOp.Zero))
        Assert.Equal("甲一", AppDB.QueryData(sp, cc, "TBOOK").Tables(0).Rows(0)("B_NAME"))
        Assert.Equal(4, AppDB.QueryData(sp, New ConditionCollection, "TBOOK").Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub GetDataSetPage_FullAndLastPartialPage()
        Dim sp = NewParams()
        For i = 1 To 5
            AddBook(sp, "b" & i)
        Next
        Dim all = AppDB.getDataSet(sp, "select B_NAME from TBOOK order by B_ID")
        Dim names = Function(ds As DataSet) ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray
        ' The third argument is the page size and the fourth the page number from 1: size 2, page
        ' 2 is rows 3 and 4, and page 3 is the lone fifth row.
        Assert.Equal(New String() {"b3", "b4"}, names(DbUtil.GetDataSetPage(sp, all, 2, 2)))
        Assert.Equal(New String() {"b5"}, names(DbUtil.GetDataSetPage(sp, all, 2, 3)))
    End Sub

    <Fact>
    Public Sub GenerateID_WithoutTIDFRow_GivesDefaultAndWritesNothing()
        Dim sp = NewParams()
        ' X_ID has no TIDF row; the same value comes back twice, and TIDF keeps the 6 rows the
        ' fresh schema gives it.
        Assert.Equal("0002", IDGenerator.GenerateID(sp, "X_ID"))
        Assert.Equal("0002", IDGenerator.GenerateID(sp, "X_ID"))
        Assert.Equal(6, Rows(sp, "select * from TIDF").Count)
    End Sub

    <Fact>
    Public Sub ACException_ReadsMessageOfCode_FromTipMessageFile()
        Dim sp = NewParams()
        ' An empty key collection cannot locate a row, so Delete throws; the message is looked up
        ' by code in the TipMessage file found through sysParams(3).
        Dim ex = Assert.Throws(Of ACException)(Function() New DalBase("TBOOK", sp).Delete(sp, New FieldCollection))
        Assert.Equal("条件中缺少主键字段，无法定位记录！", ex.Message)
        ' A code absent from the file gives this fixed text instead of failing.
        Assert.Equal("The TipMessage code is not fount!", New ACException(sp, "09.999.99999").Message)
    End Sub

    <Fact>
    Public Sub WriteToFile_AppendsToLogErrorTxt_InBaseDirectory()
        Dim sp = NewParams()
        ' error.txt is shared by every test, so a fresh GUID finds this call's entry.
        Dim mark As String = Guid.NewGuid().ToString
        Dim info As New Specialized.NameValueCollection From {{"book", "B1"}}
        ApplicationLog.WriteToFile(sp, New Exception(mark), "DataDowith_TBOOK", info)
        Dim text = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log", "error.txt"))
        ' Each entry names the method, then gives the exception message on the next line after a
        ' tab, then each info pair as name=value after a tab.
        Assert.Contains("调用DataDowith_TBOOK方法时发生错误：" & vbCrLf & vbTab & mark, text)
        Assert.Contains(vbTab & "book=B1", text)
    End Sub

    <Fact>
    Public Sub GetDbDateTime_ReadsTheDatabaseClock()
        Dim t = DbUtil.GetDbDateTime(NewParams())
        ' A one-minute margin either side allows for the time the test itself takes.
        Assert.InRange(t, DateTime.Now.AddMinutes(-1), DateTime.Now.AddMinutes(1))
    End Sub

    <Fact>
    Public Sub AddNew_DuplicateKey_ThrowsACException_AndKeepsTheFirstRow()
        Dim sp = NewParams()
        AddBook(sp, "first")
        ' Setting the counter back to 0 makes the next add reissue B00000001, which already
        ' exists.
        AppDB.ExecuteSql(sp, "update TIDF set IDF_VALUE=0 where IDF_COL='B_ID'")
        Assert.Throws(Of ACException)(Sub() AddBook(sp, "second"))
        Assert.Equal("first", Rows(sp, "select B_NAME from TBOOK")(0)(0))
        Assert.Equal(1, Rows(sp, "select * from TBOOK").Count)
    End Sub

    <Fact>
    Public Sub MoneyRow_TypedColumns_AddAndUpdate()
        'the money book's insert (frmMoneyAdd): numbers, a real amount, dates and empty texts
        Dim sp = NewParams()
        Dim fields = New String() {"IC_CLASS〓10", "IC_NAME〓饭", "IC_DATE〓2024-01-02 00:00:00", "IC_UPDATE〓2024-01-03 10:00:00", "IC_REMIND_TIME〓", "IC_MONEY〓12.3", "IC_VOUCHER〓2", "IC_DATE_DAY〓20240102"}
        Dim id = AppDB.AddNew(sp, "TIC_CRM", "IC_ID", fields).Tables(0).Rows(0)("IC_ID").ToString
        Assert.Equal("IC00000001", id)
        fields(1) = "IC_NAME〓午饭"
        AppDB.UpdateData(sp, "TIC_CRM", "IC_ID='" & id & "'", fields)
        Dim r = Rows(sp, "select IC_NAME, IC_MONEY, IC_VOUCHER from TIC_CRM where IC_CLASS=10")(0)
        ' IC_MONEY reads back as Single and IC_VOUCHER as Long; the update reused the whole field
        ' array with only the name changed.
        Assert.Equal(New Object() {"午饭", 12.3F, 2L}, r.ItemArray)
    End Sub

    <Fact>
    Public Sub DelData_NumberAndQueryForms()
        Dim sp = NewParams()
        AddBook(sp, "a", "1")
        AddBook(sp, "b", "0")
        AddBook(sp, "c", "0")
        ' "1 or 1=1" makes the number form throw, and the next line, still deleting one row, shows
        ' book a was not removed here.
        Assert.Throws(Of ACException)(Function() AppDB.DelData(sp, "TBOOK", "B_STATUS", "1 or 1=1", True))
        Assert.Equal(1, AppDB.DelData(sp, "TBOOK", "B_STATUS", "1", True))
        ' With empty column and key, the last argument is the whole condition, starting with its
        ' own and.
        Assert.Equal(1, AppDB.DelData(sp, "TBOOK", "", "", False, " and B_NAME='b'"))
        Assert.Equal("c", Rows(sp, "select B_NAME from TBOOK")(0)(0))
    End Sub

    <Fact>
    Public Sub ExecuteSql_BadStatement_ThrowsACException_AndIsLogged()
        Dim sp = NewParams()
        ' The bad statement's error text, which names the table, reaches both the exception and
        ' error.txt.
        Dim ex = Assert.Throws(Of ACException)(Function() AppDB.ExecuteSql(sp, "delete from NO_SUCH_TABLE"))
        Assert.Contains("NO_SUCH_TABLE", ex.Message)
        Assert.Contains("NO_SUCH_TABLE", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log", "error.txt")))
    End Sub
End Class
