' Runs SQL text, stored procedures and batch updates against one of two databases, and builds the
' text fragments used in WHERE clauses. The connection string is always read from index 2 of the
' sysParams array. If it contains "Provider", the SQLite classes are used, under the OleDb alias
' names below; otherwise SQL Server classes are used. Every database method opens its own
' connection and closes it before returning, so no connection state is kept between calls. The one
' exception is GetDataReader, which hands its open connection to the returned reader;
' GetDbDateTime relies on that reader and closes it when done.
Imports System.Data
Imports OleDbConnection = Mono.Data.Sqlite.SqliteConnection
Imports OleDbCommand = Mono.Data.Sqlite.SqliteCommand
Imports OleDbDataAdapter = Mono.Data.Sqlite.SqliteDataAdapter
Imports OleDbCommandBuilder = Mono.Data.Sqlite.SqliteCommandBuilder
Imports System.Data.SqlClient
Imports System.Text

''' <summary>
''' All members are Shared and the class holds no fields, so calls do not depend on each other or on
''' call order.
''' </summary>
Public Class DbUtil

#Region "基本操作方法"

    '数据库表或视图增删改查操作方法，空连接添加后，使用
    Public Shared Function ExecuteSql(ByVal sysParams() As String, ByVal sql As String) As Integer
        ' Only element 2 of sysParams is read here, and an array with fewer than three entries
        ' throws IndexOutOfRangeException before any connection is made.
        Dim conString As String = CType(sysParams(2), String)
        ' IndexOf with a string argument is case-sensitive, so a connection string with only a
        ' lowercase "provider" goes to the SQL Server branch.
        If conString.IndexOf("Provider") >= 0 Then
            Dim objConnection As New OleDbConnection(conString)
            Try
                objConnection.Open()
                Dim objCommand As New OleDbCommand(sql, objConnection)
                ' The returned count is the number of rows the statement affected. The Finally
                ' block still closes the connection after this value has been taken.
                Return objCommand.ExecuteNonQuery
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            Dim objConnection As New SqlConnection(conString)
            Try
                objConnection.Open()
                Dim objCommand As New SqlCommand(sql, objConnection)
                Return objCommand.ExecuteNonQuery
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        End If

    End Function


    ''' <summary>
    ''' ExecuteScalar returns the first column of the first row, or Nothing when the query returns
    ''' no rows; the branch choice and connection handling match ExecuteSql.
    ''' </summary>
    Public Shared Function ExecuteScalar(ByVal sysParams() As String, ByVal sql As String) As Object
        Dim conString As String = CType(sysParams(2), String)
        If conString.IndexOf("Provider") >= 0 Then
            Dim objConnection As New OleDbConnection(conString)
            Try
                objConnection.Open()
                Dim objCommand As New OleDbCommand(sql, objConnection)
                Return objCommand.ExecuteScalar
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            Dim objConnection As New SqlConnection(conString)
            Try
                objConnection.Open()
                Dim objCommand As New SqlCommand(sql, objConnection)
                Return objCommand.ExecuteScalar
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns one page of the query result in a table named tableName; the other rows are still
    ''' read by the adapter but are not kept.
    ''' </summary>
    Public Shared Function GetDataSetPageNo(ByVal sysParams() As String, ByVal sql As String, ByVal tableName As String, ByVal pageSize As Integer, ByVal pageNo As Integer) As DataSet
        Dim conString As String = CType(sysParams(2), String)
        Dim dst As New DataSet
        Dim startIndex As Integer
        ' Example: pageSize 20 and pageNo 3 give startIndex 40, so Fill skips 40 rows and keeps up
        ' to 20. If pageNo is 0, startIndex is negative and Fill rejects it with
        ' ArgumentException.
        startIndex = pageSize * (pageNo - 1)
        If conString.IndexOf("Provider") >= 0 Then
            Dim objConnection As New OleDbConnection(conString)
            Try
                objConnection.Open()
                Dim objDataAdapter As New OleDbDataAdapter(sql, objConnection)
                objDataAdapter.Fill(dst, startIndex, pageSize, tableName)
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
            Return dst
        Else
            Dim objConnection As New SqlConnection(conString)
            Try
                objConnection.Open()
                Dim objDataAdapter As New SqlDataAdapter(sql, objConnection)
                objDataAdapter.Fill(dst, startIndex, pageSize, tableName)
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
            Return dst
        End If
    End Function

    ''' <summary>
    ''' Pages through rows already in memory instead of querying again, and reads only the first
    ''' table of ds.
    ''' </summary>
    Public Shared Function GetDataSetPage(ByVal sysParams() As String, ByVal ds As DataSet, ByVal pageSize As Integer, ByVal pageNo As Integer) As DataSet
        Dim totalCount As Integer = ds.Tables(0).Rows.Count
        If totalCount <> 0 Then
            Dim startItem, endItem As Integer
            ' Clone copies the schema of every table in ds but none of the rows, so only table 0
            ' of the copy receives rows below.
            Dim copyds As DataSet = ds.Clone
            startItem = pageSize * (pageNo - 1)
            ' Example: with 45 rows and pageSize 20, pageNo 3 gives startItem 40 and endItem 44,
            ' which is 5 rows. pageNo 4 gives startItem 60 and endItem 44, so the loop does not
            ' run and an empty copy is returned.
            endItem = CInt(IIf(pageSize * pageNo > totalCount, totalCount - 1, pageSize * pageNo - 1))
            Dim i As Integer
            Dim dr As DataRow
            For i = startItem To endItem
                dr = copyds.Tables(0).NewRow
                ' Copying ItemArray into a fresh row adds it to the copy with RowState Added,
                ' whatever state the source row had.
                dr.ItemArray = ds.Tables(0).Rows(i).ItemArray
                copyds.Tables(0).Rows.Add(dr)
            Next
            Return copyds
        End If
        ' When table 0 is empty the caller gets back the same DataSet instance, not a copy.
        Return ds

    End Function

    '根据sql获取DATASET
    Public Shared Function GetDataSetTable(ByVal sysParams() As String, ByVal sql As String, ByVal tName As String) As DataSet
        ' Fill names the first result table tName; any further result sets from the same SQL get
        ' the names tName1, tName2 and so on.
        Dim ds As New DataSet
        Dim conString As String = CType(sysParams(2), String)
        If conString.IndexOf("Provider") >= 0 Then
            Dim objConnection As New OleDbConnection(conString)
            Try
                objConnection.Open()
                Dim objDataAdapter As New OleDbDataAdapter(sql, objConnection)
                objDataAdapter.Fill(ds, tName)
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            Dim objConnection As New SqlConnection(conString)
            Try
                objConnection.Open()
                Dim objDataAdapter As New SqlDataAdapter(sql, objConnection)
                objDataAdapter.Fill(ds, tName)
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        End If
        Return ds
    End Function

    ''' <summary>
    ''' Without a table name, Fill names the result tables "Table", "Table1" and so on.
    ''' </summary>
    Public Shared Function GetDataSetSql(ByVal sysParams() As String, ByVal sql As String) As DataSet
        Dim conString As String = CType(sysParams(2), String)
        Dim ds As New DataSet
        If conString.IndexOf("Provider") >= 0 Then
            Dim objConnection As New OleDbConnection(conString)
            Try
                objConnection.Open()
                Dim objDataAdapter As New OleDbDataAdapter(sql, objConnection)
                objDataAdapter.Fill(ds)
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            Dim objConnection As New SqlConnection(conString)
            Try
                objConnection.Open()
                Dim objDataAdapter As New SqlDataAdapter(sql, objConnection)
                objDataAdapter.Fill(ds)
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        End If
        Return ds
    End Function


    ''' <summary>
    ''' 获取sql返回DataSet---直接传入连接
    ''' </summary>
    ''' <param name="conString">连接字符串</param>
    ''' <param name="sql">sql</param>
    ''' <returns>DATASET</returns>
    ''' <remarks>共用</remarks>

    Public Shared Function GetDataSetSql(ByVal conString As String, ByVal sql As String) As DataSet
        ' This overload takes the connection string directly instead of reading it from sysParams,
        ' and applies the same "Provider" test to pick the branch.
        Dim ds As New DataSet
        If conString.IndexOf("Provider") >= 0 Then
            Dim objConnection As New OleDbConnection(conString)
            Try
                objConnection.Open()
                Dim objDataAdapter As New OleDbDataAdapter(sql, objConnection)
                objDataAdapter.Fill(ds)
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        Else
            Dim objConnection As New SqlConnection(conString)
            Try
                objConnection.Open()
                Dim objDataAdapter As New SqlDataAdapter(sql, objConnection)
                objDataAdapter.Fill(ds)
            Finally
                If objConnection.State = ConnectionState.Open Then
                    objConnection.Close()
                End If
            End Try
        End If
        Return ds
    End Function


    '获取DataReader
    Public Shared Function GetDataReader(ByVal sysParams() As String, ByVal sql As String) As IDataReader
        ' The connection opened here stays open after return, because
        ' CommandBehavior.CloseConnection ties it to the reader. The caller must close the reader
        ' to release the connection.
        Dim conString As String = CType(sysParams(2), String)
        If conString.IndexOf("Provider") >= 0 Then
            Dim objConnection As New OleDbConnection(conString)
            Dim objCommand As New OleDbCommand(sql, objConnection)
            ' Open is outside the Try, so a failed Open leaves nothing to close. The Catch only
            ' closes the connection when ExecuteReader itself fails, and then rethrows.
            objConnection.Open()
            Try
                Return objCommand.ExecuteReader(CommandBehavior.CloseConnection)
            Catch
                objConnection.Close()
                Throw
            End Try
        Else
            Dim objConnection As New SqlConnection(conString)
            Dim objCommand As New SqlCommand(sql, objConnection)
            objConnection.Open()
            Try
                Return objCommand.ExecuteReader(CommandBehavior.CloseConnection)
            Catch
                objConnection.Close()
                Throw
            End Try
        End If
    End Function

