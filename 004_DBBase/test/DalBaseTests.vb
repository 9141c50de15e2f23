' Drives DalBase through a subclass with no members of its own, so every call checked here belongs
' to DalBase. Queue builds a row the way callers do: an empty structure from GetStruct, one new
' row filled in, then Add, which assigns D_ID and writes an ADD entry to TSYS_LOG. Key wraps a
' D_ID value in a FieldCollection for the calls that locate a row by key, while Search and
' GetRecordCount take a ConditionCollection instead.
Imports DBBase

''' <summary>DalBase, the base of a table's data access, through a subclass made only of New(table, sysParams), on TDOWNLOAD.</summary>
Public Class DalBaseTests
    Private Class DalDownload
        Inherits DalBase
        Public Sub New(ByVal TableName As String, ByVal sysParams() As String)
            MyBase.New(TableName, sysParams)
        End Sub
    End Class

    ''' <summary>
    ''' D_ID is left unset; the expected D00000001 to D00000004 below show Add filling it from the
    ''' key counter.
    ''' </summary>
    Private Shared Sub Queue(ByVal dal As DalBase, ByVal sp As String(), ByVal name As String)
        Dim ds = dal.GetStruct(sp)
        ds.Tables(0).Rows.Add(ds.Tables(0).NewRow)
        ds.Tables(0).Rows(0)("D_NAME") = name
        ds.Tables(0).Rows(0)("D_LINK") = "http://files.example/" & name
        ds.Tables(0).Rows(0)("D_STATUS") = "0"
        dal.Add(sp, ds)
    End Sub

    Private Shared Function Key(ByVal id As String) As FieldCollection
        Key = New FieldCollection
        Key.Add(New Field With {.FldName = "D_ID", .FldDataType = FieldDataType.FldString, .FldValue = id})
    End Function

    <Fact>
    Public Sub AddUpdateDelete_CountSearchAndPage()
        Dim sp = TestDb.NewParams()
        Dim dal As New DalDownload("TDOWNLOAD", sp)
        For Each name In {"a.txt", "b.txt", "c.txt", "d.txt"}
            Queue(dal, sp, name)
        Next
        Assert.Equal(New Object() {"D00000001", "D00000002", "D00000003", "D00000004"}, Rows(sp, "select D_ID from TDOWNLOAD order by D_ID").Cast(Of DataRow).Select(Function(r) r(0)).ToArray)
        Assert.Equal(4, Rows(sp, "select * from TSYS_LOG where SYS_LOG_TABLE='TDOWNLOAD' and SYS_LOG_ACTION='ADD'").Count)

        Dim ds = dal.GetItemByKey(sp, Key("D00000002"))
        ds.Tables(0).Rows(0)("D_STATUS") = "2"
        ' Update writes one UPDATE entry to TSYS_LOG, checked on the next line.
        Assert.True(dal.Update(sp, ds))
        Assert.Equal(1, Rows(sp, "select * from TSYS_LOG where SYS_LOG_TABLE='TDOWNLOAD' and SYS_LOG_ACTION='UPDATE'").Count)
        Dim done As New ConditionCollection
        done.Add(New ConditionItem With {.LogicOp = LogicOp.And, .FldName = "D_STATUS", .CompareOp = CompareOp.Equal, .FldDataType = FieldDataType.FldString, .FldValue = "2"})
        Assert.Equal("b.txt", dal.Search(sp, done).Tables(0).Rows.Cast(Of DataRow).Single()("D_NAME"))
        Assert.Equal(1, dal.GetRecordCount(sp, done))
        ' Ordered by D_ID with both numbers 2, the page after a.txt and b.txt holds c.txt and
        ' d.txt.
        Dim page = dal.Search(sp, "D_NAME", "D_ID", New ConditionCollection, 2, 2)
        Assert.Equal(New Object() {"c.txt", "d.txt"}, page.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray)

        Assert.True(dal.Delete(sp, Key("D00000001")))
        Assert.Equal(3, dal.GetRecordCount(sp))

        ' A list read between adds leaves the next add its record id; a key that matches no row deletes nothing.
        Assert.Equal(3, dal.GetList(sp).Tables(0).Rows.Count)
        Queue(dal, sp, "e.txt")
        ' D00000009 was never issued, yet Delete still returns True.
        Assert.True(dal.Delete(sp, Key("D00000009")))
        ' Four ids were issued before, so e.txt gets D00000005, and D00000001 is gone.
        Assert.Equal(New Object() {"D00000002", "D00000003", "D00000004", "D00000005"}, Rows(sp, "select D_ID from TDOWNLOAD order by D_ID").Cast(Of DataRow).Select(Function(r) r(0)).ToArray)
    End Sub

    <Fact>
    Public Sub Add_DuplicateBusinessKey_IsRefused()
        Dim sp = TestDb.NewParams()
        Dim dal As New DalDownload("TDOWNLOAD", sp)
        Queue(dal, sp, "a.txt")
        ' Name and link both repeat a.txt; the second Add throws, and the count below shows
        ' nothing more was written.
        Dim ex = Assert.Throws(Of ACException)(Sub() Queue(dal, sp, "a.txt"))
        Assert.Equal("业务键重复，该资料已存在！", ex.Message)
        Assert.Equal(1, dal.GetRecordCount(sp))
    End Sub
End Class
