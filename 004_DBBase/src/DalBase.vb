''' <summary>
''' Provides generic per-table data access built on a single table name. Key metadata is loaded
''' lazily: Initialize reads business-key and primary-key columns from the TDM dictionary and the
''' record-ID column from TIDF, and most write and existence methods call it first. Add,
''' AddUpdateDel, Update and Delete check keys and duplicates, assign record IDs, write a TSYS_LOG
''' row, and then apply the change through DbUtil. The query methods build on m_sqlSelect, either
''' adding WHERE, IN and ORDER BY text or replacing its "*" with a column list, and paging is
''' delegated to DbUtil.GetDataSetPageNo. Subclasses can override IsDataValid, IsCanBeDeleted,
''' GetSubCheckedCollection and GetPartentCheckedCollection to add table-specific rules.
''' </summary>
Public Class DalBase

     'SELECT基础语句
     Protected m_sqlSelect As String = ""

     '表名
     Protected m_tableName As String = ""
     '业务主键集合
     Protected m_pkBusinessFileds As FieldCollection = Nothing

     '主键集合
     Protected m_pkFileds As FieldCollection = Nothing

     'RecordID数据项
     Protected m_NeedRecordID As Boolean = False
     ''' <summary>
     ''' Name of the column that receives a generated ID on insert, read from TIDF. An empty value
     ''' leaves m_NeedRecordID False, so no IDs are generated.
     ''' </summary>
     Protected m_RecordIDField As String = ""

     'Hs System数据项
     Protected m_HSsystemField As String = ""

     '停用标识字段
     Protected m_ActiveField As String = ""


     '构造函数
     '外部调用只需调用这个构造函数即可
     Public Sub New(ByVal TableName As String, ByVal sysParams() As String)
         ' sysParams is not used here, and key metadata is not loaded yet. That happens in
         ' Initialize, which the write and existence-check methods call on first use.
         m_tableName = TableName
         ' Must come after m_tableName is set, because GetSqlSelect builds "Select * From <table>"
         ' from it.
         m_sqlSelect = GetSqlSelect()
     End Sub

     '初始化信息
     Protected Overridable Sub Initialize(ByVal sysParams() As String)
         ' Acts as a run-once guard. After the business-key collection is loaded, even as an empty
         ' collection, every later call returns at once, so the dictionary queries run only once
         ' per instance.
         If Not m_pkBusinessFileds Is Nothing OrElse m_sqlSelect.ToString = "" OrElse m_tableName.ToString = "" Then
             Exit Sub
         End If
         m_sqlSelect = GetSqlSelect()
         ' Tables named TUI or TUI_LANG, and any table whose trimmed name starts with V or v, get
         ' no key metadata. Their m_pkBusinessFileds stays Nothing, so Add and Update skip
         ' duplicate checks and Delete skips its key-presence check.
         If m_tableName <> "TUI" AndAlso m_tableName <> "TUI_LANG" AndAlso m_tableName.Trim.Substring(0, 1).ToUpper <> "V" Then
             '初始化主键集合
             m_pkBusinessFileds = GetpkBusinessFileds(sysParams)
             m_pkFileds = GetpkFileds(sysParams)

             '获取RecordID项
             m_RecordIDField = GetRecordIDField(sysParams)
             If m_RecordIDField.Trim <> "" Then
                 m_NeedRecordID = True
             End If
         End If
     End Sub

     '获取停用标识字段
     Private Function GetActiveField(ByVal sysParams() As String) As String
         Dim strTmp As String = ""
         Dim sqlWhere As String = " DM_ESPECIAL_COL = 'AC' And DM_TABLE = '" & m_tableName & "'"
         Return strTmp
     End Function

     'RecordId栏位
     Private Function GetRecordIDField(ByVal sysParams() As String) As String
         Dim ds As DataSet
         Dim sqlStr As String
         Dim RecordIDName As String = ""
         ' The site comes from sysParams(0), with single quotes doubled so the value stays inside
         ' its SQL literal.
         sqlStr = "Select IDF_COL From TIDF Where IDF_TABLE = '" & m_tableName & "' And IDF_SITE = '" & sysParams(0).Trim.Replace("'", "''") & "'"
         ds = AppDB.getDataSet(sysParams, sqlStr, m_tableName, "", "", "")
         ' Only the first matching row is used. When there is no row, the result is an empty
         ' string, meaning the table has no record-ID column.
         If ds.Tables(0).Rows.Count > 0 Then
             RecordIDName = ds.Tables(0).Rows(0)("IDF_COL").ToString.Trim
         End If
         Return RecordIDName
     End Function

     '得到Hsysstem
     Private Function GetHSsystemField(ByVal sysParams() As String) As String
         Dim strTmp As String = ""
         Dim sqlWhere As String = " DM_TABLE = '" & m_tableName & "' And DM_ESPECIAL_COL = 'HS'"
         Return strTmp
     End Function

     '构建SELECT基础语句
     Private Function GetSqlSelect() As String
         Dim sqlstring As String = "Select * From " & m_tableName
         Return sqlstring
     End Function

     '得到列的类型
     Private Function GetColType(ByVal colType As String) As FieldDataType
         ' Unmapped codes fall back to string. For example, " i " trims and uppercases to "I" and
         ' becomes FldNumber, while "X" stays FldString.
         Dim [cType] As FieldDataType = FieldDataType.FldString
         Select Case colType.Trim.ToUpper
             Case "S"
                 [cType] = FieldDataType.FldString
             Case "I", "B", "N"
                 [cType] = FieldDataType.FldNumber
             Case "D"
                 [cType] = FieldDataType.FldDateTime
         End Select
         Return [cType]
     End Function

     '得到业务主键字段集合
     Public Function GetpkBusinessFileds(ByVal sysParams() As String) As FieldCollection
         Dim fc As New FieldCollection
         ' Selects dictionary rows flagged DM_BUSINESS_KEY = 1 for this table. The result is
         ' always a collection, empty when nothing is flagged, and never Nothing.
         Dim sqlWhere As String = " DM_TABLE = '" & m_tableName & "' And DM_BUSINESS_KEY = 1"
         FillFileds(sysParams, fc, sqlWhere)
         Return fc
     End Function

     '得到主键字段集合
     Public Function GetpkFileds(ByVal sysParams() As String) As FieldCollection
         Dim fc As New FieldCollection
         ' Same as the business-key lookup, but for columns flagged DM_KEY = 1.
         Dim sqlWhere As String = " DM_TABLE = '" & m_tableName & "' And DM_KEY = 1"
         FillFileds(sysParams, fc, sqlWhere)
         Return fc
     End Function

     '按数据字典条件填充字段集合
     Private Sub FillFileds(ByVal sysParams() As String, ByVal fc As FieldCollection, ByVal sqlWhere As String)
         ' The caller supplies the condition on TDM. Each returned row becomes one Field with a
         ' trimmed column name and a type mapped by GetColType, added in query order.
         Dim ds As DataSet = AppDB.getDataSet(sysParams, "Select DM_COL, DM_COL_TYPE From TDM Where " & sqlWhere)
         Dim rowTmp As DataRow
         For Each rowTmp In ds.Tables(0).Rows
             Dim fld As New Field
             fld.FldName = rowTmp("DM_COL").ToString.Trim
             fld.FldDataType = GetColType(rowTmp("DM_COL_TYPE").ToString)
             fc.Add(fld)
         Next
     End Sub

     '业务键重复检查
     Public Overridable Function IsPkBusinessExist(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As Boolean
         ' Ensures the key metadata exists before GetItemByBusinessKey checks fldCol against it.
         Initialize(sysParams)
         Dim ds As DataSet = GetItemByBusinessKey(sysParams, fldCol)
         Dim dt As DataTable = ds.Tables(0)

         If dt.Rows.Count > 0 Then
             Return True
         End If

         Return False
     End Function

     '业务键重复检查----用于更新
     Public Overridable Function IsPkBusinessExistUpdate(ByVal sysParams() As String, ByVal pkBusinessKey As FieldCollection, ByVal pkKey As FieldCollection) As Boolean
         Initialize(sysParams)
         Dim ds As DataSet
         Dim sqlStr As String
         ' Matches rows with the same business-key values. The AND-joined clause from
         ' BuildAndSqlWhereNotEqual on the key fields is what lets the row being updated be
         ' excluded from the count.
         Dim sqlWhereBusiness As String = DbUtil.BuildAndSqlWhere(sysParams, pkBusinessKey)
         sqlStr = m_sqlSelect.Trim & " WHERE " & sqlWhereBusiness & " AND " & DbUtil.BuildAndSqlWhereNotEqual(sysParams, pkKey)
         ds = AppDB.getDataSet(sysParams, sqlStr, m_tableName, "", "", "")
         If ds.Tables(0).Rows.Count > 0 Then
             Return True
         End If

         Return False
     End Function

     'Key重复
     Public Overridable Function IsPkExist(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As Boolean
         Initialize(sysParams)
         Dim ds As DataSet = GetItemByKey(sysParams, fldCol)
         Dim dt As DataTable = ds.Tables(0)

         If dt.Rows.Count > 0 Then
             Return True
         End If

         Return False
     End Function

     '数据校验
     Public Overridable Function IsDataValid(ByVal sysParams() As String, ByVal ds As DataSet) As Boolean
         ' The base hook returns Nothing and its result is not used, so validation passes for any
         ' DataSet unless a subclass overrides this method.
         Dim ccc As CheckedCollection = GetPartentCheckedCollection(sysParams, ds)
         Return True
     End Function

     '添加
     Public Overridable Function Add(ByVal sysParams() As String, ByVal ds As DataSet) As DataSet
         Initialize(sysParams)

         '业务键重复检查
         Dim rowTmp As DataRow
         Dim fldTmp As Field
         ' Each row's business-key values are copied into the shared cached Field objects before
         ' the lookup. The first duplicate throws 01.001.00006 before anything is written, so the
         ' whole batch is rejected.
         For Each rowTmp In ds.Tables(0).Rows
             If Not m_pkBusinessFileds Is Nothing Then
                 For Each fldTmp In m_pkBusinessFileds
                     ' The DataRow indexer throws if the DataSet lacks a business-key column, so
                     ' incoming tables must contain every column flagged DM_BUSINESS_KEY.
                     fldTmp.FldValue = rowTmp(fldTmp.FldName).ToString
                 Next
                 If IsPkBusinessExist(sysParams, m_pkBusinessFileds) Then
                     Throw New ACException(sysParams, "01.001.00006")
                 End If
             End If
         Next

         '数据校验
         If Not IsDataValid(sysParams, ds) Then
             Throw New ACException(sysParams, "01.001.00007")
         End If

         '日期校验
         CheckDateOnly(sysParams, ds, True)

         '自动添加CreateUser/CreateDateTime等系统信息
         AutoFillFieldsByAdd(sysParams, ds)

         ' IDs are assigned only after the checks and auto-fill, and only to rows in the Added
         ' state, so modified rows keep their existing IDs.
         If m_NeedRecordID = True Then
             For Each rowTmp In ds.Tables(0).Rows
                 If rowTmp.RowState = DataRowState.Added Then
                     rowTmp.BeginEdit()
                     Try
                         ' The Begin/End edit pair lets CancelEdit restore the row's previous
                         ' values if ID generation fails. The exception is then rethrown.
                         rowTmp(m_RecordIDField) = IDGenerator.GenerateID(sysParams, m_RecordIDField)
                         rowTmp.EndEdit()
                     Catch ex As Exception
                         rowTmp.CancelEdit()
                         Throw ex
                     End Try
                 End If
             Next
         End If
         '写日志
         WriteSysLog(sysParams, "ADD", ds, m_tableName)
         '执行
         DbUtil.CommonManipulate(sysParams, ds)

         ' The same DataSet is returned, now carrying any generated record IDs.
         Return ds
     End Function
     '添加,无业务键重复检查
     Public Overridable Function AddUpdateDel(ByVal sysParams() As String, ByVal ds As DataSet) As DataSet
         ' Follows the same pipeline as Add, minus the business-key duplicate check. The log
         ' action is "ADD" whatever the row states are.
         Initialize(sysParams)

         '数据校验
         If Not IsDataValid(sysParams, ds) Then
             Throw New ACException(sysParams, "01.001.00007")
         End If

         '日期校验
         CheckDateOnly(sysParams, ds, True)

         '自动添加CreateUser/CreateDateTime等系统信息
         AutoFillFieldsByAdd(sysParams, ds)

         ' Only Added rows receive generated IDs; rows in other states pass through unchanged.
         If m_NeedRecordID = True Then
             For Each rowTmp As DataRow In ds.Tables(0).Rows
                 If rowTmp.RowState = DataRowState.Added Then
                     rowTmp.BeginEdit()
                     Try
                         rowTmp(m_RecordIDField) = IDGenerator.GenerateID(sysParams, m_RecordIDField)
                         rowTmp.EndEdit()
                     Catch ex As Exception
                         rowTmp.CancelEdit()
                         Throw ex
                     End Try
                 End If
             Next
         End If
         '写日志
         WriteSysLog(sysParams, "ADD", ds, m_tableName)
         '执行
         DbUtil.CommonManipulate(sysParams, ds)
         Return ds
     End Function


     '只支持单表删除
     Public Overridable Function Delete(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As Boolean
         Initialize(sysParams)

         Dim rows As Integer
         Dim sqlstr As String
         Dim sqlstrORG As String
         Dim fldTmp As Field
         Dim sqlWhere As String

         ' Delete requires every primary-key column to be present in fldCol, so a partial key
         ' cannot widen the delete. If one is missing, it throws 01.001.00003.
         If Not m_pkFileds Is Nothing Then
             For Each fldTmp In m_pkFileds
                 If (Not fldCol.ContainsField(fldTmp)) Then
                     Throw New ACException(sysParams, "01.001.00003")
                 End If
             Next
         End If

         ' 删除检查
         ' 将检查委托给相应的 DALxxx；如果默认调用的DalBase的话，将永远返回真。
         If Not IsCanBeDeleted(sysParams, fldCol) Then
             Throw New ACException(sysParams, "01.001.00004")
         End If
         '删除
         sqlWhere = DbUtil.BuildAndSqlWhere(sysParams, fldCol)
         sqlstr = "DELETE FROM " + m_tableName + " WHERE " + sqlWhere
         sqlstrORG = "Select * FROM " & m_tableName & " WHERE " + sqlWhere

         ' Matching rows are read before the delete, so the log records their content, which is
         ' gone afterwards.
         WriteSysLog(sysParams, "DELETE", AppDB.getDataSet(sysParams, sqlstrORG), m_tableName)

         ' The affected-row count is not checked, so True is returned even when no row matched.
         rows = DbUtil.ExecuteSql(sysParams, sqlstr.ToString)

         Return True
     End Function

     '更新
     '更新校验
     Public Overridable Function Update(ByVal sysParams() As String, ByVal ds As DataSet) As Boolean
         ' The order of steps is: date check, update auto-fill, per-row duplicate check,
         ' validation, log, then write.
         Initialize(sysParams)
         '日期校验
         CheckDateOnly(sysParams, ds, False)

         '自动添加 UpdateUser/UpdateDateTime等系统信息
         AutoFillFieldsByUpdate(sysParams, ds)
         '业务键重复检查
         Dim rowTmp As DataRow
         Dim fldTmp As Field
         ' For each row, the row's business-key and primary-key values are loaded into the cached
         ' Field objects. The duplicate query then looks for another row that has the same
         ' business key.
         For Each rowTmp In ds.Tables(0).Rows
             If Not m_pkBusinessFileds Is Nothing Then
                 For Each fldTmp In m_pkBusinessFileds
                     fldTmp.FldValue = rowTmp(fldTmp.FldName).ToString
                 Next
             End If
             If Not m_pkFileds Is Nothing Then
                 For Each fldTmp In m_pkFileds
                     fldTmp.FldValue = rowTmp(fldTmp.FldName).ToString
                 Next
             End If
             ' The duplicate check needs both collections. The non-short-circuit And is harmless
             ' here because both operands are simple Nothing tests.
             If Not m_pkBusinessFileds Is Nothing And Not m_pkFileds Is Nothing Then
                 If IsPkBusinessExistUpdate(sysParams, m_pkBusinessFileds, m_pkFileds) Then
                     Throw New ACException(sysParams, "01.001.00006")
                 End If
             End If

         Next

         '数据校验
         If Not IsDataValid(sysParams, ds) Then
             ' Unlike Add, failed validation returns False instead of throwing, and nothing is
             ' logged or written.
             Return False
         End If

         WriteSysLog(sysParams, "UPDATE", ds, m_tableName)
         ' The log row is written before the change itself. The result of CommonManipulate becomes
         ' the method's result.
         Return DbUtil.CommonManipulate(sysParams, ds)
     End Function

     '业务删除
     Public Overridable Function BusinessDelete(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As Boolean
         ' Only checks that every primary-key column is present in fldCol, throwing 01.001.00003
         ' otherwise. No database change is made here.
         Initialize(sysParams)
         Dim fldTmp As Field
         If Not m_pkFileds Is Nothing Then
             For Each fldTmp In m_pkFileds
                 If (Not fldCol.ContainsField(fldTmp)) Then
                     Throw New ACException(sysParams, "01.001.00003")
                 End If
             Next
         End If
         Return True
     End Function

     '得到单一项
     Public Overridable Function GetItemByBusinessKey(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As DataSet
         ' Loads the business-key columns on demand, so this method works without Initialize
         ' having run.
         If m_pkBusinessFileds Is Nothing Then
             m_pkBusinessFileds = GetpkBusinessFileds(sysParams)
         End If
         Dim fldTmp As Field
         If Not m_pkBusinessFileds Is Nothing Then
             For Each fldTmp In m_pkBusinessFileds
                 ' Every business-key column must be supplied. Extra fields in fldCol are also
                 ' added to the WHERE clause.
                 If (Not fldCol.ContainsField(fldTmp)) Then
                     Throw New ACException(sysParams, "01.001.00003")
                 End If
             Next
         End If

         Dim sqlWhere As String = DbUtil.BuildAndSqlWhere(sysParams, fldCol)
         Dim sqlStr As String = m_sqlSelect.Trim & " WHERE " & sqlWhere

         Return AppDB.getDataSet(sysParams, sqlStr, m_tableName, "", "", "")
     End Function

     Public Overridable Function GetItemByKey(ByVal sysParams() As String, ByVal fldCol As FieldCollection) As DataSet
         ' Loads the primary-key columns on demand, like GetItemByBusinessKey does for business
         ' keys.
         If m_pkFileds Is Nothing Then
             m_pkFileds = GetpkFileds(sysParams)
         End If
         Dim fldTmp As Field
         If Not m_pkFileds Is Nothing Then
             For Each fldTmp In m_pkFileds
                 If (Not fldCol.ContainsField(fldTmp)) Then
                     Throw New ACException(sysParams, "01.001.00003")
                 End If
             Next
         End If

         Dim sqlWhere As String = DbUtil.BuildAndSqlWhere(sysParams, fldCol)
         Dim sqlStr As String = m_sqlSelect.Trim & " WHERE " & sqlWhere

         ' Unlike the business-key lookup, the result comes from AppDB.GetStruct rather than
         ' getDataSet.
         Return AppDB.GetStruct(sysParams, m_tableName, sqlStr)
     End Function
     '得到HSsystem
     Private Function GetHSsystem(ByVal sysParams() As String) As String
         '得到当前登陆用户的HsSystem
         '最好调用sysProxy里面的方法来获得HSsystem
         Dim ds1 As DataSet
         ' The user ID comes from sysParams(1), with single quotes doubled.
         Dim sqlstr As String = "Select HSS_ID from VUSER_HSS where USER_ID = '" & Replace(sysParams(1), "'", "''") & "'"
         ds1 = AppDB.getDataSet(sysParams, sqlstr, "ROLEO_ROLE", "", "", "")
         Dim rowTmp As DataRow
         ' The list always starts with 'HS_PUBLIC', and a fetched HS_PUBLIC in any letter case is
         ' skipped so it is not repeated. For example, fetched rows HS_A and hs_public give
         ' "'HS_PUBLIC','HS_A'".
         Dim HsystemList As String = "'HS_PUBLIC',"
         For Each rowTmp In ds1.Tables(0).Rows
             If rowTmp("HSS_ID").ToString.Trim.ToUpper <> "HS_PUBLIC" Then
                 HsystemList = HsystemList & "'" & rowTmp("HSS_ID").ToString.Trim & "',"
             End If
         Next
         ' The list is never blank at this point, so the trailing comma is always removed, which
         ' keeps the result valid inside IN (...).
         If HsystemList.Trim <> "" Then
             HsystemList = HsystemList.Substring(0, HsystemList.Length - 1)
         End If
         Return HsystemList
     End Function
     '获取列表
     Public Overridable Function GetList(ByVal sysParams() As String) As DataSet
         ' Both column names are fetched again on every call and stored in instance fields.
         m_ActiveField = GetActiveField(sysParams)
         m_HSsystemField = GetHSsystemField(sysParams)
         Dim sqlstrTmp As String = ""
         ' A WHERE clause is opened by whichever filter comes first. With an active column ACT and
         ' an HS column HSC, the SQL becomes "Select * From T WHERE ACT = 'Y' AND HSC in
         ' ('HS_PUBLIC',...)".
         If m_ActiveField.Trim <> "" Then
             sqlstrTmp = m_sqlSelect.Trim & " WHERE " & m_ActiveField & " = 'Y'"
             If m_HSsystemField.Trim <> "" Then
                 sqlstrTmp = sqlstrTmp & " AND " & m_HSsystemField & " in (" & GetHSsystem(sysParams) & ")"
             End If
         Else
             sqlstrTmp = m_sqlSelect.Trim
             If m_HSsystemField.Trim <> "" Then
                 sqlstrTmp = sqlstrTmp & " WHERE " & m_HSsystemField & " in (" & GetHSsystem(sysParams) & ")"
             End If
         End If
         Return AppDB.getDataSet(sysParams, sqlstrTmp, m_tableName, "", "", "")
     End Function

     '获取列表
     Public Overridable Function GetList(ByVal sysParams() As String, ByVal colNames As String) As DataSet
         m_ActiveField = GetActiveField(sysParams)
         m_HSsystemField = GetHSsystemField(sysParams)
         Dim sqlstrTmp As String = ""
         If m_ActiveField.Trim <> "" Then
             ' Replacing "*" turns the base select into a projection. For example, colNames "A,B"
             ' gives "Select  A,B  From T".
             sqlstrTmp = m_sqlSelect.Trim.Replace("*", " " & colNames & " ") & " WHERE " & m_ActiveField & " = 'Y'"
             If m_HSsystemField.Trim <> "" Then
                 sqlstrTmp = sqlstrTmp & " AND " & m_HSsystemField & " in (" & GetHSsystem(sysParams) & ")"
             End If
         Else
             sqlstrTmp = m_sqlSelect.Trim.Replace("*", " " & colNames & " ")
             If m_HSsystemField.Trim <> "" Then
                 sqlstrTmp = sqlstrTmp & " WHERE " & m_HSsystemField & " in (" & GetHSsystem(sysParams) & ")"
             End If
         End If
         Return AppDB.getDataSet(sysParams, sqlstrTmp, m_tableName, "", "", "")
     End Function


     '获取列表
     Public Overridable Function GetList(ByVal sysParams() As String, ByVal pageSize As Integer, ByVal pageNo As Integer) As DataSet
         m_ActiveField = GetActiveField(sysParams)
         m_HSsystemField = GetHSsystemField(sysParams)
         Dim sqlstrTmp As String = ""
         If m_ActiveField.Trim <> "" Then
             sqlstrTmp = m_sqlSelect.Trim & " WHERE " & m_ActiveField & " = 'Y'"
             If m_HSsystemField.Trim <> "" Then
                 sqlstrTmp = sqlstrTmp & " AND " & m_HSsystemField & " in (" & GetHSsystem(sysParams) & ")"
             End If
         Else
             sqlstrTmp = m_sqlSelect.Trim
             If m_HSsystemField.Trim <> "" Then
                 sqlstrTmp = sqlstrTmp & " WHERE " & m_HSsystemField & " in (" & GetHSsystem(sysParams) & ")"
             End If
         End If
         ' Uses the same filter logic as the unpaged overload; DbUtil applies pageSize and pageNo
         ' to the finished SQL.
         Return DbUtil.GetDataSetPageNo(sysParams, sqlstrTmp, m_tableName, pageSize, pageNo)
     End Function

     '获取列表
     Public Overridable Function GetList(ByVal sysParams() As String, ByVal colNames As String, ByVal pageSize As Integer, ByVal pageNo As Integer) As DataSet
         m_ActiveField = GetActiveField(sysParams)
         m_HSsystemField = GetHSsystemField(sysParams)
         Dim sqlstrTmp As String = ""
         If m_ActiveField.Trim <> "" Then
             ' Combines the column projection with the active and HS filters before paging.
             sqlstrTmp = m_sqlSelect.Trim.Replace("*", " " & colNames & " ") & " WHERE " & m_ActiveField & " = 'Y'"
             If m_HSsystemField.Trim <> "" Then
                 sqlstrTmp = sqlstrTmp & " AND " & m_HSsystemField & " in (" & GetHSsystem(sysParams) & ")"
             End If
         Else
             sqlstrTmp = m_sqlSelect.Trim.Replace("*", " " & colNames & " ")
             If m_HSsystemField.Trim <> "" Then
                 sqlstrTmp = sqlstrTmp & " WHERE " & m_HSsystemField & " in (" & GetHSsystem(sysParams) & ")"
             End If
         End If
         Return DbUtil.GetDataSetPageNo(sysParams, sqlstrTmp, m_tableName, pageSize, pageNo)
     End Function

     '用于构建DataSet
     Public Overridable Function GetStruct(ByVal sysParams() As String) As DataSet
         ' The always-false condition returns no rows but keeps the table's column structure,
         ' which gives callers an empty DataSet shaped like the table.
         Dim sqlstr As String = m_sqlSelect.Trim & " WHERE 1=2"
         Return AppDB.GetStruct(sysParams, m_tableName, sqlstr)
     End Function

     '条件查询
     Public Overridable Function Query(ByVal sysParams() As String, ByVal sqlWhere As String) As DataSet
         ' sqlWhere is inserted verbatim after WHERE, so callers pass a complete condition without
         ' the keyword.
         Dim sqlstr As String = m_sqlSelect.Trim & " WHERE " & sqlWhere
         Return AppDB.getDataSet(sysParams, sqlstr, m_tableName, "", "", "")
     End Function

     '条件查询
     Public Overridable Function Query(ByVal sysParams() As String, ByVal sqlWhere As String, ByVal pageSize As Integer, ByVal pageNo As Integer) As DataSet
         Dim sqlstr As String = m_sqlSelect.Trim & " WHERE " & sqlWhere
         ' Same as the unpaged overload, with paging delegated to DbUtil.
         Return DbUtil.GetDataSetPageNo(sysParams, sqlstr, m_tableName, pageSize, pageNo)
     End Function


     '允许被删除的条件
     Public Overridable Function IsCanBeDeleted(ByVal sysParams() As String, ByVal fc As FieldCollection) As Boolean

         ' Each CheckedField names a dependent table and the field values that identify dependent
         ' rows.
         Dim checkedCol As CheckedCollection = GetSubCheckedCollection(sysParams, fc)

         If checkedCol Is Nothing Then
             ' 没有子表
             Return True
         End If

         Dim cc As CheckedField
         ' One existence query is run per dependent table, and the first table with a matching row
         ' blocks the delete.
         For Each cc In checkedCol
             Dim tableName As String = cc.TableName
             Dim sqlWhere As String = DbUtil.BuildAndSqlWhere(sysParams, cc.Fields)
             Dim sqlStr As String = "SELECT 1 FROM " & tableName & " WHERE " & sqlWhere
             Dim ds As DataSet = AppDB.getDataSet(sysParams, sqlStr)
             If ds.Tables(0).Rows.Count > 0 Then
                 Return False
             End If
         Next

         Return True
     End Function

     ''' <summary>
     ''' This returns an empty collection, so IsCanBeDeleted runs no dependent-table queries unless
     ''' a subclass overrides this method.
     ''' </summary>
     Protected Overridable Function GetSubCheckedCollection(ByVal sysParams() As String, ByVal fieldCollection As FieldCollection) As CheckedCollection
         Dim ds As DataSet
         Dim sqlStr As String = "SELECT * FROM " + m_tableName + " WHERE " + DbUtil.BuildAndSqlWhere(sysParams, fieldCollection)
         ds = AppDB.getDataSet(sysParams, sqlStr, m_tableName, "", "", "")
         ' Keys that match no row leave nothing to check.
         Dim dRow As DataRow = If(ds.Tables(0).Rows.Count > 0, ds.Tables(0).Rows(0), Nothing)
         Dim result As CheckedCollection = New CheckedCollection
         Return result
     End Function

     '日期校验
     Private Sub CheckDateOnly(ByVal sysParams() As String, ByVal ds As DataSet, ByVal isAdd As Boolean)
         Dim dsDate As DataSet
         Dim sqlWhere As String = " DM_ESPECIAL_COL like 'OD%' And DM_TABLE = '" & m_tableName & "'"
     End Sub

     Private Sub AutoFillFieldsByAdd(ByVal sysParams() As String, ByVal ds As DataSet)
         Dim dsCU As DataSet
         Dim sqlWhere As String = " DM_ESPECIAL_COL = 'CU' And DM_TABLE = '" & m_tableName & "'"
     End Sub

     Private Sub AutoFillFieldsByUpdate(ByVal sysParams() As String, ByVal ds As DataSet)
         Dim dsCU As DataSet
         Dim sqlWhere As String = " (DM_ESPECIAL_COL = 'LU'Or DM_ESPECIAL_COL = 'LD') And DM_TABLE = '" & m_tableName & "'"
     End Sub


     ''' <summary>
     ''' This is the hook read by IsDataValid; here it has no parent checks to report.
     ''' </summary>
     Protected Overridable Function GetPartentCheckedCollection(ByVal sysParams() As String, ByVal ds As DataSet) As CheckedCollection
         Return Nothing
     End Function


     '-----------------------通过对象查询--------------------
     Public Overridable Function Search(ByVal sysParams() As String, ByVal conCol As ConditionCollection) As DataSet
         ' The condition is built from the condition objects and passed to Query, which always
         ' adds WHERE before it.
         Dim sqlWhere As String = BuildSql.BuildSqlByConditionCollection(sysParams, conCol)
         Return Query(sysParams, sqlWhere)
     End Function

     Public Overridable Function Search(ByVal sysParams() As String, ByVal conCol As ConditionCollection, ByVal pageSize As Integer, ByVal pageNo As Integer) As DataSet
         Dim sqlWhere As String = BuildSql.BuildSqlByConditionCollection(sysParams, conCol)
         Return Query(sysParams, sqlWhere, pageSize, pageNo)
     End Function

     Public Overridable Function Search(ByVal sysParams() As String, ByVal colNames As String, ByVal conCol As ConditionCollection) As DataSet
         Dim sqlWhere As String = BuildSql.BuildSqlByConditionCollection(sysParams, conCol)
         ' Same as the first overload, but projects the given columns by replacing "*".
         Dim sqlstr As String = m_sqlSelect.Trim.Replace("*", " " & colNames & " ") & " WHERE " & sqlWhere
         Return AppDB.getDataSet(sysParams, sqlstr, m_tableName, "", "", "")
     End Function
     Public Overridable Function Search(ByVal sysParams() As String, ByVal colNames As String, ByVal ordercolNames As String, ByVal conCol As ConditionCollection) As DataSet
         Dim sqlWhere As String = BuildSql.BuildSqlByConditionCollection(sysParams, conCol)
         ' ordercolNames is appended verbatim after ORDER BY.
         Dim sqlstr As String = m_sqlSelect.Trim.Replace("*", " " & colNames & " ") & " WHERE " & sqlWhere & " ORDER BY " & ordercolNames
         Return AppDB.getDataSet(sysParams, sqlstr, m_tableName, "", "", "")
     End Function


     Public Overridable Function Search(ByVal sysParams() As String, ByVal colNames As String, ByVal conCol As ConditionCollection, ByVal pageSize As Integer, ByVal pageNo As Integer) As DataSet
         Dim sqlWhere As String = BuildSql.BuildSqlByConditionCollection(sysParams, conCol)
         Dim sqlstr As String = m_sqlSelect.Trim.Replace("*", " " & colNames & " ") & " WHERE " & sqlWhere
         ' Combines the column projection with DbUtil paging.
         Return DbUtil.GetDataSetPageNo(sysParams, sqlstr, m_tableName, pageSize, pageNo)
     End Function
     Public Overridable Function Search(ByVal sysParams() As String, ByVal colNames As String, ByVal ordercolNames As String, ByVal conCol As ConditionCollection, ByVal pageSize As Integer, ByVal pageNo As Integer) As DataSet
         Dim sqlWhere As String = BuildSql.BuildSqlByConditionCollection(sysParams, conCol)
         Dim sqlstr As String = m_sqlSelect.Trim.Replace("*", " " & colNames & " ") & " WHERE " & sqlWhere & " ORDER BY " & ordercolNames
         ' Adds projection, ORDER BY and paging together; the ORDER BY is part of the SQL before
         ' paging is applied.
         Return DbUtil.GetDataSetPageNo(sysParams, sqlstr, m_tableName, pageSize, pageNo)
     End Function


     '-----------------------获取记录数----------------------
     Public Overridable Function GetRecordCount(ByVal sysParams() As String) As Integer
         Dim rowCount As Integer
         Dim sqlstr As String = "SELECT COUNT(*) FROM " & m_tableName
         Dim ds As DataSet = AppDB.getDataSet(sysParams, sqlstr)
         ' COUNT(*) returns one row with one cell, which is read and converted with CInt.
         rowCount = CInt(ds.Tables(0).Rows(0)(0))
         Return rowCount
     End Function

     Public Overridable Function GetRecordCount(ByVal sysParams() As String, ByVal conCol As ConditionCollection) As Integer
         Dim rowCount As Integer
         Dim sqlstr As String = "SELECT COUNT(*) FROM " & m_tableName
         Dim sqlWhere As String = BuildSql.BuildSqlByConditionCollection(sysParams, conCol)
         ' Unlike Search, an empty condition string leaves out WHERE, so the result is the count
         ' of the whole table.
         If sqlWhere.Trim <> "" Then
             sqlstr = sqlstr & " WHERE " & sqlWhere
         End If
         Dim ds As DataSet = AppDB.getDataSet(sysParams, sqlstr)
         rowCount = CInt(ds.Tables(0).Rows(0)(0))
         Return rowCount
     End Function


     '---------------------修改主键----------------------
     '检查是主键是否改变
     Public Function isKeyChange(ByVal sysParams() As String, ByVal ds As DataSet) As Boolean
         ' Loads the primary-key columns on demand, the same way GetItemByKey does.
         If m_pkFileds Is Nothing Then
             m_pkFileds = GetpkFileds(sysParams)
         End If

         Dim ret As Boolean = False
         Dim sqlStr As String
         Dim fldTmp As Field
         Dim rowTmp As DataRow

         For Each rowTmp In ds.Tables(0).Rows
             For Each fldTmp In m_pkFileds
                 sqlStr = ""
                 fldTmp.FldValue = rowTmp(fldTmp.FldName).ToString
             Next
         Next
         Return ret
     End Function

     '写日志
     Public Sub WriteSysLog(ByVal sysParams() As String, ByVal Action As String, ByVal ds As DataSet, ByVal TableName As String)
         Dim LogContent As String = ""
         If Not ds Is Nothing Then
             ' GetXml serialises every table and row in the DataSet. A Nothing DataSet gives an
             ' empty log content.
             LogContent = ds.GetXml
         End If
         Dim sqlstr As String = "select * from TSYS_LOG WHERE 1=2"
         ' The WHERE 1=2 query returns an empty TSYS_LOG table that carries the column schema,
         ' used only to build a new row.
         Dim dsLog As DataSet = AppDB.GetStruct(sysParams, "TSYS_LOG", sqlstr)
         Dim dr As DataRow
         dr = dsLog.Tables(0).NewRow
         ' Site and user come from sysParams(0) and sysParams(1), the same positions read
         ' elsewhere in this class.
         dr("SYS_LOG_SITE") = sysParams(0)
         dr("SYS_LOG_TABLE") = TableName
         dr("SYS_LOG_USER") = sysParams(1)
         dr("SYS_LOG_ACTION") = Action
         dr("SYS_LOG_CONTENT") = LogContent
         dsLog.Tables(0).Rows.Add(dr)
         ' Each call inserts exactly one log row through the same write path used for data
         ' changes.
         DbUtil.CommonManipulate(sysParams, dsLog)
     End Sub
     '写日志----登录、退出
     Public Sub WriteSysLog_LogOnOff(ByVal sysParams() As String, ByVal Action As String)
         ' Uses the same empty-schema pattern as WriteSysLog, but records only site, user and
         ' action, with no table name or content.
         Dim sqlstr As String = "select * from TSYS_LOG_ONOFF WHERE 1=2"
         Dim dsLog As DataSet = AppDB.GetStruct(sysParams, "TSYS_LOG_ONOFF", sqlstr)
         Dim dr As DataRow
         dr = dsLog.Tables(0).NewRow
         dr("SYSL_ONOFF_SITE") = sysParams(0)
         dr("SYSL_ONOFF_USER") = sysParams(1)
         dr("SYSL_ONOFF_ACTION") = Action
         dsLog.Tables(0).Rows.Add(dr)
         DbUtil.CommonManipulate(sysParams, dsLog)
     End Sub
 End Class