#End Region

#Region "存储过程操作方法"
    '执行存储过程
    Public Shared Function ExecuteSP(ByVal sysParams() As String, ByVal spName As String, ByVal paramCol() As SqlParameter) As Boolean
        ' The result is always True when the method returns; any failure surfaces as an exception
        ' instead of False.
        Dim conString As String = CType(sysParams(2), String)
        If conString.IndexOf("Provider") >= 0 Then
            Dim objConnection As New OleDbConnection(conString)
            Dim objCommand As New OleDbCommand
            ' 先创建一个command对象
            objCommand.CommandType = CommandType.StoredProcedure
            ' 其次指定这个command要调用的是存储过程
            objCommand.CommandText = spName
            ' 接着指定这个command对象调用的存储过程的名称
            objCommand.Connection = objConnection
            ' 指定链接对象
            For Each prameter As SqlParameter In paramCol
                ' For SQLite, only each parameter's name and value are copied into new parameters;
                ' direction, type and size are not carried over.
                objCommand.Parameters.AddWithValue(prameter.ParameterName, prameter.Value)
            Next
            Try
                objConnection.Open()
                objCommand.ExecuteNonQuery()
            Finally
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                '无论如何，我们都要关闭数据库链接
            End Try
        Else
            Dim objConnection As New SqlConnection(conString)
            Dim objCommand As New SqlCommand
            ' 先创建一个command对象
            objCommand.CommandType = CommandType.StoredProcedure
            ' 其次指定这个command要调用的是存储过程
            objCommand.CommandText = spName
            ' 接着指定这个command对象调用的存储过程的名称
            objCommand.Connection = objConnection
            ' 指定链接对象
            For Each prameter As SqlParameter In paramCol
                ' Here the caller's SqlParameter objects are added themselves. A SqlParameter can
                ' belong to only one collection at a time, so passing the same array to another
                ' command while this one still holds it throws.
                objCommand.Parameters.Add(prameter)
            Next
            Try
                objConnection.Open()
                objCommand.ExecuteNonQuery()
            Finally
                If objConnection.State = ConnectionState.Open Then objConnection.Close()
                '无论如何，我们都要关闭数据库链接
            End Try
        End If
        Return True
    End Function


    ''' <summary>
    ''' Runs a stored procedure through a data adapter and returns every result set it produces as
    ''' tables in one DataSet.
    ''' </summary>
    Public Shared Function CreateSPDataSetCol(ByVal SysParams() As String, ByVal mySPName As String, ByVal paramCol() As SqlParameter) As DataSet
        Dim myDataAdapter As OleDbDataAdapter
        Dim myConnection As OleDbConnection
        Dim myCommand As OleDbCommand
        Dim parameter As SqlParameter
        Dim oDs As New DataSet
        Dim conString As String = CType(SysParams(2), String)
        If conString.IndexOf("Provider") >= 0 Then
            myConnection = New OleDbConnection(conString)
            ' The connection is opened before the Try, so if Open fails no Close is attempted.
            myConnection.Open()
            Try
                myDataAdapter = New OleDbDataAdapter
                myCommand = New OleDbCommand(mySPName, myConnection)
                myCommand.CommandType = CommandType.StoredProcedure
                For Each parameter In paramCol
                    myCommand.Parameters.AddWithValue(parameter.ParameterName, parameter.Value)
                Next
                myDataAdapter.SelectCommand = myCommand
                myDataAdapter.Fill(oDs)
            Finally
                myConnection.Close()
            End Try
        Else
            Dim myDataAdapterSQL As SqlDataAdapter
            Dim myConnectionSQL As SqlConnection
            Dim myCommandSQL As SqlCommand
            Dim parameterSQL As SqlParameter
            myConnectionSQL = New SqlConnection(conString)
            myConnectionSQL.Open()
            Try
                myDataAdapterSQL = New SqlDataAdapter
                myCommandSQL = New SqlCommand(mySPName, myConnectionSQL)
                myCommandSQL.CommandType = CommandType.StoredProcedure
                For Each parameterSQL In paramCol
                    myCommandSQL.Parameters.Add(parameterSQL)
                Next
                myDataAdapterSQL.SelectCommand = myCommandSQL
                myDataAdapterSQL.Fill(oDs)
            Finally
                myConnectionSQL.Close()
            End Try
        End If
        Return oDs
    End Function

    ''' <summary>
    ''' Works like CreateSPDataSetCol, but keeps only one page of rows, in a table named tableName.
    ''' </summary>
    Public Shared Function CreateSPDataSetTable(ByVal SysParams() As String, ByVal mySPName As String, ByVal paramCol() As SqlParameter, _
                                                ByVal tableName As String, ByVal pageSize As Integer, ByVal pageNo As Integer) As DataSet
        Dim myDataAdapter As OleDbDataAdapter
        Dim myConnection As OleDbConnection
        Dim myCommand As OleDbCommand
        Dim parameter As SqlParameter
        Dim oDs As New DataSet
        Dim conString As String = CType(SysParams(2), String)
        Dim startIndex As Integer
        If conString.IndexOf("Provider") >= 0 Then
            myConnection = New OleDbConnection(conString)
            myConnection.Open()
            Try
                myDataAdapter = New OleDbDataAdapter
                myCommand = New OleDbCommand(mySPName, myConnection)
                myCommand.CommandType = CommandType.StoredProcedure
                For Each parameter In paramCol
                    myCommand.Parameters.AddWithValue(parameter.ParameterName, parameter.Value)
                Next
                myDataAdapter.SelectCommand = myCommand
                ' This is the same page arithmetic as GetDataSetPageNo: pageSize 10 and pageNo 2
                ' skip 10 rows and keep up to 10.
                startIndex = pageSize * (pageNo - 1)
                myDataAdapter.Fill(oDs, startIndex, pageSize, tableName)
            Finally
                myConnection.Close()
            End Try
        Else
            Dim myDataAdapterSQL As SqlDataAdapter
            Dim myConnectionSQL As SqlConnection
            Dim myCommandSQL As SqlCommand
            Dim parameterSQL As SqlParameter
            myConnectionSQL = New SqlConnection(conString)
            myConnectionSQL.Open()
            Try
                myDataAdapterSQL = New SqlDataAdapter
                myCommandSQL = New SqlCommand(mySPName, myConnectionSQL)
                myCommandSQL.CommandType = CommandType.StoredProcedure
                For Each parameterSQL In paramCol
                    myCommandSQL.Parameters.Add(parameterSQL)
                Next
                myDataAdapterSQL.SelectCommand = myCommandSQL
                startIndex = pageSize * (pageNo - 1)
                myDataAdapterSQL.Fill(oDs, startIndex, pageSize, tableName)
            Finally
                myConnectionSQL.Close()
            End Try
        End If
        Return oDs
    End Function

#End Region

#Region "批更新数据"

    ''' <summary>
    ''' For each table in ds, this writes that table's pending inserts, updates and deletes to the
    ''' database table with the same name. It returns False on the first concurrency conflict;
    ''' tables handled earlier in the loop have already been written by then.
    ''' </summary>
    Public Shared Function CommonManipulate(ByVal sysParams() As String, ByVal ds As DataSet) As Boolean
        Dim dt As DataTable
        Dim strSQL As String
        Dim strTempSQL As String
        Dim tableName As String
        Dim dc As DataColumn
        Dim conString As String = CType(sysParams(2), String)

        If conString.IndexOf("Provider") >= 0 Then
            For Each dt In ds.Tables
                tableName = dt.TableName
                ' The SELECT lists exactly the DataTable's columns. Example: table Orders with
                ' columns Id and Name gives "SELECT Id,Name FROM Orders WHERE 1=2".
                strSQL = "SELECT "
                For Each dc In dt.Columns
                    strSQL = strSQL & dc.ColumnName & ","
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 1)
                ' WHERE 1=2 returns no rows, so the query only supplies the schema that the
                ' command builder and Fill need.
                strSQL = strSQL & " FROM " & tableName & " WHERE 1=2"
                Dim objConnection As New OleDbConnection(conString)
                Dim objDataAdapter As New OleDbDataAdapter
                Dim objCommand As New OleDbCommand(strSQL, objConnection)
                objDataAdapter.SelectCommand = objCommand

                Dim objCommandBuilder As New OleDbCommandBuilder(objDataAdapter)
                ' The square brackets quote table and column names in the generated INSERT, UPDATE
                ' and DELETE text.
                objCommandBuilder.QuotePrefix = "["
                objCommandBuilder.QuoteSuffix = "]"
                ' The command builder derives these statements from the SELECT. UPDATE and DELETE
                ' generation throws unless the selected columns include a primary key or unique
                ' column.
                objDataAdapter.InsertCommand = objCommandBuilder.GetInsertCommand
                objDataAdapter.UpdateCommand = objCommandBuilder.GetUpdateCommand
                objDataAdapter.DeleteCommand = objCommandBuilder.GetDeleteCommand

                Dim oDs As New DataSet
                ' Fill opens and closes the closed connection by itself, leaving oDs with an empty
                ' table that has the database schema.
                objDataAdapter.Fill(oDs, tableName)
                ' Merge brings in the rows of every table in ds and keeps their RowState values.
                ' That is what lets Update tell Added, Modified and Deleted rows apart.
                oDs.Merge(ds)

                Try
                    objConnection.Open()
                    ' Update runs the INSERT, UPDATE or DELETE command for each changed row of
                    ' this table, according to its RowState.
                    objDataAdapter.Update(oDs, tableName)
                    objConnection.Close()
                Catch ex As DBConcurrencyException
                    objConnection.Close()
                    Return False
                Finally
                    objConnection.Close()
                    objDataAdapter.Dispose()
                End Try
            Next
        Else
            For Each dt In ds.Tables
                tableName = dt.TableName
                strSQL = "SELECT "
                For Each dc In dt.Columns
                    strSQL = strSQL & dc.ColumnName & ","
                Next
                strSQL = strSQL.Substring(0, strSQL.Length - 1)
                strSQL = strSQL & " FROM " & tableName & " WHERE 1=2"
                Dim objConnection As New SqlConnection(conString)
                Dim objDataAdapter As New SqlDataAdapter
                Dim objCommand As New SqlCommand(strSQL, objConnection)
                objDataAdapter.SelectCommand = objCommand

                Dim objCommandBuilder As New SqlCommandBuilder(objDataAdapter)
                objCommandBuilder.QuotePrefix = "["
                objCommandBuilder.QuoteSuffix = "]"
                objDataAdapter.InsertCommand = objCommandBuilder.GetInsertCommand
                objDataAdapter.UpdateCommand = objCommandBuilder.GetUpdateCommand
                objDataAdapter.DeleteCommand = objCommandBuilder.GetDeleteCommand

                Dim oDs As New DataSet
                objDataAdapter.Fill(oDs, tableName)
                oDs.Merge(ds)

                Try
                    objConnection.Open()
                    objDataAdapter.Update(oDs, tableName)
                    objConnection.Close()
                Catch ex As DBConcurrencyException
                    objConnection.Close()
                    Return False
                Finally
                    objConnection.Close()
                    objDataAdapter.Dispose()
                End Try
            Next
        End If
        Return True
    End Function
