' Builds SQL text, reads and writes rows, and routes each call either to DbUtil or to a web
' service proxy. The route depends on sysParams(6): "0" calls DbUtil directly, and any other value
' first writes sysParams(7) into the web service address setting, then creates a proxy. Inserts
' and updates share one pattern. The code fetches a DataSet shaped like the table, fills or edits
' a row from "field〓value" strings, then passes the whole DataSet to CommonManipulate to persist
' it. Failures are logged through ApplicationLog and rethrown as ACException.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Math
Imports System.Security.Cryptography

Public Class AppDB
    ''' <summary>
    ''' Inserts one row. Each comma-separated name in Key gets a value from IDGenerator.GenerateID
    ''' before the field pairs are applied, so a pair naming a key field overwrites the generated
    ''' ID. When BooSure is False nothing is written: the caller gets the pending row back and can
    ''' save it later with AddNew(sysParams, ds).
    ''' </summary>
    Public Shared Function AddNew(ByVal sysParams() As String, ByVal Table As String, ByVal Key As String, ByVal FieldAndValue() As String, Optional ByVal BooSure As Boolean = True) As DataSet
        '新建一行
        Try
            Dim dsN As DataSet = Nothing
            Select Case sysParams(6)
                Case "0"
                    ' The "where 1=2" condition matches no rows, so only the table's columns come
                    ' back, giving NewRow the right schema.
                    dsN = DbUtil.GetDataSetTable(sysParams, "select * from " & Table & " where 1=2", Table)
                Case Else
                    ' The address is written to the setting before the proxy is constructed, so
                    ' the new proxy uses the address passed in sysParams(7).
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    dsN = ws.GetDataSetTable(sysParams, "select * from " & Table & " where 1=2", Table)
            End Select

            Dim dr As DataRow = dsN.Tables(0).NewRow
            ' Empty entries are skipped, so a Key such as "ID," yields only one generated field.
            If Key <> "" Then
                Dim KeyAry() As String = Key.Split(","c)
                For i As Integer = 0 To KeyAry.Length - 1
                    If KeyAry(i) <> "" Then
                        dr(KeyAry(i)) = IDGenerator.GenerateID(sysParams, KeyAry(i))
                    End If
                Next
            End If
            Dim str As String
            For Each str In FieldAndValue
                ' IndexOf > 0 requires a non-empty field name before the separator. For example,
                ' "〓x" and strings with no separator are ignored. For "Name〓Bob", Name is set to
                ' "Bob". With "a〓b〓c", only "b" is stored and the rest is dropped.
                If Not str Is Nothing AndAlso str.IndexOf("〓") > 0 Then
                    Dim fv() As String = str.Split("〓"c)
                    dr(fv(0)) = fv(1)
                End If
            Next
            dsN.Tables(0).Rows.Add(dr)

            If BooSure Then
                Select Case sysParams(6)
                    Case "0"
                        DbUtil.CommonManipulate(sysParams, dsN)
                    Case Else
                        My.Settings.DBBase_localhost_WebService = sysParams(7)
                        Dim ws As New DBBase.localhost.WebService
                        ws.CommonManipulate(sysParams, dsN)
                End Select
            End If

            Return dsN
        Catch exp As Exception
            Dim ProName As String = "Public Shared Function AddNew(ByVal sysParams As String(), ByVal Table As String, ByVal Key As String, ByVal FieldAndValue As String(), Optional ByVal BooSure As Boolean = True) As DataSet"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            ' On a primary-key clash, DoWithTIDF is called with the table and key before the error
            ' is rethrown, and a fixed note asking the user to retry is added to the message.
            If exp.Message.IndexOf("PRIMARY KEY") > -1 Then
                DoWithTIDF(sysParams, Table, Key)
            End If
            Throw New ACException(exp.Message & vbCrLf & vbCrLf & "系统已处理，请重试！")
        End Try

    End Function
    ''' <summary>
    ''' Inserts several rows from a 2-D array. The second dimension selects the row, and the first
    ''' lists that row's "field〓value" pairs. For example, FieldAndValue(0,1)="A〓2" and
    ''' FieldAndValue(1,1)="B〓3" give row 1 the values A=2 and B=3. All rows are written in a single
    ''' CommonManipulate call when BooSure is True.
    ''' </summary>
    Public Shared Function AddNew(ByVal sysParams() As String, ByVal Table As String, ByVal Key As String, ByVal FieldAndValue(,) As String, Optional ByVal BooSure As Boolean = True) As DataSet
        Try
            Dim dsN As DataSet = Nothing
            Select Case sysParams(6)
                Case "0"
                    dsN = DbUtil.GetDataSetTable(sysParams, "select * from " & Table & " where 1=2", Table)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    dsN = ws.GetDataSetTable(sysParams, "select * from " & Table & " where 1=2", Table)
            End Select

            Dim dr As DataRow = Nothing
            For fv2 As Integer = 0 To FieldAndValue.GetUpperBound(1)
                Try
                    ' A fresh row, with freshly generated key values, is built for every column
                    ' index. It is built even when that column later turns out to hold no valid
                    ' pair.
                    dr = dsN.Tables(0).NewRow
                    If Key <> "" Then
                        Dim KeyAry() As String = Key.Split(","c)
                        For i As Integer = 0 To KeyAry.Length - 1
                            If KeyAry(i) <> "" Then
                                dr(KeyAry(i)) = IDGenerator.GenerateID(sysParams, KeyAry(i))
                            End If
                        Next
                    End If
                    Dim tmp As String
                    Dim booTemp As Boolean = False
                    For fv1 As Integer = 0 To FieldAndValue.GetUpperBound(0)
                        tmp = FieldAndValue(fv1, fv2)

                        If Not tmp Is Nothing AndAlso tmp.IndexOf("〓") > 0 Then
                            Dim fv() As String = tmp.Split("〓"c)
                            dr(fv(0)) = fv(1)
                            booTemp = True
                        End If
                    Next
                    ' A row is added only if at least one pair was applied, so an all-empty column
                    ' produces no insert. Its generated IDs are still consumed, though.
                    If booTemp = True AndAlso dr IsNot Nothing Then
                        dsN.Tables(0).Rows.Add(dr)
                    End If
                Catch ex As Exception
                    Dim pname As String = "00010101 ds.Tables(0).Rows.Add(dr) error"
                    ApplicationLog.WriteToFile(sysParams, ex, pname, Nothing)
                    Throw New ACException(ex.Message)
                End Try
            Next
            If BooSure Then
                Select Case sysParams(6)
                    Case "0"
                        DbUtil.CommonManipulate(sysParams, dsN)
                    Case Else
                        My.Settings.DBBase_localhost_WebService = sysParams(7)
                        Dim ws As New DBBase.localhost.WebService
                        ws.CommonManipulate(sysParams, dsN)
                End Select
            End If

            Return dsN
        Catch exp As Exception
            Dim ProName As String = "Public Shared Function AddNew(ByVal sysParams As String(), ByVal Table As String, ByVal Key As String, ByVal FieldAndValue As String(,), Optional ByVal BooSure As Boolean = True) As DataSet"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            If exp.Message.IndexOf("PRIMARY KEY") > -1 Then
                DoWithTIDF(sysParams, Table, Key)
            End If
            Throw New ACException(exp.Message & vbCrLf & vbCrLf & "系统已处理，请重试！")
        End Try

    End Function
    ''' <summary>
    ''' Builds a query for the highest value of Key in Table, but does not run it and returns
    ''' Nothing. Callers get no data from this method.
    ''' </summary>
    Public Shared Function DoWithTIDF(ByVal sysParams() As String, ByVal Table As String, ByVal Key As String) As DataSet
        Try

            Dim sqlStr As String = "select  TOP 1 " & Key & " from " & Table & " order by " & Key & " DESC"
            Dim ds As DataSet = Nothing
            Return ds
        Catch exp As Exception
            Dim ProName As String = "   Private Function DoWithTIDF(ByVal sysParams As String(), ByVal Table As String, ByVal Key As String) As DataSet"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            Throw New ACException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Keeps only the characters that Char.IsNumber accepts, in order. For example, "A12-3" gives
    ''' "123". Nothing or a blank string gives "0", but a string with no digits gives "".
    ''' </summary>
    Private Shared Function GetNumbers(ByVal p_str As String) As String

        Dim tmpResult As String = String.Empty
        If p_str Is Nothing OrElse p_str.Trim = "" Then
            tmpResult = "0"
            Return tmpResult
        End If
        For Each obj As Char In p_str
            If Char.IsNumber(obj) Then
                tmpResult += obj.ToString
            End If
        Next
        Return tmpResult
    End Function
    ''' <summary>
    ''' Saves a DataSet the caller has already filled, such as one returned by the other AddNew
    ''' overloads with BooSure False. The same DataSet instance is returned.
    ''' </summary>
    Public Shared Function AddNew(ByVal sysParams() As String, ByVal ds As DataSet) As DataSet
        Try
            Select Case sysParams(6)
                Case "0"
                    DbUtil.CommonManipulate(sysParams, ds)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    ws.CommonManipulate(sysParams, ds)
            End Select
            Return ds
        Catch exp As Exception
            Dim ProName As String = "Public Shared Function AddNew(ByVal sysParams As String(), ByVal ds As DataSet) As DataSet"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            Throw New ACException(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Updates the first row whose single key field equals KeyValue. KeyBooNumber decides whether
    ''' BuildSql treats the key as a string or as a number when it builds the WHERE clause.
    ''' </summary>
    Public Shared Function UpdateData(ByVal sysParams() As String, ByVal Table As String, ByVal KeyField As String, ByVal KeyValue As String, ByVal KeyBooNumber As Boolean, ByVal FieldAndValue() As String) As DataSet
        Try
            Dim fc As New FieldCollection
            Dim fd As New Field
            fd.FldName = KeyField
            If Not KeyBooNumber Then
                fd.FldDataType = FieldDataType.FldString
            Else
                fd.FldDataType = FieldDataType.FldNumber
            End If
            fd.FldValue = KeyValue
            fc.Add(fd)
            Dim strWhere As String = BuildSql.BuildAndSqlWhere(sysParams, fc)
            Dim sqlString As String = "select * from " & Table & " WHERE " & strWhere
            Dim ds As DataSet = Nothing
            Select Case sysParams(6)
                Case "0"
                    ds = DbUtil.GetDataSetTable(sysParams, sqlString, Table)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    ds = ws.GetDataSetTable(sysParams, sqlString, Table)
            End Select
            ' If nothing matches, nothing is written, and the returned DataSet has an empty table.
            If ds.Tables(0).Rows.Count > 0 Then
                ' Only Rows(0) is edited, even when the condition matches several rows. The string
                ' values are converted by the column types when they are assigned.
                ds.Tables(0).Rows(0).BeginEdit()
                Dim str As String
                For Each str In FieldAndValue
                    If Not str Is Nothing AndAlso str.IndexOf("〓") > 0 Then
                        Dim fv() As String = str.Split("〓"c)
                        ds.Tables(0).Rows(0)(fv(0)) = fv(1)
                    End If
                Next
                ds.Tables(0).Rows(0).EndEdit()
                ' The whole DataSet is handed back, so only the row changed above carries a
                ' pending update.
                Select Case sysParams(6)
                    Case "0"
                        DbUtil.CommonManipulate(sysParams, ds)
                    Case Else
                        My.Settings.DBBase_localhost_WebService = sysParams(7)
                        Dim ws As New DBBase.localhost.WebService
                        ws.CommonManipulate(sysParams, ds)
                End Select
            End If
            Return ds
        Catch exp As Exception
            Dim ProName As String = "DataSet UpdateData"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            Throw New ACException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Persists the pending inserts, updates and deletes in ds through whichever backend
    ''' sysParams(6) selects, and returns the same instance.
    ''' </summary>
    Public Shared Function CommonManipulate(ByVal sysParams() As String, ByVal ds As DataSet) As DataSet
        Try
            Select Case sysParams(6)
                Case "0"
                    DbUtil.CommonManipulate(sysParams, ds)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    ws.CommonManipulate(sysParams, ds)
            End Select
            Return ds
        Catch exp As Exception
            Dim ProName As String = " Public Shared Function UpdateData(ByVal sysParams As String(), ByVal ds As DataSet) As DataSet"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            Throw New ACException(exp.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same flow as the key-based UpdateData, but the caller supplies the raw WHERE text. A blank
    ''' Query selects the whole table, and still only its first row is changed.
    ''' </summary>
    Public Shared Function UpdateData(ByVal sysParams() As String, ByVal Table As String, ByVal Query As String, ByVal FieldAndValue() As String) As DataSet
        Try
            Dim sqlString As String = ""
            If Query.Trim <> "" Then
                sqlString = "select * from " & Table & " WHERE " & Query
            Else
                sqlString = "select * from " & Table
            End If
            Dim ds As DataSet = Nothing
            Select Case sysParams(6)
                Case "0"
                    ds = DbUtil.GetDataSetTable(sysParams, sqlString, Table)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    ds = ws.GetDataSetTable(sysParams, sqlString, Table)
            End Select
            If ds.Tables(0).Rows.Count > 0 Then
                ds.Tables(0).Rows(0).BeginEdit()
                Dim str As String
                For Each str In FieldAndValue
                    If Not str Is Nothing AndAlso str.IndexOf("〓") > 0 Then
                        Dim fv() As String = str.Split("〓"c)
                        ds.Tables(0).Rows(0)(fv(0)) = fv(1)
                    End If
                Next
                ds.Tables(0).Rows(0).EndEdit()
                Select Case sysParams(6)
                    Case "0"
                        DbUtil.CommonManipulate(sysParams, ds)
                    Case Else
                        My.Settings.DBBase_localhost_WebService = sysParams(7)
                        Dim ws As New DBBase.localhost.WebService
                        ws.CommonManipulate(sysParams, ds)
                End Select
            End If
            Return ds
        Catch exp As Exception
            Dim ProName As String = "DataSet UpdateData"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            Throw New ACException(exp.Message)
        End Try

    End Function
    ''' <summary>
    ''' Same flow as the key-based UpdateData, but the WHERE clause comes from
    ''' BuildSql.BuildAndSqlWhere over every field in fc.
    ''' </summary>
    Public Shared Function UpdateData(ByVal sysParams() As String, ByVal Table As String, ByVal fc As FieldCollection, ByVal FieldAndValue() As String) As DataSet
        Try
            Dim strWhere As String = BuildSql.BuildAndSqlWhere(sysParams, fc)
            Dim sqlString As String = "select * from " & Table & " WHERE " & strWhere
            Dim ds As DataSet = Nothing
            Select Case sysParams(6)
                Case "0"
                    ds = DbUtil.GetDataSetTable(sysParams, sqlString, Table)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    ds = ws.GetDataSetTable(sysParams, sqlString, Table)
            End Select
            If ds.Tables(0).Rows.Count > 0 Then
                ds.Tables(0).Rows(0).BeginEdit()
                Dim str As String
                For Each str In FieldAndValue
                    If Not str Is Nothing AndAlso str.IndexOf("〓") > 0 Then
                        Dim fv() As String = str.Split("〓"c)
                        ds.Tables(0).Rows(0)(fv(0)) = fv(1)
                    End If
                Next
                ds.Tables(0).Rows(0).EndEdit()
                Select Case sysParams(6)
                    Case "0"
                        DbUtil.CommonManipulate(sysParams, ds)
                    Case Else
                        My.Settings.DBBase_localhost_WebService = sysParams(7)
                        Dim ws As New DBBase.localhost.WebService
                        ws.CommonManipulate(sysParams, ds)
                End Select
            End If
            Return ds
        Catch exp As Exception
            Dim ProName As String = "DataSet UpdateData"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            Throw New ACException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Runs arbitrary SQL and returns the result. Unlike most methods here it does not log, and
    ''' only wraps the error message in ACException.
    ''' </summary>
    Public Shared Function getDataSet(ByVal sysParams() As String, ByVal SQL As String) As DataSet
        Dim ds As DataSet = Nothing
        Try
            Select Case sysParams(6)
                Case "0"
                    ds = DbUtil.GetDataSetSql(sysParams, SQL)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    ds = ws.GetDataSetSql(sysParams, SQL)
            End Select
        Catch ex As Exception
            Throw New ACException(ex.Message)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' With no Sql, returns the table's empty structure through the "WHERE 1=2" query. Otherwise
    ''' the given Sql runs, and the result is loaded under the name strTable.
    ''' </summary>
    Public Shared Function GetStruct(ByVal sysParams() As String, ByVal strTable As String, Optional ByVal Sql As String = "") As DataSet

        Dim ParamSql As String = ""
        If Sql = "" Then
            ParamSql = "select * from " & strTable & " WHERE 1=2"
        Else
            ParamSql = Sql
        End If

        Dim ParamData As DataSet = Nothing
        Try

            Select Case sysParams(6)
                Case "0"
                    ParamData = DbUtil.GetDataSetTable(sysParams, ParamSql, strTable)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    ParamData = ws.GetDataSetTable(sysParams, ParamSql, strTable)
            End Select


        Catch exp As Exception
            Throw New ACException(exp.Message)
        End Try
        Return ParamData

    End Function

    ''' <summary>
    ''' Composes a SELECT from optional parts. For example, sql="" with tTable="T",
    ''' strFieldName="A", strFieldValue="B" and strQuery="x=1" gives "select A,B from T where x=1".
    ''' There is no try block, so backend errors reach the caller unwrapped.
    ''' </summary>
    Public Shared Function getDataSet(ByVal sysParams() As String, ByVal sql As String, ByVal tTable As String, Optional ByVal strQuery As String = "", Optional ByVal strFieldName As String = "", Optional ByVal strFieldValue As String = "") As DataSet
        Dim ds As New DataSet
        Dim strFields As String = ""
        If strFieldName <> "" Then
            strFields = strFieldName
        End If
        If strFieldValue <> "" Then
            If strFields <> "" Then
                strFields += "," + strFieldValue
            Else
                strFields = strFieldValue
            End If
        End If
        If sql = "" Then
            sql = "select * from " & tTable
        End If
        If strQuery <> "" Then
            ' " where " is appended even when the caller passed its own sql, so that sql must not
            ' already have a WHERE clause.
            sql += " where " & strQuery
        End If
        If strFields <> "" Then
            ' Only the first "*" is replaced, and only when a column list was given.
            sql = Replace(sql, "*", strFields, 1, 1)
        End If
        Select Case sysParams(6)
            Case "0"
                ds = DbUtil.GetDataSetSql(sysParams, sql)
            Case Else
                My.Settings.DBBase_localhost_WebService = sysParams(7)
                Dim ws As New DBBase.localhost.WebService
                ds = ws.GetDataSetSql(sysParams, sql)
        End Select
        Return ds
    End Function
    ''' <summary>
    ''' Builds "Select &lt;sqlTop&gt; From &lt;Table&gt; [WHERE conditions] &lt;sqlGroup&gt;
    ''' &lt;sqlOrder&gt;". No GROUP BY or ORDER BY keyword is added, so sqlGroup and sqlOrder must
    ''' contain the full clauses. A blank sqlTop falls back to "*".
    ''' </summary>
    Public Shared Function QueryData(ByVal sysParams() As String, ByVal conCol As ConditionCollection, ByVal Table As String, Optional ByVal sqlTop As String = "*", Optional ByVal sqlGroup As String = "", Optional ByVal sqlOrder As String = "") As DataSet
        Dim ds As DataSet = Nothing
        Try
            Dim sqlQuery As String = ""
            If Not conCol Is Nothing Then
                sqlQuery = BuildSql.BuildSqlByConditionCollection(sysParams, conCol)
            End If
            If sqlTop = "" Then
                sqlTop = "*"
            End If
            Dim querySql As String = "Select "
            querySql += " " & sqlTop & "  From " & Table
            If sqlQuery = "" Then
                ' Trim removes only the outer spaces, so the double space inside "Select  *  From"
                ' stays, which SQL tolerates.
                querySql = querySql.Trim & " " & sqlGroup & " " & sqlOrder
            Else
                querySql = querySql.Trim & " WHERE " & sqlQuery & " " & sqlGroup & " " & sqlOrder
            End If
            ' A failure raised inside getDataSet is already an ACException, and here it is logged
            ' and wrapped a second time.
            ds = getDataSet(sysParams, querySql)
        Catch exp As Exception
            Dim ProName As String = "DataSet QueryData"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            Throw New ACException(exp.Message)
        End Try
        Return ds
    End Function
    ''' <summary>
    ''' Deletes rows and returns the count that ExecuteSql reports. A non-empty Query replaces the
    ''' Field/Value test and is appended after "where 1=1 ", so it must begin with a connector such
    ''' as "and".
    ''' </summary>
    Public Shared Function DelData(ByVal sysParams() As String, ByVal Table As String, ByVal Field As String, ByVal Value As String, Optional ByVal BooNumber As Boolean = False, Optional ByVal Query As String = "") As Integer
        Try
            Dim sqlString As String
            Dim reINT As Integer = 0
            ' Both branches build the same statements, whatever sysParams(2) contains.
            If sysParams(2).IndexOf("Provider") >= 0 Then
                If Query = "" Then
                    If Not BooNumber Then
                        ' Single quotes are doubled for string values. For example, O'Neil becomes
                        ' 'O''Neil'.
                        sqlString = "delete from " & Table & " where " & Field & "='" & Replace(Value, "'", "''") & "'"
                    Else
                        sqlString = "delete from " & Table & " where " & Field & "=" & ToSqlNumber(Value)
                    End If
                Else
                    sqlString = "delete from " & Table & " where 1=1 " & Query
                End If
            Else
                If Query = "" Then
                    If Not BooNumber Then
                        sqlString = "delete from " & Table & " where " & Field & "='" & Replace(Value, "'", "''") & "'"
                    Else
                        sqlString = "delete from " & Table & " where " & Field & "=" & ToSqlNumber(Value)
                    End If
                Else
                    sqlString = "delete from " & Table & " where 1=1 " & Query
                End If
            End If
            Select Case sysParams(6)
                Case "0"
                    reINT = DbUtil.ExecuteSql(sysParams, sqlString)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    reINT = ws.ExecuteSql(sysParams, sqlString)
            End Select
            Return reINT
        Catch exp As Exception
            Dim ProName As String = "DataSet DelData"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            Throw New ACException(exp.Message)
        End Try
    End Function
    ''' <summary>
    ''' Accepts only invariant-culture numbers, with an optional sign, decimal point and exponent.
    ''' For example, "1e3" gives "1000" and "1.50" stays "1.50", while "1,5" or Nothing throws
    ''' ArgumentException. DelData then logs that and rethrows it as ACException.
    ''' </summary>
    Private Shared Function ToSqlNumber(ByVal Value As String) As String
        Dim num As Decimal
        If Value Is Nothing OrElse Not Decimal.TryParse(Value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, num) Then
            Throw New ArgumentException("Value is not a number: " & Value)
        End If
        Return num.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Passes a non-query statement to the chosen backend and returns its integer result unchanged.
    ''' </summary>
    Public Shared Function ExecuteSql(ByVal sysParams() As String, ByVal Sql As String) As Integer
        Try
            Dim reINT As Integer = 0
            Select Case sysParams(6)
                Case "0"
                    reINT = DbUtil.ExecuteSql(sysParams, Sql)
                Case Else
                    My.Settings.DBBase_localhost_WebService = sysParams(7)
                    Dim ws As New DBBase.localhost.WebService
                    reINT = ws.ExecuteSql(sysParams, Sql)
            End Select
            Return reINT
        Catch exp As Exception
            Dim ProName As String = "Public Shared Function ExecuteSql(ByVal sysParams As String(), ByVal Sql As String) As Integer"
            ApplicationLog.WriteToFile(sysParams, exp, ProName, Nothing)
            Throw New ACException(exp.Message)
        End Try
    End Function


End Class