#End Region

#Region "处理查询条件"

    ''' <summary>
    ''' Joins one "name=value" test per field with AND. Example: Id as a number 5 and Name as the
    ''' string O'Neil give "Id='5' AND Name='O''Neil'"; numbers are quoted too, because the format
    ''' passed in is empty.
    ''' </summary>
    Public Shared Function BuildAndSqlWhere(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As String
        Dim sb as StringBuilder = New StringBuilder(100)

        Dim fld as Field
        For Each fld In fldCol
            sb.Append(" AND ")
            sb.Append(fld.FldName)
            sb.Append("=")
            sb.Append(GetFieldValue(fld.FldDataType, fld.FldValue.ToString, ""))
        Next

        ' Remove(0, 5) strips the leading " AND " from the first test. An empty collection leaves
        ' the builder empty, so the result is "".
        If sb.Length > 0 Then sb.Remove(0, 5)
        Return sb.ToString().Trim()
    End Function

    Public Shared Function SqlStr(ByVal stringValue As String) As String
        ' Doubling each single quote keeps the value inside one SQL string literal: O'Neil becomes
        ' 'O''Neil'.
        stringValue = stringValue.Replace("'", "''")

        Return "'" & stringValue & "'"
    End Function


    ''' <summary>
    ''' The value is only quoted, exactly as SqlStr does; no % wildcards are added or escaped.
    ''' </summary>
    Public Shared Function SqlLike(ByVal stringValue As String) As String
        SqlLike = SqlStr(stringValue)
    End Function


    ''' <summary>
    ''' Builds the parenthesised list for an IN test. Example: FldString "a,b" gives "('a','b')" and
    ''' FldNumber "1, 2" gives "('1','2')". A value that already starts with "(" is returned as
    ''' given, and a blank value gives "('')".
    ''' </summary>
    Public Shared Function SqlIn(ByVal stringValue As String, ByVal datatype As FieldDataType) As String
        If (stringValue.Trim() <> "") Then
            If (stringValue.Trim().Substring(0, 1) <> "(") Then
                If datatype = FieldDataType.FldString OrElse datatype = FieldDataType.FldDateTime Then
                    If (stringValue.Trim().Substring(0, 1) <> "'") Then
                        ' Quotes are doubled before the commas are turned into "','", so a comma
                        ' inside a value still splits it into two items. A FldString or
                        ' FldDateTime value that already starts with a quote is returned
                        ' unchanged, without parentheses.
                        stringValue = "('" & stringValue.Trim().Replace("'", "''").Replace(",", "','") & "')"
                    End If
                ElseIf datatype = FieldDataType.FldNumber Then
                    Dim items() As String = stringValue.Trim().Split(","c)
                    Dim i As Integer
                    For i = 0 To items.Length - 1
                        items(i) = SqlStr(items(i).Trim())
                    Next
                    stringValue = "(" & String.Join(",", items) & ")"
                Else
                    ' Any other type, such as FldColumns, is only wrapped in parentheses, with no
                    ' quoting.
                    stringValue = "(" & stringValue.Trim() & ")"
                End If
            End If
        Else
            stringValue = "('')"
        End If

        Return stringValue
    End Function

    ''' <summary>
    ''' Turns a field value into SQL literal text based on its type and an optional format. Types
    ''' not matched by the Select Case return "". The Build methods in this file always pass an
    ''' empty format, so they reach the plain branches.
    ''' </summary>
    Private Shared Function GetFieldValue(ByVal dataType As FieldDataType, ByVal fldValue As String, ByVal sFormat As String) As String
        Dim retValue As String = ""

        ' Lowercasing lets "LIKE", "In" or "NotIn" match the lowercase tests below.
        sFormat = sFormat.ToLower()

        Select Case dataType
            Case FieldDataType.FldDateTime
                retValue = SqlStr(fldValue)
            Case FieldDataType.FldString
                If sFormat = "like" Then
                    retValue = SqlLike(fldValue)
                ElseIf sFormat = "notlike" Then
                    retValue = SqlLike(fldValue)
                ElseIf sFormat = "in" Then
                    retValue = SqlIn(fldValue, dataType)
                ElseIf sFormat = "notin" Then
                    retValue = SqlIn(fldValue, dataType)
                Else
                    retValue = SqlStr(fldValue)
                End If
            Case FieldDataType.FldNumber
                If sFormat = "in" Then
                    retValue = SqlIn(fldValue, dataType)
                ElseIf sFormat = "notin" Then
                    retValue = SqlIn(fldValue, dataType)
                Else
                    retValue = SqlStr(fldValue)
                End If
            Case FieldDataType.FldColumns
                If sFormat = "in" Then
                    retValue = SqlIn(fldValue, dataType)
                ElseIf sFormat = "notin" Then
                    retValue = SqlIn(fldValue, dataType)
                Else
                    ' For FldColumns the value goes in without quotes, so the right side can name
                    ' another column or expression.
                    retValue = fldValue
                End If
        End Select

        Return retValue
    End Function

    ''' <summary>
    ''' Builds the same AND-joined text as BuildAndSqlWhere, but with "&lt;&gt;" tests; an empty
    ''' collection again gives "".
    ''' </summary>
    Public Shared Function BuildAndSqlWhereNotEqual(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As String
        Dim sb As New StringBuilder(100)
        Dim fld As Field
        For Each fld In fldCol
            sb.Append(" AND ")
            sb.Append(fld.FldName)
            sb.Append("<>")
            sb.Append(GetFieldValue(fld.FldDataType, fld.FldValue.ToString, ""))
        Next
        If sb.Length > 0 Then sb.Remove(0, 5)

        Return sb.ToString().Trim()
    End Function

#End Region

#Region "数据库连接对象"

    ''' <summary>
    ''' Reads the current time from the database server, not from this machine, and falls back to
    ''' DateTime.Now only when the query returns no row.
    ''' </summary>
    Public Shared Function GetDbDateTime(ByVal sysParams() As String) As DateTime
        Dim rd As IDataReader = Nothing
        Try
            If CType(sysParams(2), String).IndexOf("Provider") >= 0 Then
                ' SQLite's datetime('now','localtime') and SQL Server's GetDate() both return the
                ' server's local time as one row with one column.
                rd = GetDataReader(sysParams, "SELECT datetime('now','localtime')")
            Else
                rd = GetDataReader(sysParams, "SELECT GetDate()")
            End If

            If rd.Read() Then
                Return rd.GetDateTime(0)
            Else
                Return DateTime.Now
            End If
        Finally
            ' Closing the reader also closes its connection, because GetDataReader opened it with
            ' CommandBehavior.CloseConnection. If GetDataReader threw, rd is still Nothing and
            ' nothing is closed.
            If rd Is Nothing = False AndAlso rd.IsClosed = False Then
                rd.Close()
            End If
        End Try
    End Function


#End Region
End Class
